' Totals issue amounts and pure weights from the amount, separate and tag grids, then converts
' them into a current weight or current amount at the entered rate. A row with a positive value
' but no account, old entry, barcode or item code stops the calculation with a message, leaving
' partial totals.
Partial Public Class FrmSmithReceiptBalance
    Inherits System.Windows.Forms.Form

    Private Sub CalC()
        ' Clearing all six totals makes each call start from zero.
        TxtIssueAmt.Text = "" : TxtIssuePureWt.Text = "" : TxtReceiptAmt.Text = "" : TxtReceiptPureWt.Text = "" : TxtCurAmt.Text = "" : TxtCurWt.Text = ""
        Dim I As Integer
        With MsfAmount
            For I = 1 To .Rows.Count - 1
                If Val(.Item(I, 2) & "") > 0 Then
                    If Val(.Item(I, 5) & "") <= 0 Then MsgBox("Invalid A/c at Line " & I) : Exit Sub
                    TxtIssueAmt.Text = Format(Val(TxtIssueAmt.Text) + Val(.Item(I, 2) & ""), "0.00")
                End If
            Next
        End With
        With MsfSeperate
            For I = 1 To .Rows.Count - 1
                If Val(.Item(I, 4) & "") > 0 Then
                    If Val(.Item(I, 5) & "") <= 0 Then MsgBox("Invalid Old at Line " & I) : Exit Sub
                    TxtIssuePureWt.Text = Format(Val(TxtIssuePureWt.Text) + Val(.Item(I, 4) & ""), "0.000")
                End If
            Next
        End With
        With MsfTagNonTag
            For I = 1 To .Rows.Count - 1
                ' A tag row counts when either its weight or its amount is positive.
                If Val(.Item(I, 9) & "") > 0 Or Val(.Item(I, 11) & "") > 0 Then
                    If Trim(.Item(I, 1) & "") = "" Then MsgBox("Invalid BarCode at Line " & I) : Exit Sub
                    If Val(Trim(.Item(I, 12) & "")) <= 0 Then MsgBox("Invalid ItemCode at Line " & I) : Exit Sub
                    TxtIssuePureWt.Text = Format(Val(TxtIssuePureWt.Text) + Val(.Item(I, 9) & ""), "0.000")
                    TxtIssueAmt.Text = Format(Val(TxtIssueAmt.Text) + Val(.Item(I, 11) & ""), "0.00")
                End If
            Next
        End With
        If Val(TxtRate.Text) > 0 Then
            If UCase(Trim(CboConvertType.Text)) = "CASH TO WEIGHT" Then
                ' Amount over rate is rounded to three decimals first, e.g. 1000 / 400 adds 2.500.
                TxtCurWt.Text = Format(Val(TxtIssuePureWt.Text) + Val(Format(Val(TxtIssueAmt.Text) / Val(TxtRate.Text), "0.000")), "0.000")
            Else
                ' Weight times rate is rounded to two decimals first, e.g. 2.5 × 400 adds 1000.00.
                TxtCurAmt.Text = Format(Val(TxtIssueAmt.Text) + Val(Format(Val(TxtIssuePureWt.Text) * Val(TxtRate.Text), "0.00")), "0.00")
            End If
        Else
            ' Without a positive rate, both current fields take the unconverted totals.
            TxtCurWt.Text = TxtIssuePureWt.Text
            TxtCurAmt.Text = TxtIssueAmt.Text
        End If
        ' This is reached only when every counted row passed its checks.
        SaveYN = True
    End Sub
End Class
