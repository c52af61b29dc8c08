' Keyboard and focus handlers for the report's filter combo boxes and for its chart and detail
' grid. Pressing Enter in the metal box rebuilds the party list from the chosen metal and city,
' then moves focus to the branch box. Enter in the branch box moves focus to the party box, giving
' a metal, branch, party order. F1 reloads the metal or branch list. The detail grid hides on
' Escape, prints on Ctrl+P and exports to Excel on F4, while the chart hides on double-click or
' Escape.
Imports C1.Win.C1FlexGrid


Partial Public Class FrmPurSalesCompareReport
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged

    End Sub


    ''' <summary>
    ''' BackColorSk is called with 1 on entry and with 0 on leave.
    ''' </summary>
    Private Sub cboMetal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMetal.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub cboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboMetal.KeyDown
        Dim StrVen As String
        ' KeyCode 13 is Enter and 112 is F1.
        If e.KeyCode = 13 Then
            StrVen = ""
            ' The metal code is the text after the first backtick, so "GOLD`3" gives InStr 5 and
            ' Mid from 6, yielding "3". With no backtick InStr returns 0 and the whole text is
            ' used. Single quotes are doubled so the value stays inside the SQL literal. An empty
            ' metal leaves StrVen empty, so parties are not filtered by metal.
            If Trim(cboMetal.Text) <> "" Then StrVen = " and  CusCode in(select CusCode from " & TRANDB & ".Dbo.AcHeadMaster Where isnull(de,'')<>'Y' and metals='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')"
            ' The city filter is added only when a city is typed. In both branches the category
            ' must start with DEALER or VENDOR, or contain SMITH anywhere.
            If Trim(CboCity.Text) <> "" Then
                CmbParty = FillComboBox1(Me.CmbParty, "Select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' " & StrVen & " and (Category like 'DEALER%' or Category like 'VENDOR%' OR Category like '%SMITH%') and City='" & Replace(Trim(CboCity.Text), "'", "''") & "' order by Name", MainCon, "ALL", 1)
            Else
                CmbParty = FillComboBox1(Me.CmbParty, "Select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' " & StrVen & "  and (Category like 'DEALER%' or Category like 'VENDOR%' OR Category like '%SMITH%') order by Name", MainCon, "ALL", 1)
            End If
            ' Focus moves on only after the party list has been rebuilt.
            Me.CboBranch.Focus()
        ElseIf e.KeyCode = 112 Then
            ' F1 reloads only the metal list; the party list keeps its current filter until Enter
            ' is pressed again.
            cboMetal = FillComboBox(cboMetal, "select MetalName Name,Metalcode Code from Metal", MainCon, "ALL")
        End If
    End Sub
    Private Sub cboMetal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMetal.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1] REFRESH [F4] EXPAND/SHRINK"
    End Sub
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = 13 Then
            Me.CmbParty.Focus()
        ElseIf e.KeyCode = 112 Then
            ' A DEFAULTBRANCHCODE of 0, or a non-numeric value, which Val turns into 0, gives a
            ' plain list ordered by branch name. Otherwise a union tags the default branch with
            ' Rno 1 and the rest with Rno 2. For example, with a parameter of "5", branch 5 is
            ' listed first. Within each Rno group no order is set.
            Me.CboBranch = FillComboBox(Me.CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
        End If
    End Sub
    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboSubProName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProName.SelectedIndexChanged

    End Sub
    Private Sub DtpToDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpToDate.ValueChanged

    End Sub

    Private Sub cboMetal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMetal.SelectedIndexChanged

    End Sub
    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub

    Private Sub Chart1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Chart1.DoubleClick
        ' Double-click swaps back from the chart to the main grid.
        Me.Chart1.Visible = False
        Me.Msf.Visible = True
    End Sub

    Private Sub Chart1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Chart1.KeyDown
        ' Escape only hides the chart; unlike a double-click it does not change the main grid's
        ' visibility.
        If e.KeyCode = Keys.Escape Then
            Me.Chart1.Visible = False
        End If
    End Sub

    Private Sub MsfExDetails_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfExDetails.KeyDown
        ' Exit Sub stops the Escape key from reaching the print and export checks below.
        If e.KeyCode = Keys.Escape Then
            Me.MsfExDetails.Visible = False
            Me.Msf.Focus()
            Exit Sub
        End If
        ' Modifiers must equal Control exactly, so Ctrl+Shift+P does not print.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Dim S As String = ""
            ' The branch name is the text before the backtick, so "MAIN`2" gives "MAIN". Without a
            ' backtick the title says ALL.
            S = "SIZE AND WEIGHT WISE STOCK REPORT [" & If(InStr(CboBranch.Text, "`") > 0, Trim(Mid(CboBranch.Text, 1, InStr(CboBranch.Text, "`") - 1)), "ALL") & "] FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            Me.MsfExDetails.PrintGrid("SIZEWEIGHTSTOCKREPORT", 1 + 4 + 16 + 8, S, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim f As New SaveFileDialog
            Dim sFileName As String = ""
            f.Filter = "(*.xls)|*.xls"
            ' A cancelled dialog leaves sFileName empty, so the check below shows "InValid File"
            ' and nothing is saved.
            If f.ShowDialog = Windows.Forms.DialogResult.OK Then
                sFileName = f.FileName
            End If
            f.Dispose()
            If Trim(sFileName) = "" Then
                MsgBox("InValid File") : Exit Sub
            End If
            ' The file is written before Excel is looked for, so it stays on disk even when Excel
            ' cannot be started.
            Me.MsfExDetails.SaveExcel(sFileName, "SIZEWEIGHTSTOCKREPORT", FileFlags.IncludeFixedCells)
            ' Late binding through Object means Workbooks.Open and Visible are resolved at run
            ' time on whatever StartExcel returns.
            Dim objApp As Object : objApp = StartExcel()
            If objApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", vbCritical)
                Exit Sub
            End If
            objApp.Workbooks.Open(sFileName)
            objApp.Visible = True
        End If
    End Sub

    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        ' Every key press is marked handled, so typed characters never reach the grid's own
        ' key-press processing.
        e.Handled = True
    End Sub

    Private Sub Chart1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Chart1.Click

    End Sub

End Class
