' Save delegates to SAVE, while RecPrint chooses a print route: the listed company codes print
' directly through SKPrint, and all others go to Print2, Print3 or SalesPrint by
' conset.PrintFormat.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Partial Public Class FrmOutStandingsInternalTransfer
    Inherits System.Windows.Forms.Form

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        SAVE()
    End Sub

    Private Sub RecPrint()
        Dim I As Integer
        If UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Then
            ' Cancelling the printer dialog ends RecPrint with nothing printed.
            If SKPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
            ' Val gives 0 for empty or non-numeric input, for example "abc", so the check below
            ' forces one copy.
            I = Val(InputBox("Enter The Copys", "R.Anand", 1))
            If I <= 0 Then
                I = 1
            End If
            SKPrint.PrinterSettings.Copies = I
            SKPrint.Print()
        Else
            ' Any other PrintFormat, including an empty one, falls through to SalesPrint.
            If Val(conset.PrintFormat) = 2 Then
                Print2()
            ElseIf Val(conset.PrintFormat) = 3 Then
                Print3()
            Else
                SalesPrint()
            End If
        End If
    End Sub
End Class
