' Drives the form's 30 side buttons and a set of menu commands that open other screens. Each side
' button has Click, Enter, Leave and MouseHover handlers that go through ButtonColorsNew, which
' repaints every side button at rest, and DrawcolorButtonNew, which paints a single button. The
' shared field ClickedButtonName decides which button keeps the chosen look across these repaints,
' so it must change before the repaint that should show the new choice. A click also passes the
' button's Tag to UserMenus, which trims it into StrMenuName and calls MenuVisibleShow with the
' number read from lblUserCode. The menu handlers hide Picture1, call VISIBLES, and then show or
' bring forward one form's default instance, and two link labels reuse the update menu handlers.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Form Buttons"
    ''' <summary>
    ''' All side-button Click handlers follow this order. ClickedButtonName must be set before
    ''' ButtonColorsNew runs, so the repaint gives the new button the chosen look and drops it from
    ''' the previous one. ButtonColorsNew also repaints the sender, so the chosen look wins over the
    ''' pattern-2 draw.
    ''' </summary>
    Private Sub TblLcmd15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TblLcmd15.Click
        ' sender arrives as Object but is passed to a Button parameter and read through .Name and
        ' .Tag, which depends on late binding and implicit conversion being allowed in this
        ' project. At this point ClickedButtonName still holds the previous choice, so unless this
        ' button was already chosen, the draw gives ButFocus2 and clears its icon.
        DrawcolorButtonNew(sender, 2)
        ' Only the Name string is kept, not the control, so the chosen look follows whichever
        ' button has this exact Name when DrawcolorButtonNew compares them.
        ClickedButtonName = sender.Name
        ButtonColorsNew()
        ' Tag is passed as the menu group name. A blank or missing Tag opens nothing, because
        ' UserMenus skips an empty trimmed name.
        UserMenus(sender.Tag)
    End Sub

    ''' <summary>
    ''' Enter and MouseHover reset all buttons first and then highlight the sender. In the other
    ''' order the reset would wipe the highlight just drawn. If the sender is the chosen button, it
    ''' keeps the chosen look.
    ''' </summary>
    Private Sub TblLcmd15_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd15.Enter
        ' Enter fires when focus arrives by Tab or by a mouse press. On a click it runs before
        ' Click, so this hover look is drawn first and then replaced by the Click handler's
        ' repaint.
        ButtonColorsNew()
        DrawcolorButtonNew(sender, 1)
    End Sub

    ''' <summary>
    ''' Leave only resets, so the chosen button stays marked and every other button returns to
    ''' ButNormal.
    ''' </summary>
    Private Sub TblLcmd15_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd15.Leave
        ' Leave is focus leaving, not the pointer leaving. No handler here reacts to the pointer
        ' moving off a button, so a hover look drawn by MouseHover stays until a later Enter,
        ' Leave, hover or click calls ButtonColorsNew.
        ButtonColorsNew()
    End Sub

    ''' <summary>
    ''' MouseHover is raised after the pointer rests on the button, and only once until the pointer
    ''' leaves and comes back. The highlight is therefore drawn once per visit, not repeatedly while
    ''' the pointer stays.
    ''' </summary>
    Private Sub TblLcmd15_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblLcmd15.MouseHover
        ButtonColorsNew()
        DrawcolorButtonNew(sender, 1)
    End Sub


    ''' <summary>
    ''' The TblRcmd1 to TblRcmd15 handlers repeat the TblLcmd15 set line for line. A new side button
    ''' needs the same four handlers plus a line in ButtonColorsNew; otherwise other buttons'
    ''' repaints will not reset it, and its own chosen look will not be cleared.
    ''' </summary>
    Private Sub TblRcmd1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TblRcmd1.Click
        DrawcolorButtonNew(sender, 2)
        ClickedButtonName = sender.Name
        ButtonColorsNew()
        ' Runs after the repaint, so the chosen look is already drawn and ClickedButtonName
        ' already updated when the menu group is loaded.
        UserMenus(sender.Tag)
    End Sub

    Private Sub TblRcmd1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd1.Enter
        ButtonColorsNew()
        DrawcolorButtonNew(sender, 1)
    End Sub

    Private Sub TblRcmd1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd1.Leave
        ButtonColorsNew()
    End Sub

    Private Sub TblRcmd1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd1.MouseHover
        ButtonColorsNew()
        DrawcolorButtonNew(sender, 1)
    End Sub


    Private Sub TblRcmd2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TblRcmd2.Click
        DrawcolorButtonNew(sender, 2)
        ClickedButtonName = sender.Name
        ButtonColorsNew()
        UserMenus(sender.Tag)
    End Sub

    Private Sub TblRcmd2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd2.Enter
        ButtonColorsNew()
        DrawcolorButtonNew(sender, 1)
    End Sub

    Private Sub TblRcmd2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd2.Leave
        ButtonColorsNew()
    End Sub

    Private Sub TblRcmd2_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd2.MouseHover
        ButtonColorsNew()
        DrawcolorButtonNew(sender, 1)
    End Sub


    Private Sub TblRcmd3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TblRcmd3.Click
        DrawcolorButtonNew(sender, 2)
        ' Worked case: with TblLcmd15 chosen, a click on TblRcmd3 sets this to "TblRcmd3". The
        ' following ButtonColorsNew paints TblLcmd15 with ButNormal and no icon, and paints
        ' TblRcmd3 with ButImage's background and icon, aligned middle-left.
        ClickedButtonName = sender.Name
        ButtonColorsNew()
        UserMenus(sender.Tag)
    End Sub

    Private Sub TblRcmd3_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd3.Enter
        ButtonColorsNew()
        DrawcolorButtonNew(sender, 1)
    End Sub

    Private Sub TblRcmd3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd3.Leave
        ButtonColorsNew()
    End Sub

    Private Sub TblRcmd3_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd3.MouseHover
        ButtonColorsNew()
        DrawcolorButtonNew(sender, 1)
    End Sub


    Private Sub TblRcmd4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TblRcmd4.Click
        DrawcolorButtonNew(sender, 2)
        ClickedButtonName = sender.Name
        ButtonColorsNew()
        ' The Tag is the only per-button input to UserMenus, so two buttons with the same Tag load
        ' the same menu group, though each still takes the chosen look for itself.
        UserMenus(sender.Tag)
    End Sub

    Private Sub TblRcmd4_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd4.Enter
        ButtonColorsNew()
        DrawcolorButtonNew(sender, 1)
    End Sub

    Private Sub TblRcmd4_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd4.Leave
        ButtonColorsNew()
    End Sub

    Private Sub TblRcmd4_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd4.MouseHover
        ButtonColorsNew()
        DrawcolorButtonNew(sender, 1)
    End Sub


    Private Sub TblRcmd5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TblRcmd5.Click
        DrawcolorButtonNew(sender, 2)
        ClickedButtonName = sender.Name
        ButtonColorsNew()
        UserMenus(sender.Tag)
    End Sub

    Private Sub TblRcmd5_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd5.Enter
        ButtonColorsNew()
        DrawcolorButtonNew(sender, 1)
    End Sub

    Private Sub TblRcmd5_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd5.Leave
        ButtonColorsNew()
    End Sub

    Private Sub TblRcmd5_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd5.MouseHover
        ButtonColorsNew()
        DrawcolorButtonNew(sender, 1)
    End Sub


    Private Sub TblRcmd6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TblRcmd6.Click
        DrawcolorButtonNew(sender, 2)
        ClickedButtonName = sender.Name
        ButtonColorsNew()
        UserMenus(sender.Tag)
    End Sub

    Private Sub TblRcmd6_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd6.Enter
        ButtonColorsNew()
        DrawcolorButtonNew(sender, 1)
    End Sub

    Private Sub TblRcmd6_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd6.Leave
        ButtonColorsNew()
    End Sub

    Private Sub TblRcmd6_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd6.MouseHover
        ButtonColorsNew()
        DrawcolorButtonNew(sender, 1)
    End Sub


    Private Sub TblRcmd7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TblRcmd7.Click
        DrawcolorButtonNew(sender, 2)
        ClickedButtonName = sender.Name
        ButtonColorsNew()
        UserMenus(sender.Tag)
    End Sub

    Private Sub TblRcmd7_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd7.Enter
        ButtonColorsNew()
        DrawcolorButtonNew(sender, 1)
    End Sub

    Private Sub TblRcmd7_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd7.Leave
        ButtonColorsNew()
    End Sub

    Private Sub TblRcmd7_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd7.MouseHover
        ButtonColorsNew()
        DrawcolorButtonNew(sender, 1)
    End Sub


    ''' <summary>
    ''' Clicking the button that is already chosen repeats the same steps. ClickedButtonName keeps
    ''' its value, and UserMenus runs again for the same Tag.
    ''' </summary>
    Private Sub TblRcmd8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TblRcmd8.Click
        DrawcolorButtonNew(sender, 2)
        ClickedButtonName = sender.Name
        ButtonColorsNew()
        UserMenus(sender.Tag)
    End Sub

    Private Sub TblRcmd8_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd8.Enter
        ButtonColorsNew()
        DrawcolorButtonNew(sender, 1)
    End Sub

    Private Sub TblRcmd8_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd8.Leave
        ButtonColorsNew()
    End Sub

    Private Sub TblRcmd8_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd8.MouseHover
        ButtonColorsNew()
        DrawcolorButtonNew(sender, 1)
    End Sub


    Private Sub TblRcmd9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TblRcmd9.Click
        DrawcolorButtonNew(sender, 2)
        ClickedButtonName = sender.Name
        ButtonColorsNew()
        UserMenus(sender.Tag)
    End Sub

    Private Sub TblRcmd9_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd9.Enter
        ButtonColorsNew()
        DrawcolorButtonNew(sender, 1)
    End Sub

    Private Sub TblRcmd9_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd9.Leave
        ButtonColorsNew()
    End Sub

    Private Sub TblRcmd9_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd9.MouseHover
        ButtonColorsNew()
        DrawcolorButtonNew(sender, 1)
    End Sub


    ''' <summary>
    ''' Pressing a focused button with the keyboard also raises Click, so keyboard users go through
    ''' the same choose-and-load path as mouse users.
    ''' </summary>
    Private Sub TblRcmd10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TblRcmd10.Click
        DrawcolorButtonNew(sender, 2)
        ClickedButtonName = sender.Name
        ButtonColorsNew()
        UserMenus(sender.Tag)
    End Sub

    Private Sub TblRcmd10_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd10.Enter
        ButtonColorsNew()
        DrawcolorButtonNew(sender, 1)
    End Sub

    Private Sub TblRcmd10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd10.Leave
        ButtonColorsNew()
    End Sub

    Private Sub TblRcmd10_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd10.MouseHover
        ButtonColorsNew()
        DrawcolorButtonNew(sender, 1)
    End Sub


    Private Sub TblRcmd11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TblRcmd11.Click
        DrawcolorButtonNew(sender, 2)
        ClickedButtonName = sender.Name
        ButtonColorsNew()
        UserMenus(sender.Tag)
    End Sub

    Private Sub TblRcmd11_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd11.Enter
        ButtonColorsNew()
        DrawcolorButtonNew(sender, 1)
    End Sub

    Private Sub TblRcmd11_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd11.Leave
        ButtonColorsNew()
    End Sub

    Private Sub TblRcmd11_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd11.MouseHover
        ButtonColorsNew()
        DrawcolorButtonNew(sender, 1)
    End Sub


    ''' <summary>
    ''' Enter and MouseHover both end with a pattern-1 draw, so on screen there is no difference
    ''' between a focused button and a hovered one.
    ''' </summary>
    Private Sub TblRcmd12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TblRcmd12.Click
        DrawcolorButtonNew(sender, 2)
        ClickedButtonName = sender.Name
        ButtonColorsNew()
        UserMenus(sender.Tag)
    End Sub

    Private Sub TblRcmd12_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd12.Enter
        ButtonColorsNew()
        DrawcolorButtonNew(sender, 1)
    End Sub

    Private Sub TblRcmd12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd12.Leave
        ButtonColorsNew()
    End Sub

    Private Sub TblRcmd12_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd12.MouseHover
        ButtonColorsNew()
        DrawcolorButtonNew(sender, 1)
    End Sub


    Private Sub TblRcmd13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TblRcmd13.Click
        DrawcolorButtonNew(sender, 2)
        ClickedButtonName = sender.Name
        ButtonColorsNew()
        UserMenus(sender.Tag)
    End Sub

    Private Sub TblRcmd13_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd13.Enter
        ButtonColorsNew()
        DrawcolorButtonNew(sender, 1)
    End Sub

    Private Sub TblRcmd13_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd13.Leave
        ButtonColorsNew()
    End Sub

    Private Sub TblRcmd13_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd13.MouseHover
        ButtonColorsNew()
        DrawcolorButtonNew(sender, 1)
    End Sub


    Private Sub TblRcmd14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TblRcmd14.Click
        DrawcolorButtonNew(sender, 2)
        ClickedButtonName = sender.Name
        ButtonColorsNew()
        UserMenus(sender.Tag)
    End Sub

    Private Sub TblRcmd14_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd14.Enter
        ButtonColorsNew()
        DrawcolorButtonNew(sender, 1)
    End Sub

    Private Sub TblRcmd14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd14.Leave
        ButtonColorsNew()
    End Sub

    Private Sub TblRcmd14_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd14.MouseHover
        ButtonColorsNew()
        DrawcolorButtonNew(sender, 1)
    End Sub


    ''' <summary>
    ''' Last of the side-button handler sets. Its button is also the last line in ButtonColorsNew,
    ''' which must stay in step with this list.
    ''' </summary>
    Private Sub TblRcmd15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TblRcmd15.Click
        DrawcolorButtonNew(sender, 2)
        ClickedButtonName = sender.Name
        ButtonColorsNew()
        UserMenus(sender.Tag)
    End Sub

    Private Sub TblRcmd15_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd15.Enter
        ButtonColorsNew()
        DrawcolorButtonNew(sender, 1)
    End Sub

    Private Sub TblRcmd15_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd15.Leave
        ButtonColorsNew()
    End Sub

    ''' <summary>
    ''' If the pointer rests on a second button while another has focus, this repaint clears the
    ''' focused button's highlight, so at most one button shows the hover look at a time.
    ''' </summary>
    Private Sub TblRcmd15_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblRcmd15.MouseHover
        ButtonColorsNew()
        DrawcolorButtonNew(sender, 1)
    End Sub

    ''' <summary>
    ''' Pattern 1 (hover/focus) and 2 (click) both give ButFocus2; any other value gives ButNormal.
    ''' The chosen-button check runs afterwards and overrides the pattern. That button always gets
    ''' ButImage's background and icon, whatever pattern was asked for. Every other button has its
    ''' icon cleared.
    ''' </summary>
    Private Sub DrawcolorButtonNew(ByVal Str As Button, ByVal Pattern As Integer)
        ' The pattern branch below sets only BackgroundImage. Whether the button shows an icon is
        ' decided entirely by the chosen-button check that follows.
        With Str
            If Pattern = 1 Then
                .BackgroundImage = ButFocus2.BackgroundImage
            ElseIf Pattern = 2 Then
                .BackgroundImage = ButFocus2.BackgroundImage
            Else
                ' Pattern 0, the value ButtonColorsNew passes, lands here. So would any other
                ' value, such as 3 or -1.
                .BackgroundImage = ButNormal.BackgroundImage
            End If
            ' Compares by Name, not by reference, so renaming a button in the designer changes
            ' which one ClickedButtonName can match.
            If .Name = ClickedButtonName Then
                ' ButFocus2, ButNormal and ButImage serve only as templates: just their
                ' BackgroundImage and Image are read. Changing how a state looks means changing
                ' those controls, not this method.
                .BackgroundImage = ButImage.BackgroundImage
                .Image = ButImage.Image
                ' Alignment is set only for the chosen button. Other buttons keep whatever
                ' ImageAlign they had, which has no visible effect once their Image is Nothing.
                .ImageAlign = ContentAlignment.MiddleLeft
            Else
                ' Clearing the icon on every paint of a button that is not chosen is what removes
                ' the old button's icon after ClickedButtonName changes.
                .Image = Nothing
            End If
        End With
    End Sub


    ''' <summary>
    ''' Repaints all 30 side buttons at rest. A side button left out of this list would keep its
    ''' last hover or chosen look after the pointer or focus moves on.
    ''' </summary>
    Private Sub ButtonColorsNew()
        ' Each call paints one button, judged only against ClickedButtonName, so the order of
        ' these lines does not change the result. If ClickedButtonName matches none of these
        ' names, all 30 end on ButNormal with no icon.
        DrawcolorButtonNew(TblLcmd1, 0)
        DrawcolorButtonNew(TblLcmd2, 0)
        DrawcolorButtonNew(TblLcmd3, 0)
        DrawcolorButtonNew(TblLcmd4, 0)
        DrawcolorButtonNew(TblLcmd5, 0)
        DrawcolorButtonNew(TblLcmd6, 0)
        DrawcolorButtonNew(TblLcmd7, 0)
        DrawcolorButtonNew(TblLcmd8, 0)
        DrawcolorButtonNew(TblLcmd9, 0)
        DrawcolorButtonNew(TblLcmd10, 0)
        DrawcolorButtonNew(TblLcmd11, 0)
        DrawcolorButtonNew(TblLcmd12, 0)
        DrawcolorButtonNew(TblLcmd13, 0)
        DrawcolorButtonNew(TblLcmd14, 0)
        DrawcolorButtonNew(TblLcmd15, 0)
        DrawcolorButtonNew(TblRcmd1, 0)
        DrawcolorButtonNew(TblRcmd2, 0)
        DrawcolorButtonNew(TblRcmd3, 0)
        DrawcolorButtonNew(TblRcmd4, 0)
        DrawcolorButtonNew(TblRcmd5, 0)
        DrawcolorButtonNew(TblRcmd6, 0)
        DrawcolorButtonNew(TblRcmd7, 0)
        DrawcolorButtonNew(TblRcmd8, 0)
        DrawcolorButtonNew(TblRcmd9, 0)
        DrawcolorButtonNew(TblRcmd10, 0)
        DrawcolorButtonNew(TblRcmd11, 0)
        DrawcolorButtonNew(TblRcmd12, 0)
        DrawcolorButtonNew(TblRcmd13, 0)
        DrawcolorButtonNew(TblRcmd14, 0)
        DrawcolorButtonNew(TblRcmd15, 0)
    End Sub
#End Region

    ''' <summary>
    ''' Menu handlers in this file share one pattern: hide Picture1, call VISIBLES, then open the
    ''' screen. They use the form's default instance, so repeated clicks reuse one window. If it is
    ''' already visible, it is restored from minimized or maximized and brought forward instead of
    ''' opened again.
    ''' </summary>
    Public Sub MnuUserMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuUserMenu.Click
        ' Visible is False before the first Show and after the form is hidden. A closed default
        ' instance is disposed, and the next access to the default instance creates a new form, so
        ' Show then opens a fresh screen.
        Picture1.Visible = False
        VISIBLES()
        If FrmButViews.Visible = False Then
            FrmButViews.Show()
        Else
            ' WindowState is set before BringToFront so that a minimized form is restored first.
            ' BringToFront alone would leave a minimized window on the taskbar.
            FrmButViews.WindowState = FormWindowState.Normal
            FrmButViews.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Loads the menu group for StrMenus for the signed-in user. Surrounding spaces in the tag are
    ''' ignored. An empty or all-space tag leaves StrMenuName blank and returns without calling
    ''' MenuVisibleShow.
    ''' </summary>
    Public Sub UserMenus(ByVal StrMenus As String)
        ' Cleared on every call, even when the tag is blank and no menu group is loaded.
        MenuShow = False
        ' StrMenuName is a shared field overwritten on each call. A blank tag stores an empty
        ' string, so the previous group name is cleared even though nothing is loaded.
        StrMenuName = Trim(StrMenus)
        ' A non-string Tag, such as a number, is converted to its text on the way in, so a Tag of
        ' 5 loads the group named "5". Val also skips spaces between digits in the label, so " 1
        ' 2" yields 12.
        If Trim(StrMenuName) <> "" Then
            ' Val reads the leading number of the label text, so "12" gives 12, "12A" gives 12,
            ' and empty or non-numeric text gives 0.
            MenuVisibleShow(Val(lblUserCode.Text))
        End If
    End Sub


    ''' <summary>
    ''' Reuses the menu item's own handler so the link and the menu do the same thing. The menu
    ''' item, not the link, is passed as sender.
    ''' </summary>
    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        ' SKClick is passed as e instead of the link's LinkClickedEventArgs, so any code in the
        ' update handler that reads e sees SKClick, not details of the link click.
        MnuOfflineUpDate_Click(MnuOfflineUpDate, SKClick)
    End Sub

    ''' <summary>
    ''' Same as the link above, for the online update menu item.
    ''' </summary>
    Private Sub LinkLabel4_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked
        ' The sender is the menu item, so code in that handler that reads sender.Name or
        ' sender.Tag behaves as for a real menu click.
        MnuOnlineUpDate_Click(MnuOnlineUpDate, SKClick)
    End Sub

    ''' <summary>
    ''' Picture1 is hidden before the screen opens, and this holds even when the screen was already
    ''' open and is only brought forward.
    ''' </summary>
    Private Sub MnuRackPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuRackPrint.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmBarcodeRackPrint.Visible = False Then
            FrmBarcodeRackPrint.Show()
        Else
            FrmBarcodeRackPrint.WindowState = FormWindowState.Normal
            FrmBarcodeRackPrint.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' The remaining handlers differ only in which form's default instance they open. Each one
    ''' hides Picture1 and calls VISIBLES before testing visibility, so both happen on every click.
    ''' </summary>
    Private Sub MnuAccountsReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAccountsReport.Click
        Picture1.Visible = False
        VISIBLES()
        If Ledgerfrm.Visible = False Then
            Ledgerfrm.Show()
        Else
            Ledgerfrm.WindowState = FormWindowState.Normal
            Ledgerfrm.BringToFront()
        End If
    End Sub

    Private Sub MnuDeliveryChallan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuDeliveryChallan.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmDeliveryChallan.Visible = False Then
            FrmDeliveryChallan.Show()
        Else
            FrmDeliveryChallan.WindowState = FormWindowState.Normal
            FrmDeliveryChallan.BringToFront()
        End If
    End Sub

    Private Sub MnuSalesReportWeightRangeWise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSalesReportWeightRangeWise.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmSalesReportWeightRange.Visible = False Then
            FrmSalesReportWeightRange.Show()
        Else
            FrmSalesReportWeightRange.WindowState = FormWindowState.Normal
            FrmSalesReportWeightRange.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' The check is Visible, not whether the form exists, so a form hidden with Hide keeps its
    ''' fields and controls and is shown again as it was left.
    ''' </summary>
    Private Sub MnuJournalAccounts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuJournalAccounts.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmJournalTallyMethod.Visible = False Then
            FrmJournalTallyMethod.Show()
        Else
            FrmJournalTallyMethod.WindowState = FormWindowState.Normal
            FrmJournalTallyMethod.BringToFront()
        End If
    End Sub

    Private Sub MnuCreditNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCreditNote.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmCreditNote.Visible = False Then
            FrmCreditNote.Show()
        Else
            FrmCreditNote.WindowState = FormWindowState.Normal
            FrmCreditNote.BringToFront()
        End If
    End Sub

    Private Sub MnuDebitNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuDebitNote.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmDebitNote.Visible = False Then
            FrmDebitNote.Show()
        Else
            FrmDebitNote.WindowState = FormWindowState.Normal
            FrmDebitNote.BringToFront()
        End If
    End Sub

    Private Sub MnuOrnamentMetalEntryReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuOrnamentMetalEntryReport.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmOrnamentMetalEntryReport.Visible = False Then
            FrmOrnamentMetalEntryReport.Show()
        Else
            FrmOrnamentMetalEntryReport.WindowState = FormWindowState.Normal
            FrmOrnamentMetalEntryReport.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' CategoryWisePurchaseReport lacks the Frm prefix the other forms use, but it is opened
    ''' through its default instance in the same way.
    ''' </summary>
    Private Sub MnuCategoryWisePurchaseReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCategoryWisePurchaseReport.Click
        Picture1.Visible = False
        VISIBLES()
        If CategoryWisePurchaseReport.Visible = False Then
            CategoryWisePurchaseReport.Show()
        Else
            CategoryWisePurchaseReport.WindowState = FormWindowState.Normal
            CategoryWisePurchaseReport.BringToFront()
        End If
    End Sub

End Class
