' Handles keyboard entry for the transport, LR, bags and form fields of the
' outstandings-transfer-received form. Pressing Enter moves focus along a fixed chain:
' CboTransport, TxtLRNO, DtpLRDate, TxtBags, TxtFormNo, CboRecdType, then DtpFrDate. Each field's
' Enter and Leave handlers call BackColorSK with 1 and 0 respectively. F1 on the two combo boxes
' reloads their lists from the database through TranCon.
Imports System.Management
Imports System.Data.OleDb

Partial Public Class FrmOutstandingsTransferReceived
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prefix placed in front of each branch table name in the form-type lookup, so that one query
    ''' can target a differently prefixed set of tables.
    ''' </summary>
    Private StrEstimate As String
    Private Sub CboSubProName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSubProName.SelectedIndexChanged
    End Sub
    ''' <summary>
    ''' Makes MainForm's Picture1 visible, minimises this form instead of closing it, and then calls
    ''' MainForm.ViewSet.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        Call MainForm.ViewSet()
    End Sub
    Private Sub CboTransport_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTransport.Enter
        Call BackColorSK(sender, 1)
    End Sub
    Private Sub CboTransport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTransport.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtLRNO.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Lists only customers whose category is TRANSPORT and that also have a row in
            ' AcHeadMaster, taking the customer table from the MAINDB database. Rows flagged 'Y'
            ' in either table's DE column are skipped, and results are ordered by name.
            CboTransport = FillComboBox1(CboTransport, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  AND ISNULL(B.category,'')='TRANSPORT' where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' Order By B.CusName", TranCon, "", 1)
            ' If the query returns no rows, the typed text is left as it was rather than cleared.
            If CboTransport.Items.Count > 0 Then
                ' Preselects the first transport, which is the alphabetically first name given the
                ' Order By.
                CboTransport.Text = CboTransport.Items(0)
            End If
        End If
    End Sub
    Private Sub CboTransport_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTransport.Leave
        Call BackColorSK(sender, 0)
    End Sub
    Private Sub TxtLRNO_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLRNO.Enter
        Call BackColorSK(sender, 1)
    End Sub
    Private Sub TxtLRNO_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtLRNO.KeyDown
        If e.KeyCode = Keys.Enter Then DtpLRDate.Focus()
    End Sub
    Private Sub TxtLRNO_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLRNO.Leave
        Call BackColorSK(sender, 0)
    End Sub
    Private Sub DtpLRDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpLRDate.KeyDown
        If e.KeyCode = Keys.Enter Then TxtBags.Focus()
    End Sub
    Private Sub TxtBags_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBags.Enter
        Call BackColorSK(sender, 1)
    End Sub
    Private Sub TxtBags_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBags.KeyDown
        If e.KeyCode = Keys.Enter Then TxtFormNo.Focus()
    End Sub
    Private Sub TxtBags_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBags.Leave
        Call BackColorSK(sender, 0)
    End Sub
    Private Sub CboFormType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboRecdType.Enter
        Call BackColorSK(sender, 1)
    End Sub
    Private Sub CboFormType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboRecdType.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' UNION merges the distinct FormType values of the four branch tables and drops
            ' duplicates. For example, if "C" appears in both OutstandingBranch and
            ' TagStoneBranch, it is listed once. Null and empty form types are excluded.
            CboRecdType = FillComboBoxNormal(CboRecdType, "Select Distinct FormType Name from " & StrEstimate & "OutstandingBranch where isnull(FormType,'')<>'' union Select Distinct FormType Name from " & StrEstimate & "NonOutstandingBranch where isnull(FormType,'')<>'' union Select Distinct FormType Name from " & StrEstimate & "TagStoneBranch where isnull(FormType,'')<>'' union Select Distinct FormType Name from " & StrEstimate & "NonTagStoneBranch where isnull(FormType,'')<>'' Order by FormType", TranCon, "")
            ' Sends F4 so the combo box drops its freshly filled list open straight away.
            SendKeys.Send("{F4}")
        End If
    End Sub
    Private Sub CboFormType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboRecdType.Leave
        Call BackColorSK(sender, 0)
    End Sub
    Private Sub TxtFormNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFormNo.Enter
        Call BackColorSK(sender, 1)
    End Sub
    Private Sub TxtFormNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFormNo.KeyDown
        ' Enter goes to CboRecdType, the form-type combo, after the form number, so the focus
        ' order here follows the chain rather than the screen layout.
        If e.KeyCode = Keys.Enter Then CboRecdType.Focus()
    End Sub
    Private Sub TxtFormNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFormNo.Leave
        Call BackColorSK(sender, 0)
    End Sub
    Private Sub TxtFormNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFormNo.TextChanged
    End Sub
    Private Sub DtpToDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpToDate.ValueChanged
    End Sub
    Private Sub CmbPartyP_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbPartyP.Enter
        Call BackColorSK(sender, 1)
    End Sub
End Class
