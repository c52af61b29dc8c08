Imports System.Data.SqlClient
Imports OBVITO

' Orders & repairs (area R): each screen opened as its menu handler opens it, behind the licence
' check (StartTests.MainWindow), against the shared databases. Each test writes rows with its own
' numbers and reads back only those.
Public Class OrderRepairTests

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

    ''' <summary>A number no other test run uses, for order and bill numbers.</summary>
    Private Shared Function Unique() As Integer
        Return CInt((DateTime.UtcNow.Ticks \ 10000) Mod 900000000) + 1000
    End Function

    ''' <summary>The rows of a grid bound by a report (after its header row) with a cell equal to text.</summary>
    Private Shared Function GridRowsWith(ByVal g As C1.Win.C1FlexGrid.C1FlexGrid, ByVal col As String, ByVal text As String) As Integer
        Dim n As Integer = 0
        For i As Integer = g.Rows.Fixed To g.Rows.Count - 1
            If Trim(CStr(g(i, col) & "")) = text Then n += 1
        Next
        Return n
    End Function

    ' ---- FrmRepairReport -------------------------------------------------------------------

    <Fact>
    Public Sub RepairReportListsAnUndeliveredRepairBookedInThePeriod()
        Dim f As MainForm = StartTests.MainWindow()
        Dim no As Integer = Unique()
        Dim day As New Date(2026, 6, 3)
        Exec("DDDDD2627", "insert into JewelOrder (OrderNo,RecIssNo,BillNo,RDate,Metal,Weight,Pieces,Amount,Total,RecIss,StoneLine,TCusCode,Branch) values (@o,@n,@o,@d,'GOLD',4.5,1,700,700,'R',1,0,1)",
             P("@o", "JR" & no), P("@n", no), P("@d", day))
        ' As MnuRepairReportAll would open it (the menu item has no handler yet).
        f.Picture1.Visible = False : f.VISIBLES()
        Dim screen As FrmRepairReport = Global.OBVITO.My.MyProject.Forms.FrmRepairReport
        screen.Show()
        screen.DtpFrDate.Value = day : screen.DtpToDate.Value = day
        screen.RadioWODelivered.Checked = True
        screen.CmdOK.PerformClick()
        Assert.Equal(1, GridRowsWith(screen.Msf, "OrderNo", CStr(no)))
        Assert.Equal(1, GridRowsWith(screen.Msf, "CusName", "BOOKING"))
        screen.Close()
    End Sub
End Class
