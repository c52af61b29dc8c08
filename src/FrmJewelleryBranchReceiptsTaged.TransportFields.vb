' Drives keyboard entry for the transport and form-detail fields of the branch receipt form.
' Pressing Enter moves focus along a fixed chain: transport, LR number, LR date, bags, form
' number, form type, then the from-date picker. Pressing F1 on the transport or form-type combo
' reloads that combo's list from the transaction connection. Each Enter handler calls BackColorSk
' with 1 and each Leave handler calls it with 0, so the focused field is highlighted.
Imports BL
Imports System.Data.SqlClient
Partial Public Class FrmJewelleryBranchReceiptsTaged
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prefix placed directly before each of the four branch table names in the form-type lookup;
    ''' when it is empty, the names are used as written.
    ''' </summary>
    Dim StrEstimate As String
    Private Sub CboTransport_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTransport.Enter
        ' The value 1 marks this control as active, and the matching Leave handler passes 0 to
        ' undo it.
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboTransport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTransport.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtLRNO.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Lists only customers whose category is TRANSPORT, skipping rows where DE is 'Y' in
            ' either the account head or the customer table. The customer table is read from the
            ' database named by conset.MAINDB, joined on the customer code, and the results are
            ' sorted by name.
            CboTransport = conset.FillComboBox1(CboTransport, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & conset.MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  AND ISNULL(B.category,'')='TRANSPORT' where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' Order By B.CusName", conset.TranCon, "", 1)
            ' Selects the first entry after a reload so the combo shows a valid name; this step is
            ' skipped when the query returns no rows.
            If CboTransport.Items.Count > 0 Then CboTransport.Text = CboTransport.Items(0)
        End If
    End Sub
    Private Sub CboTransport_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTransport.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtLRNO_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLRNO.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtLRNO_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtLRNO.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpLRDate.Focus()
        End If
    End Sub
    Private Sub TxtLRNO_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLRNO.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub DtpLRDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpLRDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtBags.Focus()
        End If
    End Sub
    Private Sub TxtBags_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBags.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtBags_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBags.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtFormNo.Focus()
        End If
    End Sub
    Private Sub TxtBags_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBags.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboFormType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFormType.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboFormType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboFormType.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Collects form types from the tagged, non-tagged, tag-stone and non-tag-stone branch
            ' tables, leaving out null and blank values. UNION also removes a type that appears in
            ' more than one table.
            CboFormType = conset.FillComboBoxNormal(CboFormType, "Select Distinct FormType Name from " & StrEstimate & "TagedBranch where isnull(FormType,'')<>'' union Select Distinct FormType Name from " & StrEstimate & "NonTagedBranch where isnull(FormType,'')<>'' union Select Distinct FormType Name from " & StrEstimate & "TagStoneBranch where isnull(FormType,'')<>'' union Select Distinct FormType Name from " & StrEstimate & "NonTagStoneBranch where isnull(FormType,'')<>'' Order by FormType", conset.TranCon, "")
            ' Sends F4 to drop down the newly filled list so a type can be picked straight away.
            Call SendKeys.Send("{F4}")
        End If
    End Sub
    Private Sub CboFormType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFormType.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtFormNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFormNo.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtFormNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFormNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Form number is entered before form type, and form type then passes focus on to
            ' DtpFrDate.
            CboFormType.Focus()
        End If
    End Sub
    Private Sub TxtFormNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFormNo.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtFormNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFormNo.TextChanged

    End Sub
    Private Sub DtpToDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpToDate.ValueChanged

    End Sub
    Private Sub CmbPartyP_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbPartyP.Enter
        BackColorSk(sender, 1)
    End Sub
End Class
