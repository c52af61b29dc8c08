' Opens the main window's child screens from its menu items. Most handlers hide Picture1 and call
' VISIBLES. They then show the target form's default instance, or restore and raise it if it is
' already visible. A few handlers also preset a control on the screen they open: two closing items
' share FrmSavClosing and differ only by its caption, and the repair issue item selects a fixed
' entry in FrmOtherIssue's type list. PassChk is a separate password gate that prompts through the
' shared FrmMsgBox and passes values through the shared Msg variables. It shifts the typed text
' and hands it, with the current user code, to SKPassValid.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' No Handles clause is given, so this class does not connect it to any menu event. Its body is
    ''' empty, so calling it hides nothing and opens no screen, unlike the openers below.
    ''' </summary>
    Public Sub MnuCustomerPurchaseSummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' The screen is the form's default instance, so each form type has only one copy. A hidden or
    ''' closed screen is shown. A visible screen is set back to normal size, even if it was
    ''' maximized, and raised to the front instead of opening a second copy. The other
    ''' screen-opening handlers below follow the same steps.
    ''' </summary>
    Public Sub MnuMarketRateHistory_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuMarketRateHistory.Click
        ' Picture1 is hidden and VISIBLES runs on both paths, whether the screen is newly shown or
        ' already open.
        Me.Picture1.Visible = False
        VISIBLES()
        ' The Visible test picks the path. False covers a screen never opened as well as one that
        ' was hidden or closed. True means it is on screen, though it may be minimized or behind
        ' other windows.
        If FrmRateHistory.Visible = False Then
            FrmRateHistory.Show()
        Else
            ' Setting Normal also restores a minimized screen, which BringToFront alone would
            ' leave as a minimized window.
            FrmRateHistory.WindowState = FormWindowState.Normal
            FrmRateHistory.BringToFront()
        End If
    End Sub

    Public Sub MnuOutstandingPayment_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuOutstandingPayment.Click
        Me.Picture1.Visible = False
        VISIBLES()
        If FrmOutStandingPayment.Visible = False Then
            FrmOutStandingPayment.Show()
        Else
            FrmOutStandingPayment.WindowState = FormWindowState.Normal
            FrmOutStandingPayment.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' The Advance item opens FrmAdvanceReceipt. MnuOrderAdvance further down opens a different
    ''' form, FrmOrderAdvance, so the two advance screens are kept apart.
    ''' </summary>
    Public Sub MnuAdvance_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuAdvance.Click
        Me.Picture1.Visible = False
        VISIBLES()
        If FrmAdvanceReceipt.Visible = False Then
            FrmAdvanceReceipt.Show()
        Else
            FrmAdvanceReceipt.WindowState = FormWindowState.Normal
            FrmAdvanceReceipt.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' FrmLogReport opens with the same single-copy steps. MnuOperatorLogRelease further down has a
    ''' handler but opens nothing.
    ''' </summary>
    Public Sub MnuLogReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuLogReport.Click
        Me.Picture1.Visible = False
        VISIBLES()
        If FrmLogReport.Visible = False Then
            FrmLogReport.Show()
        Else
            FrmLogReport.WindowState = FormWindowState.Normal
            FrmLogReport.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Coupon and voucher masters are two separate forms, FrmGiftCouponMaster here and
    ''' FrmGiftVoucherMaster next. MnuGiftFixMaster opens a third, FrmGiftMaster.
    ''' </summary>
    Public Sub MnuGiftCouponMaster_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuGiftCouponMaster.Click
        Me.Picture1.Visible = False
        VISIBLES()
        If FrmGiftCouponMaster.Visible = False Then
            FrmGiftCouponMaster.Show()
        Else
            FrmGiftCouponMaster.WindowState = FormWindowState.Normal
            FrmGiftCouponMaster.BringToFront()
        End If
    End Sub

    Public Sub MnuGiftVoucherMaster_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuGiftVoucherMaster.Click
        Me.Picture1.Visible = False
        VISIBLES()
        If FrmGiftVoucherMaster.Visible = False Then
            FrmGiftVoucherMaster.Show()
        Else
            FrmGiftVoucherMaster.WindowState = FormWindowState.Normal
            FrmGiftVoucherMaster.BringToFront()
        End If
    End Sub


    ''' <summary>
    ''' The points transaction item opens FrmCustomerPointsTran, whose name differs from the menu's,
    ''' so search for that form name when changing this screen.
    ''' </summary>
    Public Sub MnuPointsTransaction_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuPointsTransaction.Click
        Me.Picture1.Visible = False
        VISIBLES()
        If FrmCustomerPointsTran.Visible = False Then
            FrmCustomerPointsTran.Show()
        Else
            FrmCustomerPointsTran.WindowState = FormWindowState.Normal
            FrmCustomerPointsTran.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' MnuSalesPurchasePL opens FrmSalesPurchaseWasCompare. Neither name follows from the other, so
    ''' this line is the link between the menu item and its screen.
    ''' </summary>
    Public Sub MnuSalesPurchasePL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuSalesPurchasePL.Click
        Me.Picture1.Visible = False
        VISIBLES()
        If FrmSalesPurchaseWasCompare.Visible = False Then
            FrmSalesPurchaseWasCompare.Show()
        Else
            FrmSalesPurchaseWasCompare.WindowState = FormWindowState.Normal
            FrmSalesPurchaseWasCompare.BringToFront()
        End If
    End Sub

    Public Sub MnuOldItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuOldItem.Click
        Me.Picture1.Visible = False
        VISIBLES()
        If FrmOldItem.Visible = False Then
            FrmOldItem.Show()
        Else
            FrmOldItem.WindowState = FormWindowState.Normal
            FrmOldItem.BringToFront()
        End If
    End Sub


    ''' <summary>
    ''' This handler and each one after it down to MnuUserAuthentication_Click have no Handles
    ''' clause and an empty body. Nothing in this class wires them to a menu click, and calling any
    ''' of them changes no state.
    ''' </summary>
    Public Sub MnuContents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Public Sub MnuIndex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Public Sub MnuSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Public Sub MnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Public Sub MnuChangePassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Public Sub MnuSpecialPasswords_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Public Sub MnuSalesRateSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Public Sub MnuPurchaseRateSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Public Sub MnuHallMarkChargesSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Public Sub MnuMarketRateSettingDiamond_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Public Sub MnuVoucherReNumbering_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Public Sub MnuTallyExports_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Public Sub MnuUserTypes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Public Sub MnuUserTypeSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Public Sub MnuUserAuthentication_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Unlike the empty handlers above, this one is wired to MnuOperatorLogRelease.Click. Its body
    ''' is empty, so a click runs but hides no picture, calls no VISIBLES and opens no screen.
    ''' </summary>
    Public Sub MnuOperatorLogRelease_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuOperatorLogRelease.Click

    End Sub

    Public Sub MnuRange_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuRange.Click
        Me.Picture1.Visible = False
        VISIBLES()
        If FrmRange.Visible = False Then
            FrmRange.Show()
        Else
            FrmRange.WindowState = FormWindowState.Normal
            FrmRange.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Lot creation opens frmLot. Visual Basic names are case-insensitive, so the lower-case start
    ''' makes no difference to the default-instance lookup.
    ''' </summary>
    Public Sub MnuLotCreation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuLotCreation.Click
        Me.Picture1.Visible = False
        VISIBLES()
        If frmLot.Visible = False Then
            frmLot.Show()
        Else
            frmLot.WindowState = FormWindowState.Normal
            frmLot.BringToFront()
        End If
    End Sub

    Public Sub MnuBranch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuBranch.Click
        Me.Picture1.Visible = False
        VISIBLES()
        If frmBranch.Visible = False Then
            frmBranch.Show()
        Else
            frmBranch.WindowState = FormWindowState.Normal
            frmBranch.BringToFront()
        End If
    End Sub

    Public Sub MnuImportMasters_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuImportMasters.Click
        Me.Picture1.Visible = False
        VISIBLES()
        ' The company code is trimmed and upper-cased before the comparison, so letter case and
        ' surrounding spaces do not matter. Any other value, including a blank one, opens the same
        ' screen, FrmImportMasters.
        If UCase(Trim(compcode)) = "ANNA1" Then
            If FrmImportMasters.Visible = False Then
                FrmImportMasters.Show()
            Else
                FrmImportMasters.WindowState = FormWindowState.Normal
                FrmImportMasters.BringToFront()
            End If

        Else
            ' This branch repeats the show-or-raise steps of the branch above. Any change to how
            ' FrmImportMasters opens has to be made in both branches to keep every company code
            ' behaving alike.
            If FrmImportMasters.Visible = False Then
                FrmImportMasters.Show()
            Else
                FrmImportMasters.WindowState = FormWindowState.Normal
                FrmImportMasters.BringToFront()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Order advances use FrmOrderAdvance, a separate form from FrmAdvanceReceipt, which the plain
    ''' Advance item opens.
    ''' </summary>
    Public Sub MnuOrderAdvance_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuOrderAdvance.Click
        Me.Picture1.Visible = False
        VISIBLES()
        If FrmOrderAdvance.Visible = False Then
            FrmOrderAdvance.Show()
        Else
            FrmOrderAdvance.WindowState = FormWindowState.Normal
            FrmOrderAdvance.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Booked and delivered order reports are two separate forms, FrmOrderBookingReport here and
    ''' FrmOrderDeliveredReport in the next handler.
    ''' </summary>
    Public Sub MnuOrderBookingReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuOrderBookingReport.Click
        Me.Picture1.Visible = False
        VISIBLES()
        If FrmOrderBookingReport.Visible = False Then
            FrmOrderBookingReport.Show()
        Else
            FrmOrderBookingReport.WindowState = FormWindowState.Normal
            FrmOrderBookingReport.BringToFront()
        End If
    End Sub

    Public Sub MnuOrderDeliveredReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuOrderDeliveredReport.Click
        Me.Picture1.Visible = False
        VISIBLES()
        If FrmOrderDeliveredReport.Visible = False Then
            FrmOrderDeliveredReport.Show()
        Else
            FrmOrderDeliveredReport.WindowState = FormWindowState.Normal
            FrmOrderDeliveredReport.BringToFront()
        End If
    End Sub

    Public Sub MnuCardCollectionReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuCardCollectionReport.Click
        Me.Picture1.Visible = False
        VISIBLES()
        If FrmCardCollectionReport.Visible = False Then
            FrmCardCollectionReport.Show()
        Else
            FrmCardCollectionReport.WindowState = FormWindowState.Normal
            FrmCardCollectionReport.BringToFront()
        End If
    End Sub

    Public Sub MnuDiscountMaster_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuDiscountMaster.Click
        Me.Picture1.Visible = False
        VISIBLES()
        If FrmDiscountMaster.Visible = False Then
            FrmDiscountMaster.Show()
        Else
            FrmDiscountMaster.WindowState = FormWindowState.Normal
            FrmDiscountMaster.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' The wastage master item opens frmHmcharges. The form name shares nothing with the menu name,
    ''' so look for frmHmcharges when changing what this item shows.
    ''' </summary>
    Public Sub MnuWastageMaster_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuWastageMaster.Click
        Me.Picture1.Visible = False
        VISIBLES()
        If frmHmcharges.Visible = False Then
            frmHmcharges.Show()
        Else
            frmHmcharges.WindowState = FormWindowState.Normal
            frmHmcharges.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' FrmOtherIssue serves as the shop repair issue screen. The lines after the show-or-raise
    ''' block set its type list, so the screen comes up in repair shop mode.
    ''' </summary>
    Public Sub MnuShopRepairIssue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuShopRepairIssue.Click
        Me.Picture1.Visible = False
        VISIBLES()
        If FrmOtherIssue.Visible = False Then
            FrmOtherIssue.Show()
        Else
            FrmOtherIssue.WindowState = FormWindowState.Normal
            FrmOtherIssue.BringToFront()
        End If
        ' This runs after Show, so any list filling the form does while loading on its first Show
        ' has already happened. The Contains check keeps repeated clicks from adding the same
        ' entry again and again.
        If Not FrmOtherIssue.CboOnlineType.Items.Contains("REPAIR SHOP") Then FrmOtherIssue.CboOnlineType.Items.Add("REPAIR SHOP")
        ' The text is set on every click. An already open screen that was switched to another type
        ' is put back to REPAIR SHOP, and adding the entry first makes sure the text matches an
        ' item in the list.
        FrmOtherIssue.CboOnlineType.Text = "REPAIR SHOP"
    End Sub

    ''' <summary>
    ''' Repair receipts use their own form, FrmRepairShopReceipt. No type is preset here, unlike the
    ''' issue handler above.
    ''' </summary>
    Public Sub MnuShopRepairReceipt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuShopRepairReceipt.Click
        Me.Picture1.Visible = False
        VISIBLES()
        If FrmRepairShopReceipt.Visible = False Then
            FrmRepairShopReceipt.Show()
        Else
            FrmRepairShopReceipt.WindowState = FormWindowState.Normal
            FrmRepairShopReceipt.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' MnuTagReport opens FrmTagedReport, and the form name is spelled exactly as declared.
    ''' </summary>
    Public Sub MnuTagReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuTagReport.Click
        Me.Picture1.Visible = False
        VISIBLES()
        If FrmTagedReport.Visible = False Then
            FrmTagedReport.Show()
        Else
            FrmTagedReport.WindowState = FormWindowState.Normal
            FrmTagedReport.BringToFront()
        End If
    End Sub

    Public Sub MnuStockCategoryReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuStockCategoryReport.Click
        Me.Picture1.Visible = False
        VISIBLES()
        If FrmStockCategoryReport.Visible = False Then
            FrmStockCategoryReport.Show()
        Else
            FrmStockCategoryReport.WindowState = FormWindowState.Normal
            FrmStockCategoryReport.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the menu may be opened. No return type is declared, so callers get an
    ''' Object holding a Boolean. The result starts as False, and every jump to GoExit leaves it
    ''' False.
    ''' </summary>
    Private Function PassChk(ByVal MnuName As String)
        PassChk = False
        Dim Ch As Integer
        Dim Str As String
        Dim I As Integer
        Dim sStr As String

        ' The prompt appears only when SKPass returns True for this menu name and the current
        ' user. Otherwise the check passes at once with no input. The user code is read from a
        ' label through Val, so blank or non-numeric text becomes 0.
        If SKPass(MnuName, Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = True Then
            ' The prompt text, title and display mode reach FrmMsgBox through shared variables
            ' rather than arguments, so all three must be set before ShowDialog runs.
            MsgMessage = "Enter the Password"
            MsgTitle = "R.Anand"
            ' FrmMsgBox is a shared dialog, so the mask and the empty text are set just before
            ' ShowDialog. The mask is cleared right after it closes so later prompts through the
            ' same dialog show what is typed.
            FrmMsgBox.TxtInput.PasswordChar = "*"
            FrmMsgBox.TxtInput.Text = ""
            MsgShow = "3"
            ' ShowDialog blocks until FrmMsgBox closes. The typed entry is then read from the
            ' shared MsgReturn, not from TxtInput.
            FrmMsgBox.ShowDialog()
            FrmMsgBox.TxtInput.PasswordChar = ""
            ' A blank or all-space entry fails the check without calling SKPassValid.
            If UCase(Trim(MsgReturn)) = "" Then GoTo GoExit
            ' Str starts empty for each prompt, so the loop's concatenation holds only this
            ' entry's shifted characters.
            Str = Nothing
            Str = ""
            ' SKPassValid never sees the typed text. The trimmed entry is shifted one character at
            ' a time. Digits 0 to 9 (codes above "/" and below ":") move up by 186 (138 + 48) and
            ' every other character by 138. For example "A5" becomes Chr(203) followed by
            ' Chr(239). These offsets must stay in step with whatever SKPassValid compares
            ' against.
            For I = 1 To Len(Trim(MsgReturn))
                ' The test admits codes 48 to 57, the digits. For example "7" has code 55, so Ch
                ' becomes 55 + 138 + 48 = 241.
                If Asc(Mid(Trim(MsgReturn), I, 1)) > Asc("/") And Asc(Mid(Trim(MsgReturn), I, 1)) < Asc(":") Then
                    Ch = Asc(Mid(Trim(MsgReturn), I, 1)) + 138 + 48
                Else
                    ' Other characters only gain 138, so "A" (65) becomes 203. An input code above
                    ' 65397 would push Ch past 65535, and Convert.ToChar then raises
                    ' OverflowException, which nothing in this function catches.
                    Ch = Asc(Mid(Trim(MsgReturn), I, 1)) + 138
                End If
                Str = Str + Convert.ToChar(Ch)
            Next
            sStr = Str
            If Trim(sStr) = "" Then GoTo GoExit
            ' A False from SKPassValid leaves the result False, and the screen is not opened.
            If SKPassValid(MnuName, Val(Trim(frmSKSUNMAIN.lblusercode.Text)), sStr) = False Then GoTo GoExit
            ' True is set here only after a prompt was shown, a non-blank entry was shifted, and
            ' SKPassValid accepted it for this menu and user.
            PassChk = True
        Else
            PassChk = True
        End If
' Every GoTo lands on this label with the result unchanged. The function then ends and returns
' whatever PassChk holds.
GoExit:
    End Function

    ''' <summary>
    ''' MnuOrnamentMetalEntry opens TransactionRecFrm. Unlike most forms here, its name does not
    ''' begin with Frm, so search for it by its full name.
    ''' </summary>
    Public Sub MnuOrnamentMetalEntry_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuOrnamentMetalEntry.Click
        Me.Picture1.Visible = False
        VISIBLES()
        If TransactionRecFrm.Visible = False Then
            TransactionRecFrm.Show()
        Else
            TransactionRecFrm.WindowState = FormWindowState.Normal
            TransactionRecFrm.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' MnuHomeMinusReport opens FrmHomeSalesReport, whose name does not match the menu item's.
    ''' </summary>
    Public Sub MnuHomeMinusReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuHomeMinusReport.Click
        Me.Picture1.Visible = False
        VISIBLES()
        If FrmHomeSalesReport.Visible = False Then
            FrmHomeSalesReport.Show()
        Else
            FrmHomeSalesReport.WindowState = FormWindowState.Normal
            FrmHomeSalesReport.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Complementory issue, receipt and report are three separate forms. This handler and the next
    ''' two each open one of them with the same single-copy steps.
    ''' </summary>
    Public Sub MnuComplementoryIssue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuComplementoryIssue.Click
        Me.Picture1.Visible = False
        VISIBLES()
        If FrmComplementoryIssue.Visible = False Then
            FrmComplementoryIssue.Show()
        Else
            FrmComplementoryIssue.WindowState = FormWindowState.Normal
            FrmComplementoryIssue.BringToFront()
        End If
    End Sub

    Public Sub MnuComplementoryReceipt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuComplementoryReceipt.Click
        Me.Picture1.Visible = False
        VISIBLES()
        If FrmComplementoryReceipt.Visible = False Then
            FrmComplementoryReceipt.Show()
        Else
            FrmComplementoryReceipt.WindowState = FormWindowState.Normal
            FrmComplementoryReceipt.BringToFront()
        End If
    End Sub

    Public Sub MnuComplementoryReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuComplementoryReport.Click
        Me.Picture1.Visible = False
        VISIBLES()
        If FrmComplementoryReport.Visible = False Then
            FrmComplementoryReport.Show()
        Else
            FrmComplementoryReport.WindowState = FormWindowState.Normal
            FrmComplementoryReport.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' MnuGiftIssues opens FrmGiftIssued, a different form from the gift coupon, voucher and fixed
    ''' gift masters.
    ''' </summary>
    Public Sub MnuGiftIssues_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuGiftIssues.Click
        Me.Picture1.Visible = False
        VISIBLES()
        If FrmGiftIssued.Visible = False Then
            FrmGiftIssued.Show()
        Else
            FrmGiftIssued.WindowState = FormWindowState.Normal
            FrmGiftIssued.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' From here to the end of the class, only the two closing handlers share a form,
    ''' FrmSavClosing. Every other handler opens a form of its own.
    ''' </summary>
    Public Sub MnuNewSavings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuNewSavings.Click
        Me.Picture1.Visible = False
        VISIBLES()
        If frmSavNewSavings.Visible = False Then
            frmSavNewSavings.Show()
        Else
            frmSavNewSavings.WindowState = FormWindowState.Normal
            frmSavNewSavings.BringToFront()
        End If
    End Sub

    Public Sub MnuSavingsTransaction_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuSavingsTransaction.Click
        Me.Picture1.Visible = False
        VISIBLES()
        If frmSavTransaction.Visible = False Then
            frmSavTransaction.Show()
        Else
            frmSavTransaction.WindowState = FormWindowState.Normal
            frmSavTransaction.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' The estimate item and the closing item both use FrmSavClosing, and only the caption set
    ''' below tells the two modes apart. For an open screen, whichever item was clicked last decides
    ''' the caption.
    ''' </summary>
    Public Sub MnuEstSavClosing_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuEstSavClosing.Click
        Me.Picture1.Visible = False
        VISIBLES()
        If FrmSavClosing.Visible = False Then
            FrmSavClosing.Show()
        Else
            FrmSavClosing.WindowState = FormWindowState.Normal
            FrmSavClosing.BringToFront()
        End If
        ' The caption is set after Show on both paths. On a first Show, anything the form's Load
        ' sets on LblTrans is overwritten. An already open screen gets the caption again as well.
        FrmSavClosing.LblTrans.Text = "SAVINGS CLOSING ESTIMATE"

    End Sub

    ''' <summary>
    ''' This is the same form as the estimate handler above. Clicking this item while the estimate
    ''' is open changes the open screen's caption instead of opening a second window.
    ''' </summary>
    Public Sub MnuSavingsClosing_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuSavingsClosing.Click
        Me.Picture1.Visible = False
        VISIBLES()
        If FrmSavClosing.Visible = False Then
            FrmSavClosing.Show()
        Else
            FrmSavClosing.WindowState = FormWindowState.Normal
            FrmSavClosing.BringToFront()
        End If
        ' Set after Show on both paths, so this caption replaces whatever the form's Load put in
        ' LblTrans. An already visible screen also gets it reset.
        FrmSavClosing.LblTrans.Text = "SAVINGS CLOSING"
    End Sub

    Public Sub MnuSavTransactionEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuSavTransactionEdit.Click
        Me.Picture1.Visible = False
        VISIBLES()
        If FrmSavTranEdit.Visible = False Then
            FrmSavTranEdit.Show()
        Else
            FrmSavTranEdit.WindowState = FormWindowState.Normal
            FrmSavTranEdit.BringToFront()
        End If
    End Sub

    Public Sub MnuSavingsOnlineAccept_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuSavingsOnlineAccept.Click
        Me.Picture1.Visible = False
        VISIBLES()
        If FrmSavingsOnlineAccept.Visible = False Then
            FrmSavingsOnlineAccept.Show()
        Else
            FrmSavingsOnlineAccept.WindowState = FormWindowState.Normal
            FrmSavingsOnlineAccept.BringToFront()
        End If
    End Sub

    Public Sub MnuScheme_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuScheme.Click
        Me.Picture1.Visible = False
        VISIBLES()
        If frmSavScheme.Visible = False Then
            frmSavScheme.Show()
        Else
            frmSavScheme.WindowState = FormWindowState.Normal
            frmSavScheme.BringToFront()
        End If
    End Sub

    Public Sub MnuFixedSchemeBonusMaster_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuFixedSchemeBonusMaster.Click
        Me.Picture1.Visible = False
        VISIBLES()
        If FrmSavFixedSchemeBonus.Visible = False Then
            FrmSavFixedSchemeBonus.Show()
        Else
            FrmSavFixedSchemeBonus.WindowState = FormWindowState.Normal
            FrmSavFixedSchemeBonus.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' MnuGiftFixMaster opens FrmGiftMaster, which is separate from the coupon and voucher master
    ''' forms opened near the top of the class.
    ''' </summary>
    Public Sub MnuGiftFixMaster_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuGiftFixMaster.Click
        Me.Picture1.Visible = False
        VISIBLES()
        If FrmGiftMaster.Visible = False Then
            FrmGiftMaster.Show()
        Else
            FrmGiftMaster.WindowState = FormWindowState.Normal
            FrmGiftMaster.BringToFront()
        End If
    End Sub


    Public Sub MnuDrawDenomination_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuDrawDenomination.Click
        Me.Picture1.Visible = False
        VISIBLES()
        If FrmDrawDenomination.Visible = False Then
            FrmDrawDenomination.Show()
        Else
            FrmDrawDenomination.WindowState = FormWindowState.Normal
            FrmDrawDenomination.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' The daily transaction screen is frmSavingsDailyTransaction, separate from frmSavTransaction,
    ''' which MnuSavingsTransaction opens.
    ''' </summary>
    Public Sub MnuSavingsDailyTransaction_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuSavingsDailyTransaction.Click
        Me.Picture1.Visible = False
        VISIBLES()
        If frmSavingsDailyTransaction.Visible = False Then
            frmSavingsDailyTransaction.Show()
        Else
            frmSavingsDailyTransaction.WindowState = FormWindowState.Normal
            frmSavingsDailyTransaction.BringToFront()
        End If
    End Sub


    ''' <summary>
    ''' FrmSavingsClosed is a different form from FrmSavClosing, which the two closing handlers
    ''' above share, so changes to one do not reach the other.
    ''' </summary>
    Public Sub MnuSavingsClosed_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuSavingsClosed.Click
        Me.Picture1.Visible = False
        VISIBLES()
        If FrmSavingsClosed.Visible = False Then
            FrmSavingsClosed.Show()
        Else
            FrmSavingsClosed.WindowState = FormWindowState.Normal
            FrmSavingsClosed.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' MnuAbstructReport opens frmSavingsAbstruct, and both names keep that spelling.
    ''' </summary>
    Public Sub MnuAbstructReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuAbstructReport.Click
        Me.Picture1.Visible = False
        VISIBLES()
        If frmSavingsAbstruct.Visible = False Then
            frmSavingsAbstruct.Show()
        Else
            frmSavingsAbstruct.WindowState = FormWindowState.Normal
            frmSavingsAbstruct.BringToFront()
        End If
    End Sub

    Public Sub MnuSavingsCustomerLedger_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuSavingsCustomerLedger.Click
        Me.Picture1.Visible = False
        VISIBLES()
        If FrmSavCustomerLedger.Visible = False Then
            FrmSavCustomerLedger.Show()
        Else
            FrmSavCustomerLedger.WindowState = FormWindowState.Normal
            FrmSavCustomerLedger.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' FrmDatabaseTransfer opens straight away with the single-copy steps. No password prompt runs
    ''' in this handler before the screen appears.
    ''' </summary>
    Public Sub MnuDatabaseTransfer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuDatabaseTransfer.Click
        Me.Picture1.Visible = False
        VISIBLES()
        If FrmDatabaseTransfer.Visible = False Then
            FrmDatabaseTransfer.Show()
        Else
            FrmDatabaseTransfer.WindowState = FormWindowState.Normal
            FrmDatabaseTransfer.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' MnuSalesReportsNew opens FrmSalesRep, and it follows the same hide, VISIBLES, show-or-raise
    ''' order as every other screen opener in the class.
    ''' </summary>
    Public Sub MnuSalesReportsNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuSalesReportsNew.Click
        Me.Picture1.Visible = False
        VISIBLES()
        If FrmSalesRep.Visible = False Then
            FrmSalesRep.Show()
        Else
            FrmSalesRep.WindowState = FormWindowState.Normal
            FrmSalesRep.BringToFront()
        End If
    End Sub

End Class
