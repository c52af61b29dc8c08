' Handles keyboard shortcuts on the order grid: Ctrl+P prints the grid with a preview and F4 saves
' it as an .xls file and opens it in Excel. Both paths pick the sheet name and report title from
' whichever of RadioAll or RadioDelivered is checked, and otherwise use the not-delivered variant.
' The printed title also carries the branch, parsed from CboBranch, and the DtpFrDate to DtpToDate
' range. Entering the party combo opens its dropdown automatically.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Math

Partial Public Class FrmOrderWODelivered
    Inherits System.Windows.Forms.Form

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        Dim IPrint As Integer
        ' Printing starts only when Ctrl is the sole modifier, so Ctrl+Shift+P does not match.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then IPrint = 1 Else IPrint = 0
        If IPrint Then
            Dim TRS As SqlDataReader
            Dim Head As String = ""
            Dim BrName As String = ""
            Dim PDoc As PrintDocument
            Dim PgSet As PageSettings
            PDoc = Msf.PrintParameters.PrintDocument
            PgSet = PDoc.DefaultPageSettings
            PgSet.Landscape = True
            ' Margins are in hundredths of an inch, so this group of company codes gets one-inch
            ' left and right margins.
            If UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRE0" Then
                PgSet.Margins.Left = 100
                PgSet.Margins.Top = 150
                PgSet.Margins.Bottom = 200
                PgSet.Margins.Right = 100
            ElseIf UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "SRR83" Then
                ' Only this group of company codes gets a signature line, which goes in front of
                ' the page counter in the footer. Every other code prints with an empty Head.
                Head = "       Prepared                                                            Checked                                                            Recommand                                                            Authorised"
                PgSet.Landscape = True
                PgSet.Margins.Left = 100
                PgSet.Margins.Top = 100
                PgSet.Margins.Bottom = 300
                PgSet.Margins.Right = 100
            Else
                PgSet.Margins.Left = 75
                PgSet.Margins.Top = 400
                PgSet.Margins.Bottom = 300
                PgSet.Margins.Right = 100
            End If
            PgSet = Nothing

            BrName = "BRANCH : "
            ' CboBranch text is read as a name, a backtick and a number. For "MAIN`3", InStr gives
            ' 5 and Mid from 6 gives "3", so the title becomes "BRANCH : MAIN". For "MAIN`0" the
            ' title becomes "BRANCH :  ALL".
            If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                BrName = "BRANCH : " & Trim(Mid(CboBranch.Text, 1, InStr(Trim(CboBranch.Text), "`") - 1))
            Else
                BrName &= " ALL"
            End If
            If RadioAll.Checked Then
                ' The footer is tab-separated, and the grid fills {0} and {1} with the current
                ' page and the page count at print time.
                Msf.PrintGrid("ORDER", C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog, BrName & " ORDER REPORT - " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy"), Head & vbTab & vbTab & "Page {0} of {1}")
            ElseIf RadioDelivered.Checked Then
                Msf.PrintGrid("ORDER-DELIVERED", C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog, BrName & " ORDER DELIVERED REPORT - " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy"), Head & vbTab & vbTab & "Page {0} of {1}")
            Else
                Msf.PrintGrid("ORDER-WODELIVERED", C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog, BrName & " ORDER WITH OUT DELIVERED REPORT - " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy"), Head & vbTab & vbTab & "Page {0} of {1}")
            End If
        ElseIf e.KeyCode = Keys.F4 Then
            Dim F As New SaveFileDialog
            Dim Fname As String = ""
            F.Filter = "(*.xls)|*.xls"
            ' If the dialog is cancelled, Fname stays empty, which falls into the "InValid File"
            ' message below.
            If F.ShowDialog = DialogResult.OK Then
                Fname = F.FileName
            End If
            F.Dispose()
            If Trim(Fname) = "" Then MsgBox("InValid File") : Exit Sub

            If RadioAll.Checked Then
                ' IncludeFixedCells writes the fixed header rows and columns along with the data.
                ' The sheet name follows the same radio choice as printing.
                Msf.SaveExcel(Fname, "ORDER", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            ElseIf RadioDelivered.Checked Then
                Msf.SaveExcel(Fname, "ORDER-DELIVERED", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Else
                Msf.SaveExcel(Fname, "ORDER-WODELIVERED", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            End If
            Dim Xlapp As Object
            Try
                ' Excel is late-bound through COM. If the object cannot be created, Xlapp is left
                ' Nothing and the user is told Excel is missing. The file has already been saved
                ' by this point.
                Xlapp = CreateObject("Excel.Application")
            Catch ex As Exception
                Xlapp = Nothing
            End Try
            If Xlapp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' The saved workbook is opened in a visible Excel instance and left for the user to
            ' close.
            Xlapp.Workbooks.Open(Fname)
            Xlapp.Visible = True
        End If
    End Sub

    Private Sub RadioSmith_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioWOSmithIssue.CheckedChanged

    End Sub

    Private Sub RadioSmith_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioWOSmithIssue.Click
    End Sub

    Private Sub CmbParty_Enter(sender As Object, e As System.EventArgs) Handles CmbParty.Enter
        ' BackColorSk is called with 1 first, then a simulated F4 press drops the combo's list
        ' open as soon as it gets focus.
        BackColorSk(sender, 1)
        SendKeys.Send("{F4}")
    End Sub
End Class
