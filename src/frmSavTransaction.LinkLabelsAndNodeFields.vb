' Forwards link-label clicks on this form to the matching command-button handlers, passing the
' button as sender so each link acts like its button. Text boxes call BackColorSk with 1 on Enter
' and 0 on Leave to mark the field that has focus. F3 in the node field brings up FrmDateChange.
' F3 in the bank-charges field sends a test print through SKPrint. Escape in the auto-update list
' stops SKTimer and hides its panel. When the credit option loses focus, a bank charge is worked
' out from TxtAmount at a rate picked by company code.
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class frmSavTransaction
    Inherits System.Windows.Forms.Form

    Private Sub CboFind_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboFind.SelectedIndexChanged

    End Sub


    ''' <summary>
    ''' The button is passed as sender and the link's own event args are reused, so CmdAdd_Click
    ''' runs as if the button had been clicked.
    ''' </summary>
    Private Sub LinklblAdd_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        CmdAdd_Click(CmdAdd, e)
    End Sub

    Private Sub LinklblExit_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        CmdExit_Click(CmdExit, e)
    End Sub

    Private Sub LinklblView_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        CmdView_Click(CmdView, e)
    End Sub
    Private Sub LinklblPwdClear_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinklblPwdClear.LinkClicked
        cmdPwdClear_Click(cmdPwdClear, e)
    End Sub


    Private Sub LinklblHandImport_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinklblHandImport.LinkClicked
        ' Import runs only when the trimmed company code is exactly AEJ12, compared
        ' case-sensitively, unlike the uppercased comparisons in RadioCredit_LostFocus. For any
        ' other company the click does nothing.
        If Trim(compcode) <> "AEJ12" Then Exit Sub
        CmdHandImPort_Click(CmdHandImPort, e)
    End Sub

    Private Sub LinklblHandExport_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinklblHandExport.LinkClicked
        CmdHandExport_Click(CmdHandExport, e)
    End Sub

    Private Sub LinklblTxtFileImport_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinklblTxtFileImport.LinkClicked
        cmdtxtfileimport_Click(cmdtxtfileimport, e)
    End Sub


    Private Sub TxtPortNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPortNo.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPortNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPortNo.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtNodeNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNodeNo.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtNodeNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtNodeNo.KeyDown
        If e.KeyCode = Keys.F3 Then
            ' MainForm.VISIBLES runs before the date-change form appears. If that form is already
            ' visible, it is restored to normal size and raised instead of being shown again.
            MainForm.VISIBLES()
            If FrmDateChange.Visible = False Then
                FrmDateChange.Show()
            Else
                FrmDateChange.WindowState = FormWindowState.Normal
                FrmDateChange.BringToFront()
            End If
        End If
    End Sub

    Private Sub TxtNodeNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNodeNo.Leave
        Call BackColorSk(sender, 0)
    End Sub


    Private Sub TxtTotIns_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotIns.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotIns_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotIns.Leave
        Call BackColorSk(sender, 0)
    End Sub


    Private Sub TxtTotIns_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTotIns.TextChanged

    End Sub



    Private Sub DataProduct_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataProduct.CellContentClick

    End Sub

    Private Sub TxtTotAmount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotAmount.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotAmount.Leave
        Call BackColorSk(sender, 0)
    End Sub


    Private Sub LstAutoUpdate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstAutoUpdate.KeyDown
        ' Escape clears the list, disables SKTimer and hides PanelAutoUpdate together, so no
        ' further updates are driven while the panel is hidden.
        If e.KeyCode = Keys.Escape Then
            LstAutoUpdate.Items.Clear()
            SKTimer.Enabled = False
            PanelAutoUpdate.Visible = False
        End If
    End Sub
    Private Sub TxtOper_Pass_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TxtOper_Pass.MouseClick
    End Sub

    Private Sub TxtOper_Pass_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtOper_Pass.TextChanged
    End Sub
    Private Sub TxtBankchargesOld_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBankchargesOld.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtBankchargesOld_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBankchargesOld.KeyDown
        ' Enter skips straight to the cheque/DD number field.
        If e.KeyCode = Keys.Enter Then
            TxtChDDNo.Focus()
        ElseIf e.KeyCode = Keys.F3 Then
            ' TestPrint is True only while SKPrint.Print runs and is reset right after, so only
            ' this call prints with the flag set.
            TestPrint = True
            ' The test goes to the printer last chosen in SKPrintDialog, with the copy count
            ' forced to one whatever the dialog held.
            SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
            SKPrint.PrinterSettings.Copies = 1
            SKPrint.Print()
            TestPrint = False
        End If
    End Sub

    ''' <summary>
    ''' Despite its name, this handler is attached to TxtBankchargesOld.Leave.
    ''' </summary>
    Private Sub TxtBankcharges_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBankchargesOld.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub RadioCredit_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioCredit.LostFocus
        If RadioCredit.Checked = True Then
            ' For this group of company codes the rate is tiered by amount. For example, an amount
            ' of 1500 gives 15, and 2500 gives 50. Format with "0" drops decimals, so 1234 gives
            ' 12.34, shown as 12.
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "CPRVK" Or UCase(Trim(compcode)) = "CPRPP" Or UCase(Trim(compcode)) = "CPRPK" Or UCase(Trim(compcode)) = "CPRRP" Or UCase(Trim(compcode)) = "CPRSK" Or UCase(Trim(compcode)) = "CPRSY" Or UCase(Trim(compcode)) = "CPRER" Or UCase(Trim(compcode)) = "CPRSV" Or UCase(Trim(compcode)) = "CPRTC" Or UCase(Trim(compcode)) = "CPRSG" Or UCase(Trim(compcode)) = "CPRCO" Then
                ' Val returns 0 for empty or non-numeric text, so a blank amount yields a charge
                ' of "0".
                If Val(TxtAmount.Text) <= 2000 Then
                    TxtBankchargesOld.Text = Format(Val(Val(TxtAmount.Text) * 0.01), "0")
                Else
                    TxtBankchargesOld.Text = Format(Val(Val(TxtAmount.Text) * 0.02), "0")
                End If
            Else
                ' Codes outside both lists get a flat 2%, so 3000 gives 60. For codes in this list
                ' the bank-charges text is left as it was, neither recalculated nor cleared.
                If Not (UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7") Then
                    TxtBankchargesOld.Text = Format(Val(Val(TxtAmount.Text) * 0.02), "0")
                End If
            End If
            ' After a credit entry, focus moves to the bank selection so the bank can be chosen
            ' next.
            CboBankOld.Focus()
        Else
            ' When credit is not selected, any earlier charge is cleared, and the bank field is
            ' skipped by jumping to the cheque/DD number.
            TxtBankchargesOld.Text = ""
            TxtChDDNo.Focus()
        End If
    End Sub

End Class
