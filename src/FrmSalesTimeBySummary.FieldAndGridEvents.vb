Imports System.Data.OleDb
Imports System.Drawing.Printing

Partial Public Class FrmSalesTimeBySummary
    Inherits System.Windows.Forms.Form

    Dim DataFind As Boolean
    Dim EntMode As Integer

    ''' <summary>
    ''' Any control with a BackColor property can be passed in. Pattern 1 marks focus, and any other
    ''' value restores white.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If (Pattern = 1) Then
            Str.backcolor = System.Drawing.Color.Aqua
        Else
            Str.backcolor = System.Drawing.Color.White
        End If
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1] REFRESH [F4] EXPAND/SHRINK"
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then DtpFrDate.Focus()
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmdExit_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then CmdView.Focus()
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' The timer is switched off before the message box because Tick keeps firing while the box
        ' is open. End then stops the whole program without closing forms in the normal way.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub Msf_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Enter
        LblHelp.Text = "[P] PRINT [F4] EXCEL POSTING "
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        ' Only Ctrl alone counts. Ctrl+Shift+P does not print, because Modifiers must equal
        ' Control exactly.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Dim Str As String
            Dim Str1 As String
            Str = ""
            Str1 = ""
            If Trim(CboBranch.Text) <> "" Then
                ' When the branch text contains a backtick, only the part before it is printed as
                ' the branch name.
                Dim Pos As Integer = InStr(Trim(CboBranch.Text), "`")
                If Pos > 0 Then
                    Str1 = Trim(Mid(Trim(CboBranch.Text), 1, Pos - 1))
                Else
                    Str1 = Trim(CboBranch.Text)
                End If
            Else
                Str1 = "ALL BRANCH"
            End If
            ' Times use a 12-hour clock with AM/PM, so the range shows the time of day as well as
            ' the date.
            Str = "SALES SUMMARY BY TIME [" & Str1 & "] Date " & Format(DtpFrDate.Value, "dd/MMM/yyyy  hh:mm tt") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy  hh:mm tt")
            ' The flags are separate bits, so adding them works the same as Or. The grid fills {0}
            ' with the page number and {1} with the page count, and the two tabs push that text
            ' into the right-hand footer section.
            Msf.PrintGrid("SALESSUMMARYBYTIME", C1.Win.C1FlexGrid.PrintGridFlags.FitToPage + C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog + C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog + C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog, Str, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            'Create an instance of SaveFileDialog class  
            Dim SaveFileDialog1 As New SaveFileDialog


            'Take a string variable to store the file name and initilise it with empty string.  
            Dim ImportFileName As String = ""

            SaveFileDialog1.Filter = "(*.xls)|*.xls"

            'Check whether you need to select a file name or just close it, by  
            '1. Either Clicking on cancel button or by using Escape key of key board.  
            '2. Clicking on OK button with select some file name or without selecting any file name.  
            If SaveFileDialog1.ShowDialog = DialogResult.OK Then

                ImportFileName = SaveFileDialog1.FileName

            End If
            'Destroy or Dispose the instance of SaveFileDialog class.  
            SaveFileDialog1.Dispose()

            'Here we check file name is selected or not. If it is NOT selected then return back from here.  
            If Trim(ImportFileName) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If

            ' IncludeFixedCells writes the header rows into the sheet too.
            Msf.SaveExcel(ImportFileName, "SALESSUMMARYBYTIME", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            ' Excel is created late-bound, so no Excel reference is needed when building.
            Dim ExcelApp = StartExcel()
            If ExcelApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ExcelApp.Workbooks.Open(ImportFileName)

            ExcelApp.Visible = True


        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape clears the search state and sends the user back to the start date.
            DataFind = False
            EntMode = 1
            CboLot.Items.Clear()
            CboLot.Text = ""
            DtpFrDate.Focus()
        End If
    End Sub

    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        ' Marking every key press as handled keeps typed characters from reaching the grid.
        e.Handled = True
    End Sub

    Private Sub cboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSectionName.KeyDown
        If e.KeyCode = Keys.Enter Then CboBranch.Focus()
    End Sub
 
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub

    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub

    Private Sub DtpFrDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpFrDate.ValueChanged

    End Sub

    Private Sub DtpToDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpToDate.ValueChanged

    End Sub

   
End Class
