' Reprints a stored estimate chosen by date and number, and runs a product-picker grid that fills
' the current estimate row. The login button finds the highest live estimate number for the
' selected bill date and offers it as the default in an input box. On a match it writes a small
' header file, sets ViewShowTF, then calls ViewShow and RecPrint. On no match, and only for
' certain company codes, it can print a blank customer address slip through a generated batch
' file. The product grid and the sub-name combo share keyboard handling: Enter copies the picked
' product into MsfSA and forwards the key to MsfSalEstimate_KeyDown, and Escape hides the grid.
' File number 1 is reused for every file written, so each must be closed before the next FileOpen.
Imports System.Data.SqlClient
Partial Public Class FrmEstimate
    Inherits System.Windows.Forms.Form

    Private Sub cmdlogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdlogin.Click
        Dim EstNo As Integer = 0
        Dim ss As SqlDataReader
        ' Rows flagged de='Y' are excluded from both queries. Max still returns one row when no
        ' estimate exists, and Val of the empty value gives 0, so the prompt then defaults to 0.
        ss = conset.SKDATA("Select max(EstNo) EstNo  From Estimate where EstDate='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' ", conset.TranCon)
        If ss.Read = True Then EstNo = Val(ss("EstNo") & "")
        ' Val turns a cancelled or non-numeric entry in the input box into 0, which normally
        ' matches no estimate and falls to the Else branch.
        ss = conset.SKDATA("Select * From Estimate where EstDate='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and EstNo=" & Val(InputBox("Enter The Estimate No", "R.Mohan", Val(EstNo))), conset.TranCon)
        If ss.Read = True Then
            ' The file is overwritten on each call, and the labels are padded with Space so every
            ' colon lines up in the same column.
            FileOpen(1, conset.SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            PrintLine(1, "RefNo" & Space(7) & ":" & Val(ss("RefNo") & ""))
            PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(ss("EstNo") & ""))
            PrintLine(1, "BillType" & Space(4) & ":" & "I")
            ' BillType is kept on the form from the record, while the file always writes I.
            BillType = UCase(Trim(ss("BillType") & ""))
            PrintLine(1, "YearControl" & Space(1) & ":" & Trim(ss("YearControl") & ""))
            PrintLine(1, "BillDate" & Space(4) & ":" & Format(ss("EstDate"), "dd/MMM/yyyy"))
            FileClose(1)
            ' The flag is set before ViewShow is called, after the header file above has been
            ' closed.
            ViewShowTF = True
            ViewShow()
            'RECEIPT
            Call RecPrint()
        Else
            MsgBox("Invalid Estimate No")

            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                If MsgBox("Are You Customer Address Slip Print", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "R.Mohan") = MsgBoxResult.No Then Exit Sub
                FileOpen(1, conset.SKCurDir & "\EstPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                ' The Finally block releases file number 1 even if a write fails, so the
                ' batch-file step below can reuse it.
                Try
                PrintLine(1, "")
                PrintLine(1, "")
                PrintLine(1, "Cus.ID    :")
                PrintLine(1, "")
                PrintLine(1, "Cus.Name  :")
                PrintLine(1, "")
                PrintLine(1, "D/o  W/o  :")
                PrintLine(1, "")
                PrintLine(1, "C/o       :")
                PrintLine(1, "")
                PrintLine(1, "Street    :")
                PrintLine(1, "")
                PrintLine(1, "Landmark  :")
                PrintLine(1, "")
                PrintLine(1, "City Name :")
                PrintLine(1, "")
                PrintLine(1, "Mobile No1:")
                PrintLine(1, "")
                PrintLine(1, "Mobile No2:")
                PrintLine(1, "")
                PrintLine(1, "Occupation:")
                PrintLine(1, "")
                PrintLine(1, "D.of.Birth: 1.")
                PrintLine(1, "")
                PrintLine(1, "            2.")
                PrintLine(1, "")
                PrintLine(1, "            3.")
                PrintLine(1, "")
                PrintLine(1, "            4.")
                PrintLine(1, "")
                PrintLine(1, "D.of.Anniversary :")
                PrintLine(1, "")
                PrintLine(1, "")
                PrintLine(1, "")
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "      G             S             C")
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "")
                PrintLine(1, "")
                PrintLine(1, "Gift Card")
                PrintLine(1, "")
                PrintLine(1, "S - Link")
                PrintLine(1, "")
                PrintLine(1, "Staff")
                PrintLine(1, "")
                PrintLine(1, "")
                PrintLine(1, Chr(27) & "!  " & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "!  " & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "!  " & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "!  " & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) + "i")
                Finally
                    FileClose(1)
                End Try
                ' The batch file is created only when it is missing and is reused afterwards; it
                ' sends EstPrint.txt to the Prn device.
                If Dir(conset.SKCurDir & "\EstimatePrint.Bat", FileAttribute.Normal) = "" Then
                    FileOpen(1, conset.SKCurDir & "\EstimatePrint.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                    PrintLine(1, "type " & Chr(34) & conset.SKCurDir & "\EstPrint.txt" & Chr(34) & ">Prn")
                    PrintLine(1, "Exit")
                    FileClose(1)
                End If
                ' Shell does not wait for the batch to finish, so the slip prints while the form
                ' carries on.
                Shell(Chr(34) & conset.SKCurDir & "\EstimatePrint.Bat" & Chr(34), vbMinimizedFocus)
            End If
        End If

        ' Focus returns to the transaction type on every path except a No answer at the slip
        ' prompt, which exits early.
        CboTransactionType.Focus()
    End Sub
    Private Sub MsfSaProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSaProduct.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfSaProduct.Visible = False
        ElseIf e.KeyCode = Keys.Enter Then
            ' Column 80 receives the product code from picker column 1. Column 11 joins picker
            ' column 2 with the numeric column 3 using a backquote, so "RING" and 12 give
            ' "RING`12".
            MsfSA.Item(MsfSA.Row, 80) = MsfSaProduct.Item(MsfSaProduct.Row, 1) & ""
            MsfSA.Item(MsfSA.Row, 11) = Trim(MsfSaProduct.Item(MsfSaProduct.Row, 2) & "") & "`" & Val(MsfSaProduct.Item(MsfSaProduct.Row, 3) & "")
            ' The same Enter event is passed on, so the estimate grid's own handler processes the
            ' row as if Enter had been pressed there.
            MsfSalEstimate_KeyDown(MsfSA, e)

            MsfSA.Focus()
            MsfSaProduct.Visible = False
        ElseIf e.KeyCode = Keys.Down Then
            ' Down only moves focus into the picker.
            MsfSaProduct.Focus()
        End If
    End Sub

    Private Sub CboSASubName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSASubName.Click
        ' Each click on a sub-name rebuilds the product list through FillProduct.
        FillProduct()
    End Sub

    Private Sub CboSASubName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSASubName.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsfSaProduct.Visible = True Then
                ' Enter in the combo picks the current picker row, but only while the picker is
                ' showing.
                Call MsfSaProduct_KeyDown(MsfSaProduct, e)
            End If
        ElseIf e.KeyCode = Keys.Down Then
            If MsfSaProduct.Visible = True Then
                MsfSaProduct.Focus()
            End If
        End If

    End Sub


End Class
