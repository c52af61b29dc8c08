' Opens report and master screens from the main menu and passes the tray icon's clicks to the
' shared notification routine. Each screen handler first hides Picture1 and calls VISIBLES. It
' then either shows the screen's default instance or, if that screen is already visible, restores
' it and brings it forward. The address lookups instead close FrmAddressMaster and reopen it after
' setting LookupName from the clicked item's Tag. Several handlers have no body, so those menu
' items do nothing when clicked.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Menu items whose screens are in the program. Each opens its screen the
    ''' way the other menu handlers do: hide Picture1, VISIBLES, then show or bring forward the
    ''' default instance.
    ''' </summary>
    Public Sub MnuCustomerTurnOverSummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCustomerTurnOverSummary.Click
        ' Picture1 is hidden before any screen opens. Screens such as Ledgerfrm set it visible
        ' again in their FormClosed handler.
        Picture1.Visible = False
        VISIBLES()
        ' Testing Visible decides between a first Show and raising the window already open.
        ' Because the default instance is reused, a second click brings back the same screen with
        ' its current contents.
        If FrmCustomerTurnOverSummary.Visible = False Then
            FrmCustomerTurnOverSummary.Show()
        Else
            ' Setting WindowState to Normal restores a minimized or maximized window, so
            ' BringToFront then leaves it in view.
            FrmCustomerTurnOverSummary.WindowState = FormWindowState.Normal
            FrmCustomerTurnOverSummary.BringToFront()
        End If
    End Sub
    Public Sub MnuCustomerVisitReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCustomerVisitReport.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmCustomerVisitReport.Visible = False Then
            FrmCustomerVisitReport.Show()
        Else
            FrmCustomerVisitReport.WindowState = FormWindowState.Normal
            FrmCustomerVisitReport.BringToFront()
        End If
    End Sub
    Public Sub MnuOldItemSummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuOldItemSummary.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmOldItemSummary.Visible = False Then
            FrmOldItemSummary.Show()
        Else
            FrmOldItemSummary.WindowState = FormWindowState.Normal
            FrmOldItemSummary.BringToFront()
        End If
    End Sub
    ''' <summary>
    ''' The menu and form names differ here: MnuOrderReportWODelivered opens FrmOrderWODelivered,
    ''' not a form named after the menu.
    ''' </summary>
    Public Sub MnuOrderReportWODelivered_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuOrderReportWODelivered.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmOrderWODelivered.Visible = False Then
            FrmOrderWODelivered.Show()
        Else
            FrmOrderWODelivered.WindowState = FormWindowState.Normal
            FrmOrderWODelivered.BringToFront()
        End If
    End Sub
    Public Sub MnuOtherIssueReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuOtherIssueReport.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmOtherIssueReport.Visible = False Then
            FrmOtherIssueReport.Show()
        Else
            FrmOtherIssueReport.WindowState = FormWindowState.Normal
            FrmOtherIssueReport.BringToFront()
        End If
    End Sub
    Public Sub MnuRepairReportWODelivered_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuRepairReportWODelivered.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmRepairWODelivered.Visible = False Then
            FrmRepairWODelivered.Show()
        Else
            FrmRepairWODelivered.WindowState = FormWindowState.Normal
            FrmRepairWODelivered.BringToFront()
        End If
    End Sub
    ''' <summary>
    ''' MnuSmithSummary opens FrmSmithBalance, so a search by menu name alone will not find this
    ''' screen.
    ''' </summary>
    Public Sub MnuSmithSummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSmithSummary.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmSmithBalance.Visible = False Then
            FrmSmithBalance.Show()
        Else
            FrmSmithBalance.WindowState = FormWindowState.Normal
            FrmSmithBalance.BringToFront()
        End If
    End Sub
    ''' <summary>
    ''' The address lookup lists of the General Master menu open FrmAddressMaster on their
    ''' column of Params; a list already open is reloaded on the new one.
    ''' </summary>
    Private Sub MnuAddressLookup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuArea.Click, MnuCity.Click, MnuCategory.Click, MnuOccupation.Click, MnuReligion.Click, MnuBloodGroup.Click
        Picture1.Visible = False
        VISIBLES()
        ' Closing first disposes the open default instance, so the next access builds a new form
        ' that loads on the new LookupName. Without this, a list already on screen would keep
        ' showing its old column.
        FrmAddressMaster.Close()
        ' The cast requires the sender to be a MenuItem, and Mid from position 4 drops the first
        ' three characters of the Tag. For example, a Tag of "ABCArea" gives "Area".
        FrmAddressMaster.LookupName = Mid(CType(sender, MenuItem).Tag, 4)
        FrmAddressMaster.Show()
    End Sub
    ''' <summary>The family members and the personal details are those of FrmCustomerDetailsMaster.</summary>
    Public Sub MnuPersonalDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuPersonalDetails.Click, MnuMember.Click
        ' Both menu items go through this one handler, so they open the same
        ' FrmCustomerDetailsMaster instance rather than two separate windows.
        Picture1.Visible = False
        VISIBLES()
        If FrmCustomerDetailsMaster.Visible = False Then
            FrmCustomerDetailsMaster.Show()
        Else
            FrmCustomerDetailsMaster.WindowState = FormWindowState.Normal
            FrmCustomerDetailsMaster.BringToFront()
        End If
    End Sub
    ' The tray icon of the shop's own messages shows the pending messages as LANVALIOMessages does.
    Private Sub SRRMessages_BalloonTipClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles SRRMessages.BalloonTipClicked
        ' Clicking the balloon tip and clicking the icon itself both call SKNotificationShows, so
        ' the two paths always give the same result.
        SKNotificationShows()
    End Sub
    Private Sub SRRMessages_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SRRMessages.Click
        SKNotificationShows()
    End Sub
    ' Menu items that no screen of the program serves, empty as MnuOperatorLogRelease and the menu
    ' MnuRepairReport are.
    Public Sub MnuCustomer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuCustomer.Click
    End Sub
    Public Sub MnuFinancialYear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuFinancialYear.Click
    End Sub
    Public Sub MnuOldItemDetail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuOldItemDetail.Click
    End Sub
    Public Sub MnuOpeningStock_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuOpeningStock.Click
    End Sub
    Public Sub MnuToBeReceipts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuToBeReceipts.Click
    End Sub
    Public Sub MnuToBeReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuToBeReport.Click
    End Sub
End Class
