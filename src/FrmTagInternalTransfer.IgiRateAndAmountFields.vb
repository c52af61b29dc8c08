' Lets IGI rate and amount be typed only when the trimmed, upper-cased company code is in a fixed
' list repeated in three handlers, and blocks keystrokes otherwise. Pressing Enter in the amount
' box removes any earlier IGI charge row from LstAdd. It then loads the IGI charges subproduct
' into CboStSubcode and fills the stone-entry fields one after another, firing each field's
' KeyDown handler in turn, so the amount is added as a one-piece, zero-weight row priced at that
' amount.
Partial Public Class FrmTagInternalTransfer
    Inherits System.Windows.Forms.Form

    Private Sub TxtIGIRate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtIGIRate.KeyPress
        ' Only the listed company codes may type a rate; any other code falls through, and the
        ' keystroke is discarded.
        If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Then
            Exit Sub
        End If
        e.Handled = True
    End Sub

    ''' <summary>
    ''' The leave and enter handlers call BackColorSk with 0 on leave and 1 on enter.
    ''' </summary>
    Private Sub TxtIGIRate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIGIRate.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtIGIAmount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIGIAmount.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtIGIAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtIGIAmount.KeyDown
        ' This uses the same company list as the KeyPress handlers, so Enter does nothing for
        ' companies that cannot type here.
        If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Then
            If e.KeyCode = 13 Then
                ' Val gives 0 for blank or non-numeric text, so an empty amount just moves focus
                ' on without adding or removing a row.
                If Val(TxtIGIAmount.Text) = 0 Then
                    CboStSubcode.Focus()
                    Exit Sub
                End If
                ' An empty or non-numeric parameter gives 0 from Val and stops here, before any
                ' existing row is touched.
                If Val(IGIChargesSubCode) <= 0 Then
                    MsgBox("Invalid IGI Charges SubCode, Kindly UpDate ParamControl")
                    Exit Sub
                End If
                With LstAdd
REMOVE_ADDITIONAL:
                    ' The For bound is read only once, so after RemoveAt the loop restarts through
                    ' the label instead of stepping past a shifted item or running off the end.
                    ' Every row whose column 9 matches the IGI subcode is removed, so pressing
                    ' Enter again replaces the charge rather than adding a second one.
                    For i As Integer = 0 To .Items.Count - 1
                        If Val(.Items.Item(i).SubItems(9).Text) = Val(IGIChargesSubCode) Then
                            .Items.RemoveAt(i)
                            GoTo REMOVE_ADDITIONAL
                        End If
                    Next
                End With
                ' The query keeps only active subproducts with metal D or T whose SubCode equals
                ' the parameter, so a valid setup yields exactly one item.
                CboStSubcode = FillComboBox1(CboStSubcode, "select SubProName Name,Subcode Code from SubProduct where isnull(active,'')<>'N' and isnull(metal,'') in ('D','T') and SubCode=" & Val(IGIChargesSubCode) & " order by SubProName", MainCon, "", 1)
                ' Old IGI rows are already gone at this point, so if the lookup fails the list is
                ' left with no IGI charge.
                If CboStSubcode.Items.Count = 1 Then
                    CboStSubcode.Text = CboStSubcode.Items.Item(0)
                    ' Each field is set and then its KeyDown handler is called with E1, in the
                    ' same order as manual entry. For an amount of 250 this gives PIECES, 1 piece,
                    ' weight 0 and rate 250.
                    CboStSubcode_KeyDown(CboStSubcode, E1)
                    CboPCW.Text = "PIECES"
                    Call CboPCW_KeyDown(CboPCW, E1)
                    TxtStPcs.Text = 1
                    Call TxtStPcs_KeyDown(TxtStPcs, E1)
                    TxtStWt.Text = 0
                    Call TxtStWt_KeyDown(TxtStWt, E1)
                    TxtStRate.Text = Val(TxtIGIAmount.Text)
                    Call TxtStRate_KeyDown(TxtStRate, E1)
                    Call TxtStAmt_KeyDown(TxtStAmt, E1)
                Else
                    MsgBox("IGI Charges SubCode Problem, Kindly Call Vendor")
                End If
            Else
            End If
        Else
            ' For companies not in the list, the key event is marked handled.
            e.Handled = True
        End If
    End Sub

    Private Sub TxtIGIAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtIGIAmount.KeyPress
        ' This is the same list as the rate box, so amount digits pass only for these companies.
        If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Then
            Exit Sub
        End If
        e.Handled = True
    End Sub

    Private Sub TxtIGIAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIGIAmount.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
