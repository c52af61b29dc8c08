' Acts as the main window's startup gate and shutdown prompt. On load it reads a company code from
' a text file in the current directory and checks it against a fixed table, which sets the end
' date and license flag. It then requires the SKID environment variable and collects the machine's
' name, ID and IP, and reads the financial-year dates and a directory from a second file. Next it
' shows the secondary form and looks up the branch name in the database before marking the form as
' loaded. Closing asks for confirmation and either ends the process or cancels the close.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents LANVALIOMessages As System.Windows.Forms.NotifyIcon

    Private Sub mainform_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        ' Runs on every activation, so the tray balloon reappears for 5000 ms whenever the window
        ' regains focus while the icon is shown.
        If LANVALIOMessages.Visible = True Then LANVALIOMessages.ShowBalloonTip(5000)
    End Sub

    Private Sub mainform_Load(  eventSender As System.Object,   eventArgs As System.EventArgs) Handles MyBase.Load
        Dim DefaultBranch As Object
        Dim lineCounter As Object

        Dim HostName As String
        Dim HostIP As String

        SKCurDir = CurDir()
        ' Every line is read to end of file, but only the first is kept; Mid from position 13
        ' drops a 12-character prefix, so "XXXXXXXXXXXXABC12" yields "ABC12".
        FileOpen(1, SKCurDir & "\jewellers.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
        lineCounter = 0
        Do While Not EOF(1)
            lineCounter = lineCounter + 1
            DefaultBranch = LineInput(1)
            If lineCounter = 1 Then
                compcode = Mid(Trim(DefaultBranch), 13)
            End If
        Loop
        FileClose(1)
        ' Reset first so the flag stays False for any matched code whose branch does not set it;
        ' those codes still continue loading with only the date set.
        LicenseValid = False


        ' Every comparison trims and upper-cases the code, so a first line ending in "  anna1 "
        ' matches the same branch as "ANNA1".
        If UCase(Trim(compcode)) = "LANTALOR" Then
            LicenseValid = True
            DtpToDate.Value = CDate("10/Apr/2018")

        ElseIf UCase(Trim(compcode)) = "ANNA1" Then
            LicenseValid = True
            DtpToDate.Value = CDate("10/Apr/2022")
        ElseIf UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "LANVALIO11" Then
            LicenseValid = True
            DtpToDate.Value = CDate("07/Jul/2025")
        ElseIf UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "LANVALIO83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRT0" Then
            DtpToDate.Value = CDate("31/Mar/2026")
        ElseIf UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRE0" Then
            DtpToDate.Value = CDate("31/Mar/2026")
        ElseIf UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRA7" Then
            DtpToDate.Value = CDate("31/Mar/2026")
        ElseIf UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRG0" Then
            DtpToDate.Value = CDate("31/Mar/2026")
        ElseIf UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRQ0" Then
            LicenseValid = True
            DtpToDate.Value = CDate("31/Mar/2026")
        ElseIf UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "NNNNN" Then
            DtpToDate.Value = CDate("31/Mar/2026")
        ElseIf UCase(Trim(compcode)) = "SRRB2" Then
            DtpToDate.Value = CDate("31/Mar/2026")
        ElseIf UCase(Trim(compcode)) = "SRRB8" Then
            LicenseValid = True
            DtpToDate.Value = CDate("18/Nov/2025")
        ElseIf UCase(Trim(compcode)) = "SRRC4" Then
            LicenseValid = True
            DtpToDate.Value = CDate("31/Mar/2026")
        ElseIf UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Then
            LicenseValid = True
            DtpToDate.Value = CDate("07/Sep/2025")
        ElseIf UCase(Trim(compcode)) = "SRRC9" Then
            LicenseValid = True
            DtpToDate.Value = CDate("18/Sep/2025")
        ElseIf UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "IIIII" Then
            LicenseValid = True
            DtpToDate.Value = CDate("31/Mar/2026")
        ElseIf UCase(Trim(compcode)) = "SRRD9" Then
            LicenseValid = True
            DtpToDate.Value = CDate("17/May/2026")
        ElseIf UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "JJJJJ" Then
            LicenseValid = True
            DtpToDate.Value = CDate("23/Jul/2025")
        ElseIf UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "RRRRR" Then
            LicenseValid = True
            DtpToDate.Value = CDate("31/Mar/2026")
        Else
            ' A code not in the table stops the whole process through End, so no later step of the
            ' load runs.
            MsgBox("License Agreement Not Set")
            End
        End If
        TimeCaption = "09/Jun/2025     10:22:13 AM"
        LblRelease.Text = "Release   " & TimeCaption

        ' The trimmed SKID value must be at least four characters, because Node_ID below takes its
        ' last four.
        If Len(Trim(Environ("SKID"))) < 4 Then
            MsgBox("Please Update SKID", MsgBoxStyle.Information, "S.SolsaTro")
            End
        End If

        ComputerName = System.Environment.MachineName
        ComputerID = System.Environment.MachineName
        ' Hyphens, dots and spaces are removed, so a machine named "PC-01.A" gives the ID "PC01A".
        ComputerID = Replace(Trim(ComputerID), "-", "")
        ComputerID = Replace(Trim(ComputerID), ".", "")
        ComputerID = Replace(Trim(ComputerID), " ", "")
        HostName = System.Net.Dns.GetHostName()
        ' Only the first address returned by the DNS lookup of the local host name is kept.
        HostIP = System.Net.Dns.GetHostByName(HostName).AddressList(0).ToString()
        ComputerIP = HostIP
        ' Mid from Len minus 3 returns the last four characters, so "AB1234" gives "1234".
        Node_ID = Mid(Trim(Environ("SKID")), Len(Trim(Environ("SKID"))) - 3)
        If Len(Trim(Node_ID)) < 4 Then
            MsgBox("Please Update SKID", MsgBoxStyle.Information, "S.SolsaTro")
            End
        End If

        Me.Text = "LantaLor Accounts                                       " & TRANDB & "  Release   " & TimeCaption & "   [" & DefaultBranchName & "]"
        ' This title overwrites the one set just above, and at this point it uses whatever
        ' DefaultBranchName already holds; it is rebuilt after the branch query.
        Me.Text = (" LANVALIO SOFTWARE SERVICES 90000 00001, 90000 00002 (" & TRANDB & " - " & server & ")    Release   " & TimeCaption & "   " & UserName & "   [" & DefaultBranchName & "]")
        ' For the codes listed here, both the form and Picture1 lose their background image; every
        ' other code keeps its images.
        If UCase(Trim(compcode)) = "LANVALIO83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "LANVALIO86" Or UCase(Trim(compcode)) = "LANVALIO88" Then
            Me.BackgroundImage = Nothing
            Picture1.BackgroundImage = Nothing
        Else
            If UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Then
                Me.BackgroundImage = Nothing
                Picture1.BackgroundImage = Nothing
            End If
        End If
        FileOpen(1, SKCurDir & "\YEAR.TXT", OpenMode.Input)
        lineCounter = 0
        Do While Not EOF(1)
            lineCounter = lineCounter + 1
            DefaultBranch = LineInput(1)
            If lineCounter = 1 Then
                FrDate = CDate(Mid(Trim(DefaultBranch), 13))
            End If

            If lineCounter = 2 Then
                ToDate = CDate(Mid(Trim(DefaultBranch), 13))
            End If

            If lineCounter = 3 Then
                dirr = Mid(Trim(DefaultBranch), 13)
            End If

        Loop
        FileClose(1)
        Picture1.Visible = False
        consett(True)
        ' Val takes the leading numeric part of UserCode, so a non-numeric code is passed as 0.
        MenuVisible(Val(UserCode))

        frmSKSUNMAIN.Show()
        ' Single quotes in the code are doubled before it is placed in the SQL text, so a quote
        ' cannot end the string literal early.
        Dim brnrd As SqlClient.SqlDataReader = SKDATA("Select Branch from .dbo.Branch with (nolock) where compcode='" & Replace(UCase(Trim(compcode)), "'", "''") & "'", MainCon)
        If brnrd.Read Then
            ' If no row matches, DefaultBranchName keeps its earlier value, and appending "" turns
            ' a null field into an empty string.
            DefaultBranchName = CStr(brnrd.Item("Branch") & "")
        End If
        ' The reader is closed here so MainCon is not left with an open reader.
        If brnrd.IsClosed = False Then brnrd.Close()
        Me.Text = "LantaLor Accounts [" & Trim(UCase(TRANDB)) & "]                                            Release   " & TimeCaption & "   [" & DefaultBranchName & "]"
        ' The final title shows the branch just read and the name from lblUserName rather than
        ' UserName.
        Me.Text = (" LANVALIO SOFTWARE SERVICES 90000 00001, 90000 00002 (" & TRANDB & " - " & server & ")    Release   " & TimeCaption & "   " & lblUserName.Text & "   [" & DefaultBranchName & "]")
        ' Set only as the last step, so it is True only after every check and lookup above has
        ' passed.
        FormLoaded = True
    End Sub

    Private Sub mainform_FormClosing(  eventSender As System.Object,   eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Answering Yes ends the process at once through End; No is the default button.
        If MsgBox("Are You Close This Application", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "LANVALIO Warning..") = MsgBoxResult.Yes Then
            End
        End If
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim CloseReason As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        ' Reaching this point means the user declined, so the close is always cancelled whatever
        ' the close reason.
        Cancel = True
        eventArgs.Cancel = Cancel
    End Sub

End Class
