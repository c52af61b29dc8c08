' Menu handlers on the main form open other forms, and fourteen left-side buttons draw their own
' colours and load a menu set. Almost every menu handler hides Picture1, calls VISIBLES, then
' either shows a form's default instance or, if it is already visible, restores it from minimized
' and brings it to the front. Some handlers first write shared values on conset or rep, or drive
' the opened form's own handlers to preset it. Each button's Click draws it in state 2, stores its
' name in ClickedButtonName, repaints through ButtonColorsNew and passes its Tag to UserMenus.
' Enter and MouseHover repaint and then draw state 1, and Leave only repaints.
Option Strict Off
Option Explicit On

Imports MANTRA.MFS100
Imports System
Imports System.Drawing.Imaging
Imports Microsoft.Win32
Imports System.Security.Cryptography

Imports System.Windows.Forms.DataVisualization
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Data.OleDb
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Picture1 is hidden and VISIBLES is called before the form is opened. Show is used only when
    ''' the form is not visible. Otherwise WindowState is reset to Normal and BringToFront is
    ''' called, so a second click never opens a second copy and a minimized window comes back at
    ''' normal size.
    ''' </summary>
    Public Sub MnuInOutTransactions_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuInOutTransactions.Click
        Picture1.Visible = False
        Call VISIBLES()
        If My.Forms.FrmInOut.Visible = False Then
            My.Forms.FrmInOut.Show()
        Else
            My.Forms.FrmInOut.WindowState = FormWindowState.Normal
            My.Forms.FrmInOut.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same show-or-restore sequence as the handler above, applied to the stock sales
    ''' report form.
    ''' </summary>
    Public Sub MnuSalesReportWithStock_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuSalesReportWithStock.Click
        Picture1.Visible = False
        Call VISIBLES()
        If My.Forms.FrmSalesReportWithStockT.Visible = False Then
            My.Forms.FrmSalesReportWithStockT.Show()
        Else
            My.Forms.FrmSalesReportWithStockT.WindowState = FormWindowState.Normal
            My.Forms.FrmSalesReportWithStockT.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' The company code is trimmed and upper-cased before it is compared, so " srrc7" and "SRRD4 "
    ''' both choose frmTagedPCUpDate. Any other code, including an empty one, opens FrmTagPCUpdate.
    ''' </summary>
    Public Sub MnuTagPurchaseCost_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuTagPurchaseCost.Click
        Picture1.Visible = False
        Call VISIBLES()
        If UCase(Trim(conset.compcode)) = "SRRC7" Or UCase(Trim(conset.compcode)) = "SRRD4" Then
            If My.Forms.frmTagedPCUpDate.Visible = False Then
                My.Forms.frmTagedPCUpDate.Show()
            Else
                My.Forms.frmTagedPCUpDate.WindowState = FormWindowState.Normal
                My.Forms.frmTagedPCUpDate.BringToFront()
            End If
            ' The four permission counts are assigned after Show, so any code that runs while the
            ' form is first shown still sees their earlier values. Each count is looked up by menu
            ' name, user code and count name. Val turns a non-numeric result into 0, and a blank
            ' lblUserCode also gives user code 0.
            My.Forms.frmTagedPCUpDate.AddCnt = Val(conset.SKAllowCnt("MnuTagPurchaseCost", Val(lblUserCode.Text), "AddCnt"))
            My.Forms.frmTagedPCUpDate.EditCnt = Val(conset.SKAllowCnt("MnuTagPurchaseCost", Val(lblUserCode.Text), "EditCnt"))
            My.Forms.frmTagedPCUpDate.DeleteCnt = Val(conset.SKAllowCnt("MnuTagPurchaseCost", Val(lblUserCode.Text), "DeleteCnt"))
            My.Forms.frmTagedPCUpDate.ViewCnt = Val(conset.SKAllowCnt("MnuTagPurchaseCost", Val(lblUserCode.Text), "ViewCnt"))
        Else
            ' This branch sets no permission counts on FrmTagPCUpdate.
            If My.Forms.FrmTagPCUpdate.Visible = False Then
                My.Forms.FrmTagPCUpdate.Show()
            Else
                My.Forms.FrmTagPCUpdate.WindowState = FormWindowState.Normal
                My.Forms.FrmTagPCUpdate.BringToFront()
            End If
        End If
    End Sub

    ''' <summary>
    ''' FormCode and ViewCode go up by one on every click, and rep is set before the report form is
    ''' shown. Close disposes the default instance and the next My.Forms access creates a new one.
    ''' Because of this, Show always opens a fresh report form built after these values were set,
    ''' even if a report was already open.
    ''' </summary>
    Public Sub MnuReligionWise_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuReligionWise.Click
        conset.FormCode = conset.FormCode + 1
        conset.ViewCode = conset.ViewCode + 1
        rep = 22
        Picture1.Visible = False
        Call VISIBLES()
        My.Forms.reportform.Close()
        My.Forms.reportform.Show()
    End Sub

    ''' <summary>
    ''' Uses the same show-or-restore pattern, and sets no shared values before it opens the
    ''' purchase order form.
    ''' </summary>
    Public Sub MnuPurchaseOrder_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuPurchaseOrder.Click
        Picture1.Visible = False
        Call VISIBLES()



        If My.Forms.FrmJewelleryPurchaseOrder.Visible = False Then
            My.Forms.FrmJewelleryPurchaseOrder.Show()
        Else
            My.Forms.FrmJewelleryPurchaseOrder.WindowState = FormWindowState.Normal
            My.Forms.FrmJewelleryPurchaseOrder.BringToFront()

        End If

    End Sub

    ''' <summary>
    ''' Opens FrmSalesReportSK with the same show-or-restore pattern. It sets no report selector,
    ''' unlike the religion-wise report handler, which goes through rep and the report form.
    ''' </summary>
    Public Sub MnuSalesReportMonthWise_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuSalesReportMonthWise.Click
        Picture1.Visible = False
        Call VISIBLES()

        If My.Forms.FrmSalesReportSK.Visible = False Then
            My.Forms.FrmSalesReportSK.Show()
        Else
            My.Forms.FrmSalesReportSK.WindowState = FormWindowState.Normal
            My.Forms.FrmSalesReportSK.BringToFront()

        End If

    End Sub

    Public Sub MnuTagType_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuTagType.Click
        Picture1.Visible = False
        Call VISIBLES()

        If My.Forms.FrmTagType.Visible = False Then

            My.Forms.FrmTagType.Show()
        Else

            My.Forms.FrmTagType.WindowState = FormWindowState.Normal
            My.Forms.FrmTagType.BringToFront()

        End If

    End Sub

    ''' <summary>
    ''' Uses the same show-or-restore pattern for the ID proof form. Nothing is passed to it, so it
    ''' starts from whatever state its own default instance holds.
    ''' </summary>
    Public Sub MnuCustomerIDProof_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuCustomerIDProof.Click
        Picture1.Visible = False
        Call VISIBLES()


        If My.Forms.FrmCustomerIDProof.Visible = False Then
            My.Forms.FrmCustomerIDProof.Show()
        Else
            My.Forms.FrmCustomerIDProof.WindowState = FormWindowState.Normal
            My.Forms.FrmCustomerIDProof.BringToFront()
        End If

    End Sub

    ''' <summary>
    ''' Uses the same show-or-restore pattern, applied to FrmStocks.
    ''' </summary>
    Public Sub MnuPurchasePlusMinus_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuPurchasePlusMinus.Click
        Picture1.Visible = False
        Call VISIBLES()

        If My.Forms.FrmStocks.Visible = False Then

            My.Forms.FrmStocks.Show()
        Else
            My.Forms.FrmStocks.WindowState = FormWindowState.Normal
            My.Forms.FrmStocks.BringToFront()

        End If

    End Sub

    Public Sub MnuIncentiveMaster_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuIncentiveMaster.Click
        Picture1.Visible = False
        Call VISIBLES()

        If My.Forms.FrmIncentiveMasterS.Visible = False Then

            My.Forms.FrmIncentiveMasterS.Show()
        Else
            My.Forms.FrmIncentiveMasterS.WindowState = FormWindowState.Normal
            My.Forms.FrmIncentiveMasterS.BringToFront()

        End If

    End Sub

    ''' <summary>
    ''' Uses the same show-or-restore pattern, applied to FrmTagedStockClear.
    ''' </summary>
    Public Sub MnuStockUpDate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuStockUpDate.Click
        Picture1.Visible = False
        Call VISIBLES()

        If My.Forms.FrmTagedStockClear.Visible = False Then

            My.Forms.FrmTagedStockClear.Show()
        Else
            My.Forms.FrmTagedStockClear.WindowState = FormWindowState.Normal
            My.Forms.FrmTagedStockClear.BringToFront()

        End If

    End Sub

    Public Sub MnuStyleMaster_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuStyleMaster.Click
        Picture1.Visible = False

        Call VISIBLES()

        If My.Forms.FrmStyleMaster.Visible = False Then

            My.Forms.FrmStyleMaster.Show()
        Else

            My.Forms.FrmStyleMaster.WindowState = FormWindowState.Normal
            My.Forms.FrmStyleMaster.BringToFront()

        End If

    End Sub

    ''' <summary>
    ''' StrProduct is set before the account head form is shown, so the form already holds
    ''' "CUSTOMERMASTER" when it appears. The vendor handler below uses the same form with "VENDOR".
    ''' </summary>
    Public Sub MnuCustomerMaster_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuCustomerMaster.Click

        Picture1.Visible = False

        Call VISIBLES()
        conset.StrProduct = "CUSTOMERMASTER"


        If My.Forms.FrmAcHeadMaster.Visible = False Then

            My.Forms.FrmAcHeadMaster.Show()
        Else

            My.Forms.FrmAcHeadMaster.WindowState = FormWindowState.Normal
            My.Forms.FrmAcHeadMaster.BringToFront()

        End If

        ' This runs whether the form was just shown or was already open, so Add is started on it
        ' in both cases. The form's own CmdAdd_Click is called directly with CmdAdd as the sender,
        ' as if the button had been pressed.
        My.Forms.FrmAcHeadMaster.CmdAdd_Click(My.Forms.FrmAcHeadMaster.CmdAdd, e)


        ' Each combo's text is set first, and then that form's KeyDown handler is called with
        ' conset.E1, so the value goes through the same handling as a key press. The group is
        ' handled before the sub-group, so the sub-group step runs after the group handler has
        ' finished.
        My.Forms.FrmAcHeadMaster.CboGroup.Text = "ASSETS"
        My.Forms.FrmAcHeadMaster.CboGroup_KeyDown(My.Forms.FrmAcHeadMaster.CboGroup, conset.E1)
        My.Forms.FrmAcHeadMaster.CboSubGroup.Text = "SUNDRY DEBTORS"
        My.Forms.FrmAcHeadMaster.CboSubGroup_KeyDown(My.Forms.FrmAcHeadMaster.CboSubGroup, conset.E1)
        ' The group filter is checked and the cursor is placed in the name box only after both
        ' combos are processed, so the user starts typing a name under the preset group.
        My.Forms.FrmAcHeadMaster.ChkGroupFilter.Checked = True
        My.Forms.FrmAcHeadMaster.TxtName.Focus()


    End Sub

    ''' <summary>
    ''' Follows the same sequence as the customer handler: it sets StrProduct, shows or restores
    ''' FrmAcHeadMaster and starts Add. It then presets LIABILITIES and SUNDRY CREDITORS instead of
    ''' ASSETS and SUNDRY DEBTORS.
    ''' </summary>
    Public Sub MnuVendorMaster_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuVendorMaster.Click

        Picture1.Visible = False

        Call VISIBLES()
        conset.StrProduct = "VENDOR"

        If My.Forms.FrmAcHeadMaster.Visible = False Then

            My.Forms.FrmAcHeadMaster.Show()
        Else

            My.Forms.FrmAcHeadMaster.WindowState = FormWindowState.Normal
            My.Forms.FrmAcHeadMaster.BringToFront()

        End If
        ' The Add call and both KeyDown calls keep the same order as in the customer handler, so
        ' the group is processed before the sub-group text is applied.
        My.Forms.FrmAcHeadMaster.CmdAdd_Click(My.Forms.FrmAcHeadMaster.CmdAdd, e)
        My.Forms.FrmAcHeadMaster.CboGroup.Text = "LIABILITIES"
        My.Forms.FrmAcHeadMaster.CboGroup_KeyDown(My.Forms.FrmAcHeadMaster.CboGroup, conset.E1)
        My.Forms.FrmAcHeadMaster.CboSubGroup.Text = "SUNDRY CREDITORS"
        My.Forms.FrmAcHeadMaster.CboSubGroup_KeyDown(My.Forms.FrmAcHeadMaster.CboSubGroup, conset.E1)
        My.Forms.FrmAcHeadMaster.ChkGroupFilter.Checked = True
        My.Forms.FrmAcHeadMaster.TxtName.Focus()

    End Sub

    ''' <summary>
    ''' Uses the same show-or-restore pattern, applied to the purchase entry form.
    ''' </summary>
    Public Sub MnuPurchase_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuPurchase.Click

        Picture1.Visible = False
        Call VISIBLES()

        If My.Forms.FrmDeaPurchase.Visible = False Then
            My.Forms.FrmDeaPurchase.Show()
        Else
            My.Forms.FrmDeaPurchase.WindowState = FormWindowState.Normal
            My.Forms.FrmDeaPurchase.BringToFront()

        End If

    End Sub

    ''' <summary>
    ''' Uses the same show-or-restore pattern, applied to frmPCounter.
    ''' </summary>
    Public Sub MnuCounter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuCounter.Click

        Picture1.Visible = False
        Call VISIBLES()

        If My.Forms.frmPCounter.Visible = False Then

            My.Forms.frmPCounter.Show()
        Else
            My.Forms.frmPCounter.WindowState = FormWindowState.Normal
            My.Forms.frmPCounter.BringToFront()

        End If

    End Sub

    ''' <summary>
    ''' PerformClick raises the item's Click event, so whichever handler is bound to that item with
    ''' Handles runs exactly as it would for a user's click. This lets other code trigger a menu by
    ''' passing the MenuItem.
    ''' </summary>
    Public Sub MnuClick(ByVal StrMnu As System.Windows.Forms.MenuItem)

        StrMnu.PerformClick()

    End Sub

    Private Sub StrMnu_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

