' Handles keyboard and focus events for the stone-party combo box and the Msf grid. Party entries
' take the form "Name`Code": F1 fills the list from AcHeadMaster, Enter checks the code after the
' backtick against that table and then drops down CboStProcode, and Escape passes the key on to
' CboStProcode's handler. On the grid, Escape hides it, Ctrl+P prints it and F4 exports it to a
' spreadsheet file and opens it. Queries share MainForm.StrSql, MainForm.RSS and TranCon, and each
' one closes its reader and connection before the next runs.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Partial Public Class FrmDeliveryChallan
    Inherits System.Windows.Forms.Form
    Private Sub CmbStParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbStParty.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CmbStParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbStParty.KeyDown
        Dim I As Double = -1
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            ' The code is the text after the first backtick, so "ABC`105" gives 105. With no
            ' backtick, InStr returns 0 and Val reads the whole name from its start, which gives 0
            ' for a name starting with a letter.
            If Val(Trim(Mid(CmbStParty.Text, InStr(Trim(CmbStParty.Text), "`") + 1))) = 0 Then
                MsgBox("Party Name Invalid") : CmbStParty.Focus() : Exit Sub
            End If
            MainForm.StrSql = New SqlClient.SqlCommand("select * from AcHeadMaster where cuscode=" & Val(Trim(Mid(CmbStParty.Text, InStr(Trim(CmbStParty.Text), "`") + 1))), TranCon)
            ' A nonzero State means the connection is already open, so it is closed first to keep
            ' the Open call below from failing.
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open() : MainForm.StrSql.ExecuteNonQuery() : MainForm.RSS = MainForm.StrSql.ExecuteReader
            ' One Read only checks whether the code exists, and the reader and connection are
            ' closed before the result is used.
            Dim Found As Boolean = MainForm.RSS.Read : MainForm.RSS.Close() : MainForm.StrSql.Connection.Close()
            If Not Found Then MsgBox("Party Name Invalid") : CmbStParty.Focus() : Exit Sub
            ' Sending F4 opens the drop-down list of the newly focused product combo.
            CboStProcode.Focus() : SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Windows.Forms.Keys.Escape Then
            CboStProcode_KeyDown(CboStProcode, e)
        ElseIf e.KeyCode = Windows.Forms.Keys.F1 Then
            With CmbStParty
                .Items.Clear()
                ' The subquery takes each name from the customer table in the MAINDB database, and
                ' rows whose de flag is 'Y' are left out (null counts as not 'Y').
                MainForm.StrSql = New SqlClient.SqlCommand("select (select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,CusCode from AcHeadMaster a where isnull(de,'')<>'Y' Order By CusName", TranCon)
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open() : MainForm.StrSql.ExecuteNonQuery() : MainForm.RSS = MainForm.StrSql.ExecuteReader
                ' R counts the loaded rows so the empty case can be caught after the loop.
                R = 0
                Do While MainForm.RSS.Read
                    ' Items are built in the same "Name`Code" form that the Enter branch parses,
                    ' and a row with a blank name adds an empty item.
                    .Items.Add(IIf(Trim(MainForm.RSS("CusName") & "") = "", "", Trim(MainForm.RSS("CusName") & "") & "`" & IIf(MainForm.RSS("CusCode") & "" = "", "", MainForm.RSS("CusCode") & "")))
                    R = R + 1
                Loop
                MainForm.RSS.Close() : MainForm.StrSql.Connection.Close()
                If R > 0 Then
                    .Text = .Items(0) : .Focus()
                Else
                    MsgBox("Party Name Empty")
                End If
            End With
        End If
    End Sub
    Private Sub CmbStParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbStParty.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtRemarks_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRemarks.TextChanged

    End Sub
    Private Sub LstAdd_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstAdd.SelectedIndexChanged

    End Sub
    Private Sub DtpTranDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpTranDate.ValueChanged

    End Sub
    Private Sub Msf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Msf.Click

    End Sub
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.Escape Then
            Msf.Visible = False
        ElseIf e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Dim PrnDoc As Printing.PrintDocument
            Dim tit As String = ""
            Dim PrnPageSetup As Printing.PageSettings
            ' Page margins are changed only for these two company codes and are in hundredths of
            ' an inch.
            If UCase(Trim(compcode)) = "SRRAL" Or UCase(Trim(compcode)) = "SRRAM" Then
                PrnDoc = Msf.PrintParameters.PrintDocument
                PrnPageSetup = PrnDoc.DefaultPageSettings
                PrnPageSetup.Landscape = False '# True for Horizontal printing, False for Vertical 
                PrnPageSetup.Margins.Left = 100 '# Left margin 
                PrnPageSetup.Margins.Top = 100 '# Top margin 
                PrnPageSetup.Margins.Bottom = 200 '#Bottom margin 
                PrnPageSetup.Margins.Right = 100 '# Right margin
                PrnPageSetup = Nothing
            End If
            tit = ""
            ' The print title uses the From and To date pickers in day/short month/year form.
            tit = "DAILY TRANSACTION REPORT " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            ' The {0} and {1} placeholders in the footer receive the page number and page count,
            ' and the leading tabs move the footer text sideways.
            Msf.PrintGrid("DAILYTRANSACTIONREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, tit, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim FD As New SaveFileDialog
            Dim P As String = ""
            Dim APP1 As Object
            FD.Filter = "(*.xls)|*.xls"
            If FD.ShowDialog = Windows.Forms.DialogResult.OK Then P = FD.FileName
            FD.Dispose()
            ' A cancelled dialog leaves P empty, so nothing is saved.
            If Trim(P) = "" Then MsgBox("InValid File") : Exit Sub
            ' Including fixed cells keeps the header rows in the exported sheet.
            Msf.SaveExcel(P, "DailyTransaction", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            ' The file is already written at this point, so a Nothing result only skips opening
            ' it.
            APP1 = StartExcel()
            If APP1 Is Nothing Then MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical) : Exit Sub
            APP1.Workbooks.Open(P)
            APP1.Visible = True
        End If
    End Sub
End Class
