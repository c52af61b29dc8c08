' Menu click handlers on the main form that open, or bring back, other forms of the program.
' Nearly every handler first hides Picture1 and calls VISIBLES, then shows the target form's
' default instance if it is hidden, or restores it from minimized and brings it to the front if it
' is already visible. Two handlers then pass the current user's add, edit, delete and view counts
' from SKAllowCnt to the form they opened. The smith handler opens FrmAcHeadMaster and drives its
' controls to start a new entry with a preset group. The logout and update handlers instead end
' the process after writing a logout record or running SKUPDATE.Exe, and start OBVITO.EXE before
' ending.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form


#Region "MenuItems"

    ''' <summary>
    ''' Sets the pattern nearly every handler below repeats: hide Picture1, call VISIBLES, then show
    ''' or restore one form. Each handler works on the VB default instance of its form, so clicking
    ''' a menu item twice reuses that one window and never opens a second copy.
    ''' </summary>
    Public Sub MnuCheckList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCheckList.Click
        Picture1.Visible = False
        VISIBLES()
        ' A hidden form is shown. A visible one skips Show and goes to the Else branch, so its
        ' fields and state stay as the user left them.
        If CheckList.Visible = False Then
            CheckList.Show()
        Else
            ' Setting WindowState to Normal brings a minimized form back before BringToFront
            ' raises it. Without this step a minimized form would stay an icon even when it is
            ' brought to the front.
            CheckList.WindowState = FormWindowState.Normal
            CheckList.BringToFront()
        End If
    End Sub
    Public Sub MnuBarcodeGeneration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuBarcodeGeneration.Click
        Picture1.Visible = False
        VISIBLES()
        If frmTaged.Visible = False Then
            frmTaged.Show()
        Else
            frmTaged.WindowState = FormWindowState.Normal
            frmTaged.BringToFront()
        End If
        ' Each count is looked up by the menu item name, the numeric user code and a column name,
        ' and Val turns the result into a number. Text that is not numeric becomes 0. The counts
        ' are assigned after Show, so on a first open the form's Load event has already run before
        ' these values arrive.
        frmTaged.AddCnt = Val(SKAllowCnt("MnuBarcodeGeneration", Val(lblUserCode.Text), "AddCnt"))
        frmTaged.EditCnt = Val(SKAllowCnt("MnuBarcodeGeneration", Val(lblUserCode.Text), "EditCnt"))
        frmTaged.DeleteCnt = Val(SKAllowCnt("MnuBarcodeGeneration", Val(lblUserCode.Text), "DeleteCnt"))
        frmTaged.ViewCnt = Val(SKAllowCnt("MnuBarcodeGeneration", Val(lblUserCode.Text), "ViewCnt"))
    End Sub
    ''' <summary>
    ''' Same open-or-restore pattern. No permission counts are passed here; only the barcode and
    ''' smith-issue handlers pass them.
    ''' </summary>
    Public Sub MnuOutstandingGeneral_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuOutstandingGeneral.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmOutStandingMulty.Visible = False Then
            FrmOutStandingMulty.Show()
        Else
            FrmOutStandingMulty.WindowState = FormWindowState.Normal
            FrmOutStandingMulty.BringToFront()
        End If
    End Sub
    Public Sub MnuPurchaseDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuPurchaseDetails.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmPurchaseDetail.Visible = False Then
            FrmPurchaseDetail.Show()
        Else
            FrmPurchaseDetail.WindowState = FormWindowState.Normal
            FrmPurchaseDetail.BringToFront()
        End If
    End Sub
    Public Sub MnuSalesReturnDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSalesReturnDetails.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmSalesReturnDetail.Visible = False Then
            FrmSalesReturnDetail.Show()
        Else
            FrmSalesReturnDetail.WindowState = FormWindowState.Normal
            FrmSalesReturnDetail.BringToFront()
        End If
    End Sub
    ''' <summary>
    ''' Logs the operator out, then starts OBVITO.EXE and ends this process. If the log write or the
    ''' lock clear fails, the handler stops with a message and the program keeps running.
    ''' </summary>
    Public Sub MnuLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuLogin.Click
        ' BootYN is cleared first, on every path, including the ones where logout fails and the
        ' handler exits early.
        BootYN = False
        ' Val returns 0 for an empty or non-numeric user code, and in that case no log row is
        ' written and no lock is cleared. The program goes straight to the relaunch and exit.
        If Val(lblUserCode.Text) <> 0 Then
            ' Writes an OperatorLog row with INOUT 'O' and Remarks 'LOGOUT' followed by
            ' TimeCaption. Single quotes in the name, node and caption are doubled so they stay
            ' inside the SQL string literals. ServerDate fills ServerDate, while UpDated and
            ' UpTime come from the local clock. The time parts are not zero-padded, so 9:05:03 is
            ' stored as 9:5:3.
            If SKCREATE("Insert into OperatorLog (OperName,Oper_Code,ServerDate,UpDated,UpTime,Node_ID,INOUT,Remarks) values ('" & Replace(Trim(lblUserName.Text), "'", "''") & "'," & Val(lblUserCode.Text) & ",'" & Format(ServerDate, "dd/MMM/yyyy") & "','" & Now.ToString("dd/MMM/yyyy") & "','" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "','" & Replace(Trim(Node_ID), "'", "''") & "','O','LOGOUT" & Replace(Trim(TimeCaption), "'", "''") & "')", MainCon) = True Then
                ' The operator's Lok column is cleared only after the log insert succeeds. A
                ' failed insert leaves the lock in place, and so does a failed update, which
                ' returns before the relaunch.
                If SKCREATE("Update Operator set Lok='' where Oper_Code=" & Val(lblUserCode.Text) & "", MainCon) = False Then
                    MsgBox("LogOut Failure Kindly Retry")
                    Exit Sub
                End If
            Else
                MsgBox("LogOut Failure Kindly Retry")
                Exit Sub
            End If
        End If
        ' OBVITO.EXE is started before End, because End stops execution at once and any line after
        ' it would never run.
        Shell(SKCurDir & "\OBVITO.EXE", AppWinStyle.MinimizedFocus)
        End
    End Sub
    Public Sub MnuSeperating_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSeperating.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmSeperating.Visible = False Then
            FrmSeperating.Show()
        Else
            FrmSeperating.WindowState = FormWindowState.Normal
            FrmSeperating.BringToFront()
        End If
    End Sub
    Public Sub MnuAssembling_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAssembling.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmAssembling.Visible = False Then
            FrmAssembling.Show()
        Else
            FrmAssembling.WindowState = FormWindowState.Normal
            FrmAssembling.BringToFront()
        End If
    End Sub
    Public Sub MnuStockSummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuStockSummary.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmStockSummary.Visible = False Then
            FrmStockSummary.Show()
        Else
            FrmStockSummary.WindowState = FormWindowState.Normal
            FrmStockSummary.BringToFront()
        End If
    End Sub
    Public Sub MnuSectionWiseStockSummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSectionWiseStockSummary.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmSectionWiseStockSummary.Visible = False Then
            FrmSectionWiseStockSummary.Show()
        Else
            FrmSectionWiseStockSummary.WindowState = FormWindowState.Normal
            FrmSectionWiseStockSummary.BringToFront()
        End If
    End Sub
    Public Sub MnuSectionWiseStockQtySummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSectionWiseStockQtySummary.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmSectionWiseStockQtySummary.Visible = False Then
            FrmSectionWiseStockQtySummary.Show()
        Else
            FrmSectionWiseStockQtySummary.WindowState = FormWindowState.Normal
            FrmSectionWiseStockQtySummary.BringToFront()
        End If
    End Sub
    Public Sub MnuChangeCurrentDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuChangeCurrentDate.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmDateChange.Visible = False Then
            FrmDateChange.Show()
        Else
            FrmDateChange.WindowState = FormWindowState.Normal
            FrmDateChange.BringToFront()
        End If
    End Sub
    Public Sub MnuStockDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuStockDetail.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmTagedReport.Visible = False Then
            FrmTagedReport.Show()
        Else
            FrmTagedReport.WindowState = FormWindowState.Normal
            FrmTagedReport.BringToFront()
        End If
    End Sub
    Private Sub MainForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

    End Sub
    ''' <summary>
    ''' Opens FrmAcHeadMaster and drives it into a new entry under ASSETS / SUNDRY DEBTORS, with the
    ''' cursor left in the name box.
    ''' </summary>
    Public Sub MnuSmith_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSmith.Click
        Picture1.Visible = False
        VISIBLES()

        ' StrProduct is set before the form is shown or restored, so it is already in place when
        ' the form's own code runs.
        StrProduct = "SMITH"
        If FrmAcHeadMaster.Visible = False Then
            FrmAcHeadMaster.Show()
        Else
            FrmAcHeadMaster.WindowState = FormWindowState.Normal
            FrmAcHeadMaster.BringToFront()
        End If
        ' CmdAdd_Click is called directly, with the Add button as sender, to start a new record
        ' just as if the user had clicked the button.
        FrmAcHeadMaster.CmdAdd_Click(FrmAcHeadMaster.CmdAdd, e)
        FrmAcHeadMaster.CboGroup.Text = "ASSETS"
        ' Setting Text does not raise KeyDown, so each combo's KeyDown handler is called by hand
        ' with E1 after its text is set. The group is handled first, then the subgroup.
        FrmAcHeadMaster.CboGroup_KeyDown(FrmAcHeadMaster.CboGroup, E1)
        FrmAcHeadMaster.CboSubGroup.Text = "SUNDRY DEBTORS"
        FrmAcHeadMaster.CboSubGroup_KeyDown(FrmAcHeadMaster.CboSubGroup, E1)
        ' The group filter is checked and the focus moved to TxtName last, after all the preset
        ' steps, so the user lands in the name field ready to type.
        FrmAcHeadMaster.ChkGroupFilter.Checked = True
        FrmAcHeadMaster.TxtName.Focus()
    End Sub
    Public Sub MnuSmithWastage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSmithWastage.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmSmithWastage.Visible = False Then
            FrmSmithWastage.Show()
        Else
            FrmSmithWastage.WindowState = FormWindowState.Normal
            FrmSmithWastage.BringToFront()
        End If

    End Sub
    ''' <summary>
    ''' Runs SKUPDATE.Exe with no arguments, then starts OBVITO.EXE and ends this process.
    ''' </summary>
    Public Sub MnuOfflineUpDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuOfflineUpDate.Click
        Dim pro1 As Process = Process.Start(SKCurDir & "/SKUPDATE.Exe", "")
        ' WaitForExit blocks the UI thread until the updater exits. The main form does not respond
        ' during the update, and the relaunch happens only after the updater finishes.
        pro1.WaitForExit()
        Shell(SKCurDir & "\OBVITO.EXE", AppWinStyle.MinimizedFocus)
        End
    End Sub
    Public Sub MnuOnlineUpDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuOnlineUpDate.Click
        ' Differs from the offline handler only in the "ONLINE" argument passed to SKUPDATE.Exe.
        ' The wait, relaunch and exit steps are the same.
        Dim pro1 As Process = Process.Start(SKCurDir & "/SKUPDATE.Exe", "ONLINE")
        pro1.WaitForExit()
        Shell(SKCurDir & "\OBVITO.EXE", AppWinStyle.MinimizedFocus)
        End
    End Sub
    ''' <summary>
    ''' Opens FrmSecurity with the plain open-or-restore pattern. Unlike the barcode and smith-issue
    ''' forms, no permission counts are passed to it here.
    ''' </summary>
    Public Sub MnuUserAuthorization_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuUserAuthorization.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmSecurity.Visible = False Then
            FrmSecurity.Show()
        Else
            FrmSecurity.WindowState = FormWindowState.Normal
            FrmSecurity.BringToFront()
        End If
    End Sub
    Public Sub MnuStockPlusReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuStockPlusReport.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmTagedPlusReport.Visible = False Then
            FrmTagedPlusReport.Show()
        Else
            FrmTagedPlusReport.WindowState = FormWindowState.Normal
            FrmTagedPlusReport.BringToFront()
        End If
    End Sub
    Public Sub MnuStockMinusReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuStockMinusReport.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmTagedMinusReport.Visible = False Then
            FrmTagedMinusReport.Show()
        Else
            FrmTagedMinusReport.WindowState = FormWindowState.Normal
            FrmTagedMinusReport.BringToFront()
        End If
    End Sub
    ''' <summary>
    ''' Opens frmOperator. Nothing is preloaded into it from the current login.
    ''' </summary>
    Public Sub MnuOperatorStaff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuOperatorStaff.Click
        Picture1.Visible = False
        VISIBLES()
        If frmOperator.Visible = False Then
            frmOperator.Show()
        Else
            frmOperator.WindowState = FormWindowState.Normal
            frmOperator.BringToFront()
        End If
    End Sub
    Public Sub MnuContra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuContra.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmContra.Visible = False Then
            FrmContra.Show()
        Else
            FrmContra.WindowState = FormWindowState.Normal
            FrmContra.BringToFront()
        End If

    End Sub
    Public Sub MnuMelting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuMelting.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmMelting.Visible = False Then
            FrmMelting.Show()
        Else
            FrmMelting.WindowState = FormWindowState.Normal
            FrmMelting.BringToFront()
        End If
    End Sub
    Public Sub MnuTesting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuTesting.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmTesting.Visible = False Then
            FrmTesting.Show()
        Else
            FrmTesting.WindowState = FormWindowState.Normal
            FrmTesting.BringToFront()
        End If
    End Sub
    Public Sub MnuExchanging_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuExchanging.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmExchanging.Visible = False Then
            FrmExchanging.Show()
        Else
            FrmExchanging.WindowState = FormWindowState.Normal
            FrmExchanging.BringToFront()
        End If
    End Sub
    Public Sub MnuLab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuLab.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmLabMaster.Visible = False Then
            FrmLabMaster.Show()
        Else
            FrmLabMaster.WindowState = FormWindowState.Normal
            FrmLabMaster.BringToFront()
        End If
    End Sub
    Public Sub MnuExchanger_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuExchanger.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmExChangerMaster.Visible = False Then
            FrmExChangerMaster.Show()
        Else
            FrmExChangerMaster.WindowState = FormWindowState.Normal
            FrmExChangerMaster.BringToFront()
        End If
    End Sub
    Public Sub MnuCustomerFollowUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCustomerFollowUp.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmCustomerFollowUpManual.Visible = False Then
            FrmCustomerFollowUpManual.Show()
        Else
            FrmCustomerFollowUpManual.WindowState = FormWindowState.Normal
            FrmCustomerFollowUpManual.BringToFront()
        End If

    End Sub
    Public Sub MnuSmithBalanceConversion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSmithBalanceConversion.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmSmithConversion.Visible = False Then
            FrmSmithConversion.Show()
        Else
            FrmSmithConversion.WindowState = FormWindowState.Normal
            FrmSmithConversion.BringToFront()
        End If
    End Sub
    ''' <summary>
    ''' FrmParamControl is opened like any other form. The handler passes it no values.
    ''' </summary>
    Public Sub MnuSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSettings.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmParamControl.Visible = False Then
            FrmParamControl.Show()
        Else
            FrmParamControl.WindowState = FormWindowState.Normal
            FrmParamControl.BringToFront()
        End If
    End Sub
    ''' <summary>
    ''' FrmBackUp is only shown or restored here. Nothing is run by the menu click itself.
    ''' </summary>
    Public Sub MnuBackUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuBackUp.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmBackUp.Visible = False Then
            FrmBackUp.Show()
        Else
            FrmBackUp.WindowState = FormWindowState.Normal
            FrmBackUp.BringToFront()
        End If
    End Sub
    Public Sub MnuSalesSectionWiseSummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSalesSectionWiseSummary.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmSalesSectionWiseSummary.Visible = False Then
            FrmSalesSectionWiseSummary.Show()
        Else
            FrmSalesSectionWiseSummary.WindowState = FormWindowState.Normal
            FrmSalesSectionWiseSummary.BringToFront()
        End If
    End Sub
    Public Sub MnuSalesSectionWise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSalesSectionWise.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmSalesSectionWise.Visible = False Then
            FrmSalesSectionWise.Show()
        Else
            FrmSalesSectionWise.WindowState = FormWindowState.Normal
            FrmSalesSectionWise.BringToFront()
        End If
    End Sub
    Public Sub MnuCustomerFollowUps_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCustomerFollowUps.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmCustomerFollowUpReport.Visible = False Then
            FrmCustomerFollowUpReport.Show()
        Else
            FrmCustomerFollowUpReport.WindowState = FormWindowState.Normal
            FrmCustomerFollowUpReport.BringToFront()
        End If
    End Sub
    Public Sub MnuCustomerSummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCustomerSummary.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmCustomerSummary.Visible = False Then
            FrmCustomerSummary.Show()
        Else
            FrmCustomerSummary.WindowState = FormWindowState.Normal
            FrmCustomerSummary.BringToFront()
        End If
    End Sub
    Public Sub MnuSmithReturn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSmithReturn.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmSmithReturn.Visible = False Then
            FrmSmithReturn.Show()
        Else
            FrmSmithReturn.WindowState = FormWindowState.Normal
            FrmSmithReturn.BringToFront()
        End If
    End Sub
    Public Sub MnuCustomerDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCustomerDetail.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmCustomerDetail.Visible = False Then
            FrmCustomerDetail.Show()
        Else
            FrmCustomerDetail.WindowState = FormWindowState.Normal
            FrmCustomerDetail.BringToFront()
        End If
    End Sub
    Public Sub MnuCustomerTransaction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCustomerTransaction.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmCustomerTransaction.Visible = False Then
            FrmCustomerTransaction.Show()
        Else
            FrmCustomerTransaction.WindowState = FormWindowState.Normal
            FrmCustomerTransaction.BringToFront()
        End If
    End Sub
    Public Sub MnuStaffSummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuStaffSummary.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmStaffSummary.Visible = False Then
            FrmStaffSummary.Show()
        Else
            FrmStaffSummary.WindowState = FormWindowState.Normal
            FrmStaffSummary.BringToFront()
        End If
    End Sub
    Public Sub MnuStaffDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuStaffDetail.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmStaffDetail.Visible = False Then
            FrmStaffDetail.Show()
        Else
            FrmStaffDetail.WindowState = FormWindowState.Normal
            FrmStaffDetail.BringToFront()
        End If
    End Sub
    Public Sub MnuStaffTransaction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuStaffTransaction.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmStaffTransaction.Visible = False Then
            FrmStaffTransaction.Show()
        Else
            FrmStaffTransaction.WindowState = FormWindowState.Normal
            FrmStaffTransaction.BringToFront()
        End If
    End Sub
    Public Sub MnuLotClosing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuLotClosing.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmLotClosing.Visible = False Then
            FrmLotClosing.Show()
        Else
            FrmLotClosing.WindowState = FormWindowState.Normal
            FrmLotClosing.BringToFront()
        End If
    End Sub
    ''' <summary>
    ''' Shows or restores FrmSmithIssue, then passes it the same four permission counts as the
    ''' barcode handler, looked up under its own menu name.
    ''' </summary>
    Public Sub MnuSmithIssueBalanceReceipt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSmithIssueBalanceReceipt.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmSmithIssue.Visible = False Then
            FrmSmithIssue.Show()
        Else
            FrmSmithIssue.WindowState = FormWindowState.Normal
            FrmSmithIssue.BringToFront()
        End If
        ' The lookup key "MnuSmithIssueBalanceReceipt" matches this menu item's name. Renaming the
        ' menu item without changing this string would look up counts under the old name.
        FrmSmithIssue.AddCnt = Val(SKAllowCnt("MnuSmithIssueBalanceReceipt", Val(lblUserCode.Text), "AddCnt"))
        FrmSmithIssue.EditCnt = Val(SKAllowCnt("MnuSmithIssueBalanceReceipt", Val(lblUserCode.Text), "EditCnt"))
        FrmSmithIssue.DeleteCnt = Val(SKAllowCnt("MnuSmithIssueBalanceReceipt", Val(lblUserCode.Text), "DeleteCnt"))
        FrmSmithIssue.ViewCnt = Val(SKAllowCnt("MnuSmithIssueBalanceReceipt", Val(lblUserCode.Text), "ViewCnt"))
    End Sub


#End Region
End Class
