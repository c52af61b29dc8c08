' Handles keyboard entry and focus on the tag update form. Most fields call BackColorSk with 1
' when they gain focus and 0 when they lose it. Several combo boxes open their drop-down on entry,
' check their text when Enter is pressed, reload their lists from SQL queries, and then move focus
' to the next field. The camera handlers share the capture-window handle hCap: cmdCamara creates
' it, cmdSnap uses it, and cmdCloseCamara releases it and resets it to 0. Photos are kept as one
' file per node, named from SKCurDir and Node_ID.
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports Microsoft.VisualBasic.Compatibility.VB6
Partial Public Class frmTagedPCUpDate
    Inherits System.Windows.Forms.Form

#Region " LOst Control"
    ''' <summary>
    ''' Upper-cases each typed character before the box receives it, so tag numbers are entered in
    ''' capitals whatever the keyboard state.
    ''' </summary>
    Private Sub TxtTagNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTagNo.KeyPress
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub
    Private Sub TxtTagNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTagNo.Leave
        BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' The focus handlers follow one pattern: BackColorSk gets the control with 1 when focus
    ''' arrives and with 0 when it leaves.
    ''' </summary>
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
    ''' <summary>
    ''' Lets through only characters IsNumeric accepts, backspace (code 8) and "."; any other key,
    ''' Enter included, is marked handled and never reaches the box. The KeyDown event still fires
    ''' for those keys.
    ''' </summary>
    Private Sub TxtWasFix_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtWasFix.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And e.KeyChar <> "." Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtWasFix_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasFix.Leave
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
    Private Sub TxtWasPcs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtWasPcs.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And e.KeyChar <> "." Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtWasPcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasPcs.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtWasPer_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtWasPer.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And e.KeyChar <> "." Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtWasPer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasPer.Leave
        BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' Compares the two date pickers on MainForm on every tick; once the from-date passes the
    ''' to-date the program shows a message and stops.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            ' The timer is stopped before the modal message box, so further ticks cannot raise
            ' more boxes while the first is open. End then closes the whole process.
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub
#End Region


