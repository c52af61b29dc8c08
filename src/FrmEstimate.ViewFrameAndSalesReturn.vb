' Supports the estimate form's side panels: it hides the wastage and view frames, resets estimate
' numbering behind passwords, writes a viewed row's reference details to a text file, and runs the
' sales-return picker. Every password prompt follows the same steps: set MsgMessage, MsgTitle and
' MsgShow, mask FrmMsgBox input, show it modally, then compare the trimmed MsgReturn
' case-insensitively with a stored parameter. In the sales-return flow, cmdSR_Click loads issued
' sales into MsfSRDetails, Space toggles a "Y" mark in column 0, and Enter hands the marked rows
' to FillValidateSR, which checks each one before calling FillSR.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Math
Partial Public Class FrmEstimate

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        FrameWastage.Visible = False
    End Sub

    ''' <summary>
    ''' Resetting sets both EstNo and OrderDeliveryEstNo in BControl to 0, and always requires the
    ''' ESTIMATERESETPASSWORD parameter first.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgMessage = "Enter Password"
        MsgTitle = "R.Anand"
        FrmMsgBox.TxtInput.PasswordChar = "*"
        FrmMsgBox.TxtInput.Text = ""
        MsgShow = "3"
        FrmMsgBox.ShowDialog()
        ' FrmMsgBox is reused by other prompts, so the mask is removed as soon as the dialog
        ' closes.
        FrmMsgBox.TxtInput.PasswordChar = ""
        ' The empty Then branch means a match just continues; any mismatch leaves the handler
        ' before the confirmation box.
        If UCase(Trim(MsgReturn)) = UCase(SKPARAMCONTROL("ESTIMATERESETPASSWORD", "PARAMTEXT")) Then
        Else
            MsgBox("Invalid Password")
            Exit Sub
        End If
        If MsgBox("Are You Confirm Estimate No ReSet", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "R.Anand") = MsgBoxResult.Yes Then
            ' The union returns a row if either Estimate or EstimateStone has an entry dated on or
            ' after the bill date, and either case blocks a plain reset.
            Dim DRASCheck As SqlDataReader = SKDATA("Select EstDate from Estimate where EstDate>='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' union Select EstDate from EstimateStone where EstDate>='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "'", TranCon)
            If DRASCheck.Read = True Then
                ' The reader is closed before SKCREATE runs on the same TranCon, which keeps the
                ' connection free for the update.
                DRASCheck.Close()
                ' When entries exist, the user must confirm again and pass the separate
                ' ESTIMATERESETOVERRIDEPASSWORD check; answering No ends the handler with nothing
                ' changed.
                If MsgBox("Current Date Entry Exist So You Can not ReSet Estimate No", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "R.Anand") = MsgBoxResult.Yes Then
                    MsgMessage = "Enter Password"
                    MsgTitle = "R.Anand"
                    FrmMsgBox.TxtInput.PasswordChar = "*"
                    FrmMsgBox.TxtInput.Text = ""
                    MsgShow = "3"
                    FrmMsgBox.ShowDialog()
                    FrmMsgBox.TxtInput.PasswordChar = ""
                    If UCase(Trim(MsgReturn)) = UCase(SKPARAMCONTROL("ESTIMATERESETOVERRIDEPASSWORD", "PARAMTEXT")) Then
                    Else
                        MsgBox("Invalid Password")
                        Exit Sub
                    End If
                    If SKCREATE("UpDate BControl set EstNo=0,OrderDeliveryEstNo=0", TranCon) = True Then
                        MsgBox("Estimate No ReSet Successfully")
                    Else
                        MsgBox("Failed Kindly ReTry")
                    End If
                End If
            Else
                DRASCheck.Close()
                ' No entries on or after the bill date, so the reset runs without the override
                ' password.
                If SKCREATE("UpDate BControl set EstNo=0,OrderDeliveryEstNo=0", TranCon) = True Then
                    MsgBox("Estimate No ReSet Successfully")
                Else
                    MsgBox("Failed Kindly ReTry")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Both grids close the same FrameView on Escape.
    ''' </summary>
    Private Sub DataSalView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataSalView.KeyDown
        If e.KeyCode = Keys.Escape Then
            FrameView.Visible = False
        End If
    End Sub

    Private Sub DataView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataView.KeyDown
        If e.KeyCode = Keys.Escape Then
            FrameView.Visible = False
        End If
    End Sub

    Private Sub DataView_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataView.RowEnter
        With DataView
            ' Nothing is written for the last row of the grid.
            If e.RowIndex = .Rows.Count - 1 Then
            Else
                ' The file is written and ViewShow called only while ViewShowTF is True.
                If ViewShowTF = False Then Exit Sub
                ' Output mode truncates any earlier SupSalPrint.txt, so the file only ever holds
                ' the current row; each label is padded to 12 characters so the colons line up,
                ' e.g. "RefNo" plus 7 spaces and "YearControl" plus 1 space.
                FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                ' Val turns a blank or non-numeric cell into 0; the BillNo column is written under
                ' the RecIssNo label, and BillType is always "I".
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(.Item("RefNo", e.RowIndex).Value))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(.Item("BillNo", e.RowIndex).Value))
                PrintLine(1, "BillType" & Space(4) & ":" & "I")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(.Item("YearControl", e.RowIndex).Value))
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(.Item("EstDate", e.RowIndex).Value, "dd/MMM/yyyy"))
                FileClose(1)
                ' ViewShow is called only after FileClose, so the file is complete when it runs.
                ViewShow()
            End If
        End With
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub


    Private Sub cmdSR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSR.Click
        With MsfSRDetails
            ' For the listed company codes, a range longer than seven days counting both ends
            ' needs the sales-return password; for example, a from-date seven days before the bill
            ' date gives 7 + 1 = 8 days, which triggers the prompt.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                ' Formatting and assigning back drops the time part, so DateDiff counts whole
                ' calendar days.
                DtpBillDate.Value = Format(DtpBillDate.Value, "dd/MMM/yyyy")
                DtpSRFrDate.Value = Format(DtpSRFrDate.Value, "dd/MMM/yyyy")
                If DateDiff(DateInterval.Day, DtpSRFrDate.Value, DtpBillDate.Value) + 1 > 7 Then
                    MsgMessage = "Enter the Password for Sales Return Days(" & DateDiff(DateInterval.Day, DtpSRFrDate.Value, DtpBillDate.Value) + 1 & ")"
                    MsgTitle = "R.Anand"
                    FrmMsgBox.TxtInput.PasswordChar = "*"
                    FrmMsgBox.TxtInput.Text = ""
                    MsgShow = "3"
                    FrmMsgBox.ShowDialog()
                    FrmMsgBox.TxtInput.PasswordChar = ""
                    If UCase(Trim(MsgReturn)) = UCase(SKPARAMCONTROL("SALESRETURNPASSWORD", "PARAMTEXT")) Then
                    Else
                        MsgBox("Invalid Password")
                        Exit Sub
                    End If
                End If
            End If
            .Visible = True
            .Width = 1215
            .Height = 225
            ' The query uses its own connection built from TranStr rather than TranCon, and closes
            ' it once Fill completes.
            Dim mInsCon As New SqlConnection()
            Dim mInsDataAdp As SqlDataAdapter
            Dim mInsDs As DataSet
            Dim mSRCmd As String
            mInsCon.ConnectionString = TranStr
            mInsCon.Open()
            mSRCmd = ""
            DtpSRFrDate.Enabled = True
            DtpSRToDate.Enabled = True
            ' Only issue rows (RecIss 'I') of bill types SA or OD that are not flagged Y in de or
            ' Adjt are listed; the blank Sele column is the selection mark. The first 13 columns
            ' are the visible ones, and the rest carry keys read later by name.
            mSRCmd = "Select '' Sele,convert(varchar,RDate,103) Dates,(Select Top 1 CusName from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=D.TCusCode) CusName,(Select Top 1 Cell from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=D.TCusCode) CellNo,RecIssNo BillNo,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=D.SubCode) ProductName,Pieces Qty,Weight,NetWeight,Rate,Amount,Tax,Total,BillNo BillNos,RDate,RefNo,YearControl,Branch,CashCounterCode,Rno,SalesMan,ProCode From Sales D where isnull(de,'')<>'Y' and RecIss='I' and BillType in('SA','OD') and isnull(Adjt,'')<>'Y' "
            mSRCmd = mSRCmd & " and RDate Between '" & Format(DtpSRFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpSRToDate.Value, "dd/MMM/yyyy") & "' "
            ' Each filter is added only when its input has a value; the sub-product and customer
            ' ID go in as parameters, and the bill number goes in as a number through Val, so
            ' non-numeric text skips that filter.
            If Not Trim(CboSubProduct.Text) = "" Then mSRCmd = mSRCmd & " and D.SubCode=(select top 1 SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubProName=@SubProName) "
            If Val(TxtSRBillNo.Text) > 0 Then mSRCmd = mSRCmd & " and D.RecIssNo=" & Val(TxtSRBillNo.Text) & " "
            If Not Trim(TxtCusID.Text) = "" Then mSRCmd = mSRCmd & " and D.TCusCode in(select CusCode from " & MAINDB & ".Dbo.customer with (nolock) where isnull(Oper_SHName,'')=@CusID) "
            ' Newest dates come first, and within a date the highest bill number.
            mSRCmd = mSRCmd & " order by RDate Desc,RecIssNo Desc"
            mInsDataAdp = New SqlDataAdapter(mSRCmd, mInsCon)
            If Not Trim(CboSubProduct.Text) = "" Then mInsDataAdp.SelectCommand.Parameters.AddWithValue("@SubProName", Trim(CboSubProduct.Text))
            If Not Trim(TxtCusID.Text) = "" Then mInsDataAdp.SelectCommand.Parameters.AddWithValue("@CusID", Trim(TxtCusID.Text))
            mInsDs = New DataSet
            ' The table name includes Node_ID, and the binding two lines below must use the same
            ' name.
            mInsDataAdp.Fill(mInsDs, "SKSREst" & Node_ID)
            mInsCon.Close()
            ' Clearing DataSource first makes the grid rebind to the new table.
            .DataSource = Nothing
            .DataSource = mInsDs.Tables("SKSREst" & Node_ID)
            .Cols(0).Width = 40
            .Cols(1).Width = 80
            .Cols(2).Width = 250
            .Cols(3).Width = 100
            .Cols(4).Width = 75
            .Cols(5).Width = 200
            .Cols(6).Width = 50
            .Cols(7).Width = 60
            .Cols(8).Width = 60
            .Cols(9).Width = 60
            .Cols(10).Width = 75
            .Cols(11).Width = 60
            .Cols(12).Width = 75
            .Refresh()
            .Focus()
            Dim mCol As Integer
            mCol = 0
            ' Columns 13 onward (BillNos through ProCode) are hidden but keep their values, so Rno
            ' and Procode can still be read by name later.
            For mCol = 13 To .Cols.Count - 1
                .Cols(mCol).Visible = False
            Next
            .Refresh()
            .Focus()
        End With
    End Sub

    Private Sub MsfSRDetails_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSRDetails.KeyDown
        With MsfSRDetails
            If e.KeyCode = Keys.Space Then
                ' Space on a marked row clears the mark without any checks; only marking goes
                ' through the rules below.
                If UCase(Trim(.Item(.Row, 0) & "")) = "Y" Then
                    .Item(.Row, 0) = ""
                Else
                    If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                        ' Rows with Procode 24 need a Yes confirmation plus the sales-return
                        ' password, and declining or a wrong password leaves the row unmarked.
                        If Val(Trim(.Item(.Row, "Procode") & "")) = 24 Then
                            If MsgBox(Trim(.Item(.Row, "ProductName") & "") & vbNewLine & "Not Allowed for Sales Return." & vbNewLine & "Are You Allow", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "R.Anand") = MsgBoxResult.Yes Then
                                MsgMessage = "Enter Password for " & Trim(.Item(.Row, "ProductName") & "") & " Sales Return"
                                MsgTitle = "R.Anand"
                                FrmMsgBox.TxtInput.PasswordChar = "*"
                                FrmMsgBox.TxtInput.Text = ""
                                MsgShow = "3"
                                FrmMsgBox.ShowDialog()
                                FrmMsgBox.TxtInput.PasswordChar = ""
                                If UCase(Trim(MsgReturn)) = UCase(SKPARAMCONTROL("SALESRETURNPASSWORD", "PARAMTEXT")) Then
                                Else
                                    MsgBox("Invalid Password")
                                    Exit Sub
                                End If
                            Else
                                Exit Sub
                            End If
                        End If
                    End If
                    .Item(.Row, 0) = "Y"
                End If
            ElseIf e.KeyCode = Keys.Enter Then
                ' Marked rows are processed before the picker is hidden; Escape hides it without
                ' processing anything.
                FillValidateSR()
                .Visible = False
            ElseIf e.KeyCode = Keys.Escape Then
                MsfSRDetails.Visible = False
            End If
        End With
    End Sub

    ''' <summary>
    ''' Walks every grid row, and for each row marked "Y" points .Row at it, confirms that its Rno
    ''' still exists in Sales, then calls FillSR. The first Rno not found shows a message and stops
    ''' the loop, and rows already handled stay handled.
    ''' </summary>
    Private Sub FillValidateSR()
        Dim mRow As Integer
        Dim RDR As SqlDataReader
        With MsfSRDetails
            For mRow = 0 To .Rows.Count - 1
                If UCase(Trim(.Item(mRow, "Sele") & "")) = "Y" Then
                    .Row = mRow
                    ' A blank Rno becomes 0 through Val.
                    RDR = SKDATA("Select * from Sales where Rno=" & Val(.Item(.Row, "Rno") & ""), TranCon)
                    If RDR.Read = True Then
                        RDR.Close()
                        FillSR()
                    Else
                        RDR.Close()
                        MsgBox("Invalid Data")
                        Exit Sub
                    End If
                End If
            Next
        End With
    End Sub


End Class
