' Handles the keys, focus changes and buttons of the internal tag transfer screen. Combo boxes are
' filled on F1 (and on F3 after a password) with entries that carry a code after a backtick. Enter
' moves through branch, product, sub-product, size and then counter or tag type. Most text fields
' call BackColorSk with 1 on Enter and 0 on Leave, and many share a key filter for figures.
' Password prompts go through the shared FrmMsgBox: MsgMessage, MsgTitle and MsgShow are set
' before ShowDialog, and MsgReturn is read after it. CmdStart walks the SubCodes of four tables
' and runs ten update routines on each, with SKBar and LBLPROCESS showing progress.
Imports System.Data.SqlClient

' The control events of the screen: the handlers of its sibling screens
' where they have one for the same control, else the focus colours, Enter to the next field and
' the figures' key filter that its other fields have.
Partial Class FrmTagInternalTransfer


    ''' <summary>
    ''' Opens the piece-change panel in a fresh state: the bar goes back to 0 and the label to its
    ''' not-started text, so a following CmdStart run begins from a clean display.
    ''' </summary>
    Private Sub Button3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        FramePieceChange.Visible = True
        SKBar.Value = 0
        LBLPROCESS.Text = "No Start"


    End Sub


    ''' <summary>
    ''' Only hides the panel and leaves SKBar and LBLPROCESS as they are; Button3 resets both when
    ''' it opens the panel again.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        FramePieceChange.Visible = False
    End Sub


    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        ' Enter will not move on while the branch is blank; otherwise focus jumps straight to the
        ' sub-product combo.
        If e.KeyCode = Keys.Enter Then
            If Trim(CboBranch.Text) = "" Then
                MsgBox("Fill Branch")
                Exit Sub
            End If
            CboSubProName.Focus()
        ElseIf e.KeyCode = Keys.F3 Then
            ' F3 asks for a password through the shared dialog. The globals set here are read by
            ' FrmMsgBox, and the typed text comes back in MsgReturn.
            MsgMessage = "Enter Password"
            MsgTitle = "T.Admin"
            FrmMsgBox.TxtInput.PasswordChar = "*"
            FrmMsgBox.TxtInput.Text = ""
            MsgShow = "3"
            FrmMsgBox.ShowDialog()
            ' FrmMsgBox is one shared instance, so the "*" mask is taken off after it closes;
            ' otherwise it would still be set for the next prompt that uses the dialog.
            FrmMsgBox.TxtInput.PasswordChar = ""
            ' Both sides are upper-cased, so the check ignores case, and only the typed text is
            ' trimmed. On a mismatch the message shows and the branch list stays unchanged.
            If UCase(Trim(MsgReturn)) = UCase(SKPARAMCONTROL("EDITPASSWORD", "PARAMTEXT")) Then
            Else
                MsgBox("Invalid Password")
                Exit Sub
            End If
            ' With the right password the list holds every branch whose active flag is not 'N'; a
            ' NULL flag counts as active through isnull.
            CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by rno", MainCon, "")
        ElseIf e.KeyCode = Keys.F1 Then
            ' For the four listed company codes, F1 offers branch code 1 alone, and F3 with the
            ' password is the way to reach the other branches.
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode=1 order by rno", MainCon, "")
            Else
                ' For other companies, DEFAULTBRANCHCODE decides the list. A value of 0, or text
                ' that is not a number, lists all active branches by name. Any other value lists
                ' that branch first with Rno 1 and the rest after it with Rno 2. Example:
                ' DEFAULTBRANCHCODE 3 with branches 1, 3 and 5 gives 3 first, then 1 and 5.
                CboBranch = SKFillCombo(CboBranch, CStr(IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(@Branch) union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(@Branch) order by rno")), MainCon, "", "@Branch", Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))))
            End If
        End If
    End Sub


    Private Sub CboProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProName.Enter
        Call BackColorSk(sender, 1)
        ' Sending F4 opens the combo's drop-down list as soon as the field takes focus.
        SendKeys.Send("{F4}")
    End Sub

    Private Sub CboProName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProName.KeyDown
        Dim Reader As SqlDataReader

        If e.KeyCode = Keys.Enter Then
            If Trim(CboProName.Text) = "" Then
                MsgBox("Fill ProName")
                Exit Sub
            End If
            ' Codes are read from the text after the backtick. "RING`12" gives InStr 5, Mid from 6
            ' and Val 12. Text with no backtick makes InStr 0, so Mid takes the whole text and Val
            ' of a name gives 0. That 0 means no counter is chosen, and the counter check is
            ' skipped.
            If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                ' Looks for an active product with this code on the chosen counter; no row means
                ' the product and the counter disagree.
                Reader = SKReader("select * from Product where isnull(active,'')<>'N' and isnull(PCounter,0)=@PCounter and Procode=@Procode", MainCon, "@PCounter", Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))), "@Procode", Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))))
                If Reader.Read = False Then
                    ' The mismatch can be overridden. No is the default button, so Enter declines
                    ' and keeps focus on the product; Yes goes on as if the two matched.
                    If MsgBox("Product and Counter MisMatch Are You Allow", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "T.Admin") = vbNo Then
                        CboProName.Focus()
                        Exit Sub
                    End If
                End If
            End If
            ' The sub-product list is filled for the chosen product before focus moves there, so
            ' the next field starts with matching choices only.
            CboSubProName = SKFillCombo(CboSubProName, "select SubProName Name,Subcode Code from SubProduct where isnull(active,'')<>'N' and procode=@Procode order by SubProName", MainCon, "", "@Procode", Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))))
            CboSubProName.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 narrows the product list to the chosen counter when one is set (code above 0);
            ' otherwise it lists every active product.
            If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                CboProName = SKFillCombo1(CboProName, "select Proname Name,Procode Code from Product where isnull(active,'')<>'N' and isnull(PCounter,0)=@PCounter", MainCon, "", 1, "@PCounter", Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))))
            Else
                CboProName = FillComboBox1(CboProName, "select Proname Name,Procode Code from Product where isnull(active,'')<>'N' ", MainCon, "", 1)
            End If
        End If
    End Sub

    Private Sub CboSize_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSize.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CboSize_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSize.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter stops with a message while the size is blank.
            If Trim(CboSize.Text) = "" Then
                MsgBox("Please Fill Size")
                Exit Sub
            End If

            ' The two listed company codes go on to the counter combo; every other company skips
            ' it and goes to the tag type.
            If UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Then
                CboPCounter.Focus()
            Else
                CboTagType.Focus()
            End If

        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 lists the active sizes linked to the chosen product plus the size named NONE, so
            ' a product with no linked size still offers NONE. The list is sorted by name.
            CboSize = SKFillComboNormal(CboSize, "select SizeName Name from SizeMaster where isnull(active,'')<>'N' and isnull(SizeCode,0) in(Select SizeCode from LinkSize where isnull(Active,'')<>'N' and Isnull(SizeCode,0)>0 and ProCode=@ProCode union Select SizeCode from SizeMaster where isnull(Active,'')<>'N' and Isnull(SizeName,'')='NONE') order by SizeName", MainCon, "", "@ProCode", Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))))
            ' The first size is preselected; with an empty list the text is left as typed.
            If CboSize.Items.Count >= 1 Then
                CboSize.Text = CboSize.Items(0)
            End If
        End If
    End Sub

    Private Sub CboStSubcode_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStSubcode.Enter
        Call BackColorSk(sender, 1)
    End Sub


    Private Sub ChkManualTag_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkManualTag.CheckedChanged

    End Sub


    Private Sub FrameWastage_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FrameWastage.Enter

    End Sub


    Private Sub TxtDealerTagID_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDealerTagID.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub TxtDealerTagID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDealerTagID.TextChanged

    End Sub


    Private Sub TxtHMpcs_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtHMpcs.KeyPress
        ' Each key is tested on its own: digits, backspace (code 8) and "." pass, and anything
        ' else is dropped by setting Handled. Typing "a" leaves the text unchanged.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And e.KeyChar <> "." Then e.Handled = True
    End Sub


    Private Sub TxtHMpcs_Leave(sender As Object, e As System.EventArgs) Handles TxtHMpcs.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub TxtHMper_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtHMper.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And e.KeyChar <> "." Then e.Handled = True
    End Sub


    Private Sub TxtHMper_Leave(sender As Object, e As System.EventArgs) Handles TxtHMper.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub TxtLotPcs_Enter(sender As Object, e As System.EventArgs) Handles TxtLotPcs.Enter
        BackColorSk(sender, 1)
    End Sub


    ''' <summary>
    ''' The colour is reset on each layout pass of this field, not when it loses focus.
    ''' </summary>
    Private Sub TxtLotPcs_Layout(sender As Object, e As System.Windows.Forms.LayoutEventArgs) Handles TxtLotPcs.Layout
        BackColorSk(sender, 0)
    End Sub


    Private Sub TxtLotWt_Enter(sender As Object, e As System.EventArgs) Handles TxtLotWt.Enter
        BackColorSk(sender, 1)
    End Sub


    Private Sub TxtLotWt_Leave(sender As Object, e As System.EventArgs) Handles TxtLotWt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMCfix_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMCfix.KeyPress
        ' The same digit, point and backspace filter as the HM fields, applied to the
        ' making-charge figures.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And e.KeyChar <> "." Then e.Handled = True
    End Sub


    Private Sub TxtMCfix_Leave(sender As Object, e As System.EventArgs) Handles TxtMCfix.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMCgm_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMCgm.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And e.KeyChar <> "." Then e.Handled = True
    End Sub


    Private Sub TxtMCgm_Leave(sender As Object, e As System.EventArgs) Handles TxtMCgm.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMCpcs_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMCpcs.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And e.KeyChar <> "." Then e.Handled = True
    End Sub


    Private Sub TxtMCpcs_Leave(sender As Object, e As System.EventArgs) Handles TxtMCpcs.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMCper_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMCper.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And e.KeyChar <> "." Then e.Handled = True
    End Sub


    Private Sub TxtMCper_Leave(sender As Object, e As System.EventArgs) Handles TxtMCper.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPlusPcs_Enter(sender As Object, e As System.EventArgs) Handles TxtPlusPcs.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPlusPcs_Leave(sender As Object, e As System.EventArgs) Handles TxtPlusPcs.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPlusWt_Enter(sender As Object, e As System.EventArgs) Handles TxtPlusWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPlusWt_Leave(sender As Object, e As System.EventArgs) Handles TxtPlusWt.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub TxtPrintFormat_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPrintFormat.Enter
        BackColorSk(sender, 1)
    End Sub


    Private Sub TxtPrintFormat_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPrintFormat.KeyDown
        ' F1 unlocks FrameWastage only after the typed text matches SUPERVISORPASSWORD, compared
        ' without regard to case as in the branch prompt. A wrong password leaves the frame
        ' disabled and focus where it was.
        If e.KeyCode = Keys.F1 Then
            MsgMessage = "Enter Password for Wastage, Making Charge and Hallmark Edit"
            MsgTitle = "M.Rajan"
            FrmMsgBox.TxtInput.PasswordChar = "*"
            FrmMsgBox.TxtInput.Text = ""

            MsgShow = "3"
            FrmMsgBox.ShowDialog()
            FrmMsgBox.TxtInput.PasswordChar = ""

            If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("SUPERVISORPASSWORD", "PARAMTEXT")) Then
                MsgBox("Invalid Password")
                Exit Sub
            End If
            FrameWastage.Enabled = True
            CboWas.Focus()
        ElseIf e.KeyCode = Keys.F3 Then

            Dim Loca As String

            Dim Was As String
            Dim howmany, i, K, j As Integer
            ' F3 prints a wastage offer label. The two percentages go into the label text as
            ' typed, and the count sets how many times the print batch is launched.
            Loca = Trim(InputBox("Previous Wastage"))
            Was = Trim(InputBox("Offer Wastage"))
            howmany = Val(InputBox("How Many Print"))
            ' Val of a blank or cancelled box is 0, so cancelling the count stops before any file
            ' is written.
            If howmany <= 0 Then Exit Sub

            ' Output mode rewrites BarCode.Txt on each F3, so it holds only this label's lines.
            ' File number 1 is closed before the batch file reuses the same number.
            FileOpen(1, SKCurDir & "\BarCode.Txt", OpenMode.Output, OpenAccess.Write, , Len(1))

            PrintLine(1, Chr(2) & "e")
            PrintLine(1, Chr(2) & "O0215")
            PrintLine(1, Chr(2) & "f280")
            PrintLine(1, Chr(2) & "L")
            PrintLine(1, "C0001")
            PrintLine(1, "D11")
            PrintLine(1, "PD")
            PrintLine(1, "H12")
            ' The previous wastage and the offer each go on a line of their own, followed by %.
            ' Inputs 12 and 8 print as "VA   12%" and "Only 8%".
            PrintLine(1, "191100200650005" & "VA   " & Loca & "%")
            PrintLine(1, "191100400710005" & "    ____")

            PrintLine(1, "191100200450005" & "Only " & Was & "%")
            PrintLine(1, "E")
            FileClose(1)

            ' The batch file is written only when it is missing, so an existing one is reused as
            ' is. It types BarCode.txt to Prn.
            If Dir(SKCurDir & "\BarCode.Bat") = "" Then
                FileOpen(1, SKCurDir & "\BarCode.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
                PrintLine(1, "type """ & SKCurDir & "\BarCode.txt"">Prn")
                PrintLine(1, "Exit")
                FileClose(1)
            End If

            ' Each launch of the batch sends the label once, so a count of 3 runs the batch three
            ' times. After every tenth launch an empty loop of 10001 steps runs and i starts again
            ' at 0.
            For K = 1 To howmany
                Call Shell("""" & SKCurDir & "\BarCode.Bat""", vbMinimizedFocus)
                i = i + 1
                If i = 10 Then
                    For j = 0 To 10000
                    Next
                    i = 0
                End If
            Next
        End If
    End Sub


    Private Sub TxtPrintFormat_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPrintFormat.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub TxtPrintFormat_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPrintFormat.TextChanged

    End Sub

    Private Sub TxtRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRate.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter jumps straight to TxtTotStWt rather than to the next control in tab order.
            TxtTotStWt.Focus()
        End If
    End Sub


    Private Sub TxtRemarks_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRemarks.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub TxtSalRate_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSalRate.TextChanged

    End Sub

    Private Sub TxtStAmt_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtStAmt.KeyPress
        ' Every key is discarded, so the amount cannot be typed and changes only when code sets
        ' its Text.
        e.Handled = True
    End Sub

    Private Sub TxtStAmt_Leave(sender As Object, e As System.EventArgs) Handles TxtStAmt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTagNo_Enter(sender As Object, e As System.EventArgs) Handles TxtTagNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtWasPer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasPer.KeyDown
        ' Enter does nothing in this field; F1 refills CboTagType with the active tag types sorted
        ' by type.
        If e.KeyCode = Keys.Enter Then
            Exit Sub
        End If
        If e.KeyCode = Keys.F1 Then
            CboTagType = conset.FillComboBox(CboTagType, "select Type Name,TagTypeCode Code from TagType where isnull(active,'')<>'N' order by Type", conset.MainCon, "")
        End If
    End Sub

    ''' <summary>The focus colour of the fields, as the screen's other fields take it.</summary>
    Private Sub Fields_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboLot.Enter, CboSubProductTo.Enter, TxtBalWt.Enter, TxtHMfix.Enter, TxtHMgm.Enter, TxtHMpcs.Enter, TxtHMper.Enter, TxtMCfix.Enter, TxtMCgm.Enter, TxtMCpcs.Enter, TxtMCper.Enter, TxtPurCost.Enter, TxtWasFix.Enter, TxtWasPcs.Enter, TxtWasPer.Enter, TxtWasgm.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub Fields_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave, CboPCounter.Leave, CboProName.Leave, CboSize.Leave, CboStSubcode.Leave, CboSubProductTo.Leave, TxtBalPcs.Leave, TxtBalWt.Leave, TxtHMfix.Leave, TxtHMgm.Leave, TxtPurCost.Leave
        ' The counterpart of Fields_Enter: BackColorSk with 0 restores the colour when any listed
        ' control loses focus.
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>Enter goes on to the next field.</summary>
    Private Sub Fields_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfTransfer.KeyDown, TxtHMfix.KeyDown, TxtHMgm.KeyDown, TxtHMpcs.KeyDown, TxtHMper.KeyDown, TxtMCfix.KeyDown, TxtMCgm.KeyDown, TxtMCpcs.KeyDown, TxtMCper.KeyDown, TxtPurCost.KeyDown, TxtWasFix.KeyDown, TxtWasPcs.KeyDown, TxtWasgm.KeyDown
        ' The arguments mean: move forward, tab stops only, include controls inside nested
        ' containers, and wrap from the last control to the first.
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, True, True, True, True)
    End Sub

    ''' <summary>The figures take digits, the point and backspace only.</summary>
    Private Sub Figures_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtHMfix.KeyPress, TxtHMgm.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not e.KeyChar = "." Then e.Handled = True
    End Sub

    Private Sub Fields_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProductTo.SelectedIndexChanged

    End Sub

    Private Sub CmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdStart.Click
        Dim SQLCOMM As String, i As Integer
        With MsfTaged
            ' Collects SubCodes from Taged, nontaged and Sales in this database and from
            ' SubProduct in MAINDB. Union all keeps every row it finds.
            SQLCOMM = "Select SubCode from Taged with (nolock) union all select SubCode from nontaged with (nolock) union all select SubCode from Sales with (nolock) union all Select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) "
            Dim SkConMain As New SqlClient.SqlConnection
            ' A separate connection on TranStr is opened just for this read. It is closed once the
            ' rows are bound to MsfTaged, before the per-row updates run.
            SkConMain.ConnectionString = TranStr
            SkConMain.Open()
            Dim SkCmdMain As New SqlClient.SqlDataAdapter(SQLCOMM, SkConMain)
            Dim SkDsMain As New DataSet
            ' The DataSet table name ends in Node_ID, and the grid is bound through that same
            ' name.
            SkCmdMain.Fill(SkDsMain, "SKTaged" & Node_ID)
            ' DataSource is set to Nothing first, so the grid drops its previous binding before it
            ' takes the new table.
            .DataSource = Nothing
            .DataSource = SkDsMain.Tables("SKTaged" & Node_ID)
            SkConMain.Close()
            ' The bar's maximum is the row count and its Value is the 0-based index. With 250 rows
            ' the bar ends at 249 and the label reads "Processing 249 Out of 250".
            SKBar.Maximum = .Rows.Count
            For i = 0 To .Rows.Count - 1
                ' Each row's SubCode goes through the ten routines in this fixed order before the
                ' next row starts.
                TagUpDate(Val(.Item(i, "SubCode") & ""))
                TagStoneUpDate(Val(.Item(i, "SubCode") & ""))
                NonTagUpDate(Val(.Item(i, "SubCode") & ""))
                NonTagStoneUpDate(Val(.Item(i, "SubCode") & ""))
                SalUpDate(Val(.Item(i, "SubCode") & ""))
                SalStoneUpDate(Val(.Item(i, "SubCode") & ""))
                OthUpDate(Val(.Item(i, "SubCode") & ""))
                OthStoneUpDate(Val(.Item(i, "SubCode") & ""))
                InspUpDate(Val(.Item(i, "SubCode") & ""))
                InspStoneUpDate(Val(.Item(i, "SubCode") & ""))
                SKBar.Value = i
                SKBar.Refresh()
                LBLPROCESS.Text = "Processing " & i & " Out of " & .Rows.Count
                ' DoEvents lets the bar and label repaint, and lets the form handle input between
                ' rows, since the whole run happens inside this click.
                Application.DoEvents()
            Next i
        End With
        LBLPROCESS.Text = "Updation Over"
    End Sub
End Class
