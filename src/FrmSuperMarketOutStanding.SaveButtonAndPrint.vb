' Saving and printing for the outstanding form: the Save button hands off to SAVE, and RecPrint
' picks an output path from the trimmed, upper-cased company code, sending listed codes to SKPrint
' or SKPrint1 after printer and copy prompts, and other codes to Print2, Print3 or SalesPrint by
' PrintFormat.
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class FrmSuperMarketOutStanding
    Inherits System.Windows.Forms.Form

    Private Sub CmdSave_Click(sender As System.Object, e As System.EventArgs) Handles CmdSave.Click
        ' Saving is delegated wholly to SAVE; the handler adds no checks of its own.
        SAVE()
    End Sub
    Private Sub RecPrint()
        ' Codes in this group print through SKPrint, while the next two groups use SKPrint1, so
        ' moving a code between groups changes which document prints.
        If UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
            ' Cancelling the printer dialog ends the method with nothing printed.
            If SKPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
            Dim Ncopy As Integer
            ' A cancelled or non-numeric entry such as "abc" gives 0, and a fraction is rounded to
            ' Integer, so "3.7" becomes 4.
            Ncopy = Val(InputBox("Enter The Copys", "S.Solsatro", 1))
            ' Zero or negative counts fall back to one copy.
            If Ncopy <= 0 Then
                Ncopy = 1
            End If
            SKPrint.PrinterSettings.Copies = Ncopy
            SKPrint.Print()
        Else
            If UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Then
                If SKPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                SKPrint1.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
                Dim Ncopy As Integer
                Ncopy = Val(InputBox("Enter The Copys", "S.Solsatro", 1))
                If Ncopy <= 0 Then
                    Ncopy = 1
                End If
                SKPrint1.PrinterSettings.Copies = Ncopy
                SKPrint1.Print()
            Else
                ' Takes the same SKPrint1 path as the group above, in a separate test.
                If UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Then
                    If SKPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                    SKPrint1.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
                    Dim Ncopy As Integer
                    Ncopy = Val(InputBox("Enter The Copys", "S.Solsatro", 1))
                    If Ncopy <= 0 Then
                        Ncopy = 1
                    End If
                    SKPrint1.PrinterSettings.Copies = Ncopy
                    SKPrint1.Print()
                Else
                    ' Codes in no list fall back to PrintFormat: 2 runs Print2, 3 runs Print3, and
                    ' any other value runs SalesPrint.
                    If Val(PrintFormat) = 2 Then
                        Print2()
                    Else
                        If Val(PrintFormat) = 3 Then
                            Print3()
                        Else
                            SalesPrint()
                        End If
                    End If
                End If
            End If
        End If
    End Sub


End Class
