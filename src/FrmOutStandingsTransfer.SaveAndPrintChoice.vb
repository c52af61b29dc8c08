' Sends the save button to SAVE and chooses a print route: the listed company codes print directly
' on a user-chosen printer with an entered copy count, while other codes let PrintFormat pick
' Print2, Print3 or SalesPrint.
Partial Public Class FrmOutStandingsTransfer
    Inherits System.Windows.Forms.Form

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        SAVE()
    End Sub

    Private Sub RecPrint()
        If UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" _
           Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" _
           Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" _
           Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
            Dim Copy As Integer
            ' Closing the printer dialog without OK ends here, so nothing is printed.
            If SKPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
            Copy = CInt(Val(InputBox("Enter The Copys", "A.Sample", CStr(1))))
            ' Val gives 0 for blank or non-numeric input, so those fall back to one copy.
            If Copy <= 0 Then Copy = 1
            SKPrint.PrinterSettings.Copies = CShort(Copy)
            SKPrint.Print()
        ElseIf Val(PrintFormat) = 2 Then
            Print2()
        ElseIf Val(PrintFormat) = 3 Then
            Print3()
        Else
            SalesPrint()
        End If
    End Sub
End Class
