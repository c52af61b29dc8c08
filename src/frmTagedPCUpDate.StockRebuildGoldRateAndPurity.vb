' Event handlers for a stock form. A rebuild pass loads every SubCode from the tagged, non-tagged,
' sales and product tables and runs ten per-code update routines on each one, showing progress as
' it goes. The form also prints wastage-offer labels by writing a text file and sending it to the
' printer through a batch file. It picks the destination branch list according to a password, the
' company code or a default-branch parameter. Field handling moves from purity to gold rate, and
' Enter on the gold rate calls save().
Partial Public Class frmTagedPCUpDate
    Inherits System.Windows.Forms.Form

    Private Sub TxtSalRate_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSalRate.TextChanged

    End Sub

    Private Sub TxtStRate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtStRate.TextChanged

    End Sub

    ''' <summary>
    ''' Shows the piece-change frame and resets the bar and label, so the next CmdStart run starts
    ''' from zero.
    ''' </summary>
    Private Sub Button3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        FramePieceChange.Visible = True
        SKBar.Value = 0
        LBLPROCESS.Text = "No Start"


    End Sub

    Private Sub CmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdStart.Click
        Dim I As Integer
        With MsfTaged
            ' UNION ALL keeps duplicates, so a SubCode found in both TagedPC and Sales goes
            ' through every update routine twice; if no rows come back, the loop is skipped and
            ' the label goes straight to "Updation Over".
            Dim strset As String = "Select SubCode from TagedPC union all select SubCode from nonTagedPC union all select SubCode from Sales union all Select SubCode from " & MAINDB & ".Dbo.SubProduct "
            Dim TagCon As New SqlClient.SqlConnection
            TagCon.ConnectionString = TranStr
            TagCon.Open()

            Dim SetData As New SqlClient.SqlDataAdapter(strset, TagCon)
            Dim dsTag As New DataSet

            ' The table name carries Node_ID, and the grid is bound to that same name below.
            SetData.Fill(dsTag, "SKTagedPC" & Node_ID)
            ' Clearing the data source first drops the grid's earlier binding before the new table
            ' is attached.
            .DataSource = Nothing
            .DataSource = dsTag.Tables("SKTagedPC" & Node_ID)
            ' The connection is used only for this fill, so it is closed before the update loop.
            TagCon.Close()
            ' The bar runs up to Rows.Count but Value only reaches Count-1; with 5 rows, the label
            ' goes from "Processing 0 Out of 5" to "Processing 4 Out of 5".
            SKBar.Maximum = .Rows.Count
            For I = 0 To .Rows.Count - 1
                ' Appending "" turns a null cell into an empty string, and Val then gives 0, so a
                ' blank SubCode is passed on as code 0.
                TagUpDate(Val(.Item(I, "SubCode") & ""))
                TagStonePCUpDate(Val(.Item(I, "SubCode") & ""))
                NonTagUpDate(Val(.Item(I, "SubCode") & ""))
                NonTagStonePCUpDate(Val(.Item(I, "SubCode") & ""))
                SalUpDate(Val(.Item(I, "SubCode") & ""))
                SalStoneUpDate(Val(.Item(I, "SubCode") & ""))
                OthUpDate(Val(.Item(I, "SubCode") & ""))
                OthStoneUpDate(Val(.Item(I, "SubCode") & ""))
                InspUpDate(Val(.Item(I, "SubCode") & ""))
                InspStoneUpDate(Val(.Item(I, "SubCode") & ""))

                SKBar.Value = I
                SKBar.Refresh()
                LBLPROCESS.Text = "Processing " & I & " Out of " & .Rows.Count
                ' Lets the bar and label repaint during a long run; other controls can also take
                ' clicks until the loop ends.
                System.Windows.Forms.Application.DoEvents()
            Next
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

    ''' <summary>
    ''' Enter handlers pass 1 and Leave handlers pass 0 to BackColorSk, so each field's colour is
    ''' switched on entry and switched back on exit.
    ''' </summary>
    Private Sub TxtPrintFormat_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPrintFormat.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPrintFormat_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPrintFormat.KeyDown
        ' F1 unlocks the wastage frame only after the shared message box returns the supervisor
        ' password, which is compared trimmed and without regard to case.
        If e.KeyCode = Keys.F1 Then
            MsgMessage = "Enter Password for Wastage, Making Charge and Hallmark Edit"
            MsgTitle = "M.Rajan"
            FrmMsgBox.TxtInput.PasswordChar = "*"
            FrmMsgBox.TxtInput.Text = ""

            MsgShow = "3"
            FrmMsgBox.ShowDialog()
            ' The message box form is shared, so its masking is cleared again for callers that
            ' expect plain input.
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
            ' F3 prints labels that show the previous and offered wastage values, each followed by
            ' a percent sign.
            Loca = Trim(InputBox("Previous Wastage"))
            Was = Trim(InputBox("Offer Wastage"))
            howmany = Val(InputBox("How Many Print"))
            ' A blank, zero, negative or non-numeric count leaves before any file is written.
            If howmany <= 0 Then Exit Sub

            ' File number 1 is opened for output, so each F3 press overwrites BarCode.Txt with a
            ' new label job.
            FileOpen(1, SKCurDir & "\BarCode.Txt", OpenMode.Output, OpenAccess.Write, , Len(1))

            PrintLine(1, Chr(2) & "e")
            PrintLine(1, Chr(2) & "O0215")
            PrintLine(1, Chr(2) & "f280")
            PrintLine(1, Chr(2) & "L")
            PrintLine(1, "C0001")
            PrintLine(1, "D11")
            PrintLine(1, "PD")
            PrintLine(1, "H12")
            PrintLine(1, "191100200650005" & "VA   " & Loca & "%")
            PrintLine(1, "191100400710005" & "    ____")

            PrintLine(1, "191100200450005" & "Only " & Was & "%")
            PrintLine(1, "E")
            FileClose(1)

            ' The batch file is written only when it does not exist yet and is reused after that;
            ' it types the label file to PRN.
            If Dir(SKCurDir & "\BarCode.Bat") = "" Then
                FileOpen(1, SKCurDir & "\BarCode.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
                PrintLine(1, "type """ & SKCurDir & "\BarCode.txt"">Prn")
                PrintLine(1, "Exit")
                FileClose(1)
            End If

            ' Each copy starts its own batch run, and Shell returns without waiting, so the runs
            ' can overlap; after every tenth launch, an empty loop of 10001 passes gives a short
            ' pause.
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

    Private Sub TxtRemarks_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRemarks.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRemarks_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRemarks.SelectedIndexChanged

    End Sub


    Private Sub CboBranchTo_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranchTo.Enter
        BackColorSk(sender, 1)
        ' Sending F4 drops the combo list open as soon as the field gets focus.
        SendKeys.Send("{F4}")
    End Sub
    Private Sub CboBranchTo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranchTo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter will not move on to the sub-product field while the branch text is blank.
            If Trim(CboBranchTo.Text) = "" Then MsgBox("Fill To Branch") : Exit Sub
            CboSubProName.Focus()
        ElseIf e.KeyCode = Keys.F3 Then
            MsgMessage = "Enter Password"
            MsgTitle = "M.Rajan"
            FrmMsgBox.TxtInput.PasswordChar = "*"
            FrmMsgBox.TxtInput.Text = ""
            MsgShow = "3"
            FrmMsgBox.ShowDialog()
            FrmMsgBox.TxtInput.PasswordChar = ""

            ' F3 loads the full active branch list only after the edit password matches; a wrong
            ' entry leaves the list unchanged.
            If UCase(Trim(MsgReturn)) = UCase(SKPARAMCONTROL("EDITPASSWORD", "PARAMTEXT")) Then

            Else
                MsgBox("Invalid Password")
                Exit Sub
            End If
            CboBranchTo = FillComboBox(CboBranchTo, "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by rno", MainCon, "")

        ElseIf e.KeyCode = Keys.F1 Then
            ' For these four company codes, F1 limits the list to branch code 1.
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                CboBranchTo = FillComboBox(CboBranchTo, "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode=1 order by rno", MainCon, "")
            Else
                ' If DEFAULTBRANCHCODE is 0, F1 lists all active branches by name; otherwise the
                ' default comes first with Rno 1 and the rest follow with Rno 2, so with a default
                ' of 3, branch 3 heads the list.
                CboBranchTo = FillComboBox(CboBranchTo, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
            End If
        End If
    End Sub

    Private Sub CboBranchTo_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranchTo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtGoldRate_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtGoldRate.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtGoldRate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtGoldRate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter on the gold rate is the point where save() is triggered, after purity has been
            ' filled in.
            save()
        End If
    End Sub

    Private Sub TxtGoldRate_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtGoldRate.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtGoldRate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtGoldRate.TextChanged

    End Sub

    Private Sub TxtPurity_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPurity.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPurity_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPurity.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A blank, zero or non-numeric purity is set to 100 before focus moves to the gold
            ' rate.
            If Val(TxtPurity.Text) = 0 Then TxtPurity.Text = CStr(100)
            TxtGoldRate.Focus()
        End If
    End Sub

    Private Sub TxtPurity_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPurity.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