#Region " Gota Wasta Hallmark Miss "
    ''' <summary>
    ''' Sending F4 to the newly focused combo opens its drop-down list, so the user can pick with
    ''' the arrow keys straight away.
    ''' </summary>
    Private Sub CboWas_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboWas.Enter
        BackColorSk(sender, 1)
        SendKeys.Send("{F4}")
    End Sub
    ''' <summary>
    ''' On Enter, the trimmed, upper-cased choice decides which of the four value boxes is shown and
    ''' focused. Other keys do nothing here.
    ''' </summary>
    Private Sub CboWas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboWas.KeyDown
        ' All four boxes are hidden first, so after the choice changes only the box for the
        ' current choice stays visible.
        If e.KeyCode = Keys.Enter Then
            TxtWasFix.Visible = False
            TxtWasgm.Visible = False
            TxtWasPcs.Visible = False
            TxtWasPer.Visible = False
            ' Example: the text " gm " trims and upper-cases to "GM", so only TxtWasgm is shown
            ' and focused; "%" selects the percent box.
            If UCase(Trim(CboWas.Text)) = "%" Then
                TxtWasPer.Visible = True
                TxtWasPer.Focus()
            ElseIf UCase(Trim(CboWas.Text)) = "GM" Then
                TxtWasgm.Visible = True
                TxtWasgm.Focus()
            ElseIf UCase(Trim(CboWas.Text)) = "FIX" Then
                TxtWasFix.Visible = True
                TxtWasFix.Focus()
            ElseIf UCase(Trim(CboWas.Text)) = "PCS" Then
                TxtWasPcs.Visible = True
                TxtWasPcs.Focus()
            ElseIf UCase(Trim(CboWas.Text)) = "NO" Then
                ' "NO" skips the value entry. Following "NO" through the chain gives CboWas, then
                ' CboMC, then CboHm, then TxtRemarks.
                CboMC.Focus()
            Else
                ' On any other text, focus stays on the combo and every value box remains hidden.
                MsgBox("Invalid Selecion")
            End If
        End If
    End Sub
    Private Sub CboWas_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboWas.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboWas_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboWas.SelectedIndexChanged

    End Sub
    Private Sub CboHm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboHm.Enter
        BackColorSk(sender, 1)
        SendKeys.Send("{F4}")
    End Sub
    ''' <summary>
    ''' Same selection rules as CboWas; here "NO" ends the chain by moving to TxtRemarks.
    ''' </summary>
    Private Sub CboHm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboHm.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtHMfix.Visible = False
            TxtHMgm.Visible = False
            TxtHMpcs.Visible = False
            TxtHMper.Visible = False

            If UCase(Trim(CboHm.Text)) = "%" Then
                TxtHMper.Visible = True
                TxtHMper.Focus()
            ElseIf UCase(Trim(CboHm.Text)) = "GM" Then
                TxtHMgm.Visible = True
                TxtHMgm.Focus()
            ElseIf UCase(Trim(CboHm.Text)) = "FIX" Then
                TxtHMfix.Visible = True
                TxtHMfix.Focus()
            ElseIf UCase(Trim(CboHm.Text)) = "PCS" Then
                TxtHMpcs.Visible = True
                TxtHMpcs.Focus()
            ElseIf UCase(Trim(CboHm.Text)) = "NO" Then
                TxtRemarks.Focus()
            Else
                MsgBox("Invalid Selecion")
            End If

        End If
    End Sub
    Private Sub CboHm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboHm.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboHm_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboHm.SelectedIndexChanged

    End Sub
    Private Sub CboMC_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMC.Enter
        BackColorSk(sender, 1)
        SendKeys.Send("{F4}")
    End Sub
    ''' <summary>
    ''' Same selection rules as CboWas; here "NO" moves on to CboHm.
    ''' </summary>
    Private Sub CboMC_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMC.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtMCfix.Visible = False
            TxtMCgm.Visible = False
            TxtMCpcs.Visible = False
            TxtMCper.Visible = False


            If UCase(Trim(CboMC.Text)) = "%" Then
                TxtMCper.Visible = True
                TxtMCper.Focus()
            ElseIf UCase(Trim(CboMC.Text)) = "GM" Then
                TxtMCgm.Visible = True
                TxtMCgm.Focus()
            ElseIf UCase(Trim(CboMC.Text)) = "FIX" Then
                TxtMCfix.Visible = True
                TxtMCfix.Focus()
            ElseIf UCase(Trim(CboMC.Text)) = "PCS" Then
                TxtMCpcs.Visible = True
                TxtMCpcs.Focus()
            ElseIf UCase(Trim(CboMC.Text)) = "NO" Then
                CboHm.Focus()
            Else
                MsgBox("Invalid Selecion")
            End If

        End If
    End Sub
    Private Sub CboMC_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMC.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboMC_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMC.SelectedIndexChanged
    End Sub
#End Region

#Region " Stone Tag Type "
    Private Sub CboTagType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTagType.SelectedIndexChanged
    End Sub
    ''' <summary>
    ''' Enter with blank text stops with a message and leaves focus here. Otherwise the size list is
    ''' loaded before focus moves to it. F1 reloads the tag types from active TagType rows.
    ''' </summary>
    Private Sub CboStTagType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStTagType.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboStTagType.Text) = "" Then
                MsgBox("Fill Stone Type")
                Exit Sub
            End If
            ' The query keeps only active SizeMaster rows named 'NONE', so the stone size list
            ' holds that size alone. The filled combo returned by FillComboBox1 is assigned back
            ' to CboStSize.
            CboStSize = FillComboBox1(CboStSize, "select SizeName Name,sizeCode Code from SizeMaster where isnull(active,'')<>'N' and isnull(SizeName,'')='NONE' order by SizeName", MainCon, "", 1)
            CboStSize.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboStTagType = FillComboBox1(CboStTagType, "select Type Name,TagTypeCode Code from TagType where isnull(active,'')<>'N' order by Type", MainCon, "", 1)
        End If
    End Sub
    Private Sub CboStSize_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStSize.Enter
        BackColorSk(sender, 1)
        SendKeys.Send("{F4}")
    End Sub
    ''' <summary>
    ''' Enter requires a stone size before moving to CboPCW. F1 reloads the list with the same
    ''' 'NONE'-only query used by the tag type handler.
    ''' </summary>
    Private Sub CboStSize_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStSize.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboStSize.Text) = "" Then
                MsgBox("Please Fill Stone Size")
                Exit Sub
            End If
            CboPCW.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboStSize = FillComboBox1(CboStSize, "select SizeName Name,sizeCode Code from SizeMaster where isnull(active,'')<>'N' and isnull(SizeName,'')='NONE' order by SizeName", MainCon, "", 1)
        End If
    End Sub
    Private Sub CboStSize_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStSize.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboStSize_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStSize.SelectedIndexChanged
    End Sub
    Private Sub CboPCW_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPCW.SelectedIndexChanged
    End Sub
    Private Sub TxtStAmt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStAmt.TextChanged
    End Sub

