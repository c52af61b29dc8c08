' Drives the savings form's secondary inputs: loading unposted collection rows from a
' password-protected Jet database, searching customers into LstAll, a password-gated clean-up of
' shared customer passwords, and capturing a signature image from a file or a webcam. The
' collection lookups reuse the shared Con, Dt1, Ada1 and row counter R, and open and close Con
' within each key press. The camera handlers share hCap: cmdSignCamara_Click must create the
' capture window before cmdSignSnap_Click can save a frame, and closing sets hCap back to 0. Enter
' and Leave handlers mark focus through BackColorSk.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class frmSavNewSavings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' On each tick, if MainForm's from-date is later than its to-date, the timer stops, a message
    ''' is shown and End ends the whole application at once.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub


    Private Sub CboMacSavNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMacSavNo.Enter
        ' Every Enter handler in this file passes 1 to BackColorSk and every Leave handler passes
        ' 0, so a control with both handlers gets the pair as focus arrives and goes.
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter loads unposted rows for the typed account and fills the form from them; F1 refills the
    ''' list with every unposted account beginning with N and opens it.
    ''' </summary>
    Private Sub CboMacSavNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMacSavNo.KeyDown
        Dim Path As String, Pass As String = ""
        If e.KeyCode = Keys.Enter Then
            If Trim(CboMacSavNo.Text) <> "" Then
                TxtAmount.Text = "" : Pass = ""
                ' The database path must be set in the parameter table or the handler stops here,
                ' while an empty password is passed on as it stands.
                Path = SKPARAMCONTROL("SAVINGSHANDMACHINEMDB", "ParamText")
                If Trim(Path) = "" Then MsgBox("Please Set SAVINGSHANDMACHINEMDB in ParamControl") : Exit Sub
                Path = Trim(Path)
                Pass = "" : Pass = SKPARAMCONTROL("SAVINGSHANDMACHINEMDBPASSWORD", "ParamText")
                Pass = Trim(Pass)
                ' Con is shared, so any connection still open is closed before its connection
                ' string is replaced.
                If Con.State <> 0 Then Con.Close()
                Con.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Path & ";Jet OLEDB:Database Password=" & Pass & ";"
                Con.Open()
                Dt1 = New DataTable
                ' Only the part before the first backtick is used as the account number, and text
                ' without one is used whole. For example, "N105`500" queries acno N105.
                Ada1 = New OleDb.OleDbDataAdapter("select * from Transact where acno='" & Replace(Trim(Mid(Trim(CboMacSavNo.Text), 1, InStr(Trim(CboMacSavNo.Text) & "`", "`", CompareMethod.Text) - 1)), "'", "''") & "' ", Con)
                cmd1 = New OleDb.OleDbCommandBuilder(Ada1)
                Ada1.Fill(Dt1) : R = 0
                While R < Dt1.Rows.Count
                    ' A row qualifies only when Post is False and AcType is non-blank after
                    ' trimming; appending "" turns a DBNull AcType into an empty string, so such
                    ' rows are skipped.
                    If Dt1.Rows(R).Item("Post") = False And Not UCase(Trim(Dt1.Rows(R).Item("AcType") & "")) = "" Then
                        ' The list is not cleared on this path, so pressing Enter again on the
                        ' same account appends the same entry again; a CollectAmt of "500.00"
                        ' becomes the entry "N105`500".
                        CboMacSavNo.Items.Add(Trim(Dt1.Rows(R).Item("AcNo")) & "`" & Val(Trim(Dt1.Rows(R).Item("CollectAmt"))))
                        TxtAmount.Text = Val(Trim(Dt1.Rows(R).Item("CollectAmt")))
                        ' Val turns a non-numeric Ag_Code into 0, and the first agent found, if
                        ' any, is selected.
                        cboAgent = FillComboBox(cboAgent, "select AgentName Name,AgentCode Code from AgentMaster where agentcode=" & Val(Dt1.Rows(R).Item("Ag_Code")) & "", MainCon)
                        If cboAgent.Items.Count > 0 Then cboAgent.Text = cboAgent.Items(0)
                        ' The collection date goes through a day-level string, so any time part is
                        ' dropped before it reaches the picker.
                        DtpRecDate.Value = Format(Dt1.Rows(R).Item("CollectDt"), "dd/MMM/yyyy")
                        cbohome.Text = "YES"
                        ' The same Enter event is handed to the amount box, so the entry continues
                        ' as if Enter were pressed there; this runs once per qualifying row, and
                        ' with several rows the last row's values remain on the form.
                        TxtAmount_KeyDown(TxtAmount, e)
                    End If
                    R = R + 1
                End While
                If Con.State <> 0 Then Con.Close()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            Pass = "" : Path = SKPARAMCONTROL("SAVINGSHANDMACHINEMDB", "ParamText")
            If Trim(Path) = "" Then MsgBox("Please Set SAVINGSHANDMACHINEMDB in ParamControl") : Exit Sub
            Path = Trim(Path)
            Pass = "" : Pass = SKPARAMCONTROL("SAVINGSHANDMACHINEMDBPASSWORD", "ParamText")
            Pass = Trim(Pass)
            If Con.State <> 0 Then Con.Close()
            Con.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Path & ";Jet OLEDB:Database Password=" & Pass & ";"
            Con.Open()
            Dt1 = New DataTable
            ' Only account numbers beginning with N are read, in account order, and the same Post
            ' and AcType filter as the Enter path applies.
            Ada1 = New OleDb.OleDbDataAdapter("select * from Transact where AcNo like 'N%' order by AcNo", Con)
            cmd1 = New OleDb.OleDbCommandBuilder(Ada1)
            Ada1.Fill(Dt1) : R = 0
            ' The list is cleared first so that F1 always shows a fresh set without repeats from
            ' earlier presses.
            CboMacSavNo.Text = "" : CboMacSavNo.Items.Clear()
            While R < Dt1.Rows.Count
                If Dt1.Rows(R).Item("Post") = False And Not UCase(Trim(Dt1.Rows(R).Item("AcType") & "")) = "" Then CboMacSavNo.Items.Add(Trim(Dt1.Rows(R).Item("AcNo")) & "`" & Val(Trim(Dt1.Rows(R).Item("CollectAmt"))))
                R = R + 1
            End While : If Con.State <> 0 Then Con.Close()
            ' F4 opens the combo's drop-down so the refreshed list is shown at once.
            SendKeys.Send("{F4}")
        End If
    End Sub
    Private Sub ChkBalance_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkBalance.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The reason prompt runs inside the statement before the update is sent; a cancelled
            ' prompt gives an empty reason and the update still runs, setting PB to Y when the box
            ' is checked, else empty, and clearing Transfered.
            If SKCREATE("Update SavMaster set Transfered='',PB='" & IIf(ChkBalance.Checked = True, "Y", "") & "',PBReason='" & Replace(UCase(Trim(InputBox("Enter Reason", "K.Mohan"))), "'", "''") & "' where SavNo='" & Replace(Trim(cboDubSavNo.Text), "'", "''") & "'", TranCon) = True Then
                MsgBox("Update Success")
            Else
                MsgBox("Fail") : Exit Sub
            End If
        End If
    End Sub
    Private Sub TxtRecNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRecNo.TextChanged

    End Sub
    Private Sub TxtBankcharges_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBankcharges.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtHeight_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHeight.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtLeft_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLeft.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtNodeNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNodeNo.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtPictPath_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPictPath.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtPortNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPortNo.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtTop_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTop.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtWidth_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWidth.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtX_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtX.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtY_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtY.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboCollDay_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCollDay.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboIntroducer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboIntroducer.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboMacSavNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMacSavNo.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtFromDay_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFromDay.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtHeight_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHeight.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtLeft_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLeft.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtNodeNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNodeNo.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtPictPath_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPictPath.KeyDown
        If e.KeyCode = Keys.F3 Then
            ' These shared values set up FrmMsgBox before it is shown, and the typed text is read
            ' back from MsgReturn after the dialog closes.
            MsgReturn = ""
            MsgMessage = "Enter Password"
            MsgTitle = "K.Mohan"
            FrmMsgBox.TxtInput.PasswordChar = "*"c
            FrmMsgBox.TxtInput.Text = ""
            MsgShow = "3"
            FrmMsgBox.ShowDialog()
            ' The mask is removed again so that later uses of FrmMsgBox show plain input.
            FrmMsgBox.TxtInput.PasswordChar = ""
            ' The check ignores case on both sides, but only the typed text is trimmed.
            If UCase(Trim(MsgReturn)) = UCase(SKPARAMCONTROL("CUSTOMERPWDRESETPASSWORD", "PARAMTEXT")) Then
                Dim Ab As New SqlClient.SqlCommandBuilder
                Dim Adapter As New SqlClient.SqlDataAdapter
                Dim Dt As New DataTable
                Dt = New DataTable
                ' Each result row is a set of customers sharing the same non-empty password, cell
                ' and email, taken only when that set has more than one member.
                Adapter = New SqlClient.SqlDataAdapter("select count(*) cnt,cuspwd,Cell,email from customer where isnull(cuspwd,'')<>'' group by cuspwd,cell,email having count(*)>1 order by cell,cuspwd,email", MainCon)
                Ab = New SqlClient.SqlCommandBuilder(Adapter)
                Adapter.Fill(Dt) : R = 0
                While R < Dt.Rows.Count
                    ' For each set, the first non-deleted customer the reader returns with that
                    ' cell and email is kept; if there is none, the set is left unchanged.
                    Dim DtR As SqlClient.SqlDataReader = SKDATA("Select CusCode from Customer where isnull(cuspwd,'')<>'' and Cell='" & Replace(Trim(Dt.Rows(R).Item("Cell") & ""), "'", "''") & "' and Email='" & Replace(Trim(Dt.Rows(R).Item("Email") & ""), "'", "''") & "' and isnull(de,'')<>'Y'", MainCon)
                    If DtR.Read = True Then
                        ' Every other customer with the same cell and email and a non-empty
                        ' password has CusPwd and Transfered cleared, whatever their password is;
                        ' with three matching customers, two are cleared.
                        SKCREATE("UpDate Customer Set CusPwd='',Transfered='' where Cuscode not in(" & Val(DtR.Item("CusCode") & "") & ") and isnull(cuspwd,'')<>'' and Cell='" & Replace(Trim(Dt.Rows(R).Item("Cell") & ""), "'", "''") & "' and Email='" & Replace(Trim(Dt.Rows(R).Item("Email") & ""), "'", "''") & "'", MainCon)
                    End If
                    R = R + 1
                End While : MsgBox("UpDate Over")
            Else
                MsgBox("Invalid Password")
            End If
        Else

        End If
    End Sub
    Private Sub TxtPictPath_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPictPath.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtPortNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPortNo.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtToDay_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToDay.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtTop_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTop.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtWidth_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWidth.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtX_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtX.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtY_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtY.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub LblSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub LstAll_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstAll.SelectedIndexChanged

    End Sub
    Private Sub TxtCellSearch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCellSearch.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtCellSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCellSearch.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter matches the typed prefix against Cell or Oper_SHName, leaving out deleted
            ' customers and blank names, then moves focus to the list.
            ReturnText = 0
            LstAll = FillListView(LstAll, 550, "select distinct CusName Name,CusCode Code from Customer where isnull(cusname,'')<>'' and  isnull(de,'')<>'Y' and (Cell like '" & Replace(Trim(TxtCellSearch.Text), "'", "''") & "%' or Oper_SHName like '" & Replace(Trim(TxtCellSearch.Text), "'", "''") & "%') Order By CusName", MainCon)
            LstAll.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ReturnText = 0
            ' F1 needs an exact Oper_SHName match rather than a prefix.
            LstAll = FillListView(LstAll, 550, "select distinct CusName Name,CusCode Code from Customer where isnull(cusname,'')<>'' and  isnull(de,'')<>'Y' and Oper_SHName='" & Replace(Trim(TxtCellSearch.Text), "'", "''") & "' Order By CusName", MainCon)
            LstAll.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            LstAll.Focus()
        End If
    End Sub
    Private Sub TxtCellSearch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCellSearch.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtCellSearch_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCellSearch.TextChanged
        ' Length is taken before trimming while the query uses trimmed text, so "ab " takes the
        ' three-character branch and searches for "ab"; one or two characters search Oper_SHName
        ' only, and empty text leaves the list as it was.
        If Len(TxtCellSearch.Text) >= 3 Then
            ReturnText = 0
            LstAll = FillListView(LstAll, 550, "select distinct CusName Name,CusCode Code from Customer where isnull(cusname,'')<>'' and  isnull(de,'')<>'Y' and (Cell like '" & Replace(Trim(TxtCellSearch.Text), "'", "''") & "%' or CusName like '" & Replace(Trim(TxtCellSearch.Text), "'", "''") & "%' or Oper_SHName like '" & Replace(Trim(TxtCellSearch.Text), "'", "''") & "%') Order By CusName", MainCon)
        ElseIf Len(TxtCellSearch.Text) >= 1 Then
            ReturnText = 0
            LstAll = FillListView(LstAll, 550, "select distinct CusName Name,CusCode Code from Customer where isnull(cusname,'')<>'' and  isnull(de,'')<>'Y' and Oper_SHName like '" & Replace(Trim(TxtCellSearch.Text), "'", "''") & "%' Order By CusName", MainCon)
        End If
    End Sub
    Private Sub cmdCell_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCell.Click
        TxtCellSearch.Focus()
    End Sub
    Private Sub cmdSignFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSignFile.Click
        SKOpenFileDialog.ShowDialog()

        ' When no file is chosen or the file no longer exists, the default sksun.jpg is shown.
        If Trim(SKOpenFileDialog.FileName) = "" Or Dir(SKOpenFileDialog.FileName) = "" Then
            PhotoSignature.Load(SKCurDir & "\sksun.jpg")
        Else
            ' The chosen file is copied under a node-specific name, for example "7Sign.jpg" when
            ' Node_ID is 7, and the copy rather than the source is loaded.
            FileCopy(SKOpenFileDialog.FileName, SKCurDir & "\" & Node_ID & "Sign.jpg")
            PhotoSignature.Load(SKCurDir & "/" & Node_ID & "Sign.jpg")
        End If
        PhotoSignature.Visible = True
        PhotoSignature1.Visible = False
        PhotoSignature.Refresh()
        PhotoSignature1.Refresh()
        ' Whichever image was loaded, the still picture replaces the preview and focus moves on to
        ' the scheme.
        CboScheme.Focus()



    End Sub
    Private Sub cmdSignCamara_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSignCamara.Click
        ' The still picture is hidden and the preview box shown, so the capture window drawn
        ' inside it can be seen.
        PhotoSignature.Visible = False
        PhotoSignature1.Visible = True
        ' The preview box is enlarged to 625 by 500 pixels at the top-left while the camera runs.
        ' Closing the camera does not restore this size.
        PhotoSignature1.Width = 625
        PhotoSignature1.Height = 500
        PhotoSignature1.Top = 0
        PhotoSignature1.Left = 0
        PhotoSignature.Refresh()
        PhotoSignature1.Refresh()
        ' The size is passed in pixels, 625 by 500.
        hCap = capCreateCaptureWindow("Take a Camera Shot", &H50000000, 0, 0, PhotoSignature1.Width, PhotoSignature1.Height, PhotoSignature1.Handle.ToInt32, 0)
        ' The setup messages are sent only when the capture window was created; hCap keeps the
        ' handle for the snapshot and close handlers.
        If hCap <> 0 Then
            SendMessage(hCap, 1034, 0, 0)
            SendMessage(hCap, 1076, 66, 0)
            SendMessage(hCap, 1074, -1, 0)
        End If
    End Sub
    Private Sub cmdSignSnap_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSignSnap.Click
        ' The camera must have been opened first, since the save and overlay messages go to hCap.
        Dim SKSnapshot As New SKWEBCAMARA.SKWEBCAM
        ' Overlay is turned off while the frame is saved and turned back on after it.
        SendMessage(hCap, WM_CAP_SET_OVERLAY, 0, 0)
        ' This saves as "Sign.jpg", the name the load below uses.
        SKSnapshot.SKWeb(hCap, WM_CAP_FILE_SAVEDIB, 0, SKCurDir & "\" & Node_ID & "Sign.jpg")
        SendMessage(hCap, WM_CAP_SET_OVERLAY, -1, 0)
        ' The saved frame is loaded through the same node-specific name, replacing the picture
        ' shown.
        PhotoSignature.Load(SKCurDir & "/" & Node_ID & "Sign.jpg")
        PhotoSignature.Refresh()
        ' Taking a snapshot also closes the camera, so a further shot needs the camera opened
        ' again.
        cmdSignCloseCamara_Click(cmdSignCloseCamara, e)
        CboScheme.Focus()
    End Sub
    Private Sub cmdSignclear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSignclear.Click
        ' Only the displayed image is reset; any saved node-specific signature file stays on disk.
        PhotoSignature.Load(SKCurDir & "\sksun.jpg")
    End Sub
    Private Sub cmdSignCloseCamara_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSignCloseCamara.Click
        Dim Result As Integer
        ' The two messages end capture on hCap and close its window, and its result is not
        ' checked.
        Result = SendMessage(hCap, 1035, 0, 0)
        SendMessage(hCap, &H10, 0, 0)
        ' hCap is reset to 0 so the next camera open makes a new capture window.
        hCap = 0
        PhotoSignature.Visible = True
        PhotoSignature1.Visible = False
        PhotoSignature.Refresh()
        PhotoSignature1.Refresh()
    End Sub
    Private Sub TxtAmount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.Enter
        BackColorSk(sender, 1)
    End Sub
End Class
