' Handles two shortcuts on the report grid: Ctrl+P prints it and F4 saves it as an .xls file, then
' opens that file in Excel. Printing adjusts the grid's own print document before the grid shows
' its setup, print and preview dialogs.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Drawing.Printing

Partial Public Class FrmTreeViewReports
    Inherits System.Windows.Forms.Form

#Region "Grid Properties"

    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        ' Modifiers must equal Control exactly, so Ctrl+Shift+P does not print.
        If e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Dim tstr As String = ""
            Dim tstr1 As String = ""
            tstr = "TREEVIEWREPORT"
            Dim pd As PrintDocument = MsfReport.PrintParameters.PrintDocument
            Dim pageSettings As System.Drawing.Printing.PageSettings = pd.DefaultPageSettings
            ' These settings change the document's default page settings in place, in hundredths
            ' of an inch, so the page setup dialog opens with them.
            pageSettings.Landscape = False
            pageSettings.Margins.Left = 50
            pageSettings.Margins.Top = 100
            pageSettings.Margins.Bottom = 100
            pageSettings.Margins.Right = 10
            ' This only drops the local reference; the margins stay on the print document.
            pageSettings = Nothing
            MsfReport.PrintGrid("TREEVIEWREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog, tstr, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim xlSave As New SaveFileDialog
            Dim strExcelFileName As String = ""
            xlSave.Filter = "(*.xls)|*.xls"
            If xlSave.ShowDialog = Windows.Forms.DialogResult.OK Then
                strExcelFileName = xlSave.FileName
            End If
            xlSave.Dispose()
            ' A cancelled dialog leaves the name empty, which shows this message.
            If Trim(strExcelFileName) = "" Then
                MsgBox("InValid File")
                Exit Sub
            Else
                MsfReport.SaveExcel(strExcelFileName, "TREEVIEWREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
                Dim appexcel As Object
                appexcel = StartExcel()

                If appexcel Is Nothing Then
                    MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                    Exit Sub
                End If
                ' Late-bound calls on Object need Option Strict Off.
                appexcel.Workbooks.Open(strExcelFileName)
                appexcel.Visible = True
            End If
        End If
    End Sub

#End Region


End Class