#End Region

#Region " Camara Photo "
    ''' <summary>
    ''' Win32 call that closes the capture window once the camera is shut.
    ''' </summary>
    Private Declare Function DestroyWindow Lib "user32" (ByVal hWnd As Integer) As Integer

    ''' <summary>
    ''' Swaps the stored photo box for the live preview box, placed at a fixed 500 by 450 size, then
    ''' creates a capture window inside it and starts the preview.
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
        ' The capture window is a child of PhotoPicture1 and takes its current size. The returned
        ' handle goes into hCap, which the snap and close handlers read.
        hCap = capCreateCaptureWindow("Take a Camera Shot", &H50000000, 0, 0, PhotoPicture1.Width, PhotoPicture1.Height, PhotoPicture1.Handle.ToInt32(), 0)
        ' When creation fails, hCap is 0 and no driver is connected. The preview box stays visible
        ' but blank.
        If hCap <> 0 Then
            SendMessage(hCap, WM_CAP_DRIVER_CONNECT, 0, Nothing)
            ' The preview rate is given in milliseconds between frames, so 66 gives about 15
            ' frames a second.
            SendMessage(hCap, WM_CAP_SET_PREVIEWRATE, 66, Nothing)
            SendMessage(hCap, WM_CAP_SET_PREVIEW, True, Nothing)
        End If
    End Sub
    Private Sub cmdCloseCamara_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCloseCamara.Click
        Dim CloseCam As Integer
        ' The disconnect message is sent even when hCap is 0; the result is kept in CloseCam and
        ' not read.
        CloseCam = SendMessage(hCap, WM_CAP_DRIVER_DISCONNECT, 0, Nothing)
        If hCap <> 0 Then DestroyWindow(hCap)
        ' Resetting hCap to 0 means a repeated close skips DestroyWindow, and a snap after closing
        ' has no window to capture from.
        hCap = 0
        PhotoPicture.Visible = True
        PhotoPicture1.Visible = False
        PhotoPicture.Refresh()
        PhotoPicture1.Refresh()
    End Sub
    ''' <summary>
    ''' Needs an open camera from cmdCamara. The snap closes the camera itself, so each further shot
    ''' needs cmdCamara again.
    ''' </summary>
    Private Sub cmdSnap_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSnap.Click
        Dim Web As New SKWEBCAMARA.SKWEBCAMClass
        ' A snap that saves nothing (no capture window) leaves the file as it was, or missing; the
        ' file's time tells a new shot from an older photo.
        Dim Shot As Date = Nothing
        If Dir(SKCurDir & "\" & Node_ID & ".jpg") <> "" Then Shot = FileDateTime(SKCurDir & "\" & Node_ID & ".jpg")
        ' Preview is switched off while the frame is saved and switched back on afterwards, so the
        ' saved image is not taken during a preview update.
        SendMessage(hCap, WM_CAP_SET_PREVIEW, 0, Nothing)
        ' The photo is stored as <SKCurDir>\<Node_ID>.jpg. Each snap or file pick on the same
        ' node overwrites the last one. The load below names it with the same case.
        Web.SKWeb(hCap, WM_SAVEDIB, 0, SKCurDir & "\" & Node_ID & ".jpg")
        SendMessage(hCap, WM_CAP_SET_PREVIEW, True, Nothing)
        ' Loads only when the file now exists and its time differs from the one recorded before
        ' the snap. Example: no earlier file gives Shot = Nothing, so any new file loads. An
        ' unchanged file keeps the old picture.
        If Dir(SKCurDir & "\" & Node_ID & ".jpg") <> "" AndAlso FileDateTime(SKCurDir & "\" & Node_ID & ".jpg") <> Shot Then PhotoPicture.Load(SKCurDir & "/" & Node_ID & ".jpg")
        ' Closing right after the snap releases the device and puts the stored photo box back in
        ' view.
        cmdCloseCamara_Click(cmdCloseCamara, e)
        TxtRemarks.Focus()
    End Sub
    ''' <summary>
    ''' Shows the placeholder image sksun.jpg. The node's saved jpg file on disk is not removed
    ''' here.
    ''' </summary>
    Private Sub cmdphotoclear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdphotoclear.Click
        PhotoPicture.Load(SKCurDir & "\sksun.jpg")
    End Sub
    ''' <summary>
    ''' The dialog result is not checked; only the chosen file name and whether that file exists
    ''' decide what happens.
    ''' </summary>
    Private Sub cmdFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFile.Click
        SKOpenFileDialog.ShowDialog()
        ' An empty name or a file that cannot be found shows the placeholder and copies nothing.
        If Trim(SKOpenFileDialog.FileName) = "" Or Dir(SKOpenFileDialog.FileName) = "" Then
            PhotoPicture.Load(SKCurDir & "\sksun.jpg")
        Else
            ' The placeholder is shown first. The chosen file is then copied over
            ' <SKCurDir>\<Node_ID>.jpg and loaded from that copy, not from its original place.
            PhotoPicture.Load(SKCurDir & "\sksun.jpg")
            FileCopy(SKOpenFileDialog.FileName, SKCurDir & "\" & Node_ID & ".jpg")
            PhotoPicture.Load(SKCurDir & "/" & Node_ID & ".jpg")
        End If

        ' Whatever the outcome, the stored photo box is shown and the live preview box hidden, as
        ' after a snap.
        PhotoPicture.Visible = True
        PhotoPicture1.Visible = False
        PhotoPicture.Refresh()
        PhotoPicture1.Refresh()
        TxtRemarks.Focus()
    End Sub


    Private Sub TxtPictName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPictName.KeyDown
        If e.KeyCode = Keys.Enter Then TxtRemarks.Focus()
    End Sub
    ''' <summary>
    ''' Hides only the preview box. hCap and the capture window are left as they are until
    ''' cmdCloseCamara runs.
    ''' </summary>
    Private Sub TxtPictName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPictName.Leave
        PhotoPicture1.Visible = False
    End Sub
#End Region

#Region " Settings Selection "
    Private Sub CboSettings_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSettings.Enter
        BackColorSk(sender, 1)
        SendKeys.Send("{F4}")

    End Sub
    ''' <summary>
    ''' Enter with a blank setting stops with a message. Otherwise the size list is rebuilt for the
    ''' chosen product, preselected and focused.
    ''' </summary>
    Private Sub CboSettings_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSettings.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboSettings.Text) = "" Then MsgBox("Fill Settings") : Exit Sub
            ' Sizes are those linked to the product in LinkSize, plus the active 'NONE' size. The
            ' product code is the number after the backtick: "RING`12" gives InStr 5, Mid from
            ' position 6 gives "12", and Val gives 12. Text with no backtick makes Val read the
            ' whole text, which gives 0 for "RING".
            CboSize = FillComboBoxNormal(CboSize, "select SizeName Name from SizeMaster where isnull(active,'')<>'N' and isnull(SizeCode,0) in(Select SizeCode from LinkSize where isnull(Active,'')<>'N' and Isnull(SizeCode,0)>0 and ProCode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & " union Select SizeCode from SizeMaster where isnull(Active,'')<>'N' and Isnull(SizeName,'')='NONE') order by SizeName", MainCon, "")
            ' The first size is preselected when the list has any; an empty list leaves CboSize's
            ' text as it was.
            If CboSize.Items.Count >= 1 Then CboSize.Text = CboSize.Items(0)
            CboSize.Focus()
        End If
    End Sub
    Private Sub CboSettings_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSettings.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboSettings_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSettings.SelectedIndexChanged
    End Sub
#End Region

#Region " Purchase cost calculation"
    Private Sub TxtPurCost_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPurCost.TextChanged
    End Sub

#End Region

#Region " Certificate Flctuaction "

    ''' <summary>
    ''' Opens the drop-down on entry. Unlike most combos here, no BackColorSk call is made on entry,
    ''' though Leave does make one.
    ''' </summary>
    Private Sub CboCertificate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCertificate.Enter
        SendKeys.Send("{F4}")
    End Sub

    ''' <summary>
    ''' Enter with blank text stops with a message. Otherwise the piece count is taken from the
    ''' chosen sub-product, and focus moves to TxtPcs.
    ''' </summary>
    Private Sub CboCertificate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCertificate.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboCertificate.Text) = "" Then MsgBox("Fill Certificate") : Exit Sub
            Dim Rs_Pro As SqlDataReader
            ' The sub-product code is parsed from CboSubProName the same way as the product code
            ' in the settings handler (the number after the backtick).
            Rs_Pro = SKDATA("select * from subproduct where subcode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & "", MainCon)
            If Rs_Pro.Read = True Then
                ' A null pieces value becomes "" and Val gives 0. When no row matches, TxtPcs
                ' keeps its current text.
                TxtPcs.Text = Val(Rs_Pro!pieces & "")
            End If
            TxtPcs.Focus()
        End If
    End Sub
    Private Sub TxtHMpcs_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMpcs.TextChanged

    End Sub
#End Region

#Region " Designer "

    Private Sub CboDesiner_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDesiner.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' This combo opens its drop-down on GotFocus instead of Enter; "{f4}" works the same as
    ''' "{F4}".
    ''' </summary>
    Private Sub CboDesiner_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDesiner.GotFocus
        SendKeys.Send("{f4}")
    End Sub
    ''' <summary>
    ''' Enter checks that the chosen code names a customer whose category contains SMITH, DEALER or
    ''' VENDOR and whose de is not 'Y'. F1 fills the list with account heads for the sub-product's
    ''' metal.
    ''' </summary>
    Private Sub CboDesiner_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDesiner.KeyDown
        Dim Rs_Pro As SqlDataReader
        If e.KeyCode = Keys.Enter Then
            ' When the check fails, a message is shown and focus stays on the combo; only a match
            ' moves on to CboStSubcode.
            If Not GetRecord("select * from customer where (isnull(Category,'') like '%SMITH%' or isnull(Category,'') like '%DEALER%' or isnull(Category,'') like '%VENDOR%') and isnull(de,'')<>'Y'  and cuscode=" & Val(Trim(Mid(CboDesiner.Text, InStr(Trim(CboDesiner.Text), "`") + 1))) & "", MainCon) Then
                MsgBox("Desiner does not Exist")
                CboDesiner.Focus()
                Exit Sub
            End If
            CboStSubcode.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            Dim Metals As String = ""
            ' Finds the metal through the first product row that owns the chosen sub-product. With
            ' no row, the list is left alone and a message is shown.
            Rs_Pro = SKDATA("Select Metal from Product where ProCode=(Select Top 1 Procode from SubProduct where SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ")", MainCon)
            If Rs_Pro.Read = True Then
                Metals = UCase(Trim(Rs_Pro!Metal & ""))
                ' Single quotes in the metal are doubled so the value stays a valid SQL string
                ' literal. The query joins AcHeadMaster to the customer table in MAINDB, runs on
                ' TranCon, keeps heads whose Metals match, and drops categories containing
                ' "Customer".
                CboDesiner = FillComboBox1(CboDesiner, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster " & _
                " A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode " & _
                " where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'')='" & Replace(Trim(Metals), "'", "''") & "' and isnull(B.Category,'') not like '%Customer%' Order By B.CusName", TranCon, "", 1)
            Else
                MsgBox("Invalid Metal Kindly Check")
            End If
        End If
    End Sub

#End Region

#Region " Size Selection "
    Private Sub CboSize_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSize.SelectedIndexChanged
    End Sub
#End Region

#Region " Stone Uplift Procode  "
    Private Sub CboStProcode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStProcode.SelectedIndexChanged
    End Sub
#End Region

#Region "  Stone Uplift SubProcode "
    Private Sub CboStSubcode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStSubcode.SelectedIndexChanged
    End Sub

#End Region

#Region " Branch  "
    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub
#End Region

#Region "  Picture Container "
    Private Sub CboPCounter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPCounter.SelectedIndexChanged
    End Sub
#End Region

#Region "  Product Names "
    Private Sub CboProName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProName.SelectedIndexChanged
    End Sub

#End Region

#Region " Sub Product Names "
    Private Sub CboSubProName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProName.SelectedIndexChanged
    End Sub

#End Region

#Region " Certificate "
    Private Sub CboCertificate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCertificate.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboCertificate_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCertificate.SelectedIndexChanged
    End Sub
#End Region


    Private Sub TxtTagNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTagNo.TextChanged

    End Sub

    Private Sub LstAdd_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstAdd.SelectedIndexChanged

    End Sub

#Region "Desginer"

    Private Sub CboDesiner_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDesiner.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboDesiner_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDesiner.SelectedIndexChanged

    End Sub
#End Region

    ''' <summary>
    ''' Selects all the existing text on entry, so typing replaces the dealer tag instead of adding
    ''' to it.
    ''' </summary>
    Private Sub TxtDealerTagID_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDealerTagID.Enter
        BackColorSk(sender, 1)
        TxtDealerTagID.SelectionStart = 0
        TxtDealerTagID.SelectionLength = Len(TxtDealerTagID.Text)
    End Sub
End Class
