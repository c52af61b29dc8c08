' Handles the field events of the tag internal transfer form: colour changes as focus enters and
' leaves, input filtering, the order in which focus moves between fields, combo lists filled from
' SQL queries, and taking the item photo from a webcam or a file. Three combos (CboWas, CboMC,
' CboHm) each pick a charge mode and show only the matching input box. Answering NO moves focus
' along the chain CboWas, CboMC, CboHm, TxtRemarks. The camera handlers share the capture window
' handle hCap and the photo file Node_ID.jpg in SKCurDir. cmdCamara_Click must run first to create
' the window that cmdSnap_Click and cmdCloseCamara_Click use.
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports SKWEBCAMARA.SKWEBCAM
Imports Microsoft.VisualBasic.Compatibility
Imports System.Management
Partial Public Class FrmTagInternalTransfer
    Inherits System.Windows.Forms.Form

#Region "TxtTagNo"
    ''' <summary>
    ''' Each typed key is replaced by its upper-case form before the box receives it, so typing "a"
    ''' puts "A" into the tag number.
    ''' </summary>
    Private Sub TxtTagNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTagNo.KeyPress
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub

    Private Sub TxtTagNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTagNo.Leave
        BackColorSk(sender, 0)

    End Sub
#End Region

#Region "TxtTotDiaAmt"
    ''' <summary>
    ''' The total fields call BackColorSk with 1 when focus arrives and with 0 when it leaves, so
    ''' only the field being edited keeps the entered state.
    ''' </summary>
    Private Sub TxtTotDiaAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDiaAmt.Enter

        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotDiaAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDiaAmt.Leave

        BackColorSk(sender, 0)
    End Sub
#End Region

#Region "TxtTotDiaWt"
    Private Sub TxtTotDiaWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDiaWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotDiaWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDiaWt.Leave
        BackColorSk(sender, 0)


    End Sub
#End Region

#Region "TxtTotStAmt"
    Private Sub TxtTotStAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotStAmt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotStAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotStAmt.Leave
        BackColorSk(sender, 0)

    End Sub
#End Region

#Region "TxtTotStWt"
    Private Sub TxtTotStWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotStWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotStWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotStWt.Leave
        BackColorSk(sender, 0)
    End Sub
#End Region

#Region "TxtWasFix"
    Private Sub TxtWasFix_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtWasFix.KeyPress
        ' Only digits, backspace (code 8) and the decimal point get through. Any other key is
        ' swallowed by setting Handled, so a letter typed here never reaches the box.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not e.KeyChar = "." Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtWasFix_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasFix.Leave

        BackColorSk(sender, 0)
    End Sub
#End Region

#Region "TxtWasgm"
    Private Sub TxtWasgm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtWasgm.KeyPress
        ' Same digit, backspace and point filter as TxtWasFix.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not e.KeyChar = "." Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtWasgm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasgm.Leave

        BackColorSk(sender, 0)
    End Sub
#End Region

#Region "TxtWasPcs"
    Private Sub TxtWasPcs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtWasPcs.KeyPress
        ' Same filter, so a piece count may also take a decimal point.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not e.KeyChar = "." Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtWasPcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasPcs.Leave

        BackColorSk(sender, 0)
    End Sub
#End Region

#Region "TxtWasPer"
    Private Sub TxtWasPer_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtWasPer.KeyPress
        ' Same filter again; the percentage value is not range-checked here, so 150 is accepted as
        ' typed.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not e.KeyChar = "." Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtWasPer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasPer.Leave

        BackColorSk(sender, 0)
    End Sub
#End Region

    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' Checked on every tick: once the from-date picker on MainForm holds a later value than
        ' the to-date picker, the timer stops, the message shows and End closes the whole
        ' application, not just this form.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

