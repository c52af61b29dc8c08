' Handles keyboard, focus and mouse events for the estimate form's stone-entry fields, covering
' both the plain controls and the set whose names end in P, which share most handlers through
' multi-control Handles clauses. The numeric text boxes filter keystrokes. Every Leave handler
' calls BackColorSk with 0, while the remarks and P-set product/subproduct Enter handlers pass 1.
' Stone rows live in LstSt: Enter pulls the selected row back into the entry fields and removes
' it, Delete only removes it, and both renumber the remaining rows and call Calc. Combo contents
' come from SQL built here and passed to FillComboBox with MainCon, and several branches depend on
' the trimmed, upper-cased compcode.
Partial Public Class FrmEstimate
    Inherits System.Windows.Forms.Form

    Private Sub CboStSubcode_Leave(sender As Object, e As System.EventArgs) Handles CboStSubcode.Leave, CboStSubcodeP.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub CboPCW_Leave(sender As Object, e As System.EventArgs) Handles CboPCW.Leave, CboPCWP.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboSize_Leave(sender As Object, e As System.EventArgs) Handles CboSize.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboStSize_Leave(sender As Object, e As System.EventArgs) Handles CboStSize.Leave, CboStSizeP.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Lets through only keys where IsNumeric(KeyChar) is true (the digits), backspace (code 8) and
    ''' "."; anything else, such as "a" or "-", is marked handled and never reaches the box. The
    ''' rate, weight and tax boxes below use the same filter.
    ''' </summary>
    Private Sub TxtStPcs_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtStPcs.KeyPress, TxtStPcsP.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not e.KeyChar = "." Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtStPcs_Leave(sender As Object, e As System.EventArgs) Handles TxtStPcs.Leave, TxtStPcsP.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtStRate_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtStRate.KeyPress, TxtStRateP.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not e.KeyChar = "." Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtStRate_Leave(sender As Object, e As System.EventArgs) Handles TxtStRate.Leave, TxtStRateP.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtStWt_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtStWt.KeyPress, TxtStWtP.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not e.KeyChar = "." Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtStWt_Leave(sender As Object, e As System.EventArgs) Handles TxtStWt.Leave, TxtStWtP.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtStTaxs_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtStTaxs.KeyPress, TxtStTaxsP.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not e.KeyChar = "." Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtStTaxs_Leave(sender As Object, e As System.EventArgs) Handles TxtStTaxs.Leave, TxtStTaxsP.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Every keystroke is swallowed, so the amount cannot be typed; it is only filled by code, such
    ''' as the LstSt Enter handler.
    ''' </summary>
    Private Sub TxtStAmt_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtStAmt.KeyPress, TxtStAmtP.KeyPress
        e.Handled = True
    End Sub
    Private Sub TxtStAmt_Leave(sender As Object, e As System.EventArgs) Handles TxtStAmt.Leave, TxtStAmtP.Leave
        BackColorSk(sender, 0)
    End Sub


    ''' <summary>
    ''' Double-clicking grid column 13 lets the user overwrite that row's rate through an input box,
    ''' behind a password prompt for the listed company codes.
    ''' </summary>
    Private Sub MsfPU_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles MsfPU.MouseDoubleClick
        If MsfPU.Col = 13 Then
            Dim rt As Double
            ' For these compcode values the rate may only be changed after the password stored
            ' under the RATEPASSWORD parameter is entered.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                MsgMessage = "Enter Password for Rate" : MsgTitle = "R.Mohan"
                FrmMsgBox.TxtInput.PasswordChar = "*"
                FrmMsgBox.TxtInput.Text = ""
                ' MsgShow, MsgMessage and MsgTitle are set before ShowDialog, and the typed value
                ' is read back from MsgReturn afterwards.
                MsgShow = "3"
                FrmMsgBox.ShowDialog()
                ' The mask is cleared after the dialog closes, so later uses of FrmMsgBox show
                ' their input as typed.
                FrmMsgBox.TxtInput.PasswordChar = ""
                ' The comparison ignores case, and the typed value is trimmed while the stored
                ' parameter is only upper-cased; on a mismatch nothing in the grid changes.
                If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("RATEPASSWORD", "PARAMTEXT")) Then
                    MsgBox("Invalid Password") : Exit Sub
                End If
            End If
            ' Val turns blank or non-numeric input into 0, which the next line rejects; any
            ' nonzero value, negative included, is accepted.
            rt = Val(InputBox("Enter the Rate"))
            If Val(rt) = 0 Then MsgBox("Invalid Rate") : Exit Sub
            MsfPU.Row = MsfPU.Row : MsfPU.Col = 13
            MsfPU.Focus()
            ' The rate is stored with two decimals, e.g. an entry of 7.5 becomes "7.50".
            MsfPU(MsfPU.Row, 13) = Format(Val(rt), "0.00")
            ' Hands control to the grid's KeyDown handler with E1, so whatever that handler does
            ' after a key press also runs after the new rate is written.
            MsfPU_KeyDown(MsfPU, E1)
        End If
    End Sub

    Private Sub MsfPU_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MsfPU.Validating

    End Sub

    Private Sub TxtEstSAmount_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtEstSAmount.TextChanged

    End Sub

    Private Sub CboStProcode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboStProcode.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Escape returns focus to the product combo, Enter reloads the selected stone row into the
    ''' entry fields for editing, and Delete drops the row; both Enter and Delete renumber the rows
    ''' and recalculate.
    ''' </summary>
    Private Sub LstSt_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles LstSt.KeyDown
        Dim i As Integer = 0, j As Integer
        With LstSt
            If e.KeyCode = Keys.Escape Then CboStProcode.Focus() : Exit Sub
            If e.KeyCode = Keys.Enter Then
                With LstSt
                    If .SelectedItems.Count = 0 Then Exit Sub
                    j = .SelectedItems(0).Index
                    ' Sub-item columns hold pieces (5), rate (7), amount before tax (8), tax (17)
                    ' and amount (18), each reformatted to the shown decimals.
                    TxtStPcs.Text = Format(Val(.Items(j).SubItems(5).Text), "0")
                    TxtStRate.Text = Format(Val(.Items(j).SubItems(7).Text), "0.00")
                    TxtStAmtWOTax.Text = Format(Val(.Items(j).SubItems(8).Text), "0.00")
                    TxtStTaxs.Text = Format(Val(.Items(j).SubItems(17).Text), "0.00")
                    TxtStAmt.Text = Format(Val(.Items(j).SubItems(18).Text), "0.00")
                    ' Column 12 is the unit flag: "C" selects CARAT and takes the weight from
                    ' column 20, while "G" and any other value take it from column 19, as GRAM or
                    ' PIECES.
                    If UCase(Trim(.Items(j).SubItems(12).Text)) = "C" Then
                        CboPCW.Text = "CARAT"
                        TxtStWt.Text = Format(Val(.Items(j).SubItems(20).Text), "0.000")
                    ElseIf UCase(Trim(.Items(j).SubItems(12).Text)) = "G" Then
                        CboPCW.Text = "GRAM"
                        TxtStWt.Text = Format(Val(.Items(j).SubItems(19).Text), "0.000")
                    Else
                        CboPCW.Text = "PIECES"
                        TxtStWt.Text = Format(Val(.Items(j).SubItems(19).Text), "0.000")
                    End If
                    ' Columns 34 and 35 are copied back into the form-level Certificate and PC
                    ' fields, so they stay with the row once it is re-added.
                    Certificate = Trim(.Items(j).SubItems(34).Text)
                    PC = Val(Trim(.Items(j).SubItems(35).Text & ""))
                    ' The code is the number after the backtick in column 9, e.g. "RUBY`42" gives
                    ' 42; with no backtick InStr returns 0, so Val reads the whole text. Each
                    ' combo is refilled with just that one code and its first item is selected.
                    CboStProcode = FillComboBox(CboStProcode, "select ProName Name,ProCode Code from Product with (nolock) where isnull(Active,'')<>'N' and isnull(metal,'') in('T','D') and Procode in(" & Val(Mid(.Items(j).SubItems(9).Text, InStr(Trim(.Items(j).SubItems(9).Text), "`") + 1)) & ") order by ProName", MainCon, "")
                    If CboStProcode.Items.Count > 0 Then CboStProcode.Text = CboStProcode.Items(0)
                    CboStSubcode = FillComboBox(CboStSubcode, "select SubProName Name,Subcode Code from SubProduct with (nolock) where isnull(Active,'')<>'N' and Subcode=" & Val(Mid(.Items(j).SubItems(10).Text, InStr(Trim(.Items(j).SubItems(10).Text), "`") + 1)) & " order by SubProName", MainCon, "")
                    If CboStSubcode.Items.Count > 0 Then CboStSubcode.Text = CboStSubcode.Items(0)
                    CboStSize = FillComboBox1(CboStSize, "select SizeName Name,sizeCode Code from SizeMaster with (nolock) where isnull(Active,'')<>'N'  and SizeCode=" & Val(Mid(.Items(j).SubItems(27).Text, InStr(Trim(.Items(j).SubItems(27).Text), "`") + 1)) & " order by SizeName", MainCon, "NONE", 1)
                    If CboStSize.Items.Count > 0 Then CboStSize.Text = CboStSize.Items(0)
                    ' The row is removed before renumbering, so re-adding it after editing does
                    ' not leave a duplicate; e.g. serials 1, 2, 3 with row 2 taken out become 1,
                    ' 2.
                    .SelectedItems(0).Remove()
                    For i = 1 To .Items.Count
                        .Items(i - 1).Text = i
                    Next
                    ' Calc runs after the removal, so the totals exclude the row now being edited.
                    Calc() : TxtStPcs.Focus()
                End With
                Exit Sub
            End If

            ' Only the first selected row is removed, even if several are selected; the remaining
            ' rows are then renumbered from 1 and Calc is rerun.
            If e.KeyCode = Keys.Delete And .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()
                For i = 1 To .Items.Count
                    .Items(i - 1).Text = i
                Next
                Calc()
            End If
        End With
    End Sub
    ''' <summary>
    ''' Swallows typed characters for both lists, so only the KeyDown keys act on them.
    ''' </summary>
    Private Sub LstSt_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles LstSt.KeyPress, LstStP.KeyPress
        e.Handled = True
    End Sub


    Private Sub TxtStAmt_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtStAmt.TextChanged

    End Sub


    Private Sub CboCashExchange_Click(sender As Object, e As EventArgs) Handles CboCashExchange.Click
    End Sub

    Private Sub CboCashExchange_Enter(sender As Object, e As EventArgs) Handles CboCashExchange.Enter
        ' Sending F4 to a combo box opens its drop-down list as soon as it gets focus.
        SendKeys.Send("{F4}")
    End Sub

    Private Sub TxtWasPer_TextChanged(sender As Object, e As EventArgs) Handles TxtWasPer.TextChanged

    End Sub

    Private Sub TxtWasPer_Validated(sender As Object, e As EventArgs) Handles TxtWasPer.Validated

    End Sub

    Private Sub TxtWasPer_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TxtWasPer.Validating

    End Sub


    Private Sub CboPRemarks_Enter(sender As Object, e As EventArgs) Handles CboPRemarks.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter for the listed company codes refuses a blank remark and keeps focus here; for other
    ''' codes, Enter does nothing. F1 loads the active product names as choices.
    ''' </summary>
    Private Sub CboPRemarks_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboPRemarks.KeyDown
        If e.KeyCode = Keys.Enter Then
            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Then
                If Trim(CboPRemarks.Text) = "" Then MsgBox("Invalid Remarks") : CboPRemarks.Focus() : Exit Sub
            Else
                Exit Sub
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            CboPRemarks = FillComboBoxNormal(CboPRemarks, "Select ProName Name from Product with (nolock) where isnull(Active,'')<>'N' Order by Name", MainCon, "")
        End If
    End Sub

    Private Sub CboPRemarks_Leave(sender As Object, e As EventArgs) Handles CboPRemarks.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboStProcodeP_Enter(sender As Object, e As EventArgs) Handles CboStProcodeP.Enter
        BackColorSk(sender, 1) : SendKeys.Send("{F4}")
    End Sub

    Private Sub CboStProcodeP_Leave(sender As Object, e As EventArgs) Handles CboStProcodeP.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboStProcodeP_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboStProcodeP.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Takes the product code after the backtick, e.g. "RING`15" gives 15; a code of 0
            ' means nothing usable was chosen, so no subproduct list is built.
            If Val(Trim(Mid(CboStProcodeP.Text, InStr(Trim(CboStProcodeP.Text), "`") + 1))) = 0 Then Exit Sub
            Dim Str As String
            Str = ""
            ' Subproducts with metal T for the chosen product come first, then the metal D ones
            ' are appended with union all; a row cannot be both T and D, so the two halves never
            ' overlap.
            Str = "select SubProName Name,Subcode Code from SubProduct with (nolock) where isnull(Active,'')<>'N' and isnull(metal,'') in ('T') " & _
            " and procode=" & Val(Trim(Mid(CboStProcodeP.Text, InStr(Trim(CboStProcodeP.Text), "`") + 1))) & " "
            ' For these codes the D subproducts are limited to the subcodes listed in the
            ' DIAMONDSUBCODES parameter text, which is inserted into the SQL as is.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                Str = Str & " union all select SubProName Name,Subcode Code from SubProduct with (nolock) where isnull(Active,'')<>'N' and isnull(metal,'') in ('D') and subcode in(" & Trim(SKPARAMCONTROL("DIAMONDSUBCODES", "ParamText")) & ")  and procode=" & Val(Trim(Mid(CboStProcodeP.Text, InStr(Trim(CboStProcodeP.Text), "`") + 1))) & " "
            Else
                Str = Str & " union all select SubProName Name,Subcode Code from SubProduct with (nolock) where isnull(Active,'')<>'N' and isnull(metal,'') in ('D') and procode=" & Val(Trim(Mid(CboStProcodeP.Text, InStr(Trim(CboStProcodeP.Text), "`") + 1))) & " "
            End If
            ' The trailing order by sorts the whole combined list by name, not only the second
            ' half.
            Str = Str & " order by SubProName"
            CboStSubcodeP = FillComboBox(CboStSubcodeP, Str, MainCon, "")
            CboStSubcodeP.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' For the same codes F1 lists only products that have an active D subproduct from the
            ' parameter list or any active T subproduct; other codes list every active T or D
            ' product.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                Dim Str As String = ""
                Str = "Select Procode from SubProduct with (nolock) where isnull(Active,'')<>'N' and isnull(metal,'') in ('D') and subcode in(" & Trim(SKPARAMCONTROL("DIAMONDSUBCODES", "ParamText")) & ") "
                Str = Str & " union Select Procode from SubProduct with (nolock) where isnull(Active,'')<>'N' and isnull(metal,'') in ('T') "
                CboStProcodeP = FillComboBox(CboStProcodeP, "select ProName Name,ProCode Code from Product with (nolock) where isnull(Active,'')<>'N' and isnull(metal,'') in('T','D') and Procode in(" & Str & ") order by ProName", MainCon, "")
            Else
                CboStProcodeP = FillComboBox(CboStProcodeP, "select ProName Name,ProCode Code from Product with (nolock) where isnull(Active,'')<>'N' and isnull(metal,'') in('T','D') order by ProName", MainCon, "")
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape runs calc1 and then calcS before switching to tab index 1.
            calc1()
            calcS()
            TabEstimate.SelectedIndex = 1
        End If
    End Sub
    Private Sub CboStSubcodeP_Enter(sender As Object, e As EventArgs) Handles CboStSubcodeP.Enter
        BackColorSk(sender, 1) : SendKeys.Send("{F4}")
    End Sub
End Class
