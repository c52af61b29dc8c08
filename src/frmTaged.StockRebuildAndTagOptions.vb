' Rebuilds stock figures for every sub-product code and handles several side tasks of the tagging
' screen. These include a password that unlocks the wastage fields, printing offer labels through
' a batch file, filling the destination-branch list, keyboard moves between fields, and a bulk
' delete of one sub-product's records. The bulk delete holds transactions on two connections: one
' opened on MainStr and one on TranStr. It commits or rolls back both together through a single On
' Error label. Several handlers only set the focus colour through BackColorSk, with flag 1 on
' Enter and 0 on Leave.
Imports OBVITO.conset
Imports System.Data.SqlClient
Partial Public Class frmTaged
    Inherits System.Windows.Forms.Form

    Private Sub TxtSalRate_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSalRate.TextChanged

    End Sub
    Private Sub TxtStRate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtStRate.TextChanged

    End Sub

    ''' <summary>
    ''' Shows the piece-change panel and resets the progress bar and status label, so a new CmdStart
    ''' run starts from a blank display.
    ''' </summary>
    Private Sub Button3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        FramePieceChange.Visible = True
        SKBar.Value = 0
        LBLPROCESS.Text = "No Start"
    End Sub

    ''' <summary>
    ''' Collects sub-product codes from four sources and runs ten update routines on each code in a
    ''' fixed order, showing progress after every code.
    ''' </summary>
    Private Sub CmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdStart.Click
        Dim SQLCOMM As String, i As Integer
        With MsfTaged
            ' UNION ALL keeps duplicates, so a code found in both Taged and Sales (for example 15)
            ' is processed twice. The last source comes from the database named by MAINDB, not
            ' from the TranStr connection's own catalogue.
            SQLCOMM = "Select SubCode from Taged with (nolock) union all select SubCode from nontaged with (nolock) union all select SubCode from Sales with (nolock) union all Select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) "
            Dim SkConMain As New SqlClient.SqlConnection
            SkConMain.ConnectionString = TranStr
            SkConMain.Open()
            Dim SkCmdMain As New SqlClient.SqlDataAdapter(SQLCOMM, SkConMain)
            Dim SkDsMain As New DataSet
            SkCmdMain.Fill(SkDsMain, "SKTaged" & Node_ID)
            .DataSource = Nothing
            .DataSource = SkDsMain.Tables("SKTaged" & Node_ID)
            SkConMain.Close()
            ' The maximum equals the row count while Value runs from 0 to Count-1. With 3 rows the
            ' label reads 0, 1 and 2 "Out of 3", then "Updation Over".
            SKBar.Maximum = .Rows.Count
            For i = 0 To .Rows.Count - 1
                ' Appending "" turns a DBNull cell into an empty string, which Val reads as 0. A
                ' null SubCode is therefore passed to every routine as code 0.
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
                ' DoEvents repaints the bar and label during the long loop. It also lets other
                ' events on the form run before the loop ends.
                Application.DoEvents()
            Next i
        End With
        LBLPROCESS.Text = "Updation Over"
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        FramePieceChange.Visible = False
    End Sub

    Private Sub TxtDealerTagID_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDealerTagID.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtDealerTagID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDealerTagID.TextChanged

    End Sub
    Private Sub ChkManualTag_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkManualTag.CheckedChanged

    End Sub
    Private Sub FrameWastage_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FrameWastage.Enter

    End Sub

    Private Sub TxtPrintFormat_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPrintFormat.Enter
        BackColorSk(sender, 1)

    End Sub
    ''' <summary>
    ''' F1 asks for a password and unlocks the wastage frame. F3 asks for two wastage texts and a
    ''' copy count, then sends that many labels to the printer.
    ''' </summary>
    Private Sub TxtPrintFormat_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPrintFormat.KeyDown
        Dim Wastage As String
        Dim Binary As Integer
        If e.KeyCode = Keys.F1 Then
            MsgMessage = "Enter Password for Wastage, Making Charge and Hallmark Edit"
            MsgTitle = "J.Doe"
            FrmMsgBox.TxtInput.PasswordChar = "*"
            FrmMsgBox.TxtInput.Text = ""
            MsgShow = "3"
            FrmMsgBox.ShowDialog()
            FrmMsgBox.TxtInput.PasswordChar = ""
            ' Both sides are upper-cased and the typed text is trimmed, so the password check
            ' ignores case and the spaces around the typed text.
            If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("TAGPRINTWASTAGEPASSWORD", "PARAMTEXT")) Then
                MsgBox("Invalid Password")
                Exit Sub
            End If
            ' The wastage frame becomes editable only when the entered text matches the
            ' TAGPRINTWASTAGEPASSWORD parameter.
            FrameWastage.Enabled = True
            CboWas.Focus()
        ElseIf e.KeyCode = Keys.F3 Then
            Dim Print, OldWas, Offer As String, Print1, i, j As Integer
            ' Both wastage texts go onto the label as typed, with "%" appended; only the copy
            ' count is checked.
            OldWas = Trim(InputBox("Previous Wastage"))
            Offer = Trim(InputBox("Offer Wastage"))
            Print1 = Val(InputBox("How Many Print"))
            ' Val of blank or non-numeric input is 0, so cancelling the count prompt leaves before
            ' BarCode.Txt is rewritten.
            If Print1 <= 0 Then Exit Sub
            ' Output mode overwrites BarCode.Txt on each print. File number 1 must not be open
            ' elsewhere while this runs.
            FileOpen(1, SKCurDir & "\BarCode.Txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            ' These lines are written to the label file verbatim, in this order, followed by the
            ' three text lines and the closing "E".
            PrintLine(1, Chr(2) & "e")
            PrintLine(1, Chr(2) & "O0215")
            PrintLine(1, Chr(2) & "f280")
            PrintLine(1, Chr(2) & "L")

            PrintLine(1, "C0001")
            PrintLine(1, "D11")

            PrintLine(1, "PD")
            PrintLine(1, "H12")

            PrintLine(1, "191100200650005VA   " & OldWas & "%")
            PrintLine(1, "191100400710005    ____")
            PrintLine(1, "191100200450005Only " & Offer & "%")

            PrintLine(1, "E")
            FileClose(1)
            ' The batch file is written only when it is absent. An existing BarCode.Bat is reused
            ' as it is, and it copies BarCode.txt to the Prn device.
            If Dir(SKCurDir & "\BarCode.Bat") = "" Then
                FileOpen(1, SKCurDir & "\BarCode.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                PrintLine(1, "type """ & SKCurDir & "\BarCode.txt"">Prn")
                PrintLine(1, "Exit")
                FileClose(1)
            End If
            ' Shell returns without waiting, so each copy starts its own batch run. After every
            ' tenth launch an empty 10000-step loop runs before Binary goes back to 0.
            For i = 1 To Print1
                Shell("""" & SKCurDir & "\BarCode.Bat""", AppWinStyle.MinimizedFocus)
                Binary = Binary + 1
                If Binary = 10 Then
                    For j = 1 To 10000
                    Next j
                    Binary = 0
                End If
            Next
        End If
    End Sub
    Private Sub TxtPrintFormat_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPrintFormat.Leave
        BackColorSk(sender, 0)

    End Sub
    Private Sub TxtPrintFormat_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPrintFormat.TextChanged

    End Sub
    Private Sub TxtRemarks_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRemarks.Leave
        BackColorSk(sender, 0)

    End Sub


    Private Sub TxtRemarks_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRemarks.SelectedIndexChanged

    End Sub

    Private Sub CboBranchTo_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranchTo.Enter
        BackColorSk(sender, 1)
        ' Sending F4 opens the drop-down list as soon as the combo gets focus.
        SendKeys.Send("{F4}")
    End Sub

    ''' <summary>
    ''' Enter requires a branch before moving to the sub-product. F3 asks for the edit password and
    ''' then lists all active branches. F1 lists branches according to company code and the
    ''' default-branch parameter.
    ''' </summary>
    Private Sub CboBranchTo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranchTo.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboBranchTo.Text) = "" Then MsgBox("Fill To Branch") : Exit Sub
            CboSubProName.Focus()
        ElseIf e.KeyCode = Keys.F3 Then
            MsgMessage = "Enter Password"
            MsgTitle = "J.Doe"
            FrmMsgBox.TxtInput.PasswordChar = "*"
            FrmMsgBox.TxtInput.Text = ""
            MsgShow = "3"
            FrmMsgBox.ShowDialog()
            FrmMsgBox.TxtInput.PasswordChar = ""
            If UCase(Trim(MsgReturn)) = UCase(SKPARAMCONTROL("EDITPASSWORD", "PARAMTEXT")) Then
            Else
                MsgBox("Invalid Password")
                Exit Sub
            End If
            ' FillComboBox's return value is assigned back to the combo. isnull(active,'') counts
            ' rows with a null flag as active.
            CboBranchTo = FillComboBox(CboBranchTo, "select Branch Name,BranchCode Code,1 Rno from Branch with (nolock) where isnull(active,'')<>'N' order by rno", MainCon, "")
        ElseIf e.KeyCode = Keys.F1 Then
            ' For these four company codes the list holds only branch code 1.
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                CboBranchTo = FillComboBox(CboBranchTo, "select Branch Name,BranchCode Code,1 Rno from Branch with (nolock) where isnull(active,'')<>'N' and branchcode=1 order by rno", MainCon, "")
            Else
                ' A DEFAULTBRANCHCODE of 0 or non-numeric lists all active branches by name.
                ' Otherwise, for example with 4, branch 4 comes first with Rno 1 and the others
                ' follow with Rno 2.
                CboBranchTo = FillComboBox(CboBranchTo, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
            End If
        End If
    End Sub

    Private Sub CboBranchTo_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranchTo.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub ChkMultySticker_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkMultySticker.CheckedChanged

    End Sub

    Private Sub TxtCertificateNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCertificateNo.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtCertificateNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCertificateNo.KeyDown
        If e.KeyCode = Keys.Enter Then TxtStyle.Focus()
    End Sub
    Private Sub TxtCertificateNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCertificateNo.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtCertificateNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCertificateNo.TextChanged

    End Sub
    Private Sub TxtStyle_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStyle.Enter
        BackColorSk(sender, 1)

    End Sub
    Private Sub TxtStyle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStyle.KeyDown
        If e.KeyCode = Keys.Enter Then TxtRemarks.Focus()
    End Sub
    Private Sub TxtStyle_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStyle.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtIGIAmount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIGIAmount.TextChanged

    End Sub
    ''' <summary>
    ''' Runs only for company code SRRE5. After a password and a confirmation, it deletes the
    ''' selected sub-product's Taged, TagStone, NonTaged and NonTagStone rows in one transaction.
    ''' </summary>
    Private Sub CmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        If UCase(Trim(compcode)) = "SRRE5" Then

            ' The code is read from the text after the backtick, so "RING`25" gives 25. Text
            ' without a backtick gives InStr 0, so Mid reads from the start, and "RING" gives 0
            ' and is rejected.
            If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) <= 0 Then MsgBox("Invalid SubProduct") : Exit Sub

            MsgMessage = "Enter Password for All Barcode Delete"
            MsgTitle = "J.Doe"
            FrmMsgBox.TxtInput.PasswordChar = "*"
            FrmMsgBox.TxtInput.Text = ""
            MsgShow = "3"
            FrmMsgBox.ShowDialog()
            FrmMsgBox.TxtInput.PasswordChar = ""
            If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("SUPERVISORPASSWORD4", "PARAMTEXT")) Then
                MsgBox("Invalid Password")
                Exit Sub
            End If
            ' A user code of 0 stops the delete after the password has already been accepted.
            If Val(lblUserCode.Text) = 0 Then MsgBox("Invalid User") : Exit Sub
            Dim Wastage As String, SalCon As SqlClient.SqlConnection, SalTran As SqlClient.SqlTransaction, SalInvNo As Double, ConStatus As Integer
            Dim drchk, Sdr As SqlClient.SqlDataReader
            Dim Sqlcomm1 As String = ""
            SkCon = MsgBox("Do You Want Delete Record", MsgBoxStyle.YesNo + MsgBoxStyle.Critical, "J.DOE")
            If SkCon = vbYes Then
                ConStatus = 0
                On Error GoTo AlldelErr

                Dim Sqlcomm As SqlClient.SqlCommand, SqlCon As SqlClient.SqlConnection
                Dim SqlTran As SqlClient.SqlTransaction
                Dim SqlRd As SqlClient.SqlDataReader, SqlRdTag As SqlClient.SqlDataReader
                Dim SqlState As SqlClient.SqlCommand, SqlStr As String, Vrno As Double = 0
                Dim SqlStateTag As SqlClient.SqlCommand, SqlStrTag As String, YearControl As String = ""

                SqlCon = New SqlClient.SqlConnection(MainStr)
                SalCon = New SqlClient.SqlConnection(TranStr)
                SqlCon.Open()
                SalCon.Open()

                Sqlcomm = New SqlClient.SqlCommand("Select * from sysobjects", SqlCon)
                SqlRd = Sqlcomm.ExecuteReader

                If Not SqlRd.IsClosed Then SqlRd.Close()

                SqlStateTag = New SqlClient.SqlCommand("select * from Bcontrol", SalCon)
                SqlRdTag = SqlStateTag.ExecuteReader

                Vrno = 1

                If SqlRdTag.Read Then
                    YearControl = IIf(SqlRdTag.Item("YearControl") & "" = "", "", SqlRdTag.Item("YearControl"))
                    If SqlRdTag.Item("RefNo") IsNot DBNull.Value Then
                        Vrno = SqlRdTag.Item("RefNo") + 1
                    End If
                End If

                ' The reader must be closed before BeginTransaction and before the deletes,
                ' because the connection cannot run another command while a reader is open on it.
                If Not SqlRdTag.IsClosed Then SqlRdTag.Close()

                SqlTran = SqlCon.BeginTransaction
                SalTran = SalCon.BeginTransaction
                ConStatus = 1
                Sqlcomm.Transaction = SqlTran
                SqlStateTag.Transaction = SalTran

                SqlStateTag.CommandText = "delete from Taged where SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & " and isnull(idate,'')='' and isnull(de,'')<>'Y' "
                SqlStateTag.ExecuteNonQuery()
                SqlStateTag.CommandText = "delete from TagStone where SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & " and isnull(idate,'')='' and isnull(de,'')<>'Y'"
                SqlStateTag.ExecuteNonQuery()
                SqlStateTag.CommandText = "delete from NonTaged where SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & " and isnull(de,'')<>'Y' "
                SqlStateTag.ExecuteNonQuery()
                SqlStateTag.CommandText = "delete from NonTagStone where SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & " and isnull(de,'')<>'Y' "
                SqlStateTag.ExecuteNonQuery()

' Both paths reach this label: a successful fall-through, where Err.Description is empty, and an
' error jump.
AlldelErr:
                If Trim(Err.Description) <> "" Then
                    MsgBox(Err.Description)
                    If ConStatus = 1 Then
                        SalTran.Rollback()
                        SqlTran.Rollback()
                    End If
                    If SalCon IsNot Nothing Then SalCon.Close()
                    If SqlCon IsNot Nothing Then SqlCon.Close()
                    Exit Sub
                Else

                    ' On success both transactions commit and both connections close. CmdAdd_Click
                    ' then runs with SKClick.
                    SqlTran.Commit()
                    SalTran.Commit()
                    On Error GoTo 0
                    SalCon.Close()
                    SqlCon.Close()
                    MsgBox("Delete Over")
                    CmdAdd_Click(CmdAdd, SKClick)

                End If

            End If
        End If
    End Sub

End Class
