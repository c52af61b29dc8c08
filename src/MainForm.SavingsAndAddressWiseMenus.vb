' Handles the main window's menu clicks, most of which open one screen of the program. Most
' handlers hide Picture1 and call VISIBLES first. They then show their target form if it is not
' visible, or set it to normal size and bring it to the front if it is. A few handlers do more
' after that step: the three sales items set a mode on the single FrmSales screen, and the two
' barcode items copy the user's four rights counts into their screen. The customer list items work
' differently. They raise FormCode and ViewCode, set rep to a number of their own, and then close
' and reshow reportform so that it opens with that rep.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Salesman-wise sales report. The user is asked for the new format each time the item is
    ''' clicked; the new format stands under no class of its own, so both answers open
    ''' FrmSalesReportSalesManWise.
    ''' </summary>
    Public Sub MnuSalesReportSalesManDivision_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuSalesReportSalesManDivision.Click

        ' Picture1 is hidden before the question is asked, so it stays hidden whichever answer is
        ' given.
        Picture1.Visible = False
        VISIBLES()

        ' Both branches use
        ' the same reopen rule as the other handlers, with the Visible test written the other way
        ' round.
        If MsgBox("New Format", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "M.Arun") = MsgBoxResult.Yes Then
            ' In the Yes branch, a screen already on view is set to Normal and then raised above
            ' other windows. Setting Normal also shrinks a window the user had maximised.
            If FrmSalesReportSalesManWise.Visible Then
                FrmSalesReportSalesManWise.WindowState = FormWindowState.Normal
                FrmSalesReportSalesManWise.BringToFront()
            Else
                ' Visible is False both for a screen never opened and for one that was closed,
                ' because a closed default instance is replaced by a new one on next use, so Show
                ' opens it in either case.
                FrmSalesReportSalesManWise.Show()

            End If
        Else
            If FrmSalesReportSalesManWise.Visible Then
                FrmSalesReportSalesManWise.WindowState = FormWindowState.Normal
                FrmSalesReportSalesManWise.BringToFront()
            Else
                FrmSalesReportSalesManWise.Show()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens FrmAreaLineMaster through the show-or-restore rule. The two steps before it are the
    ''' same in every screen handler of this class.
    ''' </summary>
    Public Sub MnuLineMaster_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuLineMaster.Click
        Picture1.Visible = False
        VISIBLES()
        ' Shared pattern. A hidden screen is shown; a visible one is restored from minimised
        ' before BringToFront, since bringing a minimised window forward leaves it on the taskbar.
        If Not FrmAreaLineMaster.Visible Then
            ' FrmAreaLineMaster is reached through its VB default instance, so each click refers
            ' to the same form object until that form is closed. A click after closing gets a new
            ' object whose Visible is False.
            FrmAreaLineMaster.Show()
        Else
            FrmAreaLineMaster.WindowState = FormWindowState.Normal
            FrmAreaLineMaster.BringToFront()
        End If
    End Sub

    Public Sub MnuAgentMaster_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuAgentMaster.Click
        Picture1.Visible = False
        VISIBLES()
        ' Visible decides the branch, not whether the form exists. A form that was hidden but not
        ' closed is shown again as it was, with whatever the user had typed still in it.
        If Not FrmAgentMaster.Visible Then
            FrmAgentMaster.Show()
        Else
            ' Setting WindowState to Normal also un-maximises a screen the user had maximised, so
            ' each click returns a visible screen to its normal size before it is raised.
            FrmAgentMaster.WindowState = FormWindowState.Normal
            FrmAgentMaster.BringToFront()
        End If
    End Sub
    ''' <summary>
    ''' Cash sales is one of three handlers that share the one FrmSales screen; the approval issue
    ''' and approval receipt items further down are the other two.
    ''' </summary>
    Public Sub MnuCashSales_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuCashSales.Click
        Picture1.Visible = False
        VISIBLES()
        ' Cash sales does not call SKSalesMode. It writes the SALES text straight into
        ' CboOnlineType as its last step.
        If Not FrmSales.Visible Then
            FrmSales.Show()
        Else
            FrmSales.WindowState = FormWindowState.Normal
            FrmSales.BringToFront()
        End If
        ' The mode text is set after Show or restore, so it applies to a screen just opened and to
        ' one already open. If FrmSales is open in an approval mode, this click switches that same
        ' window to SALES rather than opening a second one.
        FrmSales.CboOnlineType.Text = "SALES"
    End Sub
    Public Sub MnuSavingsPendingDueReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuSavingsPendingDueReport.Click
        Picture1.Visible = False
        VISIBLES()
        ' FrmSavPendingDueReport and the other report screens below take no settings from their
        ' handlers, so each opens with whatever state it loads or keeps.
        If Not FrmSavPendingDueReport.Visible Then
            FrmSavPendingDueReport.Show()
        Else
            FrmSavPendingDueReport.WindowState = FormWindowState.Normal
            FrmSavPendingDueReport.BringToFront()
        End If
    End Sub
    Public Sub MnuSavingsNameWiseReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuSavingsNameWiseReport.Click
        Picture1.Visible = False
        VISIBLES()
        If Not FrmSavNameWiseReport.Visible Then
            FrmSavNameWiseReport.Show()
        Else
            FrmSavNameWiseReport.WindowState = FormWindowState.Normal
            FrmSavNameWiseReport.BringToFront()
        End If
    End Sub

    Public Sub MnuAgeWiseReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuAgeWiseReport.Click
        Picture1.Visible = False
        VISIBLES()
        If Not FrmAgeWiseReport.Visible Then
            FrmAgeWiseReport.Show()
        Else
            FrmAgeWiseReport.WindowState = FormWindowState.Normal
            FrmAgeWiseReport.BringToFront()
        End If
    End Sub
    ''' <summary>
    ''' FrmSmithLedger follows the same rule. No rights counts are passed to it, unlike the two
    ''' barcode screens.
    ''' </summary>
    Public Sub MnuSmithLedger_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuSmithLedger.Click
        Picture1.Visible = False
        VISIBLES()
        If Not FrmSmithLedger.Visible Then
            FrmSmithLedger.Show()
        Else
            FrmSmithLedger.WindowState = FormWindowState.Normal
            FrmSmithLedger.BringToFront()
        End If
    End Sub



    Public Sub MnuCustomerDetailsMaster_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuCustomerDetailsMaster.Click
        Picture1.Visible = False
        VISIBLES()
        If Not FrmCustomerDetailsMaster.Visible Then
            FrmCustomerDetailsMaster.Show()
        Else
            FrmCustomerDetailsMaster.WindowState = FormWindowState.Normal
            FrmCustomerDetailsMaster.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' This menu item opens the wastage master of weight slabs (from and to weight), frmHmcharges.
    ''' </summary>
    Public Sub MnuWastageMasterMinMax_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuWastageMasterMinMax.Click
        Picture1.Visible = False
        VISIBLES()
        ' frmHmcharges is written in lower case as it is declared. VB names are not
        ' case-sensitive, so the casing has no effect on which form is used.
        If Not frmHmcharges.Visible Then
            frmHmcharges.Show()
        Else
            frmHmcharges.WindowState = FormWindowState.Normal
            frmHmcharges.BringToFront()
        End If
    End Sub

    Public Sub MnuEstimateReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuEstimateReport.Click
        Picture1.Visible = False
        VISIBLES()
        If Not FrmEstimateReport.Visible Then
            FrmEstimateReport.Show()
        Else
            FrmEstimateReport.WindowState = FormWindowState.Normal
            FrmEstimateReport.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Opens the barcode split screen and then passes it this user's add, edit, delete and view
    ''' rights.
    ''' </summary>
    Public Sub MnuBarcodeSplit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuBarcodeSplit.Click
        ' Picture1 and VISIBLES come first, as in the plain handlers. The rights lookups below
        ' therefore run only once the screen is on view.
        Picture1.Visible = False
        VISIBLES()
        If Not frmTagSplit.Visible Then
            frmTagSplit.Show()
        Else
            frmTagSplit.WindowState = FormWindowState.Normal
            frmTagSplit.BringToFront()
        End If
        ' Rights are assigned after Show, not before. On the first open, the screen's Load has
        ' already run by this point, so Load must not depend on these four values. They are
        ' reassigned on every click, so a screen that is already open picks up current rights.
        frmTagSplit.AddCnt = Val(SKAllowCnt("MnuBarcodeSplit", Val(lblUserCode.Text), "AddCnt"))
        ' Each right is looked up separately with the same menu name and user code; only the field
        ' name changes. The menu name is a string literal, so renaming the menu item does not
        ' change the key sent to SKAllowCnt.
        frmTagSplit.EditCnt = Val(SKAllowCnt("MnuBarcodeSplit", Val(lblUserCode.Text), "EditCnt"))
        ' Val turns the user code label into a number by reading leading digits and stopping at
        ' the first other character. For example, "12" gives 12, "12A" gives 12, and text that
        ' starts with a letter gives 0.
        frmTagSplit.DeleteCnt = Val(SKAllowCnt("MnuBarcodeSplit", Val(lblUserCode.Text), "DeleteCnt"))
        ' Val is also applied to each looked-up right, so a result whose text is not a number
        ' becomes 0 rather than raising an error.
        frmTagSplit.ViewCnt = Val(SKAllowCnt("MnuBarcodeSplit", Val(lblUserCode.Text), "ViewCnt"))
    End Sub

    ''' <summary>
    ''' Deleted reports are served by FrmCancelReport.
    ''' </summary>
    Public Sub MnuDeletedReportS_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuDeletedReportS.Click
        Picture1.Visible = False
        VISIBLES()
        If Not FrmCancelReport.Visible Then
            FrmCancelReport.Show()
        Else
            FrmCancelReport.WindowState = FormWindowState.Normal
            FrmCancelReport.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Approval issue reuses FrmSales, the same screen as cash sales. It sets the mode through
    ''' SKSalesMode instead of writing CboOnlineType directly.
    ''' </summary>
    Public Sub MnuApprovalIssue_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuApprovalIssue.Click

        Picture1.Visible = False
        VISIBLES()
        If Not FrmSales.Visible Then
            FrmSales.Show()
        Else
            FrmSales.WindowState = FormWindowState.Normal
            FrmSales.BringToFront()
        End If
        ' SKSalesMode runs after the screen is open, so the mode also lands on an existing window.
        ' If cash sales was open, this click turns that window into approval issue.
        SKSalesMode(FrmSales, "APPROVAL ISSUE")
    End Sub

    Public Sub MnuApprovalReceipt_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuApprovalReceipt.Click

        Picture1.Visible = False
        VISIBLES()
        If Not FrmSales.Visible Then
            FrmSales.Show()
        Else
            FrmSales.WindowState = FormWindowState.Normal
            FrmSales.BringToFront()
        End If
        ' This handler is the same as approval issue apart from the mode text. Whichever of the
        ' three FrmSales items was clicked last decides the mode of the one open screen.
        SKSalesMode(FrmSales, "APPROVAL RECEIPT")
    End Sub

    ''' <summary>
    ''' The approval report opens FrmInspectionReport.
    ''' </summary>
    Public Sub MnuApprovalReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuApprovalReport.Click

        Picture1.Visible = False
        VISIBLES()
        If Not FrmInspectionReport.Visible Then
            FrmInspectionReport.Show()
        Else
            FrmInspectionReport.WindowState = FormWindowState.Normal
            FrmInspectionReport.BringToFront()
        End If
    End Sub
    Public Sub MnuGSTJournal_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuGSTJournal.Click
        Picture1.Visible = False
        VISIBLES()
        ' FrmJournalGST opens with no mode or rights set; only the steps shared by the screen
        ' handlers run.
        If Not FrmJournalGST.Visible Then
            FrmJournalGST.Show()
        Else
            FrmJournalGST.WindowState = FormWindowState.Normal
            FrmJournalGST.BringToFront()
        End If
    End Sub

    Public Sub MnuMainReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuMainReport.Click

        Picture1.Visible = False
        VISIBLES()
        If Not FrmMainReport.Visible Then
            FrmMainReport.Show()
        Else
            FrmMainReport.WindowState = FormWindowState.Normal
            FrmMainReport.BringToFront()
        End If
    End Sub
    ''' <summary>
    ''' Cash denomination opens FrmCashCounterTransactions.
    ''' </summary>
    Public Sub MnuCashDenomination_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuCashDenomination.Click

        Picture1.Visible = False
        VISIBLES()
        If Not FrmCashCounterTransactions.Visible Then
            FrmCashCounterTransactions.Show()
        Else
            FrmCashCounterTransactions.WindowState = FormWindowState.Normal
            FrmCashCounterTransactions.BringToFront()
        End If
    End Sub

    Public Sub MnuDiscountReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuDiscountReport.Click
        Picture1.Visible = False
        VISIBLES()
        If Not FrmDiscountReport.Visible Then
            FrmDiscountReport.Show()
        Else
            FrmDiscountReport.WindowState = FormWindowState.Normal
            FrmDiscountReport.BringToFront()
        End If
    End Sub

    Public Sub MnuReceiptReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuReceiptReport.Click
        Picture1.Visible = False
        VISIBLES()
        If Not FrmReceiptReport.Visible Then
            FrmReceiptReport.Show()
        Else
            FrmReceiptReport.WindowState = FormWindowState.Normal
            FrmReceiptReport.BringToFront()
        End If
    End Sub

    Public Sub MnuPaymentReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuPaymentReport.Click
        Picture1.Visible = False
        VISIBLES()
        If Not FrmPaymentReport.Visible Then
            FrmPaymentReport.Show()
        Else
            FrmPaymentReport.WindowState = FormWindowState.Normal
            FrmPaymentReport.BringToFront()
        End If
    End Sub
    Public Sub MnuOutStandingReports_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuOutStandingReports.Click
        Picture1.Visible = False
        VISIBLES()
        If Not FrmOutStandingReports.Visible Then
            FrmOutStandingReports.Show()
        Else
            FrmOutStandingReports.WindowState = FormWindowState.Normal
            FrmOutStandingReports.BringToFront()
        End If
    End Sub
    ''' <summary>
    ''' Repair re-issue opens the multi-item smith issue screen, FrmRepairSmithIssueMulty.
    ''' </summary>
    Public Sub MnuRepairReIssue_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuRepairReIssue.Click
        Picture1.Visible = False
        VISIBLES()
        If Not FrmRepairSmithIssueMulty.Visible Then
            FrmRepairSmithIssueMulty.Show()
        Else
            FrmRepairSmithIssueMulty.WindowState = FormWindowState.Normal
            FrmRepairSmithIssueMulty.BringToFront()
        End If
    End Sub
    Public Sub MnuSpecialReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuSpecialReport.Click

        Picture1.Visible = False
        VISIBLES()
        If Not FrmSpecialReport.Visible Then
            FrmSpecialReport.Show()
        Else
            FrmSpecialReport.WindowState = FormWindowState.Normal
            FrmSpecialReport.BringToFront()
        End If
    End Sub
    Public Sub MnuMeltingReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuMeltingReport.Click
        Picture1.Visible = False
        VISIBLES()
        If Not FrmMeltingReport.Visible Then
            FrmMeltingReport.Show()
        Else
            FrmMeltingReport.WindowState = FormWindowState.Normal
            FrmMeltingReport.BringToFront()
        End If
    End Sub
    ''' <summary>
    ''' Repair estimate and order estimate below are separate forms, so each keeps its own Visible
    ''' state and window size.
    ''' </summary>
    Public Sub MnuRepairEstimate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuRepairEstimate.Click
        Picture1.Visible = False
        VISIBLES()
        If Not FrmRepairEstimate.Visible Then
            FrmRepairEstimate.Show()
        Else
            FrmRepairEstimate.WindowState = FormWindowState.Normal
            FrmRepairEstimate.BringToFront()
        End If
    End Sub
    Public Sub MnuGeneralSMS_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuGeneralSMS.Click
        Picture1.Visible = False
        VISIBLES()
        If Not FrmGeneralSms.Visible Then
            FrmGeneralSms.Show()
        Else
            FrmGeneralSms.WindowState = FormWindowState.Normal
            FrmGeneralSms.BringToFront()
        End If
    End Sub
    Public Sub MnuRepairSmithReceiptReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuRepairSmithReceiptReport.Click
        Picture1.Visible = False
        VISIBLES()
        If Not FrmRepairSmithReceiptReport.Visible Then
            FrmRepairSmithReceiptReport.Show()
        Else
            FrmRepairSmithReceiptReport.WindowState = FormWindowState.Normal
            FrmRepairSmithReceiptReport.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' The pending gift issue report opens FrmSavPendingGiftIssueReport.
    ''' </summary>
    Public Sub MnuSavingsPendingGiftIssue_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuSavingsPendingGiftIssue.Click
        Picture1.Visible = False
        VISIBLES()
        ' Pending gift issue has a form of its own, apart from the other savings reports, so it
        ' can be open beside them.
        If Not FrmSavPendingGiftIssueReport.Visible Then
            FrmSavPendingGiftIssueReport.Show()
        Else
            FrmSavPendingGiftIssueReport.WindowState = FormWindowState.Normal
            FrmSavPendingGiftIssueReport.BringToFront()
        End If
    End Sub
    Public Sub MnuOrderEstimate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuOrderEstimate.Click
        Picture1.Visible = False
        VISIBLES()
        If Not FrmOrderEstimate.Visible Then
            FrmOrderEstimate.Show()
        Else
            FrmOrderEstimate.WindowState = FormWindowState.Normal
            FrmOrderEstimate.BringToFront()
        End If
    End Sub

    Public Sub MnuAuthentication_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuAuthentication.Click
        Picture1.Visible = False
        VISIBLES()
        If Not FrmAuthentication.Visible Then
            ' FrmAuthentication is opened like any other screen, and no user code or rights are
            ' passed to it from here.
            FrmAuthentication.Show()
        Else
            FrmAuthentication.WindowState = FormWindowState.Normal
            FrmAuthentication.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' MnuSalesReportss opens FrmSalesReports. This is a different screen from the salesman-wise
    ''' report reached through MnuSalesReportSalesManDivision.
    ''' </summary>
    Public Sub MnuSalesReportss_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuSalesReportss.Click
        Picture1.Visible = False
        VISIBLES()
        ' FrmSalesReports and FrmSalesReportSalesManWise are distinct form objects, so both can be
        ' open at once and each keeps its own window state.
        If Not FrmSalesReports.Visible Then
            FrmSalesReports.Show()
        Else
            FrmSalesReports.WindowState = FormWindowState.Normal
            FrmSalesReports.BringToFront()
        End If
    End Sub

    Public Sub MnuWalkInRegister_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuWalkInRegister.Click
        Picture1.Visible = False
        VISIBLES()
        If Not FrmWalkInRegister.Visible Then
            FrmWalkInRegister.Show()
        Else
            FrmWalkInRegister.WindowState = FormWindowState.Normal
            FrmWalkInRegister.BringToFront()
        End If
    End Sub

    Public Sub MnuNonConversation_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuNonConversation.Click
        Picture1.Visible = False
        VISIBLES()
        If Not FrmNonConversation.Visible Then
            FrmNonConversation.Show()
        Else
            FrmNonConversation.WindowState = FormWindowState.Normal
            FrmNonConversation.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' The chit collector ID report opens FrmChitCollectorReport.
    ''' </summary>
    Public Sub MnuChitCollectorIDReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuChitCollectorIDReport.Click
        Picture1.Visible = False
        VISIBLES()
        If Not FrmChitCollectorReport.Visible Then
            FrmChitCollectorReport.Show()
        Else
            FrmChitCollectorReport.WindowState = FormWindowState.Normal
            FrmChitCollectorReport.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' The savings purchase weight report opens FrmSavWeightReport.
    ''' </summary>
    Public Sub MnuSavingsPurchaseWeightReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuSavingsPurchaseWeightReport.Click
        Picture1.Visible = False
        VISIBLES()
        If Not FrmSavWeightReport.Visible Then
            FrmSavWeightReport.Show()
        Else
            FrmSavWeightReport.WindowState = FormWindowState.Normal
            FrmSavWeightReport.BringToFront()
        End If
    End Sub

    Public Sub MnuSalesGPReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuSalesGPReport.Click
        Picture1.Visible = False
        VISIBLES()
        If Not FrmSalesGP.Visible Then
            FrmSalesGP.Show()
        Else
            FrmSalesGP.WindowState = FormWindowState.Normal
            FrmSalesGP.BringToFront()
        End If
    End Sub
    Public Sub MnuKYCForm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuKYCForm.Click
        Picture1.Visible = False
        VISIBLES()
        If Not FrmKYC.Visible Then
            FrmKYC.Show()
        Else
            FrmKYC.WindowState = FormWindowState.Normal
            FrmKYC.BringToFront()
        End If
    End Sub
    ''' <summary>
    ''' Opens the barcode internal transfer screen and then passes it this user's add, edit, delete
    ''' and view rights.
    ''' </summary>
    Public Sub MnuBarcodeInternalTransfer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuBarcodeInternalTransfer.Click
        Picture1.Visible = False
        VISIBLES()
        If Not FrmTagInternalTransfer.Visible Then
            FrmTagInternalTransfer.Show()
        Else
            FrmTagInternalTransfer.WindowState = FormWindowState.Normal
            FrmTagInternalTransfer.BringToFront()
        End If
        ' Same order as the barcode split handler: the rights are set after Show, so the screen's
        ' first Load runs before they are assigned. Every click refreshes them on an open screen.
        FrmTagInternalTransfer.AddCnt = Val(SKAllowCnt("MnuBarcodeInternalTransfer", Val(lblUserCode.Text), "AddCnt"))
        ' The key here is this menu's own name, not the barcode split one, so this screen's counts
        ' are looked up under a different name from that screen's.
        FrmTagInternalTransfer.EditCnt = Val(SKAllowCnt("MnuBarcodeInternalTransfer", Val(lblUserCode.Text), "EditCnt"))
        FrmTagInternalTransfer.DeleteCnt = Val(SKAllowCnt("MnuBarcodeInternalTransfer", Val(lblUserCode.Text), "DeleteCnt"))
        ' All four lookups run on every click, even when the screen was already open; no value is
        ' kept between clicks.
        FrmTagInternalTransfer.ViewCnt = Val(SKAllowCnt("MnuBarcodeInternalTransfer", Val(lblUserCode.Text), "ViewCnt"))
    End Sub

    Public Sub MnuOutStandingTransferIssue_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuOutStandingTransferIssue.Click
        Picture1.Visible = False
        VISIBLES()
        ' Transfer issue, transfer received and internal transfer each open a different form, so
        ' one can be open beside the others.
        If Not FrmOutStandingsTransfer.Visible Then
            FrmOutStandingsTransfer.Show()
        Else
            FrmOutStandingsTransfer.WindowState = FormWindowState.Normal
            FrmOutStandingsTransfer.BringToFront()
        End If
    End Sub
    Public Sub MnuOutStandingTransferReceived_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuOutStandingTransferReceived.Click
        Picture1.Visible = False
        VISIBLES()
        If Not FrmOutstandingsTransferReceived.Visible Then
            FrmOutstandingsTransferReceived.Show()
        Else
            FrmOutstandingsTransferReceived.WindowState = FormWindowState.Normal
            FrmOutstandingsTransferReceived.BringToFront()
        End If
    End Sub
    ''' <summary>
    ''' Product size opens FrmLinkSizeMaster.
    ''' </summary>
    Public Sub MnuProductSize_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuProductSize.Click
        Picture1.Visible = False
        VISIBLES()
        If Not FrmLinkSizeMaster.Visible Then
            FrmLinkSizeMaster.Show()
        Else
            FrmLinkSizeMaster.WindowState = FormWindowState.Normal
            FrmLinkSizeMaster.BringToFront()
        End If
    End Sub
    Public Sub MnuOutStandingInternalTransfer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuOutStandingInternalTransfer.Click
        Picture1.Visible = False
        VISIBLES()
        If Not FrmOutStandingsInternalTransfer.Visible Then
            FrmOutStandingsInternalTransfer.Show()
        Else
            FrmOutStandingsInternalTransfer.WindowState = FormWindowState.Normal
            FrmOutStandingsInternalTransfer.BringToFront()
        End If
    End Sub
    ''' <summary>
    ''' Section incentive master opens FrmIncentiveMaster.
    ''' </summary>
    Public Sub MnuSectionIncentiveMaster_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuSectionIncentiveMaster.Click
        Picture1.Visible = False
        VISIBLES()
        If Not FrmIncentiveMaster.Visible Then
            FrmIncentiveMaster.Show()
        Else
            FrmIncentiveMaster.WindowState = FormWindowState.Normal
            FrmIncentiveMaster.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' The body is empty, so a click on this item runs no code in this class.
    ''' </summary>
    Public Sub MnuSavings_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuSavings.Click

    End Sub

    ''' <summary>
    ''' Reopens the shared reportform with rep set to the occupation-wise selector.
    ''' </summary>
    Public Sub MnuOccupationWise_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuOccupationWise.Click
        ' Each click raises both counters by one before the report reopens, so repeated clicks
        ' keep counting up.
        FormCode += 1
        ' ViewCode is raised in step with FormCode. For example, starting from 4 and 9, two clicks
        ' on any of these report items leave 6 and 11.
        ViewCode += 1
        ' 20 is this handler's own selector number; no other handler here uses it.
        rep = 20
        Picture1.Visible = False
        ' Picture1 and VISIBLES run after the counters and rep are set, which is the reverse of
        ' the screen handlers, but before the report window is touched.
        VISIBLES()
        ' Close comes before Show, so an open report window is replaced rather than just brought
        ' forward. That way the new rep value is picked up. rep must be assigned before this line.
        reportform.Close()
        ' There is no Visible test here, unlike the screen handlers. Close and Show run on every
        ' click, whether or not the report was open.
        reportform.Show()
    End Sub

    ''' <summary>
    ''' Reopens the shared reportform with rep set to the blood-group-wise selector.
    ''' </summary>
    Public Sub MnuBloodGroupWise_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuBloodGroupWise.Click
        ' Bumped here exactly as in the occupation-wise handler, once per click.
        FormCode += 1
        ViewCode += 1
        ' Each report item here has its own distinct number: 6 to 21 in turn, then 23 for the
        ' wedding and birth report.
        rep = 21
        Picture1.Visible = False
        VISIBLES()
        ' Same sequence as the occupation-wise handler. Moving the rep assignment after Show would
        ' open the report with the previous selector.
        reportform.Close()
        reportform.Show()
    End Sub

    ' The other customer lists of the menu open reportform as the occupation-wise one does, each
    ' with its own rep.
    Public Sub MnuNameWise_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuNameWise.Click
        FormCode += 1
        ViewCode += 1
        ' Name-wise starts the run of selectors at 6, and the handlers that follow it here take 7
        ' to 19 in the order they appear.
        rep = 6
        Picture1.Visible = False
        VISIBLES()
        reportform.Close()
        reportform.Show()
    End Sub
    Public Sub MnuSofWise_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuSofWise.Click
        FormCode += 1
        ViewCode += 1
        rep = 7
        Picture1.Visible = False
        VISIBLES()
        reportform.Close()
        ' Sof-wise uses 7 and Cof-wise uses 8. Apart from rep, these two handlers are the same.
        reportform.Show()
    End Sub
    Public Sub MnuCofWise_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuCofWise.Click
        FormCode += 1
        ViewCode += 1
        rep = 8
        Picture1.Visible = False
        VISIBLES()
        reportform.Close()
        reportform.Show()
    End Sub
    Public Sub MnuDoorNoWise_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuDoorNoWise.Click
        FormCode += 1
        ViewCode += 1
        ' Door number, the three address lines, area and city take 9 to 14 in turn.
        rep = 9
        Picture1.Visible = False
        VISIBLES()
        reportform.Close()
        reportform.Show()
    End Sub
    Public Sub MnuAddress1Wise_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuAddress1Wise.Click
        FormCode += 1
        ViewCode += 1
        rep = 10
        Picture1.Visible = False
        VISIBLES()
        reportform.Close()
        reportform.Show()
    End Sub
    Public Sub MnuAddress2Wise_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuAddress2Wise.Click
        FormCode += 1
        ViewCode += 1
        rep = 11
        Picture1.Visible = False
        VISIBLES()
        reportform.Close()
        reportform.Show()
    End Sub
    Public Sub MnuAddress3Wise_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuAddress3Wise.Click
        FormCode += 1
        ViewCode += 1
        rep = 12
        Picture1.Visible = False
        VISIBLES()
        reportform.Close()
        reportform.Show()
    End Sub
    Public Sub MnuAreaWise_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuAreaWise.Click
        FormCode += 1
        ViewCode += 1
        rep = 13
        Picture1.Visible = False
        VISIBLES()
        reportform.Close()
        reportform.Show()
    End Sub
    Public Sub MnuCityWise_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuCityWise.Click
        FormCode += 1
        ViewCode += 1
        rep = 14
        Picture1.Visible = False
        VISIBLES()
        reportform.Close()
        reportform.Show()
    End Sub
    Public Sub MnuPhoneNoWise_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuPhoneNoWise.Click
        FormCode += 1
        ViewCode += 1
        ' Phone, cell, birth date and wedding date take 15 to 18 in turn.
        rep = 15
        Picture1.Visible = False
        VISIBLES()
        reportform.Close()
        reportform.Show()
    End Sub
    Public Sub MnuCellNoWise_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuCellNoWise.Click
        FormCode += 1
        ViewCode += 1
        rep = 16
        Picture1.Visible = False
        VISIBLES()
        reportform.Close()
        reportform.Show()
    End Sub
    Public Sub MnuBirthDateWise_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuBirthDateWise.Click
        FormCode += 1
        ViewCode += 1
        rep = 17
        Picture1.Visible = False
        VISIBLES()
        reportform.Close()
        reportform.Show()
    End Sub
    Public Sub MnuWeddingDateWise_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuWeddingDateWise.Click
        FormCode += 1
        ViewCode += 1
        rep = 18
        Picture1.Visible = False
        VISIBLES()
        reportform.Close()
        reportform.Show()
    End Sub
    Public Sub MnuCategoryWise_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuCategoryWise.Click
        FormCode += 1
        ViewCode += 1
        ' Category-wise, at 19, is the last of the unbroken run that starts at 6.
        rep = 19
        Picture1.Visible = False
        VISIBLES()
        reportform.Close()
        reportform.Show()
    End Sub
    Public Sub MnuWedBirthReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuWedBirthReport.Click
        FormCode += 1
        ViewCode += 1
        ' The wedding and birth report uses 23, set like the others before Close and Show.
        rep = 23
        Picture1.Visible = False
        VISIBLES()
        reportform.Close()
        reportform.Show()
    End Sub

    ''' <summary>
    ''' The dashboard goes back to the show-or-restore rule of the screen handlers, with no rep,
    ''' counters or rights involved.
    ''' </summary>
    Public Sub MnuDashBoard_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuDashBoard.Click
        Picture1.Visible = False
        VISIBLES()
        If Not FrmDashBoard.Visible Then
            FrmDashBoard.Show()
        Else
            FrmDashBoard.WindowState = FormWindowState.Normal
            FrmDashBoard.BringToFront()
        End If
    End Sub
    ''' <summary>
    ''' Opens FrmEstimateDelete through the same show-or-restore rule as the other menu items.
    ''' </summary>
    Public Sub MnuDeleteEstimate_Click(sender As Object, e As EventArgs) Handles MnuDeleteEstimate.Click
        Picture1.Visible = False
        VISIBLES()
        ' FrmEstimateDelete is a separate form from FrmEstimateReport and FrmOrderEstimate, so
        ' each keeps its own Visible state and window size.
        If Not FrmEstimateDelete.Visible Then
            FrmEstimateDelete.Show()
        Else
            FrmEstimateDelete.WindowState = FormWindowState.Normal
            FrmEstimateDelete.BringToFront()
        End If
    End Sub
End Class