#Region "Menu related button click Events"

    ''' <summary>
    ''' Option Strict Off allows sender.Name and sender.Tag to be read late-bound here without a
    ''' cast. A sender with no such members would fail only at run time.
    ''' </summary>
    Private Sub TblLcmd1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd1.Click

        ' The button is drawn in state 2 before ClickedButtonName changes and before
        ' ButtonColorsNew runs. ButtonColorsNew therefore already sees this button's name as the
        ' clicked one.
        Call DrawcolorButtonNew(sender, 2)
        ClickedButtonName = sender.Name
        ButtonColorsNew()
        ' The Tag is passed as it stands to UserMenus, so the Tag set on each button decides which
        ' menu set it loads. Two buttons with the same Tag load the same menus.
        UserMenus(sender.Tag)

    End Sub

    ''' <summary>
    ''' ButtonColorsNew runs first and DrawcolorButtonNew with state 1 runs last. The focused
    ''' button's state-1 drawing is therefore the final paint applied on Enter.
    ''' </summary>
    Private Sub TblLcmd1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd1.Enter

        ButtonColorsNew()
        Call DrawcolorButtonNew(sender, 1)


    End Sub

    ''' <summary>
    ''' Leave only calls ButtonColorsNew and draws no state for the button that lost focus.
    ''' </summary>
    Private Sub TblLcmd1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd1.Leave

        ButtonColorsNew()

    End Sub

    ''' <summary>
    ''' MouseHover repeats the Enter sequence, so pointing at a button and tabbing to it give the
    ''' same drawing.
    ''' </summary>
    Private Sub TblLcmd1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd1.MouseHover

        ButtonColorsNew()
        Call DrawcolorButtonNew(sender, 1)

    End Sub

    ''' <summary>
    ''' Every TblLcmd button from here to TblLcmd14 repeats the TblLcmd1 sequences. The only
    ''' differences are the control each handler is bound to and the Tag it passes to UserMenus.
    ''' </summary>
    Private Sub TblLcmd2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd2.Click

        Call DrawcolorButtonNew(sender, 2)
        ' ClickedButtonName is overwritten on every click, so it always holds the name of the most
        ' recently clicked left button.
        ClickedButtonName = sender.Name
        ButtonColorsNew()
        UserMenus(sender.Tag)


    End Sub

    Private Sub TblLcmd2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd2.Enter

        ButtonColorsNew()
        Call DrawcolorButtonNew(sender, 1)

    End Sub

    Private Sub TblLcmd2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd2.Leave

        ButtonColorsNew()

    End Sub


    Private Sub TblLcmd2_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd2.MouseHover

        ButtonColorsNew()
        Call DrawcolorButtonNew(sender, 1)

    End Sub

    Private Sub TblLcmd3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd3.Click

        Call DrawcolorButtonNew(sender, 2)
        ClickedButtonName = sender.Name
        ButtonColorsNew()
        UserMenus(sender.Tag)


    End Sub

    Private Sub TblLcmd3_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd3.Enter

        ButtonColorsNew()
        Call DrawcolorButtonNew(sender, 1)

    End Sub

    Private Sub TblLcmd3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd3.Leave

        ButtonColorsNew()

    End Sub

    Private Sub TblLcmd3_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd3.MouseHover

        ButtonColorsNew()
        Call DrawcolorButtonNew(sender, 1)

    End Sub

    Private Sub TblLcmd4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd4.Click

        Call DrawcolorButtonNew(sender, 2)
        ClickedButtonName = sender.Name
        ButtonColorsNew()
        UserMenus(sender.Tag)

    End Sub

    Private Sub TblLcmd4_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd4.Enter

        ButtonColorsNew()
        Call DrawcolorButtonNew(sender, 1)

    End Sub

    Private Sub TblLcmd4_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd4.Leave

        ButtonColorsNew()


    End Sub

    Private Sub TblLcmd4_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd4.MouseHover

        ButtonColorsNew()
        Call DrawcolorButtonNew(sender, 1)

    End Sub

    Private Sub TblLcmd5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd5.Click

        Call DrawcolorButtonNew(sender, 2)
        ClickedButtonName = sender.Name
        ButtonColorsNew()
        UserMenus(sender.Tag)

    End Sub

    Private Sub TblLcmd5_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd5.Enter

        ButtonColorsNew()
        Call DrawcolorButtonNew(sender, 1)

    End Sub

    Private Sub TblLcmd5_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd5.Leave

        ButtonColorsNew()

    End Sub

    Private Sub TblLcmd5_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd5.MouseHover

        ButtonColorsNew()
        Call DrawcolorButtonNew(sender, 1)

    End Sub

    Private Sub TblLcmd6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd6.Click

        Call DrawcolorButtonNew(sender, 2)
        ClickedButtonName = sender.Name
        ButtonColorsNew()
        UserMenus(sender.Tag)


    End Sub

    Private Sub TblLcmd6_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd6.Enter

        ButtonColorsNew()
        Call DrawcolorButtonNew(sender, 1)

    End Sub

    Private Sub TblLcmd6_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd6.Leave

        ButtonColorsNew()

    End Sub

    Private Sub TblLcmd6_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd6.MouseHover

        ButtonColorsNew()
        Call DrawcolorButtonNew(sender, 1)

    End Sub

    Private Sub TblLcmd7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd7.Click

        Call DrawcolorButtonNew(sender, 2)
        ClickedButtonName = sender.Name
        ButtonColorsNew()
        UserMenus(sender.Tag)

    End Sub

    Private Sub TblLcmd7_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd7.Enter

        ButtonColorsNew()
        Call DrawcolorButtonNew(sender, 1)

    End Sub

    Private Sub TblLcmd7_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd7.Leave

        ButtonColorsNew()

    End Sub

    Private Sub TblLcmd7_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd7.MouseHover

        ButtonColorsNew()
        Call DrawcolorButtonNew(sender, 1)

    End Sub

    Private Sub TblLcmd8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd8.Click

        Call DrawcolorButtonNew(sender, 2)
        ClickedButtonName = sender.Name
        ButtonColorsNew()
        UserMenus(sender.Tag)

    End Sub

    Private Sub TblLcmd8_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd8.Enter

        ButtonColorsNew()
        Call DrawcolorButtonNew(sender, 1)

    End Sub

    Private Sub TblLcmd8_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd8.Leave

        ButtonColorsNew()


    End Sub

    Private Sub TblLcmd8_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd8.MouseHover

        ButtonColorsNew()
        Call DrawcolorButtonNew(sender, 1)

    End Sub


    Private Sub TblLcmd9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd9.Click

        Call DrawcolorButtonNew(sender, 2)
        ClickedButtonName = sender.Name
        ButtonColorsNew()
        UserMenus(sender.Tag)


    End Sub

    Private Sub TblLcmd9_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd9.Enter

        ButtonColorsNew()
        Call DrawcolorButtonNew(sender, 1)

    End Sub

    Private Sub TblLcmd9_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd9.Leave

        ButtonColorsNew()

    End Sub


    Private Sub TblLcmd9_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd9.MouseHover

        ButtonColorsNew()
        Call DrawcolorButtonNew(sender, 1)

    End Sub

    ''' <summary>
    ''' The tenth button follows the same Click order: draw state 2, record the name, repaint, and
    ''' load menus by Tag.
    ''' </summary>
    Private Sub TblLcmd10_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd10.Click

        Call DrawcolorButtonNew(sender, 2)
        ClickedButtonName = sender.Name
        ButtonColorsNew()
        UserMenus(sender.Tag)
    End Sub

    Private Sub TblLcmd10_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd10.Enter

        ButtonColorsNew()
        Call DrawcolorButtonNew(sender, 1)

    End Sub

    Private Sub TblLcmd10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd10.Leave

        ButtonColorsNew()

    End Sub

    Private Sub TblLcmd10_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd10.MouseHover

        ButtonColorsNew()
        Call DrawcolorButtonNew(sender, 1)

    End Sub

    Private Sub TblLcmd11_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd11.Click

        Call DrawcolorButtonNew(sender, 2)
        ClickedButtonName = sender.Name
        ButtonColorsNew()
        UserMenus(sender.Tag)

    End Sub

    Private Sub TblLcmd11_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd11.Enter

        ButtonColorsNew()
        Call DrawcolorButtonNew(sender, 1)

    End Sub

    Private Sub TblLcmd11_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd11.Leave

        ButtonColorsNew()


    End Sub

    Private Sub TblLcmd11_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd11.MouseHover

        ButtonColorsNew()
        Call DrawcolorButtonNew(sender, 1)

    End Sub

    Private Sub TblLcmd12_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd12.Click

        Call DrawcolorButtonNew(sender, 2)
        ClickedButtonName = sender.Name
        ButtonColorsNew()
        UserMenus(sender.Tag)

    End Sub

    Private Sub TblLcmd12_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd12.Enter

        ButtonColorsNew()
        Call DrawcolorButtonNew(sender, 1)


    End Sub

    Private Sub TblLcmd12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd12.Leave

        ButtonColorsNew()

    End Sub

    Private Sub TblLcmd12_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd12.MouseHover

        ButtonColorsNew()
        Call DrawcolorButtonNew(sender, 1)

    End Sub

    Private Sub TblLcmd13_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd13.Click

        Call DrawcolorButtonNew(sender, 2)
        ClickedButtonName = sender.Name
        ButtonColorsNew()
        UserMenus(sender.Tag)

    End Sub

    Private Sub TblLcmd13_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd13.Enter


        ButtonColorsNew()
        Call DrawcolorButtonNew(sender, 1)

    End Sub

    Private Sub TblLcmd13_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd13.Leave

        ButtonColorsNew()

    End Sub

    Private Sub TblLcmd13_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd13.MouseHover

        ButtonColorsNew()
        Call DrawcolorButtonNew(sender, 1)

    End Sub

    ''' <summary>
    ''' The last button, TblLcmd14, ends the set. A fifteenth button would need its own four
    ''' handlers bound with Handles in the same way to behave the same.
    ''' </summary>
    Private Sub TblLcmd14_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd14.Click

        Call DrawcolorButtonNew(sender, 2)
        ClickedButtonName = sender.Name
        ButtonColorsNew()
        UserMenus(sender.Tag)

    End Sub

    Private Sub TblLcmd14_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd14.Enter

        ButtonColorsNew()
        Call DrawcolorButtonNew(sender, 1)

    End Sub

    Private Sub TblLcmd14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd14.Leave

        ButtonColorsNew()

    End Sub

    ''' <summary>
    ''' The hover handler keeps the repaint-then-draw order, so this button's state-1 drawing is
    ''' applied last.
    ''' </summary>
    Private Sub TblLcmd14_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd14.MouseHover

        ButtonColorsNew()
        Call DrawcolorButtonNew(sender, 1)

    End Sub

#End Region

End Class
