Imports System.Data.SqlClient
Imports OBVITO

' Customer, staff & CRM (area C): each screen opened as its menu handler opens it, behind the
' licence check (StartTests.MainWindow), against the shared databases. Each test writes rows with
' its own numbers (a branch and staff of its own) and reads back only those.
Public Class CustomerTests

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

    ''' <summary>A sale (RecIss I) or sales return (R, bill type SR) of gold by a staff member in branch n.</summary>
    Private Shared Sub Sale(ByVal n As Integer, ByVal staff As Integer, ByVal bill As Integer, ByVal day As Date, ByVal pcs As Double, ByVal wt As Double, ByVal total As Double,
                            Optional ByVal recIss As String = "I")
        Exec("DDDDD2627", "insert into Sales (RecIss,RDate,Branch,Pieces,Weight,NetWeight,Amount,Total,RecIssNo,BillNo,BillType,Metal,SalesMan,YearControl) " &
             "values (@ri,@d,@n,@p,@w,@w,@t,@t,@b,@bn,@bt,'G',@s,'2627')",
             P("@ri", recIss), P("@d", day), P("@n", n), P("@p", pcs), P("@w", wt), P("@t", total), P("@b", bill), P("@bn", "B" & bill),
             P("@bt", If(recIss = "R", "SR", "SA")), P("@s", staff))
    End Sub

    ''' <summary>The grid rows with a cell in column col equal to text.</summary>
    Private Shared Function RowsWith(ByVal g As C1.Win.C1FlexGrid.C1FlexGrid, ByVal col As Integer, ByVal text As String) As List(Of Integer)
        Dim rows As New List(Of Integer)
        For i As Integer = 0 To g.Rows.Count - 1
            If Trim(CStr(g(i, col) & "")) = text Then rows.Add(i)
        Next
        Return rows
    End Function

    ' ---- FrmStaffTurnOverSummary ---------------------------------------------------------------

    <Fact>
    Public Sub StaffTurnOverSummaryTotalsEachStaffMembersSalesLessReturnsWhenTicked()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Exec("DDDDDMAIN", "insert into Branch (BranchCode,active,Branch) values (@n,'Y',@s)", P("@n", n), P("@s", "BR" & n))
        Exec("DDDDDMAIN", "insert into Operator (Oper_Code,Oper_ShName,OperName,active) values (@n,@i,@s,'Y')", P("@n", n), P("@i", "ID" & n), P("@s", "STAFF" & n))
        Dim day As New Date(2026, 6, 9)
        Sale(n, n, n, day, 2, 10.5, 60000)
        Sale(n, n, n + 1, day, 1, 4.25, 25000)
        Sale(n, n, n + 2, day, 1, 3, 18000, recIss:="R")
        ' As MnuStaffTurnOverSummary_Click opens it.
        f.Picture1.Visible = False : f.VISIBLES()
        Dim screen As FrmStaffTurnOverSummary = Global.OBVITO.My.MyProject.Forms.FrmStaffTurnOverSummary
        screen.Show()
        screen.DtpFrDate.Value = day : screen.DtpToDate.Value = day
        screen.CboMetal.Text = "GOLD"
        screen.CboWeight.Text = "GRSWEIGHT"
        For Each it As ListViewItem In screen.LstBranch.Items
            it.Checked = False
        Next
        screen.LstBranch.Items.Add("BR" & n & "`" & n).Checked = True
        ' Sales returns are ticked as the screen opens (unticking asks a password): the
        ' staff member's return comes off.
        Assert.True(screen.ChkSR.Checked)
        screen.CmdView.PerformClick()
        Dim lines As List(Of Integer) = RowsWith(screen.Msf, 1, "STAFF" & n)
        Assert.Equal(1, lines.Count)
        Assert.Equal("ID" & n, CStr(screen.Msf(lines(0), 2)))
        Assert.Equal("2", CStr(screen.Msf(lines(0), 4)))
        Assert.Equal("11.750", CStr(screen.Msf(lines(0), 5)))
        Assert.Equal("67000.00", CStr(screen.Msf(lines(0), 6)))
        ' The staff member's code goes with the line for the incentive save.
        Assert.Equal(CDbl(n), Val(screen.Msf(lines(0), 11)))
        Assert.Single(RowsWith(screen.Msf, 1, "TOTAL"))
        screen.Close()
    End Sub
End Class
