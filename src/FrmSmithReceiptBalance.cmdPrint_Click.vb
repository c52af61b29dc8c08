' Writes the selected MsfShow row as labelled lines to SupSalPrint.txt, then calls RecPrint; any
' error closes file 1 and shows its message.
Partial Public Class FrmSmithReceiptBalance
    Inherits System.Windows.Forms.Form

    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPrint.Click
        On Error GoTo ErrPrint

        With MsfShow
            FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            ' Appending "" turns a null cell into text, so Val gives 0 instead of failing.
            PrintLine(1, "RefNo" & Space(7) & ":" & Val(.Item(.Row, "RefNo") & ""))
            PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(.Item(.Row, "BillNo") & ""))
            PrintLine(1, "BillType" & Space(4) & ":R")
            PrintLine(1, "YearControl" & Space(1) & ":" & Trim(.Item(.Row, "YearControl") & ""))
            PrintLine(1, "BillDate" & Space(4) & ":" & Format(.Item(.Row, "RDate"), "dd/MMM/yyyy"))
            ' The file is closed before RecPrint so all lines are flushed to disk first.
            FileClose(1)
            RecPrint()

        End With
        Exit Sub
ErrPrint:
        ' File 1 is closed here so a failed print does not leave it open.
        FileClose(1)
        MsgBox(Err.Description, MsgBoxStyle.Exclamation)
    End Sub

End Class
