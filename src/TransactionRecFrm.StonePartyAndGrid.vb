' Handles keys on the transaction form's stone-party combo box and its report grid. Enter on the
' party combo checks the code after the backtick against AcHeadMaster, then moves to the product
' combo and opens its list. F1 refills the combo from the database, and Escape passes control to
' the product combo's key handler. On the grid, Escape hides it, Ctrl+P prints it and F4 exports
' it to Excel. Every query reuses the shared TranCon connection and MainForm's command and reader
' fields.
Imports System
Imports System.IO
Imports System.Data.SqlClient
Partial Public Class TransactionRecFrm
    Inherits System.Windows.Forms.Form

#Region "PARTY COMBO CONTROL"

    Private Sub CmbStParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbStParty.Enter
        BackColorSk(sender, ColorType.enterColor)
    End Sub

    Private Sub CmbStParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbStParty.KeyDown
        Dim MVal As Double = -1
        If e.KeyCode = 13 Then
            ' Items look like "name`code", so the text after the backtick is the code; for
            ' "ABC`45" InStr gives 4, Mid from 5 gives "45", and Val gives 45. A name with no
            ' backtick or no number after it gives 0 and is rejected here.
            If Val(Trim(Mid(CmbStParty.Text, InStr(Trim(CmbStParty.Text), "`") + 1))) = 0 Then
                MsgBox("Party Name Invalid")
                CmbStParty.Focus()
                Exit Sub
            End If
            MainForm.StrSql = New SqlCommand("select CusCode from .dbo.AcHeadMaster with (nolock) where cuscode=" & Val(Trim(Mid(CmbStParty.Text, InStr(Trim(CmbStParty.Text), "`") + 1))) & "", TranCon)
            ' A nonzero State means the connection is still open from an earlier query, so it is
            ' closed before Open is called again.
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            ' No row means the code is not in AcHeadMaster, so the party is refused even though
            ' its text parsed.
            If MainForm.RSS.Read = False Then
                MsgBox("Party Name Invalid")
                CmbStParty.Focus()
                Exit Sub
            End If
            CboStProcode.Focus()
            ' F4 drops down the product combo's list once it has focus.
            SendKeys.Send("{F4}")
        ElseIf e.KeyCode = 27 Then
            ' Escape is passed on to the product combo's handler with the same key arguments.
            CboStProcode_KeyDown(CboStProcode, e)
        ElseIf e.KeyCode = Keys.F1 Then
            With CmbStParty
                .Items.Clear()
                ' Each name is looked up in MAINDB's Customer table by code, and heads flagged
                ' de='Y' are left out; a null de counts as not flagged.
                MainForm.StrSql = New SqlCommand("select (select CusName from " & MAINDB & ".dbo.Customer with (nolock) where cuscode =a.cuscode) CusName,CusCode from .dbo.AcHeadMaster A with (nolock) where isnull(de,'')<>'Y' Order By CusName", TranCon)
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                R = 0
                While MainForm.RSS.Read
                    ' Items are built as name, backtick, code so the Enter branch can parse the
                    ' code back out; a blank name gives an empty item.
                    .Items.Add(IIf(Trim(MainForm.RSS!CusName & "") = "", "", Trim(MainForm.RSS!CusName & "") & "`" & IIf(MainForm.RSS!CusCode & "" = "", "", MainForm.RSS!CusCode & "")))
                    R = R + 1
                End While
                If R > 0 Then
                    ' The first item is preselected so Enter can be pressed at once.
                    .Text = .Items.Item(0)
                    .Focus()
                Else
                    MsgBox("Party Name Empty")
                End If
            End With
        End If
    End Sub

    Private Sub CmbStParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbStParty.Leave
        BackColorSk(sender, ColorType.leaveColor)
    End Sub
#End Region

    Private Sub TxtRemarks_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRemarks.TextChanged

    End Sub

    Private Sub LstAdd_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstAdd.SelectedIndexChanged

    End Sub

    Private Sub DtpTranDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpTranDate.ValueChanged

    End Sub

    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click

    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.Escape Then
            Msf.Visible = False
        ElseIf e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            ' Only these two company codes get portrait layout and custom margins before printing.
            If UCase(Trim(compcode)) = "SRRAL" Or UCase(Trim(compcode)) = "SRRAM" Then
                Dim oPD1 As Drawing.Printing.PrintDocument = Msf.PrintParameters.PrintDocument
                Dim oPS1 As System.Drawing.Printing.PageSettings = oPD1.DefaultPageSettings
                oPS1.Landscape = False
                oPS1.Margins.Left = 100
                oPS1.Margins.Top = 100
                oPS1.Margins.Bottom = 200
                oPS1.Margins.Right = 100
                oPS1 = Nothing
            End If
            Dim TempStr As String = ""
            TempStr = "ORNAMENT TRANSACTION REPORT " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            ' The title carries the from/to date range, and the footer shows the page number and
            ' page count.
            Msf.PrintGrid("ORNAMENTTRANSACTIONREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, TempStr, vbTab & vbTab & "Page {0} of {1}")
            Exit Sub
        ElseIf e.KeyCode = Keys.F4 Then
            Dim SF As New SaveFileDialog
            Dim FilePath As String = ""
            SF.Filter = "(*.xls)|*.xls"
            If SF.ShowDialog = Windows.Forms.DialogResult.OK Then
                FilePath = SF.FileName
            End If
            SF.Dispose()
            ' A cancelled dialog leaves FilePath empty, so nothing is saved.
            If Trim(FilePath) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            Msf.SaveExcel(FilePath, "ORNAMENTTRANSACTIONREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)

            Dim ObjExcel As Object

            ObjExcel = StartExcel()

            ' Excel is opened late-bound, so a Nothing result is the only sign that it could not
            ' be started.
            If ObjExcel Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            ' The file just written by SaveExcel is opened in Excel and shown to the user.
            ObjExcel.Workbooks.Open(FilePath)
            ObjExcel.Visible = True

        End If

    End Sub
End Class
