' Handles the keys, focus and buttons of a tagging screen. Combo boxes open their lists on entry.
' Enter checks a field and moves focus along a set chain, F1 reloads a combo's list from the
' database, and figure fields drop other keys. Codes are read from the text after a backtick in a
' combo, and they key every lookup and list filter here. The stone weight and pieces give a rate
' from HMMCWASTAGE, and the IGI fields take input only for the company codes listed in their
' handlers. The camera buttons share the capture handle hCap: cmdCamara opens the preview, cmdSnap
' saves to `<Node_ID>.jpg` and closes it, and cmdCloseCamara releases it.
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports System.Data.SqlClient

' The control events of the screen: the handlers of its sibling screens
' where they have one for the same control, else the focus colours, Enter to the next field and
' the figures' key filter that its other fields have.
Partial Class frmTagSplit


    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub


    ''' <summary>
    ''' Sending F4 while the combo has focus drops its list open, so an item can be picked with the
    ''' arrow keys alone.
    ''' </summary>
    Private Sub CboCertificate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCertificate.Enter
        SendKeys.Send("{F4}")
    End Sub


    ''' <summary>
    ''' Enter needs a certificate, then takes the default piece count from the chosen sub product
    ''' before moving on to the pieces field.
    ''' </summary>
    Private Sub CboCertificate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCertificate.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboCertificate.Text) = "" Then MsgBox("Fill Certificate") : Exit Sub
            Dim Rs_Pro As SqlDataReader
            ' The sub product code is the text after the first backtick, read with Val. For "RING
            ' `12", InStr finds the backtick at 6, Mid from 7 gives "12", and the code is 12. With
            ' no backtick, InStr gives 0, Mid starts at 1, and Val of a name gives 0, which
            ' matches no row.
            Rs_Pro = SKReader("select * from subproduct where subcode=@Subcode", MainCon, "@Subcode", Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))))
            If Rs_Pro.Read = True Then
                ' Appending "" turns a null pieces column into an empty string, and Val of that is
                ' 0, so a null count shows 0 rather than raising an error.
                TxtPcs.Text = Val(Rs_Pro!pieces & "")
            End If
            ' Focus moves on whether or not a row matched; with no match TxtPcs keeps its previous
            ' value.
            TxtPcs.Focus()
        End If
    End Sub

    Private Sub CboCertificate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCertificate.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub CboCertificate_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCertificate.SelectedIndexChanged
    End Sub


    ''' <summary>
    ''' This uses GotFocus rather than Enter; "{f4}" is the same key as "{F4}" to SendKeys.
    ''' </summary>
    Private Sub CboDesiner_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDesiner.GotFocus
        SendKeys.Send("{f4}")
    End Sub

    ''' <summary>
    ''' Enter checks that the typed or picked designer exists. F1 reloads the list, filtered by the
    ''' metal of the selected sub product.
    ''' </summary>
    Private Sub CboDesiner_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDesiner.KeyDown
        Dim Rs_Pro As SqlDataReader
        If e.KeyCode = Keys.Enter Then
            ' A designer is accepted only if the customer row's category contains SMITH, DEALER or
            ' VENDOR and the row is not flagged 'Y' in de. Null categories and flags are treated
            ' as empty by isnull.
            If Not SKReader("select * from customer where (isnull(Category,'') like '%SMITH%' or isnull(Category,'') like '%DEALER%' or isnull(Category,'') like '%VENDOR%') and isnull(de,'')<>'Y'  and cuscode=@Cuscode", MainCon, "@Cuscode", Val(Trim(Mid(CboDesiner.Text, InStr(Trim(CboDesiner.Text), "`") + 1)))).Read Then
                MsgBox("Desiner does not Exist")
                ' Focus stays on the designer combo, so the chain cannot go past an unknown
                ' designer.
                CboDesiner.Focus()
                Exit Sub
            End If
            CboStSubcode.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            Dim Metals As String = ""
            ' The metal comes from the product that owns the sub product. Top 1 guards the
            ' subquery, which must return at most one value for the equality to hold.
            Rs_Pro = SKReader("Select Metal from Product where ProCode=(Select Top 1 Procode from SubProduct where SubCode=@SubCode)", MainCon, "@SubCode", Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))))
            If Rs_Pro.Read = True Then
                ' The metal is trimmed and upper-cased before it becomes the @Metals filter; a
                ' null metal becomes an empty string.
                Metals = UCase(Trim(Rs_Pro!Metal & ""))
                ' The list is read on TranCon but joins the customer table in MAINDB. Both
                ' databases must be reachable from the same connection. Customer categories
                ' are left out.
                CboDesiner = SKFillCombo1(CboDesiner, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster " & _
                " A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode " & _
                " where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'')=@Metals and isnull(B.Category,'') not like '%Customer%' Order By B.CusName", TranCon, "", 1, "@Metals", Trim(Metals))
            Else
                ' No product row means no metal to filter by, so the list is left as it was.
                MsgBox("Invalid Metal Kindly Check")
            End If
        End If
    End Sub


    Private Sub CboDesiner_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDesiner.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Entry sets the focus colour (1) and opens the list. The Leave handler resets the colour with
    ''' 0.
    ''' </summary>
    Private Sub CboHm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboHm.Enter
        BackColorSk(sender, 1)
        SendKeys.Send("{F4}")
    End Sub

    Private Sub CboHm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboHm.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub CboHm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboHm.SelectedIndexChanged

    End Sub

    Private Sub CboMC_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMC.Enter
        BackColorSk(sender, 1)
        SendKeys.Send("{F4}")
    End Sub

    Private Sub CboMC_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMC.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub CboMC_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboMC.SelectedIndexChanged

    End Sub


    Private Sub CboPCounter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboPCounter.SelectedIndexChanged

    End Sub


    Private Sub CboProName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboProName.SelectedIndexChanged

    End Sub

    Private Sub CboSettings_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSettings.Enter
        BackColorSk(sender, 1)
        SendKeys.Send("{F4}")

    End Sub

    ''' <summary>
    ''' Enter needs a setting, then loads the size list for the selected product before moving to
    ''' the size combo.
    ''' </summary>
    Private Sub CboSettings_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSettings.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboSettings.Text) = "" Then MsgBox("Fill Settings") : Exit Sub
            ' The sizes are those linked to the product in LinkSize, plus the size named NONE,
            ' with inactive rows ('N') left out. The product code is read from after the backtick
            ' in CboProName.
            CboSize = SKFillComboNormal(CboSize, "select SizeName Name from SizeMaster where isnull(active,'')<>'N' and isnull(SizeCode,0) in(Select SizeCode from LinkSize where isnull(Active,'')<>'N' and Isnull(SizeCode,0)>0 and ProCode=@ProCode union Select SizeCode from SizeMaster where isnull(Active,'')<>'N' and Isnull(SizeName,'')='NONE') order by SizeName", MainCon, "", "@ProCode", Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))))
            ' Preselecting the first size lets Enter on CboSize pass its blank check at once. An
            ' empty list leaves the text as it was.
            If CboSize.Items.Count >= 1 Then CboSize.Text = CboSize.Items(0)
            CboSize.Focus()
        End If
    End Sub

    Private Sub CboSettings_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSettings.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub CboSettings_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSettings.SelectedIndexChanged

    End Sub

    Private Sub CboSize_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSize.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CboSize_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSize.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboSize.Text) = "" Then
                MsgBox("Please Fill Size")
                Exit Sub
            End If

            ' For these two company codes the chain goes to the counter combo; for every other
            ' code it goes to the tag type combo.
            If UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Then
                CboPCounter.Focus()
            Else
                CboTagType.Focus()
            End If

        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 runs the same size query as Enter on CboSettings, so a change to the filter has
            ' to be made in both places.
            CboSize = SKFillComboNormal(CboSize, "select SizeName Name from SizeMaster where isnull(active,'')<>'N' and isnull(SizeCode,0) in(Select SizeCode from LinkSize where isnull(Active,'')<>'N' and Isnull(SizeCode,0)>0 and ProCode=@ProCode union Select SizeCode from SizeMaster where isnull(Active,'')<>'N' and Isnull(SizeName,'')='NONE') order by SizeName", MainCon, "", "@ProCode", Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))))
            If CboSize.Items.Count >= 1 Then
                CboSize.Text = CboSize.Items(0)
            End If
        End If
    End Sub

    Private Sub CboStSize_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStSize.Enter
        BackColorSk(sender, 1)
        SendKeys.Send("{F4}")
    End Sub

    Private Sub CboStSize_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStSize.KeyDown
        ' Enter needs a stone size before focus moves to the piece/weight choice combo CboPCW.
        If e.KeyCode = Keys.Enter Then
            If Trim(CboStSize.Text) = "" Then
                MsgBox("Please Fill Stone Size")
                Exit Sub
            End If
            CboPCW.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' The stone size list holds only the size named NONE, so the stone size is always that
            ' entry or typed text.
            CboStSize = FillComboBox1(CboStSize, "select SizeName Name,sizeCode Code from SizeMaster where isnull(active,'')<>'N' and isnull(SizeName,'')='NONE' order by SizeName", MainCon, "", 1)
        End If
    End Sub

    Private Sub CboStSize_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStSize.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub CboStSize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboStSize.SelectedIndexChanged

    End Sub

    Private Sub CboStSubcode_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStSubcode.Enter
        Call BackColorSk(sender, 1)
    End Sub


    Private Sub CboStSubcode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStSubcode.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' F1 lists the active sub products whose metal is 'D' or 'T', under the product code
            ' after the backtick in CboStProcode.
            CboStSubcode = SKFillCombo1(CboStSubcode, "select SubProName Name,Subcode Code from SubProduct where isnull(active,'')<>'N' and isnull(metal,'') in ('D','T') and procode=@Procode order by SubProName", MainCon, "", 1, "@Procode", Val(Trim(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))))
        ElseIf e.KeyCode = Keys.Enter Then
            If Trim(CboStSubcode.Text) = "" Then
                ' No Exit Sub is needed here; with a blank text the Else branch is skipped and
                ' focus stays put.
                MsgBox("Fill Ston Sub ProName")
            Else
                CboStTagType.Focus()
            End If
        End If
    End Sub


    Private Sub CboStSubcode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboStSubcode.SelectedIndexChanged

    End Sub

    Private Sub CboStTagType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStTagType.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboStTagType.Text) = "" Then
                MsgBox("Fill Stone Type")
                Exit Sub
            End If
            ' The stone size list is reloaded before focus moves there, so CboStSize_Enter opens a
            ' fresh list.
            CboStSize = FillComboBox1(CboStSize, "select SizeName Name,sizeCode Code from SizeMaster where isnull(active,'')<>'N' and isnull(SizeName,'')='NONE' order by SizeName", MainCon, "", 1)
            CboStSize.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the active tag types, with the code as the second column.
            CboStTagType = FillComboBox1(CboStTagType, "select Type Name,TagTypeCode Code from TagType where isnull(active,'')<>'N' order by Type", MainCon, "", 1)
        End If
    End Sub

    Private Sub CboWas_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboWas.Enter
        BackColorSk(sender, 1)
        SendKeys.Send("{F4}")
    End Sub

    Private Sub CboWas_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboWas.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub CboWas_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboWas.SelectedIndexChanged

    End Sub


    Private Sub MsfTaged_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfTaged.Click

    End Sub

    ''' <summary>
    ''' Each tick compares the two date pickers on MainForm and ends the program once the from date
    ''' is later than the to date.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            ' The timer is stopped before the message box, because a timer still ticks while a
            ' modal box is open and would stack further boxes.
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub TxtHMpcs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtHMpcs.KeyPress
        ' Digits, backspace and the point pass; any other key is marked handled and never reaches
        ' the box. For example, typing "a" leaves the text unchanged.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> Keys.Back And e.KeyChar <> "." Then e.Handled = True
    End Sub


    Private Sub TxtHMpcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMpcs.Leave
        BackColorSk(sender, 0)
    End Sub



    Private Sub TxtHMpcs_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtHMpcs.TextChanged

    End Sub

    Private Sub TxtHMper_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtHMper.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> Keys.Back And e.KeyChar <> "." Then e.Handled = True
    End Sub


    Private Sub TxtHMper_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMper.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtIGIAmount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIGIAmount.Enter
        BackColorSk(sender, 1)
    End Sub


    Private Sub TxtIGIAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtIGIAmount.KeyPress
        ' Typing in the IGI amount is allowed only when the trimmed, upper-cased compcode is one
        ' of the listed codes. The same list is written out in each IGI handler, so the copies
        ' have to be kept in step.
        If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Then
            Exit Sub
        End If
        ' For any other code every typed character is swallowed, so the amount can only be set by
        ' code, such as the rate handler.
        e.Handled = True
    End Sub


    Private Sub TxtIGIAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIGIAmount.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub TxtIGICt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIGICt.Enter
        BackColorSk(sender, 1)
    End Sub


    Private Sub TxtIGICt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtIGICt.KeyDown
        ' For the listed codes, Enter moves to the IGI rate and Escape goes back to the stone
        ' product combo. Other keys behave normally.
        If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Then
            If e.KeyCode = Keys.Enter Then
                TxtIGIRate.Focus()
            ElseIf e.KeyCode = Keys.Escape Then
                CboStProcode.Focus()
            End If
        Else
            e.Handled = True
        End If
    End Sub


    Private Sub TxtIGICt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtIGICt.KeyPress
        ' The empty Then branch lets keys through for the listed codes; every other code has all
        ' typing dropped.
        If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Then
        Else
            e.Handled = True
        End If
    End Sub


    Private Sub TxtIGICt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIGICt.Leave
        BackColorSk(sender, False)
    End Sub


    Private Sub TxtIGICt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIGICt.TextChanged

    End Sub


    Private Sub TxtIGIRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIGIRate.Enter
        BackColorSk(sender, 1)
    End Sub


    Private Sub TxtIGIRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtIGIRate.KeyDown
        ' For the listed codes, Enter works out the IGI amount and moves to it.
        If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Then
            If e.KeyCode = Keys.Enter Then
                ' With both figures set, the amount is carats times rate rounded to a whole
                ' number: 0.5 and 12000 give "6000", and 0.37 and 1500 give 555 (555.0, so "555").
                If Val(TxtIGICt.Text) <> 0 And Val(TxtIGIRate.Text) <> 0 Then
                    TxtIGIAmount.Text = Format(Val(TxtIGICt.Text) * Val(TxtIGIRate.Text), "0")
                ElseIf Val(TxtIGIRate.Text) <> 0 Then
                    ' With no carat figure, the rate text is copied as a flat amount. With a zero
                    ' rate, the amount is left as it was.
                    TxtIGIAmount.Text = TxtIGIRate.Text
                End If
                TxtIGIAmount.Focus()
            End If
        Else
            e.Handled = True
        End If
    End Sub


    Private Sub TxtIGIRate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtIGIRate.KeyPress
        ' The same company code gate as the carat and amount fields decides whether the rate can
        ' be typed.
        If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Then
            Exit Sub
        End If
        e.Handled = True
    End Sub


    Private Sub TxtIGIRate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIGIRate.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub TxtLotPcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLotPcs.Enter
        BackColorSk(sender, 1)
    End Sub


    Private Sub TxtLotPcs_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles TxtLotPcs.Layout
        BackColorSk(sender, 0)
    End Sub


    Private Sub TxtLotWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLotWt.Enter
        BackColorSk(sender, 1)
    End Sub


    Private Sub TxtLotWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLotWt.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub TxtMCfix_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMCfix.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> Keys.Back And e.KeyChar <> "." Then e.Handled = True
    End Sub


    Private Sub TxtMCfix_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCfix.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub TxtMCgm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMCgm.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> Keys.Back And e.KeyChar <> "." Then e.Handled = True
    End Sub


    Private Sub TxtMCgm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCgm.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub TxtMCpcs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMCpcs.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> Keys.Back And e.KeyChar <> "." Then e.Handled = True
    End Sub


    Private Sub TxtMCpcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCpcs.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub TxtMCper_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMCper.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> Keys.Back And e.KeyChar <> "." Then e.Handled = True
    End Sub


    Private Sub TxtMCper_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCper.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub TxtOrdLine_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOrdLine.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtOrdLine_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOrdLine.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtPcs.Focus()
        End If
    End Sub

    Private Sub TxtOrdLine_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOrdLine.Leave
        BackColorSk(sender, False)
    End Sub



    Private Sub TxtPictName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPictName.KeyDown
        If e.KeyCode = Keys.Enter Then TxtRemarks.Focus()
    End Sub

    Private Sub TxtPictName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPictName.Leave
        PhotoPicture1.Visible = False
    End Sub


    Private Sub TxtPlusPcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPlusPcs.Enter
        BackColorSk(sender, 1)
    End Sub


    Private Sub TxtPlusPcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPlusPcs.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub TxtPlusWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPlusWt.Enter
        BackColorSk(sender, 1)
    End Sub


    Private Sub TxtPlusWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPlusWt.Leave
        BackColorSk(sender, 0)
    End Sub



    Private Sub TxtPurCost_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPurCost.TextChanged

    End Sub

    Private Sub TxtRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRate.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRate.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtTotStWt.Focus()
        End If
    End Sub


    Private Sub TxtStAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtStAmt.KeyPress
        ' Every key press is dropped, so the stone amount cannot be typed and is filled only by
        ' code.
        e.Handled = True
    End Sub


    Private Sub TxtStAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStAmt.Leave
        BackColorSk(sender, 0)
    End Sub



    Private Sub TxtStAmt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtStAmt.TextChanged

    End Sub

    Private Sub TxtStRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStRate.Enter
        Call BackColorSk(sender, 1)
    End Sub


    Private Sub TxtStRate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtStRate.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> Keys.Back And e.KeyChar <> "." Then e.Handled = True
    End Sub


    Private Sub TxtStRate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStRate.Leave
        BackColorSk(sender, 0)
    End Sub


    ''' <summary>
    ''' Enter looks up a stone rate in HMMCWASTAGE under the FIXWASTAGE head before moving to the
    ''' rate field. F1 scales the weight by 5 when the piece/weight choice starts with "C".
    ''' </summary>
    Private Sub TxtStWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStWt.KeyDown
        Dim rs_RS As SqlClient.SqlDataReader
        Dim arr As String
        Dim CDes As Double
        Dim pCode As Double
        If e.KeyCode = Keys.Enter Then
            ' Only the exact text "PIECES" takes the piece branch; any other choice, including
            ' blank, takes the weight branch.
            If CboPCW.Text = "PIECES" Then
                If Val(TxtStPcs.Text) <> 0 Then
                    ' The head named FIXWASTAGE in customer gives the cuscode that keys the
                    ' wastage table. Without that row nothing is looked up.
                    rs_RS = SKDATA("select * from customer where cusname='FIXWASTAGE'", MainCon)
                    If rs_RS.Read Then
                        CDes = 0
                        ' In piece mode the value matched against the FromWeight–ToWeight range is
                        ' the stone piece count. For example, 12 pieces match a 10–20 row.
                        CDes = Val(TxtStPcs.Text)
                        If Not rs_RS("CusCode") Is DBNull.Value Then
                            pCode = Val(rs_RS("cuscode"))
                        End If
                        ' A null or zero cuscode stops the lookup with a message, and focus stays
                        ' on the weight field.
                        If Val(pCode) = 0 Then
                            MsgBox("Create First this Head FIXWASTAGE in AcHeadMaster ")
                            Exit Sub
                        End If
                        ' A blank stone size takes the first list entry so the size code is not
                        ' lost from the filter. Items(0) needs the list to have been loaded.
                        If CboStSize.Text = "" Then
                            CboStSize.Text = CboStSize.Items(0)
                        End If
                        ' A row must match the head, the range, the stone sub product, the size
                        ' code (null as 0), the branch code and not be flagged 'Y' in de. Codes
                        ' come from the text after each combo's backtick.
                        arr = "select * from HMMCWASTAGE where cuscode=@Cuscode and @CDes between fromweight and ToWeight and subcode=@Subcode and isnull(sizecode,0)=@Sizecode and isnull(de,'')<>'Y' and Branch=@Branch "
                        rs_RS = SKReader(arr, MainCon, "@Cuscode", Val(pCode), "@CDes", CDes, "@Subcode", Val(Trim(Mid(CboStSubcode.Text, InStr(Trim(CboStSubcode.Text), "`") + 1))), "@Sizecode", Val(Trim(Mid(CboStSize.Text, InStr(Trim(CboStSize.Text), "`") + 1))), "@Branch", Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))))
                        If rs_RS.Read Then
                            ' A null rate leaves TxtStRate untouched. Otherwise it is shown to two
                            ' places: 350 becomes "350.00".
                            If rs_RS("Rate") IsNot DBNull.Value Then TxtStRate.Text = Format(Val(rs_RS("Rate")), "0.00")
                        End If
                    End If
                End If
            Else
                ' The weight branch needs both weight and pieces, which also keeps the division
                ' below from dividing by zero.
                If Val(TxtStWt.Text) <> 0 And Val(TxtStPcs.Text) <> 0 Then
                    rs_RS = SKDATA("select * from customer where cusname='FIXWASTAGE'", MainCon)
                    If rs_RS.Read Then
                        CDes = 0
                        ' The matched value is the weight per piece to three places: 1.5 over 4
                        ' pieces gives 0.375, which then falls in a 0.3–0.4 row.
                        CDes = Format(Val(TxtStWt.Text) / Val(TxtStPcs.Text), "0.000")
                        If Not rs_RS("CusCode") Is DBNull.Value Then
                            pCode = Val(rs_RS("cuscode"))
                        End If
                        If Val(pCode) = 0 Then
                            MsgBox("Create First this Head FIXWASTAGE in AcHeadMaster ")
                            Exit Sub
                        End If
                        If CboStSize.Text = "" Then
                            CboStSize.Text = CboStSize.Items(0)
                        End If
                        arr = "select * from HMMCWASTAGE where cuscode=@Cuscode and @CDes between fromweight and ToWeight and subcode=@Subcode and isnull(sizecode,0)=@Sizecode and isnull(de,'')<>'Y' and Branch=@Branch "
                        rs_RS = SKReader(arr, MainCon, "@Cuscode", Val(pCode), "@CDes", CDes, "@Subcode", Val(Trim(Mid(CboStSubcode.Text, InStr(Trim(CboStSubcode.Text), "`") + 1))), "@Sizecode", Val(Trim(Mid(CboStSize.Text, InStr(Trim(CboStSize.Text), "`") + 1))), "@Branch", Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))))
                        If rs_RS.Read Then
                            If rs_RS("Rate") IsNot DBNull.Value Then TxtStRate.Text = Format(Val(rs_RS("Rate")), "0.00")
                        End If
                    End If
                End If
            End If
            ' Focus moves to the rate whether or not a rate was found, so a missing row leaves the
            ' earlier rate in place.
            TxtStRate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            If UCase(Mid(Trim(CboPCW.Text), 1, 1)) = "C" Then
                ' F1 multiplies the weight by 5 each time it is pressed, so pressing it twice
                ' scales by 25: 0.4 becomes "2.000", then "10.000".
                TxtStWt.Text = Format(Val(Val(TxtStWt.Text) * 5), "0.000")
            End If
        End If
    End Sub


    Private Sub TxtStWt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtStWt.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> Keys.Back And e.KeyChar <> "." Then e.Handled = True
    End Sub


    Private Sub TxtStWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStWt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTagNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTagNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTagNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTagNo.KeyPress
        ' Each typed character is upper-cased as it arrives, so "ab1" shows as "AB1"; digits and
        ' control keys come back unchanged.
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub

    Private Sub TxtTagNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTagNo.Leave
        BackColorSk(sender, 0)
    End Sub



    Private Sub TxtTagNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTagNo.TextChanged

    End Sub

    Private Sub TxtTotDiaAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDiaAmt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotDiaAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDiaAmt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotDiaWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDiaWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotDiaWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDiaWt.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub TxtTotStAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotStAmt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotStAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotStAmt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotStWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotStWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotStWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotStWt.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub TxtTotStWtGm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotStWtGm.KeyDown

    End Sub


    Private Sub TxtTotStWtGm_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotStWtGm.TextChanged

    End Sub

    Private Sub TxtWasFix_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtWasFix.KeyPress
        ' 8 is the backspace code, the same as Keys.Back in the handlers above.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And e.KeyChar <> "." Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtWasFix_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasFix.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWasPcs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtWasPcs.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And e.KeyChar <> "." Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtWasPcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasPcs.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWasPer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasPer.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter does nothing here; only F1 acts.
            Exit Sub
        End If
        If e.KeyCode = Keys.F1 Then
            ' F1 reloads the tag type combo, not this field, through the conset helper and its own
            ' MainCon.
            CboTagType = conset.FillComboBox(CboTagType, "select Type Name,TagTypeCode Code from TagType where isnull(active,'')<>'N' order by Type", conset.MainCon, "")
        End If
    End Sub

    Private Sub TxtWasPer_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtWasPer.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And e.KeyChar <> "." Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtWasPer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasPer.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWasgm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtWasgm.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And e.KeyChar <> "." Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtWasgm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasgm.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub cmdCloseCamara_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCloseCamara.Click
        Dim CloseCam As Integer
        ' Disconnecting the driver stops the preview before the capture window is sent its closing
        ' message.
        CloseCam = SendMessage(hCap, WM_CAP_DRIVER_DISCONNECT, 0, Nothing)
        SendMessage(hCap, &H10, 0, 0)
        ' Zeroing hCap marks the camera as closed, so a snap needs cmdCamara again to open a new
        ' capture window.
        hCap = 0
        PhotoPicture.Visible = True
        PhotoPicture1.Visible = False
        PhotoPicture.Refresh()
        PhotoPicture1.Refresh()
    End Sub

    ''' <summary>
    ''' The chosen picture is copied in as `&lt;Node_ID&gt;.jpg` and shown. A cancelled dialog or a
    ''' missing file shows the placeholder sksun.jpg instead.
    ''' </summary>
    Private Sub cmdFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFile.Click
        SKOpenFileDialog.ShowDialog()
        ' Dir returns "" for a path that does not exist, so a name typed in the dialog but not on
        ' disk falls back to the placeholder.
        If Trim(SKOpenFileDialog.FileName) = "" Or Dir(SKOpenFileDialog.FileName) = "" Then
            PhotoPicture.Load(SKCurDir & "\sksun.jpg")
        Else
            PhotoPicture.Load(SKCurDir & "\sksun.jpg")
            ' FileCopy overwrites any earlier photo for this node, the same file cmdSnap saves to.
            FileCopy(SKOpenFileDialog.FileName, SKCurDir & "\" & Node_ID & ".jpg")
            PhotoPicture.Load(SKCurDir & "/" & Node_ID & ".jpg")
        End If

        PhotoPicture.Visible = True
        PhotoPicture1.Visible = False
        PhotoPicture.Refresh()
        PhotoPicture1.Refresh()
        TxtRemarks.Focus()
    End Sub

    Private Sub cmdphotoclear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdphotoclear.Click
        ' Clear only swaps the shown image for the placeholder; the node's saved jpg stays on
        ' disk.
        PhotoPicture.Load(SKCurDir & "\sksun.jpg")
    End Sub

    ''' <summary>The focus colour of the fields, as the screen's other fields take it.</summary>
    Private Sub Fields_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBalWt.Enter, TxtHMfix.Enter, TxtHMgm.Enter, TxtHMpcs.Enter, TxtHMper.Enter, TxtMCfix.Enter, TxtMCgm.Enter, TxtMCpcs.Enter, TxtMCper.Enter, TxtPurCost.Enter, TxtStWt.Enter, TxtWasFix.Enter, TxtWasPcs.Enter, TxtWasPer.Enter, TxtWasgm.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub Fields_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave, CboPCounter.Leave, CboProName.Leave, CboSize.Leave, CboStSubcode.Leave, TxtBalPcs.Leave, TxtBalWt.Leave, TxtHMfix.Leave, TxtHMgm.Leave, TxtPurCost.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>Enter goes on to the next field.</summary>
    Private Sub Fields_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMfix.KeyDown, TxtHMgm.KeyDown, TxtHMpcs.KeyDown, TxtHMper.KeyDown, TxtIGIAmount.KeyDown, TxtMCfix.KeyDown, TxtMCgm.KeyDown, TxtMCpcs.KeyDown, TxtMCper.KeyDown, TxtPurCost.KeyDown, TxtWasFix.KeyDown, TxtWasPcs.KeyDown, TxtWasgm.KeyDown
        ' SelectNextControl follows the tab order forwards, takes tab stops only, goes into nested
        ' containers and wraps from the last control to the first.
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, True, True, True, True)
    End Sub

    ''' <summary>The figures take digits, the point and backspace only.</summary>
    Private Sub Figures_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtHMfix.KeyPress, TxtHMgm.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not e.KeyChar = "." Then e.Handled = True
    End Sub

    Private Sub Fields_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSize.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' The still picture is hidden and the preview box is shown at a set size and place. The
    ''' capture window is then made a child of that box at the same size.
    ''' </summary>
    Private Sub cmdCamara_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCamara.Click
        PhotoPicture.Visible = False
        PhotoPicture1.Visible = True
        PhotoPicture1.Width = 500
        PhotoPicture1.Height = 450
        PhotoPicture1.Top = 0
        PhotoPicture1.Left = 195
        PhotoPicture.Refresh()
        PhotoPicture1.Refresh()
        hCap = capCreateCaptureWindow("Take a Camera Shot", &H50000000, 0, 0, PhotoPicture1.Width, PhotoPicture1.Height, PhotoPicture1.Handle.ToInt32(), 0)
        ' A zero handle means no capture window was made, so no driver messages are sent and the
        ' preview box stays empty.
        If hCap <> 0 Then
            SendMessage(hCap, WM_CAP_DRIVER_CONNECT, 0, Nothing)
            ' The preview rate is set before preview is turned on; the value 66 goes to the driver
            ' as given.
            SendMessage(hCap, WM_CAP_SET_PREVIEWRATE, 66, Nothing)
            SendMessage(hCap, WM_CAP_SET_PREVIEW, True, Nothing)
        End If
    End Sub

    Private Sub cmdSnap_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSnap.Click
        Dim Web As New SKWEBCAMARA.SKWEBCAMClass
        ' A snap that saves nothing leaves the file as it was, or missing; its time tells a new shot.
        Dim Shot As Date = Nothing
        ' With no earlier file, Shot keeps the default Date value, so any file found after the
        ' snap counts as new.
        If Dir(SKCurDir & "\" & Node_ID & ".jpg") <> "" Then Shot = FileDateTime(SKCurDir & "\" & Node_ID & ".jpg")
        ' Preview is stopped while the frame is saved and turned back on afterwards.
        SendMessage(hCap, WM_CAP_SET_PREVIEW, 0, Nothing)
        ' The photo is stored as <SKCurDir>\<Node_ID>.jpg. Each snap or file pick on the same
        ' node overwrites the last one. The load below names it with the same case.
        Web.SKWeb(hCap, WM_CAP_FILE_SAVEDIB, 0, SKCurDir & "\" & Node_ID & ".jpg")
        SendMessage(hCap, WM_CAP_SET_PREVIEW, True, Nothing)
        If Dir(SKCurDir & "\" & Node_ID & ".jpg") <> "" AndAlso FileDateTime(SKCurDir & "\" & Node_ID & ".jpg") <> Shot Then PhotoPicture.Load(SKCurDir & "/" & Node_ID & ".jpg")
        ' The camera is closed right after each snap, which also hides the preview box and shows
        ' the still picture.
        cmdCloseCamara_Click(cmdCloseCamara, e)
        TxtRemarks.Focus()
    End Sub
End Class
