' RepBranchIssueReport: the report viewer that FrmMainReport and FrmJewelleryPurchaseOrder open
' (a plain grid viewer). The callers build the report's
' work tables in the report database, fill the heading labels and set BranchIssueFilter (module
' conset), then call CmdReport_Click; the viewer shows each part of that report as a grid.
Imports System.Data.SqlClient
Partial Public Class RepBranchIssueReport
    Inherits System.Windows.Forms.Form

    ''' <summary>The work tables each report reads, in the order its parts print.</summary>
    Private Function Parts() As String()
        Select Case UCase(Trim(BranchIssueFilter))
            Case "PURCHASEORDERS"
                Return {"POPrints" & Trim(Node_ID) & Trim(ComputerID)}
            Case "SALESREPORTM"
                Return {"SKSalesPrints1"}
            Case "SALESREPORTMP"
                Return {"SKSalesPrints"}
            Case "MAINREPORT"
                Return {"SKMainSalSum", "SKMainSalTaxSum", "SKMainSalRecSum", "SKSalPrints", "SKSalPrints1", "SKHomeSalPrints", "SKDiscPrints",
                        "SKMainPurSum", "SKMainPurTaxSum", "SKMainPurRecSum", "SKMainOISum", "SKMainDelRepSum", "SKMAINRec", "SKMAINPay",
                        "SKMAINABSREP1", "SKMAINSAVAbstruct", "SKMAINSAVCol", "SKMAINCUSPD", "SKMAINORDPD", "SKMAINREPPD", "SKMAINPartlySal",
                        "SKMainInsRep", "SKMAINStockSum", "SKTAGRepPrint", "SKTagInWardRepPrint", "SKTagOutWardRepPrint"}
            Case Else
                Return New String() {}
        End Select
    End Function

    Public Sub CmdReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdReport.Click
        CboPart.Items.Clear()
        For Each Table As String In Parts()
            ' A part the run did not build is left out.
            Dim Rd As SqlDataReader = SKReader("select count(*) Cnt from INFORMATION_SCHEMA.TABLES where TABLE_NAME=@Table", RepTranCon, "@Table", Table)
            If Rd.Read AndAlso Val(Rd.Item("Cnt") & "") > 0 Then CboPart.Items.Add(Table)
            Rd.Close()
        Next
        Msf.DataSource = Nothing
        If CboPart.Items.Count > 0 Then CboPart.SelectedIndex = 0
    End Sub

    Private Sub CboPart_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboPart.SelectedIndexChanged
        Dim Dt As New DataTable
        Dim Da As New SqlDataAdapter("select * from " & RepTranDB & ".Dbo." & CboPart.Text, RepTranCon)
        Da.Fill(Dt)
        Msf.DataSource = Dt
    End Sub

    Private Sub CmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdClose.Click
        Me.Close()
    End Sub
End Class