#Region "CboWas"
    Private Sub CboWas_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboWas.Enter
        BackColorSk(sender, 1)
        ' Sending F4 drops the list open as soon as the combo gets focus, so the user can pick a
        ' mode with the arrow keys at once.
        SendKeys.Send("{F4}")
    End Sub

    Private Sub CboWas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboWas.KeyDown
        ' All four input boxes are hidden first so at most one is visible afterwards, even when
        ' the mode is changed a second time.
        If e.KeyCode = Keys.Enter Then
            TxtWasFix.Visible = False
            TxtWasgm.Visible = False
            TxtWasPcs.Visible = False
            TxtWasPer.Visible = False
            ' The text is trimmed and upper-cased before the compare, so " gm" or "Fix" typed by
            ' hand still match GM and FIX.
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
                ' NO skips the value boxes entirely and goes on to the next combo in the chain.
                CboMC.Focus()
            Else
                ' Any other text leaves all four boxes hidden and focus stays in this combo until
                ' a valid mode is entered.
                MsgBox("Invalid Selecion")
            End If
        ElseIf e.KeyCode = Keys.Escape Then

        End If
    End Sub
#End Region

#Region "CboHm"
    Private Sub CboHm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboHm.Enter
        BackColorSk(sender, 1)
        SendKeys.Send("{F4}")
    End Sub

    ''' <summary>
    ''' Same mode switch as CboWas, but for the TxtHM boxes. This combo is the last in the chain, so
    ''' its NO goes to TxtRemarks.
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
                ' TxtRemarks is where the chain of charge combos ends.
                TxtRemarks.Focus()
            Else
                MsgBox("Invalid Selecion")
            End If
        ElseIf e.KeyCode = Keys.Escape Then

        End If
    End Sub
#End Region

#Region "CboMC"
    Private Sub CboMC_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMC.Enter
        BackColorSk(sender, 1)
        SendKeys.Send("{F4}")
    End Sub

    ''' <summary>
    ''' Same mode switch for the TxtMC boxes; its NO passes focus on to CboHm.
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
        ElseIf e.KeyCode = Keys.Escape Then

        End If
    End Sub
#End Region

    Private Sub CboTagType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboTagType.SelectedIndexChanged

    End Sub

    Private Sub CboStTagType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStTagType.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A blank stone type stops here, so CboStSize is never filled without one.
            If Trim(CboStTagType.Text) = "" Then
                MsgBox("Fill Stone Type")
                Exit Sub
            End If
            ' The size list is refilled on each Enter and holds only active rows whose SizeName is
            ' exactly NONE.
            CboStSize = FillComboBox1(CboStSize, "select SizeName Name,sizeCode Code from SizeMaster where isnull(active,'')<>'N' and isnull(SizeName,'')='NONE' order by SizeName", MainCon, "", 1)
            CboStSize.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the stone type list from TagType, leaving out rows whose active flag is
            ' N.
            CboStTagType = FillComboBox1(CboStTagType, "select Type Name,TagTypeCode Code from TagType where isnull(active,'')<>'N' order by Type", MainCon, "", 1)
        End If
    End Sub

#Region "CboStSize"

    Private Sub CboStSize_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStSize.Enter
        BackColorSk(sender, 1)
        SendKeys.Send("{F4}")
    End Sub

    Private Sub CboStSize_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStSize.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboStSize.Text) = "" Then
                MsgBox("Please Fill Stone Size")
                Exit Sub
            End If
            ' A non-blank stone size is required before focus moves on to CboPCW.
            CboPCW.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the same NONE-only size list that CboStTagType fills.
            CboStSize = FillComboBox1(CboStSize, "select SizeName Name,sizeCode Code from SizeMaster where isnull(active,'')<>'N' and isnull(SizeName,'')='NONE' order by SizeName", MainCon, "", 1)
        End If
    End Sub

#End Region


    Private Sub TxtStAmt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtStAmt.TextChanged

    End Sub

    Private Sub cmdCamara_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCamara.Click
        ' The still picture is hidden and PhotoPicture1 is enlarged to 500 by 450 at the top of
        ' the form to hold the live view.
        PhotoPicture.Visible = False
        PhotoPicture1.Visible = True
        PhotoPicture1.Width = 500
        PhotoPicture1.Height = 450
        PhotoPicture1.Top = 0
        PhotoPicture1.Left = 195
        PhotoPicture.Refresh()
        PhotoPicture1.Refresh()
        'Capture video from Web Cam 
        hCap = capCreateCaptureWindow("Take a Camera Shot", WS_VISIBLE + WS_CHILD, 0, 0, PhotoPicture1.Width, PhotoPicture1.Height, PhotoPicture1.Handle.ToInt32, 0)
        ' hCap is kept in a form-level field so the snap and close handlers act on this same
        ' window. If creation returns 0, no message is sent and PhotoPicture1 stays empty.
        If hCap <> 0 Then
            SendMessage(hCap, WM_CAP_DRIVER_CONNECT, 0, 0)
            ' The middle message is sent with the values 1076 and 66 as written, between
            ' connecting the driver and starting the preview.
            SendMessage(hCap, 1076, 66, 0)
            SendMessage(hCap, WM_CAP_SET_PREVIEW, True, 0)
        End If

    End Sub

    ''' <summary>
    ''' The window handle is passed as a 32-bit Integer, matching the ToInt32 value hCap was created
    ''' from.
    ''' </summary>
    Private Declare Function DestroyWindow Lib "user32" (ByVal hWnd As Integer) As Boolean

    Private Sub cmdCloseCamara_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCloseCamara.Click
        Dim c As Integer
        ' The driver is disconnected and the capture window destroyed. The display is then switched
        ' back to the still picture.
        c = SendMessage(hCap, WM_CAP_DRIVER_DISCONNECT, 0, 0)
        If hCap <> 0 Then
            DestroyWindow(hCap)
            ' Resetting hCap to 0 marks that no capture window exists, so a later close skips
            ' DestroyWindow.
            hCap = 0
        End If
        PhotoPicture.Visible = True
        PhotoPicture1.Visible = False
        PhotoPicture.Refresh()
        PhotoPicture1.Refresh()
    End Sub

    Private Sub cmdSnap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSnap.Click

        Dim objSKWEBCAM As SKWEBCAMARA.SKWEBCAM
        Dim a As Long
        objSKWEBCAM = New SKWEBCAMARA.SKWEBCAM
        ' A snap that saves nothing (no capture window) leaves the file as it was, or missing; the
        ' file's time tells a new shot from an older photo.
        Dim Shot As Date = Nothing
        ' With no earlier file, Shot stays Nothing, the minimum Date, so any file written by the
        ' snap has a different time and is loaded.
        If Dir(SKCurDir & "\" & Node_ID & ".jpg") <> "" Then Shot = FileDateTime(SKCurDir & "\" & Node_ID & ".jpg")

        ' The preview is paused while SKWeb writes the frame and turned back on right after it.
        a = SendMessage(hCap, WM_CAP_SET_PREVIEW, 0, 0)
        ' The shot is saved as Node_ID.jpg in SKCurDir and loaded below under the same name.
        objSKWEBCAM.SKWeb(hCap, 1049, 0, SKCurDir & "\" & Node_ID & ".jpg")
        a = SendMessage(hCap, WM_CAP_SET_PREVIEW, True, 0)
        ' The file is loaded only when it exists and its time differs from Shot. Load uses a
        ' forward slash, which Windows path handling treats like the backslash, so it reads the
        ' same file.
        If Dir(SKCurDir & "\" & Node_ID & ".jpg") <> "" AndAlso FileDateTime(SKCurDir & "\" & Node_ID & ".jpg") <> Shot Then PhotoPicture.Load(SKCurDir & "/" & Node_ID & ".jpg")
        ' The close handler is called directly, so every snap ends the live session, destroys the
        ' capture window and shows the still picture again.
        cmdCloseCamara_Click(cmdCloseCamara, e)
        TxtRemarks.Focus()
    End Sub

    Private Sub cmdphotoclear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdphotoclear.Click
        ' Only the displayed image changes to the sksun.jpg placeholder; Node_ID.jpg is left on
        ' disk.
        PhotoPicture.Load(SKCurDir & "\sksun.jpg")
    End Sub

    Private Sub cmdFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFile.Click
        ' The dialog result is not checked; the chosen file name alone decides which branch runs.
        SKOpenFileDialog.ShowDialog()
        ' A blank name, or a name that Dir cannot find, shows the placeholder instead of a photo.
        If Trim(SKOpenFileDialog.FileName) = "" Or Dir(SKOpenFileDialog.FileName) = "" Then
            PhotoPicture.Load(SKCurDir & "\sksun.jpg")
        Else
            ' The placeholder is loaded first, then the chosen file is copied over Node_ID.jpg
            ' (FileCopy replaces an existing file), and that copy is what gets displayed.
            PhotoPicture.Load(SKCurDir & "\sksun.jpg")
            FileCopy(SKOpenFileDialog.FileName, SKCurDir & "\" & Node_ID & ".jpg")
            PhotoPicture.Load(SKCurDir & "/" & Node_ID & ".jpg")
        End If
        ' Whichever branch ran, the still picture is shown and the live view box is hidden.
        PhotoPicture.Visible = True
        PhotoPicture1.Visible = False
        PhotoPicture.Refresh()
        PhotoPicture1.Refresh()
        TxtRemarks.Focus()
    End Sub
    Private Sub TxtPictName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPictName.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtRemarks.Focus()
        End If
    End Sub

    Private Sub TxtPictName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPictName.Leave
        ' Leaving the picture name box hides the live view box without destroying the capture
        ' window.
        PhotoPicture1.Visible = False
    End Sub

#Region "CboSettings"
    Private Sub CboSettings_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSettings.Enter
        BackColorSk(sender, 1)
        SendKeys.Send("{F4}")
    End Sub

    Private Sub CboSettings_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSettings.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboSettings.Text) = "" Then
                MsgBox("Fill Settings")
                Exit Sub
            End If
            ' The product code is the text after the backtick in CboProName. For "RING`12", InStr
            ' gives 5, Mid from 6 gives "12" and Val gives 12. With no backtick, InStr is 0, Mid
            ' returns the whole text, and Val of a name like "RING" gives 0.
            CboSize = FillComboBox1(CboSize, "select SizeName Name,sizeCode Code from SizeMaster where isnull(active,'')<>'N'  and procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & " order by SizeName", MainCon, "", 1)
            ' The first size is preselected when the product has any sizes; otherwise the combo
            ' keeps its old text.
            If CboSize.Items.Count >= 1 Then
                CboSize.Text = CboSize.Items(0)
            End If
            CboSize.Focus()
        End If
    End Sub
#End Region


    Private Sub TxtPurCost_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPurCost.TextChanged

    End Sub

#Region "CboCertificate"
    Private Sub CboCertificate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCertificate.Enter
        ' Unlike the other combos, entering here does not call BackColorSk with 1, though leaving
        ' still calls it with 0.
        SendKeys.Send("{F4}")
    End Sub

    Private Sub CboCertificate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCertificate.KeyDown
        If e.KeyCode = Keys.Enter Then


            If Trim(CboCertificate.Text) = "" Then
                MsgBox("Fill Certificate")
                Exit Sub
            End If
            Dim PcsRs As SqlDataReader
            ' The sub-product code is taken from the text after the backtick in CboSubProName, in
            ' the same way as the product code in CboSettings_KeyDown.
            PcsRs = SKDATA("select * from subproduct where subcode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & "", MainCon)
            If PcsRs.Read Then
                ' Appending "" turns a NULL pieces value into an empty string, which Val makes 0.
                ' If no row matches, TxtPcs keeps its old value.
                TxtPcs.Text = Val(PcsRs!pieces & "")
            End If
            TxtPcs.Focus()
        End If
    End Sub
#End Region


    Private Sub TxtHMpcs_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtHMpcs.TextChanged

    End Sub


    Private Sub CboDesiner_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDesiner.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboDesiner_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDesiner.GotFocus
        ' The list is dropped open on GotFocus here rather than in Enter, which only changes the
        ' colour.
        SendKeys.Send("{f4}")
    End Sub

    Private Sub CboDesiner_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDesiner.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The selected code must belong to a customer row with SMITH, DEALER or VENDOR in its
            ' category and de not set to Y. Otherwise the message shows and focus stays in the
            ' combo.
            If Not GetRecord("select * from customer where (isnull(Category,'') like '%SMITH%' or isnull(Category,'') like '%DEALER%' or isnull(Category,'') like '%VENDOR%') and isnull(de,'')<>'Y'  and cuscode=" & Val(Trim(Mid(CboDesiner.Text, InStr(Trim(CboDesiner.Text), "`") + 1))) & "", MainCon) Then : MsgBox("Desiner does not Exist") : CboDesiner.Focus() : Exit Sub : End If
            CboStSubcode.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            Dim GetMetalKind As String
            GetMetalKind = "" : Dim GetMetal As SqlDataReader
            ' F1 first finds the Metal of the product that owns the selected sub-product; Top 1
            ' keeps the subquery to one ProCode.
            GetMetal = SKDATA("Select Metal from Product where ProCode=(Select Top 1 Procode from SubProduct where SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ")", MainCon)
            If GetMetal.Read Then
                GetMetalKind = UCase(Trim(GetMetal!Metal & ""))
                ' Account heads are matched to customers in MAINDB and filtered to the same metal,
                ' with quotes doubled for SQL. Rows in a category containing Customer are left
                ' out. Unlike the Enter check, this list runs on TranCon.
                CboDesiner = FillComboBox1(CboDesiner, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster " & _
                                         " A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode " & _
                                         " where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y'" & _
                                         " and isnull(A.Metals,'')='" & Replace(Trim(GetMetalKind), "'", "''") & "' and isnull(B.Category,'') not like '%Customer%' Order By B.CusName", TranCon, "", 1)
            Else
                ' Shown when no product row comes back, which also leaves the designer list
                ' unchanged.
                MsgBox("Invalid Metal Kindly Check")
            End If
        End If
    End Sub

#Region "CboSize"
    Private Sub CboSize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSize.SelectedIndexChanged

    End Sub

#End Region

    Private Sub CboStProcode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboStProcode.SelectedIndexChanged

    End Sub

    Private Sub CboStSubcode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboStSubcode.SelectedIndexChanged

    End Sub

    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub

    Private Sub CboPCounter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboPCounter.SelectedIndexChanged

    End Sub

    Private Sub CboProName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboProName.SelectedIndexChanged

    End Sub

    Private Sub CboSubProName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSubProName.SelectedIndexChanged

    End Sub

    Private Sub CboSettings_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSettings.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboSettings_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSettings.SelectedIndexChanged

    End Sub

    Private Sub CboCertificate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCertificate.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboCertificate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCertificate.SelectedIndexChanged

    End Sub

    Private Sub CboWas_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboWas.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboWas_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboWas.SelectedIndexChanged

    End Sub

    Private Sub CboMC_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMC.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboMC_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboMC.SelectedIndexChanged

    End Sub

    Private Sub CboHm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboHm.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboHm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboHm.SelectedIndexChanged

    End Sub

    Private Sub CboStSize_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStSize.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboStSize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboStSize.SelectedIndexChanged

    End Sub

    Private Sub CboPCW_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboPCW.SelectedIndexChanged

    End Sub

    Private Sub TxtTagNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTagNo.TextChanged

    End Sub
    Private Sub LstAdd_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstAdd.SelectedIndexChanged
    End Sub

    Private Sub CboDesiner_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDesiner.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboDesiner_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDesiner.SelectedIndexChanged

    End Sub

    Private Sub TxtDealerTagID_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDealerTagID.Enter

        BackColorSk(sender, 1)
        ' All existing text is selected on entry, so the first key typed replaces the old dealer
        ' tag ID instead of adding to it.
        TxtDealerTagID.SelectionStart = 0
        TxtDealerTagID.SelectionLength = Len(TxtDealerTagID.Text)
    End Sub


End Class
