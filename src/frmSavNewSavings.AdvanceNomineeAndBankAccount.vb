' Builds the advance-settlement grid and the keyboard flow for the nominee, bank and card fields
' of the savings form. FillAdvance reads the open advance entries of the customer picked in LstAll
' and merges them into one MsfAdvance row per bill. It then calls calcAdv, which totals the Credit
' column into TxtAdvance. MsfAdvance_KeyDown lets the user mark or unmark a row's balance as
' credit and recalculates each time. The Enter handlers move focus in a fixed order: nominee,
' nominee type, then either the bank fields or remarks depending on compcode. The Enter and Leave
' handlers call BackColorSk with 1 and 0.
Partial Public Class frmSavNewSavings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the customer code from the text after the first backtick of the selected LstAll item,
    ''' e.g. "RAMAN`125" gives InStr 6, Mid from 7 and code 125. Val turns a missing or non-numeric
    ''' suffix into 0.
    ''' </summary>
    Private Sub FillAdvance()
        Dim AdvSql As String
        Dim AdvRes As SqlClient.SqlDataReader
        Dim ItmDate As Date

        AdvSql = ""

        ' The grid is cleared before the guard, so it is also left empty when the code is 0 or
        ' less.
        MsfAdvance.Clear()
        MsfAdvance.Rows.Count = 1
        If Val(Trim(Mid(LstAll.SelectedItems(0).Text, InStr(Trim(LstAll.SelectedItems(0).Text), "`") + 1))) <= 0 Then Exit Sub

        ' Only entry mode 1 builds a query; any other mode shows a message and leaves the grid
        ' empty.
        Select Case EntMode
            Case 1

                ' Picks non-deleted rows flagged AD for this customer whose bill is still open:
                ' receipts minus the other amounts on that bill is not zero. The ORDER BY must
                ' keep each bill's rows next to each other, because the loop below merges only
                ' consecutive rows with the same bill number.
                AdvSql = "Select * from Outstanding Where isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(LstAll.SelectedItems(0).Text, InStr(Trim(LstAll.SelectedItems(0).Text), "`") + 1))) & " and isnull(Flag,'') in('AD') and Billno in(Select distinct Billno from outstanding where isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Mid(LstAll.SelectedItems(0).Text, InStr(Trim(LstAll.SelectedItems(0).Text), "`") + 1))) & " group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>''  and isnull(Flag,'') in('AD') Order by  BillDate,BillNo,RDate"

            Case Else
                MsgBox("Not Allow Edit")
                Exit Sub
        End Select
        AdvRes = SKDATA(AdvSql, TranCon)
        With MsfAdvance
            .Clear()
            .Visible = True
            .Width = 790
            .Height = 240
            .Rows.Count = 1
            ' Twelve columns. Columns 8 to 11 are kept hidden and hold row data only, and column 7
            ' (BillNo) is hidden by width 0.
            .Cols.Count = 12
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "RDate"
            .Item(.Row, 1) = "InvNo"
            .Item(.Row, 3) = "Payment"
            .Item(.Row, 4) = "Receipt"
            .Item(.Row, 5) = "Balance"
            .Item(.Row, 2) = "Days"
            .Item(.Row, 6) = "Credit"
            .Item(.Row, 7) = "BillNo"
            .Item(.Row, 8) = "AgainstCusCode"
            .Item(.Row, 9) = "ProjectCode"
            .Item(.Row, 10) = "BillDate"
            .Item(.Row, 11) = "CusCode"
            .Cols(8).Visible = False 'Against CusCode
            .Cols(9).Visible = False 'Project Code
            .Cols(10).Visible = False 'BillDate
            .Cols(11).Visible = False 'cusCode
            .Cols(7).Width = 0
            ' Holds the last bill number seen. A reader row whose bill matches it (trimmed,
            ' case-insensitive) adds to the current grid row instead of opening a new one.
            Dim chkBillNo As String = ""
            Do While AdvRes.Read
                .Visible = True
                If UCase(Trim(chkBillNo)) = UCase(Trim(AdvRes("billno") & "")) Then
                Else
                    ' ItmDate comes from the first reader row of each bill, so Days is counted
                    ' from that bill's earliest RDate in query order.
                    ItmDate = Format(AdvRes("Rdate"), "dd/MMM/yyyy")
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    ItmDate = Format(AdvRes("Rdate"), "dd/MMM/yyyy")
                    chkBillNo = AdvRes("billno") & ""
                    .Item(.Row, 0) = Format(AdvRes("RDate"), "dd/MMM/yyyy")
                    .Item(.Row, 7) = AdvRes("BillNo") & ""
                    .Item(.Row, 1) = AdvRes("RecIssNo") & ""
                    .Item(.Row, 8) = Val(AdvRes("AgainstCuscode") & "")
                    .Item(.Row, 9) = Val(AdvRes("Projectcode") & "")

                    If Trim(AdvRes("BillDate") & "") <> "" Then
                        .Item(.Row, 10) = Format(AdvRes("BillDate"), "dd/MMM/yyyy")
                    Else
                        .Item(.Row, 10) = ""
                    End If
                    ' Column 11 stores the customer code parsed from LstAll, not a value from the
                    ' reader.
                    .Item(.Row, 11) = Val(Trim(Mid(LstAll.SelectedItems(0).Text, InStr(Trim(LstAll.SelectedItems(0).Text), "`") + 1)))
                End If
                ' Only mode 1 reaches this point, so the Case Else branch runs in practice.
                Select Case EntMode
                    Case 2
                    Case Else
                        ' Receipts (R) add to column 4 and all other entries add to column 3. For
                        ' example, receipts of 500 and an issue of 200 on one bill give Receipt
                        ' 500.00, Payment 200.00 and a Balance of 300.00 in column 5.
                        If UCase(Trim(AdvRes("RecIss") & "")) = "R" Then
                            .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(AdvRes("Amount") & ""), "0.00")
                        Else
                            .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(AdvRes("Amount") & ""), "0.00")
                        End If
                End Select
                .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                ' Days is the whole-day gap from the bill's first RDate to the receipt date chosen
                ' in DtpRecDate. It is rewritten on every merged row, so it uses the same ItmDate
                ' each time.
                .Item(.Row, 2) = DateDiff(DateInterval.Day, ItmDate, DtpRecDate.Value)
            Loop
            AdvRes.Close()
            ' Freshly filled rows have no Credit, so right after a refill TxtAdvance shows 0.
            Call calcAdv()
        End With
    End Sub

    ''' <summary>
    ''' Adds column 6 from row 1 onward, skipping the header row. Val treats blank cells as 0, and
    ''' the Double total is written straight to TxtAdvance.
    ''' </summary>
    Private Sub calcAdv()
        Dim I As Integer
        Dim TotAdv As Double
        I = 0
        TotAdv = 0
        With MsfAdvance
            For I = 1 To .Rows.Count - 1
                TotAdv = TotAdv + Val(.Item(I, 6))
            Next
        End With
        TxtAdvance.Text = TotAdv
    End Sub

    ''' <summary>
    ''' Enter toggles the current row: a non-zero Credit is cleared, otherwise Credit takes the
    ''' row's Balance. Escape and the keypad * key both recalculate, hide the grid and return focus
    ''' to TxtCash.
    ''' </summary>
    Private Sub MsfAdvance_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfAdvance.KeyDown
        With MsfAdvance
            If e.KeyCode = Keys.Enter Then
                If Val(.Item(.Row, 6)) <> 0 Then
                    .Item(.Row, 6) = ""
                    Call calcAdv()
                Else
                    .Item(.Row, 6) = Format(Val(.Item(.Row, 5) & ""), "0.00")
                    Call calcAdv()
                End If
            ElseIf e.KeyCode = Keys.Escape Then
                Call calcAdv()
                .Visible = False
                TxtCash.Focus()
            ElseIf e.KeyCode = Keys.Multiply Then
                Call calcAdv()
                .Visible = False
                TxtCash.Focus()
            End If
        End With
    End Sub


    Private Sub TxtNominee_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNominee.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtNominee_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtNominee.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboNomineeType.Focus()

        End If
    End Sub

    Private Sub TxtNominee_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtNominee.KeyPress
        ' Converts each typed character to upper case before the textbox receives it.
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub

    Private Sub TxtNominee_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNominee.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtNominee_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNominee.TextChanged

    End Sub

    Private Sub CboNomineeType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboNomineeType.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboNomineeType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboNomineeType.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A nominee type is required only when a nominee name has been entered. Without one,
            ' Enter stays on this control.
            If Trim(TxtNominee.Text) <> "" And Trim(CboNomineeType.Text) = "" Then
                MsgBox("Invalid Nomoniee Type")
                Exit Sub
            End If
            ' For the listed company codes, Enter goes on to bank name, account number and IFSC.
            ' All other codes skip straight to remarks.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
                CboBankName.Focus()
            Else
                TxtRemarks.Focus()
            End If
        End If
    End Sub

    Private Sub CboNomineeType_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboNomineeType.KeyPress
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub

    Private Sub CboNomineeType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboNomineeType.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBankName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBankName.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBankName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBankName.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtBankAcNo.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the bank list from the distinct BankName values of non-deleted customers,
            ' aliased as Name for ordering. The combo returned by FillComboBoxNormal replaces the
            ' control reference.
            CboBankName = FillComboBoxNormal(CboBankName, "Select Distinct BankName Name from Customer where isnull(de,'')<>'Y' Order by Name", MainCon, "")
        End If
    End Sub

    Private Sub CboBankName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBankName.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtBankAcNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBankAcNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtBankAcNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBankAcNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtIFSCCode.Focus()
        End If
    End Sub

    Private Sub TxtBankAcNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBankAcNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtIFSCCode_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIFSCCode.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtIFSCCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtIFSCCode.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtRemarks.Focus()
        End If
    End Sub

    Private Sub TxtIFSCCode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIFSCCode.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboNomineeType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboNomineeType.SelectedIndexChanged

    End Sub

    Private Sub LstCreditCard_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstCreditCard.KeyDown
        With LstCreditCard
            If e.KeyCode = Keys.Escape Then
                ' This code list has one more entry than the one in CboNomineeType_KeyDown. For
                ' those codes, Escape goes back to TxtCardDet instead of CboCreditCard.
                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                    TxtCardDet.Focus()
                Else
                    CboCreditCard.Focus()
                End If
            ElseIf e.KeyCode = Keys.Delete And .Items.Count > 0 And .SelectedItems.Count > 0 Then
                ' After a removal, the remaining items are renumbered 1..n in their Text column so
                ' the serial numbers stay gapless, and then Coll is called.
                .SelectedItems(0).Remove()
                For I As Integer = 1 To .Items.Count
                    .Items(I - 1).Text = I
                Next
                Call Coll()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Checks that the selected customer exists and is not deleted. It then opens
    ''' FrmFingerReaderUpDate modally for an Insert, passing the branch, customer name, code, flag
    ''' CUST and an operator id of the form "CUST`code".
    ''' </summary>
    Private Sub CmdFingerUpDate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdFingerUpDate.Click
        Dim RsCus As SqlClient.SqlDataReader
        Dim SelCus As String = ""
        Dim CusCode As Double = 0

        If LstAll.SelectedItems.Count > 0 Then
            CusCode = Val(Trim(Mid(LstAll.SelectedItems(0).Text, InStr(Trim(LstAll.SelectedItems(0).Text), "`") + 1)))
        End If
        If Val(CusCode) <= 0 Then MsgBox("Kindly Select Customer", MsgBoxStyle.Information, "A.Sample") : Exit Sub

        RsCus = SKDATA("Select * from Customer where CusCode=" & Val(CusCode) & " and isnull(de,'')<>'Y' ", MainCon)
        If RsCus.Read Then
            SelCus = Trim(RsCus("CusName") & "")
        Else
            ' The reader is closed before the message and the exit, so it is not left open on
            ' MainCon.
            RsCus.Close()
            MsgBox("Invalid Customer") : Exit Sub
        End If
        RsCus.Close()

        With FrmFingerReaderUpDate
            .LblAction.Text = "Insert"
            .LblBranch.Text = Val(DefaultBranch)
            .LblName.Text = Trim(SelCus)
            .txtCode.Text = Val(CusCode)
            .TxtFlag.Text = "CUST"
            .TxtOper_ID.Text = "CUST" & "`" & Val(CusCode)
            .ShowDialog()

        End With

    End Sub

    Private Sub TxtCardDet_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCardDet.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtCardDet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCardDet.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboCreditCard.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape is passed on with the same key arguments to CboCreditCard's handler, which
            ' treats it as if Escape had been pressed there.
            CboCreditCard_KeyDown(CboCreditCard, e)
        End If
    End Sub

    Private Sub TxtCardDet_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCardDet.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtCreditCardAmt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardAmt.TextChanged

    End Sub

    Private Sub LstBank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstBank.KeyDown
        With LstBank
            If e.KeyCode = Keys.Escape Then
                CboChequeBank.Focus()
            ElseIf e.KeyCode = Keys.Delete And .Items.Count > 0 And .SelectedItems.Count > 0 Then
                ' As with LstCreditCard, the remaining rows are renumbered from 1 before Coll is
                ' called.
                .SelectedItems(0).Remove()
                For I As Integer = 1 To .Items.Count
                    .Items(I - 1).Text = I
                Next
                Call Coll()
            End If
        End With
    End Sub

    Private Sub TxtPictPath_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPictPath.TextChanged

    End Sub

    Private Sub CboRemain_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboRemain.SelectedIndexChanged

    End Sub

    Private Sub CboRecdType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboRecdType.SelectedIndexChanged

    End Sub

    Private Sub CboIntroducerSavNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboIntroducerSavNo.Enter
        BackColorSk(sender, 1)
    End Sub


End Class
