' Drives keyboard entry through the payment-mode section of a savings transaction form, handles
' the exit button, and resets the payment lists and amount boxes. Pressing Enter moves focus
' forward: from a payment-mode radio button to CboBankOld, then from TxtChDDNo to DtpChDate, then
' to TxtRemarks. Exiting minimizes the form instead of closing it, after stopping SKTimer,
' clearing TxtOper_Pass and disabling PanelSavMast, then hands the display back to MainForm. emp1
' rebuilds the column layouts of LstCreditCard and LstBank and blanks the cash, advance, cheque
' and credit card entries.
Partial Public Class frmSavTransaction
    Inherits System.Windows.Forms.Form

    Private Sub RadioCheque_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then CboBankOld.Focus()
    End Sub

    Private Sub RadioDD_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioDD.Enter
    End Sub

    ''' <summary>
    ''' Each payment mode, whatever its kind, sends Enter to the same bank combo, so the bank is
    ''' picked next regardless of which mode was chosen.
    ''' </summary>
    Private Sub RadioDD_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioDD.KeyDown
        If e.KeyCode = Keys.Enter Then CboBankOld.Focus()
    End Sub

    Private Sub RadioMO_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioMO.Enter
    End Sub

    Private Sub RadioMO_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioMO.KeyDown
        If e.KeyCode = Keys.Enter Then CboBankOld.Focus()
    End Sub

    Private Sub RadioOnline_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioOnline.Enter
    End Sub

    Private Sub RadioOnline_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioOnline.KeyDown
        If e.KeyCode = Keys.Enter Then CboBankOld.Focus()
    End Sub

    Private Sub RadioCredit_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioCredit.Enter
    End Sub

    Private Sub RadioCredit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioCredit.KeyDown
        If e.KeyCode = Keys.Enter Then CboBankOld.Focus()
    End Sub

    ''' <summary>
    ''' BackColorSk gets 1 here and 0 from CboSavNo_Leave, the two values used on entering and
    ''' leaving a field.
    ''' </summary>
    Private Sub TxtChDDNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChDDNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtChDDNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtChDDNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The date is reset to the current time on every Enter, so a date picked earlier is
            ' replaced each time the user passes through the number box.
            DtpChDate.Value = Now
            DtpChDate.Focus()
        End If
    End Sub

    Private Sub DtpChDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpChDate.KeyDown
        If e.KeyCode = Keys.Enter Then TxtRemarks.Focus()
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        LblProcessing.Visible = False
        SKTimer.Enabled = False
        PanelAutoUpdate.Visible = False
        LstAutoUpdate.Items.Clear()
        LstAutoUpdate.Refresh()
        TxtOper_Pass.Text = ""
        ' Disabling PanelSavMast and clearing the operator password means a later return to the
        ' form has to enable the panel again.
        PanelSavMast.Enabled = False

        MainForm.Picture1.Visible = True
        ' The form stays open and only minimizes, so its field values and list contents survive
        ' until something resets them.
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
        MainForm.ViewSet()
    End Sub

    Private Sub CboSavNo_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSavNo.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub emp1()
        With LstCreditCard
            ' ListView.Clear removes the columns as well as the items, so every column has to be
            ' added again after it.
            .Clear()
            .Columns.Add("No", 35, HorizontalAlignment.Right)
            .Columns.Add("CardName", 110, HorizontalAlignment.Left)
            .Columns.Add("Amount", 90, HorizontalAlignment.Right)
            .Columns.Add("F", 20, HorizontalAlignment.Left)
            .Columns.Add("Card_No", 110, HorizontalAlignment.Left)
            .Columns.Add("Card_Date", 80, HorizontalAlignment.Left)
            .Columns.Add("comm%", 75, HorizontalAlignment.Right)
            .Columns.Add("comm", 75, HorizontalAlignment.Right)
            .Columns.Add("AccCode", 75, HorizontalAlignment.Right)
            .Columns.Add("CHARGEAccCode", 75, HorizontalAlignment.Right)
            .Columns.Add("Flag", 50, HorizontalAlignment.Right)
        End With
        With LstBank
            .Clear()
            .Columns.Add("Nos", 35, HorizontalAlignment.Right)
            .Columns.Add("BankName", 110, HorizontalAlignment.Left)
            .Columns.Add("Amount", 90, HorizontalAlignment.Right)
            .Columns.Add("F", 20, HorizontalAlignment.Left)
            .Columns.Add("Chq_No", 110, HorizontalAlignment.Left)
            .Columns.Add("Chq_Date", 80, HorizontalAlignment.Left)
            .Columns.Add("comm%", 75, HorizontalAlignment.Right)
            .Columns.Add("comm", 75, HorizontalAlignment.Right)
            .Columns.Add("AccCode", 75, HorizontalAlignment.Right)
            .Columns.Add("CHARGEAccCode", 75, HorizontalAlignment.Right)
            .Columns.Add("Flag", 50, HorizontalAlignment.Right)
            ' At width 0, CardCode is hidden from the user but still holds a value in each row, at
            ' index 11.
            .Columns.Add("CardCode", 0, HorizontalAlignment.Right)
            .Columns.Add("CardName", 100, HorizontalAlignment.Right)

        End With

        TxtCash.Text = ""
        TxtAdvance.Text = ""
        MsfAdvance.Clear()
        ' Setting Rows.Count to 1 drops every data row from the advance grid and keeps only its
        ' first row.
        MsfAdvance.Rows.Count = 1

        TxtCheque.Text = ""
        TxtCreditCard.Text = ""

    End Sub


End Class
