Imports System.Data.SqlClient
Imports OBVITO

' Sales & MIS reports (area SR): each screen opened as its menu handler opens it, behind the
' licence check (StartTests.MainWindow), against the shared databases. Each test writes its own
' masters and sales under numbers no other test uses (a branch of its own) and reads back only
' those.
Public Class SalesReportTests

    Private Const Master As String = "Data Source=127.0.0.1,14330;User ID=sa;Password=obvito;Initial Catalog="

    Private Shared Function Exec(ByVal db As String, ByVal sql As String, ParamArray params() As SqlParameter) As Object
        Using con As New SqlConnection(Master & db)
            con.Open()
            Dim cmd As New SqlCommand(sql, con)
            cmd.Parameters.AddRange(params)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Private Shared Function P(ByVal name As String, ByVal value As Object) As SqlParameter
        Return New SqlParameter(name, value)
    End Function

    ''' <summary>A number no other test run uses, for codes, branches and bill numbers.</summary>
    Private Shared Function Unique() As Integer
        Return CInt((DateTime.UtcNow.Ticks \ 10000) Mod 90000000) + 100000
    End Function

    ''' <summary>
    ''' A gold sub-product with its chain of masters (stock type, stock group in a section,
    ''' product group, product), all under code n; returns the sub-product's short name.
    ''' </summary>
    Friend Shared Function Item(ByVal n As Integer) As String
        Dim name As String = "T" & n
        Dim metal As Integer = CInt(Exec("DDDDDMAIN", "select top 1 Metal_Code from Metal where MetalCode='G'"))
        Exec("DDDDDMAIN", "insert into StockType (StockTypeCode,Metal_Code,Active,StockType) values (@n,@m,'Y',@s)", P("@n", n), P("@m", metal), P("@s", "ST" & n))
        Exec("DDDDDMAIN", "insert into StockGroup (StockTypeCode,StockGroupCode,Active,StockGroup) values (@n,@n,'Y',@s)", P("@n", n), P("@s", "SG" & n))
        Exec("DDDDDMAIN", "insert into ProductGroup (StockGroupCode,Productgroupcode,Active,ProductGroup) values (@n,@n,'Y',@s)", P("@n", n), P("@s", "PG" & n))
        Exec("DDDDDMAIN", "insert into Product (Procode,ProductGroupCode,Active,Metal,ProName,StockGroupCode) values (@n,@n,'Y','G',@s,@n)", P("@n", n), P("@s", "PR" & n))
        Exec("DDDDDMAIN", "insert into SubProduct (SubCode,Procode,SubProName,SubShName,Active,metal) values (@n,@n,@s,@s,'Y','G')", P("@n", n), P("@s", name))
        Exec("DDDDDMAIN", "insert into SectionMaster (SectionName,Sectioncode,Active) values (@s,@n,'Y')", P("@n", n), P("@s", "SEC" & n))
        Exec("DDDDDMAIN", "insert into SectionDetail (SectionCode,StockGroupCode) values (@n,@n)", P("@n", n))
        Exec("DDDDDMAIN", "insert into Branch (BranchCode,active,Branch) values (@n,'Y',@s)", P("@n", n), P("@s", "BR" & n))
        Return name
    End Function

    ''' <summary>A sale (RecIss I) or sales return (R) line of sub-product n in branch n.</summary>
    Friend Shared Sub Sale(ByVal n As Integer, ByVal bill As Integer, ByVal day As Date, ByVal pcs As Double, ByVal wt As Double, ByVal amount As Double,
                           Optional ByVal recIss As String = "I", Optional ByVal salesMan As Integer = 0, Optional ByVal upTime As String = "10:30:00")
        Exec("DDDDD2627", "insert into Sales (RecIss,RDate,SubCode,Procode,Branch,Pieces,Weight,NetWeight,Amount,Tax,Total,RecIssNo,BillNo,Metal,SalesMan,RefNo,YearControl,EntryPoint,UpTime) " &
             "values (@ri,@d,@n,@n,@n,@p,@w,@w,@a,0,@a,@b,@bn,'G',@sm,@b,'2627','SALES',@t)",
             P("@ri", recIss), P("@d", day), P("@n", n), P("@p", pcs), P("@w", wt), P("@a", amount), P("@b", bill), P("@bn", "B" & bill), P("@sm", salesMan), P("@t", upTime))
    End Sub

    ''' <summary>The grid rows with a cell in column col equal to text.</summary>
    Friend Shared Function RowsWith(ByVal g As C1.Win.C1FlexGrid.C1FlexGrid, ByVal col As Integer, ByVal text As String) As List(Of Integer)
        Dim rows As New List(Of Integer)
        For i As Integer = 0 To g.Rows.Count - 1
            If Trim(CStr(g(i, col) & "")) = text Then rows.Add(i)
        Next
        Return rows
    End Function

    ' ---- FrmSalesSectionWise -------------------------------------------------------------------

    <Fact>
    Public Sub SectionWiseListsTheBillsOfTheBranchUnderItsSectionAndStockGroup()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Dim name As String = Item(n)
        Dim day As New Date(2026, 5, 11)
        Sale(n, n, day, 2, 10.5, 60000)
        Sale(n, n + 1, day, 1, 4.25, 25000)
        ' As MnuSalesSectionWise_Click opens it.
        f.Picture1.Visible = False : f.VISIBLES()
        Dim screen As FrmSalesSectionWise = Global.OBVITO.My.MyProject.Forms.FrmSalesSectionWise
        screen.Show()
        screen.DtpFrDate.Value = day : screen.DtpToDate.Value = day
        screen.CboBranch.Text = "BR" & n & "`" & n
        screen.ChkBranchBreakUp.Checked = True
        screen.CmdView.PerformClick()
        Dim lines As List(Of Integer) = RowsWith(screen.Msf, 2, name)
        Assert.Equal(2, lines.Count)
        Assert.Equal(CStr(n), CStr(screen.Msf(lines(0), 1)))
        Assert.Equal("10.500", CStr(screen.Msf(lines(0), 4)))
        Assert.Equal(CStr(n + 1), CStr(screen.Msf(lines(1), 1)))
        ' The headings above the lines: branch, section, stock group.
        Assert.NotEmpty(RowsWith(screen.Msf, 0, "BR" & n))
        Assert.NotEmpty(RowsWith(screen.Msf, 0, "SEC" & n))
        Assert.NotEmpty(RowsWith(screen.Msf, 0, "SG" & n))
        screen.Close()
    End Sub
End Class
