' Click handlers on the main form that open the repair, order, branch, sales, GST, accounting,
' master and staff screens. Nearly every handler follows one sequence: hide Picture1, call
' VISIBLES, then show the target form's default instance if it is hidden, or restore and raise it
' if it is already visible. Because of this, each screen has at most one open window. A few
' handlers first check shared state: the branch entries require VersionCheck on compcode, and the
' import and delete entries choose their action from the trimmed, upper-cased compcode. Only the
' node ID entry writes shared state, and it replaces Node_ID.
Imports Microsoft.VisualBasic
Imports MANTRA.MFS100
Imports System.Security.Cryptography
Imports System.Net.Mail
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Staff turnover summary. Picture1 is hidden and VISIBLES runs before the form check, so the
    ''' backdrop is cleared whether the screen is newly shown or only raised. Reading Visible on the
    ''' default instance creates the form when needed. A screen the user has closed is created again
    ''' as a new instance on the next click.
    ''' </summary>
    Sub MnuStaffTurnOverSummary_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuStaffTurnOverSummary.Click
        Picture1.Visible = False : Call VISIBLES()
        ' WindowState is set to Normal before BringToFront because a minimized window that is only
        ' brought to front would stay minimized.
        If FrmStaffTurnOverSummary.Visible = False Then : FrmStaffTurnOverSummary.Show() : Else : FrmStaffTurnOverSummary.WindowState = FormWindowState.Normal : FrmStaffTurnOverSummary.BringToFront() : End If
    End Sub

    ''' <summary>
    ''' Companion to the summary entry, using the same open-or-raise pattern on the details form.
    ''' </summary>
    Sub MnuStaffTurnOverDetail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuStaffTurnOverDetail.Click
        Picture1.Visible = False : Call VISIBLES()
        If FrmStaffTurnOverDetails.Visible = False Then : FrmStaffTurnOverDetails.Show() : Else : FrmStaffTurnOverDetails.WindowState = FormWindowState.Normal : FrmStaffTurnOverDetails.BringToFront() : End If
    End Sub

    ''' <summary>
    ''' The Day Book menu entry opens frmCashBook.
    ''' </summary>
    Sub MnuDayBook_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuDayBook.Click
        Picture1.Visible = False : Call VISIBLES()
        If frmCashBook.Visible = False Then : frmCashBook.Show() : Else : frmCashBook.WindowState = FormWindowState.Normal : frmCashBook.BringToFront() : End If
    End Sub

    ''' <summary>
    ''' Opens Ledgerfrm with the same single-instance handling.
    ''' </summary>
    Sub MnuLedgerReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuLedgerReport.Click
        Picture1.Visible = False : Call VISIBLES()
        If Ledgerfrm.Visible = False Then : Ledgerfrm.Show() : Else : Ledgerfrm.WindowState = FormWindowState.Normal : Ledgerfrm.BringToFront() : End If
    End Sub

    ''' <summary>
    ''' Repair booking, smith issue, smith receipt and delivery each have their own form. Opening
    ''' one does not close or refresh the others, because only the target form's visibility and
    ''' window state are touched.
    ''' </summary>
    Sub MnuRepairBooking_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuRepairBooking.Click
        Picture1.Visible = False : Call VISIBLES()
        If FrmRepairBooking.Visible = False Then : FrmRepairBooking.Show() : Else : FrmRepairBooking.WindowState = FormWindowState.Normal : FrmRepairBooking.BringToFront() : End If
    End Sub

    ''' <summary>
    ''' Smith issue step of the repair flow.
    ''' </summary>
    Sub MnuRepairIssue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuRepairIssue.Click
        Picture1.Visible = False : Call VISIBLES()
        If FrmRepairSmithIssue.Visible = False Then : FrmRepairSmithIssue.Show() : Else : FrmRepairSmithIssue.WindowState = FormWindowState.Normal : FrmRepairSmithIssue.BringToFront() : End If
    End Sub

    ''' <summary>
    ''' Smith receipt step of the repair flow.
    ''' </summary>
    Sub MnuRepairReceipt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuRepairReceipt.Click
        Picture1.Visible = False : Call VISIBLES()
        If FrmRepairSmithReceipt.Visible = False Then : FrmRepairSmithReceipt.Show() : Else : FrmRepairSmithReceipt.WindowState = FormWindowState.Normal : FrmRepairSmithReceipt.BringToFront() : End If
    End Sub

    ''' <summary>
    ''' Delivery step of the repair flow.
    ''' </summary>
    Sub MnuRepairDelivery_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuRepairDelivery.Click
        Picture1.Visible = False : Call VISIBLES()
        If FrmRepairDelivery.Visible = False Then : FrmRepairDelivery.Show() : Else : FrmRepairDelivery.WindowState = FormWindowState.Normal : FrmRepairDelivery.BringToFront() : End If
    End Sub

    ''' <summary>
    ''' Order booking, delivery, issue and smith receipt follow the same one-form-per-step layout as
    ''' the repair entries.
    ''' </summary>
    Sub MnuOrderBooking_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuOrderBooking.Click
        Picture1.Visible = False : Call VISIBLES()
        If FrmOrderBooking.Visible = False Then : FrmOrderBooking.Show() : Else : FrmOrderBooking.WindowState = FormWindowState.Normal : FrmOrderBooking.BringToFront() : End If
    End Sub

    Sub MnuOrderDelivery_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuOrderDelivery.Click
        Picture1.Visible = False : Call VISIBLES()
        If FrmOrderDelivery.Visible = False Then : FrmOrderDelivery.Show() : Else : FrmOrderDelivery.WindowState = FormWindowState.Normal : FrmOrderDelivery.BringToFront() : End If
    End Sub

    Sub MnuOrderIssue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuOrderIssue.Click
        Picture1.Visible = False : Call VISIBLES()
        If FrmOrderIssue.Visible = False Then : FrmOrderIssue.Show() : Else : FrmOrderIssue.WindowState = FormWindowState.Normal : FrmOrderIssue.BringToFront() : End If
    End Sub

    ''' <summary>
    ''' The order receipt entry opens FrmOrderSmithReceipt.
    ''' </summary>
    Sub MnuOrderReceipt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuOrderReceipt.Click
        Picture1.Visible = False : Call VISIBLES()
        If FrmOrderSmithReceipt.Visible = False Then : FrmOrderSmithReceipt.Show() : Else : FrmOrderSmithReceipt.WindowState = FormWindowState.Normal : FrmOrderSmithReceipt.BringToFront() : End If
    End Sub

    Sub MnuRepairReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuRepairReport.Click
    End Sub

    ''' <summary>
    ''' Partly sales report, opened through the usual hide-backdrop-then-show-or-raise sequence.
    ''' </summary>
    Sub MnuPartlySalesReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuPartlySalesReport.Click
        Picture1.Visible = False : Call VISIBLES()
        If FrmPartlySalesReport.Visible = False Then : FrmPartlySalesReport.Show() : Else : FrmPartlySalesReport.WindowState = FormWindowState.Normal : FrmPartlySalesReport.BringToFront() : End If
    End Sub

    ''' <summary>
    ''' Sales summary screen.
    ''' </summary>
    Sub MnuSalesSummary_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuSalesSummary.Click
        Picture1.Visible = False : Call VISIBLES()
        If FrmSalesSummary.Visible = False Then : FrmSalesSummary.Show() : Else : FrmSalesSummary.WindowState = FormWindowState.Normal : FrmSalesSummary.BringToFront() : End If
    End Sub

    ''' <summary>
    ''' The by-time summary entry opens FrmSalesTimeBySummary.
    ''' </summary>
    Sub MnuSalesByTimeSummary_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuSalesByTimeSummary.Click
        Picture1.Visible = False : Call VISIBLES()
        If FrmSalesTimeBySummary.Visible = False Then : FrmSalesTimeBySummary.Show() : Else : FrmSalesTimeBySummary.WindowState = FormWindowState.Normal : FrmSalesTimeBySummary.BringToFront() : End If
    End Sub

    ''' <summary>
    ''' The barcode history entry opens FrmTagHistory.
    ''' </summary>
    Sub MnuBarcodeHistroy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuBarcodeHistroy.Click
        Picture1.Visible = False : Call VISIBLES()
        If FrmTagHistory.Visible = False Then : FrmTagHistory.Show() : Else : FrmTagHistory.WindowState = FormWindowState.Normal : FrmTagHistory.BringToFront() : End If
    End Sub

    ''' <summary>
    ''' VersionCheck runs before Picture1 is hidden. When it returns False, the handler exits with
    ''' the main screen unchanged and no branch form created or raised.
    ''' </summary>
    Sub MnuBranchMark_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuBranchMark.Click
        If VersionCheck(compcode) = False Then Exit Sub
        Picture1.Visible = False : Call VISIBLES()
        If FrmJewelleryBranchIssueT.Visible = False Then : FrmJewelleryBranchIssueT.Show() : Else : FrmJewelleryBranchIssueT.WindowState = FormWindowState.Normal : FrmJewelleryBranchIssueT.BringToFront() : End If
    End Sub

    ''' <summary>
    ''' Same VersionCheck gate as the branch mark entry, in front of the tagged branch send form.
    ''' </summary>
    Sub MnuBranchIssue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuBranchIssue.Click
        If VersionCheck(compcode) = False Then Exit Sub
        Picture1.Visible = False : Call VISIBLES()
        If FrmJewelleryBranchSendTaged.Visible = False Then : FrmJewelleryBranchSendTaged.Show() : Else : FrmJewelleryBranchSendTaged.WindowState = FormWindowState.Normal : FrmJewelleryBranchSendTaged.BringToFront() : End If
    End Sub

    ''' <summary>
    ''' Same VersionCheck gate, in front of the tagged branch receipt form.
    ''' </summary>
    Sub MnuBranchReceipt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuBranchReceipt.Click
        If VersionCheck(compcode) = False Then Exit Sub
        Picture1.Visible = False : Call VISIBLES()
        If FrmJewelleryBranchReceiptsTaged.Visible = False Then : FrmJewelleryBranchReceiptsTaged.Show() : Else : FrmJewelleryBranchReceiptsTaged.WindowState = FormWindowState.Normal : FrmJewelleryBranchReceiptsTaged.BringToFront() : End If
    End Sub

    Sub MnuImportTransactions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuImportTransactions.Click
        ' Only these four company codes start the importer. The code is trimmed and upper-cased
        ' first, so " srrd0" still matches. Any other code returns silently. Picture1 and VISIBLES
        ' are not touched on either path, so the main screen stays as it was.
        If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Then
            ' Shell starts TagImport.EXE from the SKCurDir folder, minimized but with focus, and
            ' returns at once. The handler does not wait for the importer to finish and does not
            ' use the process ID it returns.
            Call Shell(SKCurDir & "\" & "TagImport.EXE", AppWinStyle.MinimizedFocus)
        Else : Exit Sub
        End If
    End Sub

    Public Sub MnuBarcodeEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Purchase and sales comparison report.
    ''' </summary>
    Sub MnuPurSalCompareReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuPurSalCompareReport.Click
        Picture1.Visible = False : Call VISIBLES()
        If FrmPurSalesCompareReport.Visible = False Then : FrmPurSalesCompareReport.Show() : Else : FrmPurSalesCompareReport.WindowState = FormWindowState.Normal : FrmPurSalesCompareReport.BringToFront() : End If
    End Sub

    ''' <summary>
    ''' The tax menu entry opens frmCategory.
    ''' </summary>
    Sub MnuTax_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuTax.Click
        Picture1.Visible = False : Call VISIBLES()
        If frmCategory.Visible = False Then : frmCategory.Show() : Else : frmCategory.WindowState = FormWindowState.Normal : frmCategory.BringToFront() : End If
    End Sub

    ''' <summary>
    ''' Tree view report browser.
    ''' </summary>
    Sub MnuTreeViewReports_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuTreeViewReports.Click
        Picture1.Visible = False : Call VISIBLES()
        If FrmTreeViewReports.Visible = False Then : FrmTreeViewReports.Show() : Else : FrmTreeViewReports.WindowState = FormWindowState.Normal : FrmTreeViewReports.BringToFront() : End If
    End Sub

    ''' <summary>
    ''' Cash counter master.
    ''' </summary>
    Sub MnuCashCounter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuCashCounter.Click
        Picture1.Visible = False : Call VISIBLES()
        If frmCashCounter.Visible = False Then : frmCashCounter.Show() : Else : frmCashCounter.WindowState = FormWindowState.Normal : frmCashCounter.BringToFront() : End If
    End Sub

    ''' <summary>
    ''' Department master.
    ''' </summary>
    Sub MnuDepartment_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuDepartment.Click
        Picture1.Visible = False : Call VISIBLES()
        If FrmDepartMent.Visible = False Then : FrmDepartMent.Show() : Else : FrmDepartMent.WindowState = FormWindowState.Normal : FrmDepartMent.BringToFront() : End If
    End Sub

    ''' <summary>
    ''' Designation master.
    ''' </summary>
    Sub MnuDesignation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuDesignation.Click
        Picture1.Visible = False : Call VISIBLES()
        If FrmDesignation.Visible = False Then : FrmDesignation.Show() : Else : FrmDesignation.WindowState = FormWindowState.Normal : FrmDesignation.BringToFront() : End If
    End Sub

    ''' <summary>
    ''' Stock statement report.
    ''' </summary>
    Sub MnuStockStatement_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuStockStatement.Click
        Picture1.Visible = False : Call VISIBLES()
        If FrmStockStatement.Visible = False Then : FrmStockStatement.Show() : Else : FrmStockStatement.WindowState = FormWindowState.Normal : FrmStockStatement.BringToFront() : End If
    End Sub

    ''' <summary>
    ''' The credit card entry opens FrmBankMaster.
    ''' </summary>
    Sub MnuCreditCard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuCreditCard.Click
        Picture1.Visible = False : Call VISIBLES()
        If FrmBankMaster.Visible = False Then : FrmBankMaster.Show() : Else : FrmBankMaster.WindowState = FormWindowState.Normal : FrmBankMaster.BringToFront() : End If
    End Sub


    ''' <summary>
    ''' Replaces the shared Node_ID for the running session with a value typed by the user. Nothing
    ''' in this handler saves it. InputBox returns an empty string when cancelled, which fails the
    ''' length test, shows the error and leaves Node_ID unchanged.
    ''' </summary>
    Sub MnuTempNodeId_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuTempNodeId.Click
        Dim nodid As String
        nodid = Trim(InputBox("ENTER NODE ID 4 LETTERS"))
        ' Length is checked on the trimmed text, so inner spaces count toward the four. For
        ' example, "AB 1" passes, " AB12 " becomes "AB12" and passes, and "ABC" fails. The
        ' characters themselves are not checked.
        If Len(Trim(nodid)) <> 4 Then
            MsgBox("INVALID NODE ID") : Exit Sub
        End If
        ' Stored upper-cased, so typing "ab12" sets Node_ID to "AB12".
        Node_ID = UCase(Trim(nodid))
    End Sub

    ''' <summary>
    ''' Day abstract screen.
    ''' </summary>
    Sub MnuDayAbstruct_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuDayAbstruct.Click
        Picture1.Visible = False : Call VISIBLES()
        If FrmDayAbstruct.Visible = False Then : FrmDayAbstruct.Show() : Else : FrmDayAbstruct.WindowState = FormWindowState.Normal : FrmDayAbstruct.BringToFront() : End If

    End Sub

    ''' <summary>
    ''' FrmOtherIssue is shown or raised first, then its online type combo is set.
    ''' </summary>
    Sub MnuOtherIssue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuOtherIssue.Click
        Picture1.Visible = False : Call VISIBLES()
        If FrmOtherIssue.Visible = False Then : FrmOtherIssue.Show() : Else : FrmOtherIssue.WindowState = FormWindowState.Normal : FrmOtherIssue.BringToFront() : End If
        ' This assignment comes after Show, so it overrides any value the form sets while loading.
        ' It also runs when the form was already open, which resets the combo to "OTHER ISSUE" on
        ' every click.
        FrmOtherIssue.CboOnlineType.Text = "OTHER ISSUE"

    End Sub

    ''' <summary>
    ''' Picture1 is hidden and VISIBLES is called before the company code is examined, so every code
    ''' ends on one of three delete screens. The listed codes get FrmDeleteTransaction, SRRI0 and
    ''' SRRC8 get FrmDeleteTransaction, and any other code gets FrmDeleteTransactions.
    ''' </summary>
    Sub MnuDeleteTransactions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuDeleteTransactions.Click
        Picture1.Visible = False : Call VISIBLES()
        ' Each comparison trims and upper-cases compcode, so case and surrounding spaces do not
        ' matter: " srrg0 " matches "SRRG0". VB's Or does not short-circuit, so every comparison
        ' is evaluated before a branch is chosen.
        If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRR86" Then
            If FrmDeleteTransaction.Visible = False Then : FrmDeleteTransaction.Show() : Else : FrmDeleteTransaction.WindowState = FormWindowState.Normal : FrmDeleteTransaction.BringToFront() : End If
        ElseIf UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Then
            If FrmDeleteTransaction.Visible = False Then : FrmDeleteTransaction.Show() : Else : FrmDeleteTransaction.WindowState = FormWindowState.Normal : FrmDeleteTransaction.BringToFront() : End If
        ElseIf UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
            ' FrmDeleteTransaction keeps the same single-instance handling as the other screens:
            ' it is shown if hidden, otherwise restored and raised.
            If FrmDeleteTransaction.Visible = False Then : FrmDeleteTransaction.Show() : Else : FrmDeleteTransaction.WindowState = FormWindowState.Normal : FrmDeleteTransaction.BringToFront() : End If
        Else
            ' Codes in none of the lists reach FrmDeleteTransactions, which is a different form
            ' from FrmDeleteTransaction in the branches above.
            If FrmDeleteTransactions.Visible = False Then : FrmDeleteTransactions.Show() : Else : FrmDeleteTransactions.WindowState = FormWindowState.Normal : FrmDeleteTransactions.BringToFront() : End If
        End If

    End Sub

    ''' <summary>
    ''' Opening balance entry for smiths.
    ''' </summary>
    Sub MnuOpeningStockSmith_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuOpeningStockSmith.Click
        Picture1.Visible = False : Call VISIBLES()
        If FrmOpeningBalanceSmith.Visible = False Then : FrmOpeningBalanceSmith.Show() : Else : FrmOpeningBalanceSmith.WindowState = FormWindowState.Normal : FrmOpeningBalanceSmith.BringToFront() : End If
    End Sub



    ''' <summary>
    ''' General sales report.
    ''' </summary>
    Sub MnuSalesReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuSalesReport.Click
        Picture1.Visible = False : Call VISIBLES()
        If FrmSalesReport.Visible = False Then : FrmSalesReport.Show() : Else : FrmSalesReport.WindowState = FormWindowState.Normal : FrmSalesReport.BringToFront() : End If
    End Sub

    ''' <summary>
    ''' GSTR1, GSTR2 and GSTR3 each have their own form, so all three can be open together.
    ''' </summary>
    Sub MnuGSTR1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuGSTR1.Click
        Picture1.Visible = False : Call VISIBLES()
        If FrmGSTR1.Visible = False Then : FrmGSTR1.Show() : Else : FrmGSTR1.WindowState = FormWindowState.Normal : FrmGSTR1.BringToFront() : End If
    End Sub

    ''' <summary>
    ''' GSTR2 screen, same handling.
    ''' </summary>
    Sub MnuGSTR2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuGSTR2.Click
        Picture1.Visible = False : Call VISIBLES()
        If FrmGSTR2.Visible = False Then : FrmGSTR2.Show() : Else : FrmGSTR2.WindowState = FormWindowState.Normal : FrmGSTR2.BringToFront() : End If
    End Sub

    ''' <summary>
    ''' GSTR3 screen, same handling.
    ''' </summary>
    Sub MnuGSTR3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuGSTR3.Click
        Picture1.Visible = False : Call VISIBLES()
        If FrmGSTR3.Visible = False Then : FrmGSTR3.Show() : Else : FrmGSTR3.WindowState = FormWindowState.Normal : FrmGSTR3.BringToFront() : End If
    End Sub

    ''' <summary>
    ''' The tax-wise sales entry opens FrmSalesReportsT.
    ''' </summary>
    Sub MnuSalesTaxWise_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuSalesTaxWise.Click
        Picture1.Visible = False : Call VISIBLES()
        If FrmSalesReportsT.Visible = False Then : FrmSalesReportsT.Show() : Else : FrmSalesReportsT.WindowState = FormWindowState.Normal : FrmSalesReportsT.BringToFront() : End If
    End Sub


    ''' <summary>
    ''' HSN summary report.
    ''' </summary>
    Sub MnuHSNSummary_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuHSNSummary.Click
        Picture1.Visible = False : Call VISIBLES()
        If FrmHSNSummary.Visible = False Then : FrmHSNSummary.Show() : Else : FrmHSNSummary.WindowState = FormWindowState.Normal : FrmHSNSummary.BringToFront() : End If
    End Sub

    ''' <summary>
    ''' The normal and group trial balance entries both open FrmSavTrialBalance. If it is already
    ''' open from either entry, the other entry only restores and raises that same window.
    ''' </summary>
    Sub MnuTrialBalanceNormal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuTrialBalanceNormal.Click
        Picture1.Visible = False : Call VISIBLES()
        If FrmSavTrialBalance.Visible = False Then : FrmSavTrialBalance.Show() : Else : FrmSavTrialBalance.WindowState = FormWindowState.Normal : FrmSavTrialBalance.BringToFront() : End If
    End Sub

    ''' <summary>
    ''' Opens the same FrmSavTrialBalance instance as the normal entry.
    ''' </summary>
    Sub MnuTrialBalanceGroup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuTrialBalanceGroup.Click
        Picture1.Visible = False : Call VISIBLES()
        If FrmSavTrialBalance.Visible = False Then : FrmSavTrialBalance.Show() : Else : FrmSavTrialBalance.WindowState = FormWindowState.Normal : FrmSavTrialBalance.BringToFront() : End If
    End Sub

    ''' <summary>
    ''' Final accounts screen, opened through the same open-or-raise sequence.
    ''' </summary>
    Sub MnuFinalAccount_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuFinalAccount.Click
        Picture1.Visible = False : Call VISIBLES()
        If FrmFinalAc.Visible = False Then : FrmFinalAc.Show() : Else : FrmFinalAc.WindowState = FormWindowState.Normal : FrmFinalAc.BringToFront() : End If
    End Sub

End Class
