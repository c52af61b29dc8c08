' FrmDiscountMaster: more handlers, as its twin FrmIncentiveMasterS has
' them (the tag type list, the hidden diamond-piece boxes, Exit), the Enter keys of its other
' lists and boxes in the screen's order, and View.
Partial Public Class FrmDiscountMaster
    ''' <summary>Enter lists the products of the chosen groups, as F1 on the product list does.</summary>
    Private Sub LstProductGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstProductGroup.KeyDown
        If e.KeyCode = Keys.Enter Then
            Call LstProduct_KeyDown(LstProduct, New KeyEventArgs(Keys.F1))
            LstProduct.Focus()
        End If
    End Sub

    Private Sub LstTagType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstTagType.KeyDown
        If e.KeyCode = Keys.Enter Then
            LstDesigner.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads tag types and leaves out rows marked inactive with 'N'. A null active
            ' flag counts as active.
            LstTagType = FillCheckedListBox(LstTagType, "select Type Name,TagTypecode Code from TagType where isnull(active,'')<>'N' order by Type", MainCon, "ALL")
        End If
    End Sub

    Private Sub TxtMaxDPcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMaxDPcs.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Max diamond weight is pieces times the to-weight. For example, 4 pieces and 0.125
            ' give "0.500". Val turns text that is not numeric into 0, so a blank field gives
            ' "0.000".
            TxtMaxDWt.Text = Format(Val(Val(TxtMaxDPcs.Text) * Val(TxtToWt.Text)), "0.000")
            TxtMaxDWt.Focus()
        End If
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' Exit only minimizes the form, so the entered filters stay for the next time it is shown.
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    ''' <summary>The saved slabs of the chosen lists.</summary>
    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Call FillDatas(True)
    End Sub

    ''' <summary>Enter moves on in the screen's entry order; the hidden boxes follow their tab order.</summary>
    Private Sub NextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstSubProduct.KeyDown, TxtRange.KeyDown, TxtMinDpcs.KeyDown, TxtMinDWt.KeyDown, TxtMaxDWt.KeyDown, TxtMinAmt.KeyDown, TxtMaxAmt.KeyDown, TxtSmith.KeyDown, DtpDueDate.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        Select Case True
            Case sender Is LstSubProduct : LstSize.Focus()
            Case sender Is TxtRange : TxtFrWt.Focus()
            Case sender Is TxtMinDpcs : TxtMinDWt.Text = Format(Val(Val(TxtMinDpcs.Text) * Val(TxtToWt.Text)), "0.000") : TxtMinDWt.Focus()
            Case sender Is TxtMinDWt : TxtMaxDPcs.Focus()
            Case sender Is TxtMaxDWt : TxtMinAmt.Focus()
            Case sender Is TxtMinAmt : TxtMaxPcs.Focus()
            Case sender Is TxtMaxAmt : TxtSmith.Focus()
            Case sender Is TxtSmith : DtpDueDate.Focus()
            Case sender Is DtpDueDate : TxtMaxPcs.Focus()
        End Select
    End Sub
End Class
