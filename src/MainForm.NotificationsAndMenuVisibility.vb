' Runs a periodic clock tick that refreshes the header labels and bottom status bar from the
' server date, computes the days left before the license end date and ends the program once that
' date has passed. Every 600-plus ticks, on the one node named by BACKUPNODEID, it also backs up
' each checked database into a weekday-named file. VISIBLES repeats the date and license check
' once, then raises a tray notice when unread messages wait for this node. MenuVisibleShow and
' ScanSubItemsShow walk the main menu depth-first against SecurityMast, hiding denied items and
' clicking the item whose tag equals StrMenuName.
#Region " Imports "

Imports System.Data.SqlClient
Imports System.IO
Imports Microsoft.VisualBasic.FileIO

#End Region

Partial Public Class MainForm
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Raised on each entry to ScanSubItemsShow and lowered only when that call's loop runs to its
	''' end, so it follows how deep the menu scan has gone.
	''' </summary>
	Private am As Integer
	' The clock reads the server date on a connection of its own. SKDATA closes and reopens the
	' connection it is given, and a tick comes while any message box waits: on the shared MainCon it
	' would end the transaction that a screen holds open behind the box, and leave its reader open.
	Private TimerCon As New SqlConnection

	''' <summary>
	''' After the first tick the interval is fixed at 6000 ms, and BckTime counts ticks toward the
	''' auto backup: 601 ticks of 6 s each come to about one hour.
	''' </summary>
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		Timer1.Interval = 6000
		BckTime = BckTime + 1

		lblUserCode.Text = Val(UserCode)
		lblUserName.Text = UserName

		lblUserName.Text = UserName
		lblUserName.Refresh()
		' The date label sits 50 pixels right of the user name, and the license label sits 150
		' pixels past the combined widths, so both follow the name's length.
		lblDateTime.Left = lblUserName.Width + lblUserName.Left + 50
		lblDateTime.Text = Format(Now.Date, "dd/MMM/yyyy") & "     " & Date.Now.ToLongTimeString
		lbllicense.Top = lblDateTime.Top
		lbllicense.Left = lblDateTime.Width + lblUserName.Width + lblUserName.Left + 150
		Dim RdView As SqlClient.SqlDataReader
		RdView = Nothing
		If DbAttach = True Then
			' SqlConnection accepts a new ConnectionString only while closed, so it is closed
			' first on every tick.
			TimerCon.Close()
			TimerCon.ConnectionString = MainStr
			RdView = SKDATA("select getdate() CurDate from .dbo.Code with (nolock)", TimerCon)
			' No row is treated as a lost connection: the tick ends here, skipping the license
			' check and the status bar update.
			If RdView.Read = False Then
				MsgBox("Connection Faliure")
				If RdView.IsClosed = False Then RdView.Close()
				Exit Sub
			Else
				' A null server date leaves ServerDate at its previous value.
				If RdView("CurDate") IsNot DBNull.Value Then ServerDate = Format(RdView("CurDate"), "dd/MMM/yyyy")
			End If
			If RdView.IsClosed = False Then RdView.Close()
			DtpServerDate.Value = Format(ServerDate, "dd/MMM/yyyy")
			DtpFrDate.Value = Format(ServerDate, "dd/MMM/yyyy")
		End If
		' When DbAttach is False, DtpFrDate keeps whatever date it already holds, so the day count
		' uses that old date.
		DtpFrDate.Value = Format(DtpFrDate.Value, "dd/MMM/yyyy")
		' Whole days from DtpFrDate to DtpToDate: from 10/Mar to 25/Mar gives 15, and the value
		' turns negative once the end date has passed.
		LicenseValidDays = DateDiff(DateInterval.Day, DtpFrDate.Value, DtpToDate.Value)
		lbllicense.Text = "Renewal   " & LicenseValidDays & "   Days Left"
		lbllicense.Refresh()
		lblUserCode.Refresh()
		lblDateTime.Refresh()
		' The test is strictly greater, so on the end date itself (0 days left) the program keeps
		' running; from the next day End stops it at once.
		If DtpFrDate.Value > DtpToDate.Value Then
			MsgBox("License Expired")
			End
		End If
		HoursTime = HoursTime + 1


		LblBranchName.Text = Trim(DefaultBranchName)
		LblUserName1.Text = Trim(lblUserName.Text)
		LblLincense1.Text = "License : " & LicenseValidDays & " days remaining "
		LblDateTime1.Text = Format(Now.Date, "dd/MMM/yyyy") & "     " & Date.Now.ToLongTimeString
		' Panels 0 to 8 hold, in order, branch, user, server date, the gold, silver and platinum
		' rates, license, clock and node, so the status bar needs at least nine panels.
		SKBotMenu.Font = Label1.Font
		SKBotMenu.Panels(0).Text = "Branch : " & Trim(DefaultBranchName)
		SKBotMenu.Panels(0).Width = 150
		SKBotMenu.Panels(1).Text = "User : " & Trim(lblUserName.Text)
		SKBotMenu.Panels(2).Text = "Server Date : " & Format(ServerDate, "dd/MMM/yyyy")
		SKBotMenu.Panels(2).Width = 175
		SKBotMenu.Panels(3).Text = "Gold   : " & Format(ServerGRate, "0.00")
		SKBotMenu.Panels(4).Text = "Silver : " & Format(ServerSRate, "0.00")
		SKBotMenu.Panels(5).Text = "Platinum : " & Format(ServerPRate, "0.00")
		SKBotMenu.Panels(5).Width = 115
		SKBotMenu.Panels(6).Text = "License : " & LicenseValidDays & " days remaining "
		SKBotMenu.Panels(6).Width = 200
		SKBotMenu.Panels(7).Text = Format(Now.Date, "dd/MMM/yyyy") & "     " & Date.Now.ToLongTimeString
		SKBotMenu.Panels(7).Width = 175
		SKBotMenu.Panels(8).Text = Node_ID
		SKBotMenu.Panels(8).Width = 75
		' The counter is reset before any check, so a skipped or failed backup is next tried after
		' another 600-plus ticks.
		If BckTime > 600 Then				'Auto Backup
			BckTime = 0

			' The match ignores case and surrounding spaces; every other node resets the counter
			' and does nothing more.
			If UCase(Trim(Node_ID)) = UCase(Trim(SKPARAMCONTROL("BACKUPNODEID", "PARAMTEXT"))) Then
				' Called before the checked items of CboDatabase are read below.
				Fill_grid1()

				TxtFile.Text = SKPARAMCONTROL("BACKUPPATH1", "PARAMTEXT")
				If Trim(TxtFile.Text) = "" Then
					MsgBox("Invalid BackUp Path Kindly BACKUPPATH1 Set in ParamControl")
					Exit Sub
				End If
				Dim j As Integer
				Dim CPath As Boolean
				Dim Mycon As SqlConnection = Nothing
				CPath = False
				With CboDatabase
					' Any failure inside the loop jumps to errHand, which closes Mycon and shows
					' the message; the databases after the failing one are not backed up on this
					' round.
					On Error GoTo errHand
					If Trim(TxtFile.Text) <> "" Then
						' A trailing backslash is dropped because every path below adds its own,
						' e.g. D:\Bk\ becomes D:\Bk.
						If Mid(Trim(TxtFile.Text), Len(Trim(TxtFile.Text)), 1) = "\" Then
							TxtFile.Text = Mid(Trim(TxtFile.Text), 1, Len(Trim(TxtFile.Text)) - 1)
						End If
						Dim fpath, CurDateStr As String
						Dim CurDt As Date
						Dim myCom As SqlCommand
						CurDt = Format(Now.ToString("dd/MMM/yyyy"), "")
						For j = 0 To .Items.Count - 1
							If .Items(j).Checked = True Then
								CurDateStr = ""
								' Weekday with Sunday as day one gives 1 to 7, so each database
								' keeps seven rotating files: database Sales on a Wednesday gives
								' SkWedSales, and that file is replaced a week later.
								If Weekday(CurDt, FirstDayOfWeek.Sunday) = 1 Then CurDateStr = "SkSun" & Trim(.Items(j).SubItems(0).Text)
								If Weekday(CurDt, FirstDayOfWeek.Sunday) = 2 Then CurDateStr = "SkMon" & Trim(.Items(j).SubItems(0).Text)
								If Weekday(CurDt, FirstDayOfWeek.Sunday) = 3 Then CurDateStr = "SkTue" & Trim(.Items(j).SubItems(0).Text)
								If Weekday(CurDt, FirstDayOfWeek.Sunday) = 4 Then CurDateStr = "SkWed" & Trim(.Items(j).SubItems(0).Text)
								If Weekday(CurDt, FirstDayOfWeek.Sunday) = 5 Then CurDateStr = "SkThu" & Trim(.Items(j).SubItems(0).Text)
								If Weekday(CurDt, FirstDayOfWeek.Sunday) = 6 Then CurDateStr = "SkFri" & Trim(.Items(j).SubItems(0).Text)
								If Weekday(CurDt, FirstDayOfWeek.Sunday) = 7 Then CurDateStr = "SkSat" & Trim(.Items(j).SubItems(0).Text)

								' The batch file deletes the same weekday's .bak from the week
								' before; it is rewritten for each checked database and then run
								' hidden through Shell.
								FileOpen(1, Trim(TxtFile.Text) & "\skde.bat", OpenMode.Output, OpenAccess.Write, , Len(1))
								PrintLine(1, "@ echo off")
								PrintLine(1, "CD\")
								PrintLine(1, Trim(TxtFile.Text) & "\")
								If Weekday(CurDt, FirstDayOfWeek.Sunday) = 1 Then PrintLine(1, "del SkSun" & Trim(.Items(j).SubItems(0).Text) & ".bak")
								If Weekday(CurDt, FirstDayOfWeek.Sunday) = 2 Then PrintLine(1, "del SkMon" & Trim(.Items(j).SubItems(0).Text) & ".bak")
								If Weekday(CurDt, FirstDayOfWeek.Sunday) = 3 Then PrintLine(1, "del SkTue" & Trim(.Items(j).SubItems(0).Text) & ".bak")
								If Weekday(CurDt, FirstDayOfWeek.Sunday) = 4 Then PrintLine(1, "del SkWed" & Trim(.Items(j).SubItems(0).Text) & ".bak")
								If Weekday(CurDt, FirstDayOfWeek.Sunday) = 5 Then PrintLine(1, "del SkThu" & Trim(.Items(j).SubItems(0).Text) & ".bak")
								If Weekday(CurDt, FirstDayOfWeek.Sunday) = 6 Then PrintLine(1, "del SkFri" & Trim(.Items(j).SubItems(0).Text) & ".bak")
								If Weekday(CurDt, FirstDayOfWeek.Sunday) = 7 Then PrintLine(1, "del SkSat" & Trim(.Items(j).SubItems(0).Text) & ".bak")
								PrintLine(1, "exit")
								FileClose(1)
								Shell(Trim(TxtFile.Text) & "\skde.bat", AppWinStyle.Hide)
								fpath = Trim(TxtFile.Text) & "\" & CurDateStr & ".bak"


								' Each database uses a new connection on MastStr, which is closed
								' again once its backup finishes.
								Mycon = New SqlConnection
								Mycon.ConnectionString = MastStr
								Mycon.Open()
								' Brackets in the database name and quotes in the file path and
								' name are doubled, so they stay inside their delimiters; for
								' example, fpath D:\Bk\SkWedSales.bak is written to DISK =
								' N'D:\Bk\SkWedSales.bak'.
								myCom = New SqlCommand("BACKUP DATABASE [" & Replace(Trim(.Items(j).SubItems(0).Text), "]", "]]") & "] TO  DISK = N'" & Replace(Trim(fpath), "'", "''") & "' with format,name='" & Replace(Trim(CurDateStr), "'", "''") & ".bak'", Mycon)
								If myCom.Connection.State <> 0 Then myCom.Connection.Close()
								myCom.Connection.Open()
								' Zero removes the command time limit, so a long backup is not cut
								' off at the default 30 seconds.
								myCom.CommandTimeout = 0
								myCom.ExecuteNonQuery()
								If myCom.Connection.State <> 0 Then myCom.Connection.Close()
								If Mycon.State <> 0 Then Mycon.Close()
							End If
						Next
					Else
						MsgBox("Please Fill Path")
						Exit Sub
					End If
					' Keeps the normal path from falling into the error handler.
					Exit Sub
errHand:
					If Mycon IsNot Nothing AndAlso Mycon.State <> 0 Then Mycon.Close()
					MsgBox(Err.Description)
				End With
			End If
		End If
	End Sub


	Public Sub ViewSet()
	End Sub
	''' <summary>
	''' Reads the server date and time on MainCon, applies the same license rule as the timer, then
	''' checks for pending messages and minimizes the other open forms.
	''' </summary>
	Public Sub VISIBLES()
		Dim RdServerDate As SqlClient.SqlDataReader
		RdServerDate = SKDATA("select getdate() CurDate from .dbo.Code with (nolock)", MainCon)
		If RdServerDate.Read = False Then
			MsgBox("Connection Faliure")
			If RdServerDate.IsClosed = False Then RdServerDate.Close()
		Else
			If RdServerDate("CurDate") IsNot DBNull.Value Then ServerDate = Format(RdServerDate("CurDate"), "dd/MMM/yyyy") : ServerTime = Format(RdServerDate("CurDate"), "HH:mm:ss")
		End If
		If RdServerDate.IsClosed = False Then RdServerDate.Close()

		' If the read failed, ServerDate keeps its earlier value and the license check still runs
		' on it.
		DtpServerDate.Value = Format(ServerDate, "dd/MMM/yyyy")
		DtpFrDate.Value = Format(ServerDate, "dd/MMM/yyyy")
		LicenseValidDays = DateDiff(DateInterval.Day, DtpFrDate.Value, DtpToDate.Value)

		If DtpFrDate.Value > DtpToDate.Value Then
			MsgBox("License Expired")
			End
		End If


		'Notify
		Dim LanvalioMessCnt As Long
		LanvalioMessCnt = 0
		LANVALIOMessages.Visible = False
		' Looks in sysobjects for a user table (xtype U) first, so databases without
		' LANVALIOMessage skip the whole notice step.
		RdServerDate = SKDATA("select Name from .dbo.sysobjects with (nolock) where name='LANVALIOMessage' and xtype='U'", BackCon)
		If RdServerDate.Read = True Then
			If RdServerDate.IsClosed = False Then RdServerDate.Close()
			' Counts this node's messages whose Adjt is not Y; a null Adjt counts as pending.
			RdServerDate = SKDATA("select count(Node_ID) Cnt from .dbo.LANVALIOMessage with (nolock) where Node_ID='" & Replace(Trim(Node_ID), "'", "''") & "' and isnull(Adjt,'')<>'Y'", BackCon)
			' Appending an empty string turns a null count into text that Val reads as 0.
			If RdServerDate.Read = True Then LanvalioMessCnt = CLng(Val(RdServerDate("Cnt") & ""))
			If RdServerDate.IsClosed = False Then RdServerDate.Close()
			If LanvalioMessCnt > 0 Then
				LANVALIOMessages.Visible = True
				LANVALIOMessages.BalloonTipText = "LANVALIO SOFTWARE [ " & Val(LanvalioMessCnt) & " ] MESSAGE PENDING"
				LANVALIOMessages.Text = "LANVALIO SOFTWARE MESSAGE [ " & Val(LanvalioMessCnt) & " ]"
				LANVALIOMessages.ShowBalloonTip(5000)
			End If

			' The tray menu is rebuilt on every call while the table exists, even when no message
			' is pending.
			Dim NotifyMenu As New ContextMenu()
			Dim ShowItem As New MenuItem("Show", New EventHandler(AddressOf SKNotificationShow_Click))
			NotifyMenu.MenuItems.Add(ShowItem)
			LANVALIOMessages.ContextMenu = NotifyMenu
		End If
		If RdServerDate.IsClosed = False Then RdServerDate.Close()

		Me.WindowState = FormWindowState.Maximized
		Dim OpenForm As Form
		' Every other open form with a non-empty name and a Tag other than mainform is minimized
		' behind the maximized main form.
		For Each OpenForm In System.Windows.Forms.Application.OpenForms
			If Trim(OpenForm.Tag) <> "mainform" And Trim(OpenForm.Name) <> "" Then OpenForm.WindowState = FormWindowState.Minimized
		Next
	End Sub

	''' <summary>
	''' The tray menu's Show item, a balloon click and an icon click all go through
	''' SKNotificationShows.
	''' </summary>
	Private Sub SKNotificationShow_Click(sender As Object, e As EventArgs)
		SKNotificationShows()
	End Sub
	''' <summary>
	''' Closing first makes the message form open afresh; if the close raises an error, control
	''' jumps straight to Show.
	''' </summary>
	Private Sub SKNotificationShows()
		On Error GoTo Jump
		FrmPendingMessages.Close()
Jump:
		FrmPendingMessages.Show()
	End Sub
	Private Sub LANVALIOMessages_BalloonTipClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles LANVALIOMessages.BalloonTipClicked
		SKNotificationShows()
	End Sub
	Private Sub LANVALIOMessages_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LANVALIOMessages.Click
		SKNotificationShows()
	End Sub

	''' <summary>
	''' Resume Next lets FileClose run on file numbers 1, 111, 2 and 22 even when they are not open.
	''' Both prompts default to No.
	''' </summary>
	Public Sub MnuClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuClear.Click
		BootYN = False
		On Error Resume Next
		FileClose(1)
		FileClose(111)
		FileClose(2)
		FileClose(22)
		If MsgBox("Are Confirm Clear", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "S.Solsatro") = MsgBoxResult.Yes Then
			consett(False)
		End If




		If MsgBox("Product UpDate", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.DefaultButton2, "S,Solsatro") = MsgBoxResult.Yes Then
			' The four updates copy procode from MAINDB's subproduct onto rows whose subcode
			' matches but whose procode differs, all on TranCon.
			SKCREATE("update Taged set procode=b.procode from Taged a with (nolock)," & MAINDB & ".dbo.subproduct b with (nolock) " & _
			 " where a.subcode = b.subcode  and a.procode<>b.procode", TranCon)

			SKCREATE("update TagStone set procode=b.procode from TagStone a with (nolock)," & MAINDB & ".dbo.subproduct b with (nolock) " & _
			 " where a.subcode = b.subcode  and a.procode<>b.procode", TranCon)

			SKCREATE("update NonTaged set procode=b.procode from NonTaged a with (nolock)," & MAINDB & ".dbo.subproduct b with (nolock) " & _
			 " where a.subcode = b.subcode  and a.procode<>b.procode", TranCon)

			SKCREATE("update NonTagStone set procode=b.procode from NonTagStone a with (nolock)," & MAINDB & ".dbo.subproduct b with (nolock) " & _
			 " where a.subcode = b.subcode  and a.procode<>b.procode", TranCon)
		End If
	End Sub

	Public Sub MnuSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSetup.Click
		' Dir returns an empty string when the file is absent; Shell starts the setup program with
		' focus and does not wait for it.
		If Dir(SKCurDir & "\SKDATASETUP.EXE") <> "" Then
			Shell(SKCurDir & "\SKDATASETUP.EXE", AppWinStyle.NormalFocus)
		Else
			MsgBox(SKCurDir & "\SKDATASETUP.EXE  File Not Found")
			Exit Sub
		End If
	End Sub


	''' <summary>
	''' Returns True only when the clicked match is a top-level item. A match found in a submenu
	''' sets MenuShow but leaves the return value False.
	''' </summary>
	Private Function MenuVisibleShow(ByVal StrUserCode As Double) As Boolean
		consett(False)
		Call company(compcode)

		On Error GoTo ErrHand
		MenuVisibleShow = False
		MenuShow = False
		Dim MenuItem As MenuItem
		' Only items still visible are checked; a denied item is hidden, yet its submenus are
		' scanned all the same.
		For Each MenuItem In SKMainMenu.MenuItems
			If MenuItem.Visible = True Then
				Dim RdVisible As SqlClient.SqlDataReader
				' A row comes back only when SecurityMast marks this item's tag visible (Y) for
				' this operator code.
				RdVisible = SKDATA("select ControlCode from .dbo.SecurityMast with (nolock) where isnull(visible,'')='Y' and ControlCode='" & MenuItem.Tag & "' and Oper_Code=" & Val(StrUserCode), MainCon)
				If RdVisible.Read = True Then
					' Clicking the item whose tag equals StrMenuName ends the scan, so items after
					' it keep their current visibility.
					If MenuItem.Visible = True And MenuItem.Tag = StrMenuName Then
						MenuItem.PerformClick()
						MenuVisibleShow = True
						MenuShow = MenuVisibleShow
						If RdVisible.IsClosed = False Then RdVisible.Close()
						Exit Function
					End If
				Else
					MenuItem.Visible = False
				End If
				If RdVisible.IsClosed = False Then RdVisible.Close()
				ScanSubItemsShow(MenuItem, StrUserCode)
				If MenuShow = True Then Exit Function
			End If
		Next

		Exit Function
ErrHand:
		MsgBox(Err.Description)
	End Function

	''' <summary>
	''' Same check one level down, recursing into parent items, including one just hidden here. A
	''' match only sets MenuShow, which the top-level loop tests after each branch.
	''' </summary>
	Private Sub ScanSubItemsShow(ByVal menuItem As MenuItem, ByVal StrUserCode As Double)
		On Error GoTo ErrHand
		am += 1
		Dim SubMenuItem As MenuItem
		For Each SubMenuItem In menuItem.MenuItems
			If SubMenuItem.Visible = True Then
				Dim RdVisible As SqlClient.SqlDataReader
				RdVisible = SKDATA("select ControlCode from .dbo.SecurityMast with (nolock) where isnull(visible,'')='Y' and ControlCode='" & SubMenuItem.Tag & "' and Oper_Code=" & Val(StrUserCode), MainCon)
				If RdVisible.Read = True Then
					If SubMenuItem.Visible = True And SubMenuItem.Tag = StrMenuName Then
						SubMenuItem.PerformClick()
						MenuShow = True
						If RdVisible.IsClosed = False Then RdVisible.Close()
						Exit Sub
					End If
				Else
					SubMenuItem.Visible = False
				End If
				If RdVisible.IsClosed = False Then RdVisible.Close()
				If SubMenuItem.IsParent Then ScanSubItemsShow(SubMenuItem, StrUserCode)
			End If
		Next
		am -= 1
		Exit Sub
ErrHand:
		MsgBox(Err.Description)
	End Sub


End Class
