' Handles the chit-card part of payment entry on the sales form. The chit box accepts no typed
' characters, and its function keys move focus between payment fields or open their panels. F1
' opens the chit panel: a slip number is looked up among closed savings accounts and prefills the
' savings number. Entering that savings number adds a row to LstChit. Coll then re-sums the bank,
' credit-card and chit lists into their summary boxes and payment fields. The slip must be entered
' before the savings number, because the savings lookup also filters on that slip number.
Imports System.Management.ManagementObjectSearcher

Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sends F1 so a double-click opens the chit panel through the same KeyDown branch as the key.
    ''' </summary>
    Private Sub TxtChitCard_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChitCard.DoubleClick
        TxtChitCard.Focus()
        SendKeys.Send("{F1}")
    End Sub

    ''' <summary>
    ''' Every typed character is marked handled, so the box's value comes only from code; Coll
    ''' writes the chit total here.
    ''' </summary>
    Private Sub TxtChitCard_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtChitCard.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter moves on to the credit-card field, F1 to F7 jump to other payment fields or open their
    ''' panels, Escape hides FrameFinal, and any other key is marked handled.
    ''' </summary>
    Private Sub TxtChitCard_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtChitCard.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtCreditCard.Focus()
        ElseIf e.KeyCode = Keys.F7 Then
            TxtCash.Focus()
        ElseIf e.KeyCode = Keys.F6 Then
            TxtDiscount.Focus()
        ElseIf e.KeyCode = Keys.F5 Then
            TxtToBeBalance.Focus()
        ElseIf e.KeyCode = Keys.F4 Then
            TxtCreditBalance.Focus()
        ElseIf e.KeyCode = Keys.F3 Then
            FrameBank.Visible = True
            CboChequeBank.Focus()
        ElseIf e.KeyCode = Keys.F2 Then
            FrameCreditCard.Visible = True
            ' For these six company codes the free-text card details box gets focus instead of the
            ' card combo.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                TxtCardDet.Focus()
            Else
                CboCreditCard.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            FrameChit.Visible = True
            MsfChit.Visible = True
            TxtSlipNo.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            FrameFinal.Visible = False
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub TxtSlipNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSlipNo.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Each list's totals are cleared and then re-summed from every row, so repeated calls after
    ''' each added row never double count. An empty list leaves its count and totals blank.
    ''' </summary>
    Private Sub Coll()
        Dim I As Integer
        With LstBank

            TxtBankTotNos.Text = ""
            TxtBankCharges.Text = ""
            TxtBankTotAmt.Text = ""
            ' The count box takes I + 1 on each pass, ending at the row count. Rows whose column 3
            ' is "R" are subtracted. Example: rows of 1000 (charge 10) and R 200 (charge 5) give
            ' amount 800 and charges 5.
            For I = 0 To .Items.Count - 1
                TxtBankTotNos.Text = I + 1
                If UCase(Trim(.Items.Item(I).SubItems(3).Text)) = "R" Then
                    TxtBankCharges.Text = Val(TxtBankCharges.Text) - Val(.Items.Item(I).SubItems(7).Text)
                    TxtBankTotAmt.Text = Val(TxtBankTotAmt.Text) - Val(.Items.Item(I).SubItems(2).Text)
                Else
                    TxtBankCharges.Text = Val(TxtBankCharges.Text) + Val(.Items.Item(I).SubItems(7).Text)
                    TxtBankTotAmt.Text = Val(TxtBankTotAmt.Text) + Val(.Items.Item(I).SubItems(2).Text)
                End If
            Next
        End With
        ' The payment field shows amount minus charges, for example 800 - 5 = 795.00, and is left
        ' blank only when the net is exactly zero.
        If Val(Val(TxtBankTotAmt.Text) - Val(TxtBankCharges.Text)) <> 0 Then
            TxtCheque.Text = Format(Val(Val(TxtBankTotAmt.Text) - Val(TxtBankCharges.Text)), "0.00")
        Else
            TxtCheque.Text = ""
        End If
        With LstCreditCard

            TxtCreditCardTotNos.Text = ""
            TxtCreditCardCharges.Text = ""
            TxtCreditCardTotAmt.Text = ""
            ' Credit-card rows are always added; this list has no "R" check.
            For I = 0 To .Items.Count - 1
                TxtCreditCardTotNos.Text = I + 1
                TxtCreditCardCharges.Text = Val(TxtCreditCardCharges.Text) + Val(.Items.Item(I).SubItems(7).Text)
                TxtCreditCardTotAmt.Text = Val(TxtCreditCardTotAmt.Text) + Val(.Items.Item(I).SubItems(2).Text)
            Next
        End With
        If Val(Val(TxtCreditCardTotAmt.Text) - Val(TxtCreditCardCharges.Text)) <> 0 Then
            TxtCreditCard.Text = Format(Val(Val(TxtCreditCardTotAmt.Text) - Val(TxtCreditCardCharges.Text)), "0.00")
        Else
            TxtCreditCard.Text = ""
        End If
        ' Chit rows add only column 2, the closing total stored when the row was added; chit rows
        ' carry no charge deduction.
        With LstChit

            TxtChitTotNos.Text = ""
            TxtChitTotAmt.Text = ""
            For I = 0 To .Items.Count - 1
                TxtChitTotNos.Text = I + 1
                TxtChitTotAmt.Text = Val(TxtChitTotAmt.Text) + Val(.Items.Item(I).SubItems(2).Text)
            Next
        End With
        If Val(TxtChitTotAmt.Text) <> 0 Then
            TxtChitCard.Text = Format(Val(TxtChitTotAmt.Text), "0.00")
        Else
            TxtChitCard.Text = ""
        End If
        ' All three branches call FillChitScheme, for these company codes only.
        If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
            Call FillChitScheme()
            Exit Sub
        ElseIf UCase(Trim(compcode)) = "SRRB8" Then
            Call FillChitScheme()
            Exit Sub
        ElseIf UCase(Trim(compcode)) = "SRRB1" Then
            Call FillChitScheme()
            Exit Sub
        End If
    End Sub


    ''' <summary>
    ''' Escape re-totals, hides the chit panels, replays TxtChitCard_KeyDown with E1 and focuses
    ''' cash.
    ''' </summary>
    Private Sub TxtSlipNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSlipNo.KeyDown

        If e.KeyCode = Keys.Escape Then
            Call Coll()
            FrameChit.Visible = False
            MsfChit.Visible = False
            MsfChitWas.Visible = False
            Call TxtChitCard_KeyDown(TxtChitCard, E1)
            TxtCash.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            ' The savings number is cleared first, so a failed lookup leaves it blank.
            TxtSavNo.Text = ""
            Dim strDay As String
            ' In new mode the date is the latest DateSession CurDate for project 4; otherwise it
            ' is the bill date.
            If RadioNew.Checked Then
                Dim Rs_Session As SqlClient.SqlDataReader
                Rs_Session = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
                If Rs_Session.Read Then
                    strDay = Format(Rs_Session("Dates"), "dd/MMM/yyyy")
                Else
                    strDay = Format(DtpBillDate.Value, "dd/MMM/yyyy")
                End If
            Else
                strDay = Format(DtpBillDate.Value, "dd/MMM/yyyy")
            End If
            ' ClosedDate is compared with the formatted date string, so only accounts closed on
            ' that day match.
            strDay = " and isnull(ClosedDate,'')='" & Trim(strDay) & "' "
            Dim LsaRs As SqlClient.SqlDataReader
            ' Matches closed savings accounts not flagged de, not cash-paid and with no OnRefNo.
            ' The branch number is whatever follows the backtick in CboBranch: "MAIN`3" gives 3.
            ' With no backtick, InStr returns 0, Mid starts at 1, and Val reads the leading
            ' digits.
            LsaRs = SKDATA("Select (select top 1 schemename from " & MAINDB & ".Dbo.Scheme where schemecode=D.Schemecode) SchemeName,* from " & TRANDB & ".Dbo.SavMaster D where isnull(de,'')<>'Y' and isnull(CashPaid,'')<>'Y'  and isnull(Closed,'')='Y' and isnull(OnRefNo,0)=0  and " & _
                      "CBranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and CRecIssNo=" & Val(TxtSlipNo.Text) & " " & strDay, MainCon)
            If LsaRs.Read Then
                ' Only the first matching row is used to prefill the savings number.
                TxtSavNo.Text = Trim(LsaRs("SavNo") & "")
            Else
                MsgBox("Invalid SlipNo")
                Exit Sub
            End If
            TxtSavNo.Focus()
        End If

    End Sub

    Private Sub TxtSlipNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSlipNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtChitCard_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtChitCard.TextChanged

    End Sub

    ''' <summary>
    ''' Selecting all the text lets typing replace the prefilled number.
    ''' </summary>
    Private Sub TxtSavNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSavNo.Enter
        BackColorSk(sender, 1)
        TxtSavNo.SelectionStart = 0
        TxtSavNo.SelectionLength = Len(TxtSavNo.Text)
    End Sub


    Private Sub TxtSavNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSavNo.KeyDown
        Dim I As Integer, StrDay_1 As String
        If e.KeyCode = Keys.Enter Then
            With LstChit
                ' A zero slip number or a blank savings number stops the entry before any query
                ' runs.
                If Val(Trim(TxtSlipNo.Text)) = 0 Then MsgBox("Invalid Slip No") : Exit Sub
                If Trim(TxtSavNo.Text) = "" Then MsgBox("Invalid Savings No") : Exit Sub

                Dim StrParam As String = "", LoanRs As SqlClient.SqlDataReader, dbl As Double = 0

                ' Every chit row stores the SAVINGSCLOSINGCODE account from ParamLong; a missing
                ' or zero value blocks the entry.
                StrParam = "select * from paramcontrol where paramcode='SAVINGSCLOSINGCODE'"
                LoanRs = SKDATA(StrParam, MainCon)
                If LoanRs.Read Then
                    If Not LoanRs("paramlong") Is DBNull.Value Then dbl = LoanRs("ParamLong")
                End If
                If Val(dbl) = 0 Then MsgBox("Please Fill ParamControl Set SAVINGS CLOSING Account Code") : TxtSlipNo.Focus() : Exit Sub

                StrParam = ""
                ' Duplicates are found by a case-insensitive match on column 1, the savings
                ' number.
                For I = 0 To .Items.Count - 1
                    If UCase(Trim(.Items.Item(I).SubItems(1).Text)) = UCase(Trim(TxtSavNo.Text)) Then MsgBox("This Savings No Already Called") : Exit Sub
                Next
                ' The same date rule as the slip lookup, so both queries see the same closing day.
                If RadioNew.Checked Then
                    Dim RS_Session As SqlClient.SqlDataReader
                    RS_Session = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
                    If RS_Session.Read Then
                        StrDay_1 = Format(RS_Session("Dates"), "dd/MMM/yyyy")
                    Else
                        StrDay_1 = Format(DtpBillDate.Value, "dd/MMM/yyyy")
                    End If
                Else
                    StrDay_1 = Format(DtpBillDate.Value, "dd/MMM/yyyy")
                End If
                StrDay_1 = " and isnull(ClosedDate,'')='" & Trim(StrDay_1) & "' "
                Dim LsaRs As SqlClient.SqlDataReader
                ' Same filter as the slip lookup plus SavNo, with single quotes doubled.
                LsaRs = SKDATA("Select (select top 1 schemename from " & MAINDB & ".Dbo.Scheme where schemecode=D.Schemecode) SchemeName,* from " & TRANDB & ".Dbo.SavMaster D where isnull(de,'')<>'Y' and isnull(CashPaid,'')<>'Y'  and isnull(Closed,'')='Y' and isnull(OnRefNo,0)=0 and " & _
                               "SavNo='" & Replace(Trim(TxtSavNo.Text), "'", "''") & "' and CBranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and CRecIssNo=" & Val(TxtSlipNo.Text) & StrDay_1, MainCon)
                If LsaRs.Read Then
                    ' Each Add argument is overwritten by its .Text, so the subitem index is the
                    ' argument plus one. Columns 1 to 11 hold the savings number, CTotAmount, "I",
                    ' CInterestAmt, CAmount, scheme name, scheme code, closing account, slip
                    ' number, "CH" and DiffAmt.
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(TxtSavNo.Text)
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Format(Val(LsaRs("CTotAmount") & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = "I"
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = Format(Val(LsaRs("CInterestAmt") & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Format(Val(LsaRs("CAmount") & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(LsaRs("schemename") & "")
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = Val(LsaRs("schemecode") & "")
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = Val(dbl)
                    .Items(.Items.Count - 1).SubItems.Add(8).Text = Val(Trim(TxtSlipNo.Text))
                    .Items(.Items.Count - 1).SubItems.Add(9).Text = "CH"
                    .Items(.Items.Count - 1).SubItems.Add(10).Text = Format(Val(LsaRs("DiffAmt") & ""), "0.00")
                    ' The account's customer code is loaded, totals are re-summed, and
                    ' TxtCusCode_KeyDown is replayed with this Enter event.
                    TxtCusCode.Text = Val(LsaRs("CusCode") & "")

                    Call Coll()
                    ' The slip is cleared and focused, ready for the next slip.
                    TxtSlipNo.Text = ""
                    Call TxtCusCode_KeyDown(TxtCusCode, e)
                    TxtSlipNo.Focus()
                Else
                    MsgBox("Invalid Savings")
                End If
            End With
        ElseIf e.KeyCode = Keys.Escape Then
            ' Same exit as Escape on the slip box, but focus is not moved to cash.
            Call Coll()
            FrameChit.Visible = False
            MsfChit.Visible = False
            MsfChitWas.Visible = False
            Call TxtChitCard_KeyDown(TxtChitCard, E1)
        End If
    End Sub
End Class
