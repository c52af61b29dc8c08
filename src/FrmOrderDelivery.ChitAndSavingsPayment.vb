' Handles the chit and savings part of the order delivery payment screen. The chit amount box
' cannot be typed into; its function keys move focus to other payment inputs or open the chit and
' credit-card panels. In the chit panel a slip number is matched against closed, unpaid savings
' records for the chosen branch and date. The savings number confirmed for that slip is appended
' as a row to LstChit. Coll then rebuilds count and totals for the bank, card and chit lists and
' writes net amounts into the payment boxes, so it runs after each added row and when the panel is
' closed with Escape.
Imports System.Data.SqlClient
Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Focus is set first so the sent F1 reaches this box and runs the F1 branch of
    ''' TxtChitCard_KeyDown, which opens the chit panel.
    ''' </summary>
    Private Sub TxtChitCard_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChitCard.DoubleClick
        TxtChitCard.Focus()
        SendKeys.Send("{F1}")
    End Sub

    Private Sub TxtChitCard_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtChitCard.KeyPress
        ' Every typed character is discarded, so the box only shows what Coll writes from the
        ' LstChit totals.
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter moves to the credit-card box, and F7 down to F3 jump to other payment inputs. F2 opens
    ''' the credit-card panel, F1 opens the chit panel and Escape hides FrameFinal; any other key is
    ''' marked handled.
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
            CboBank.Focus()
        ElseIf e.KeyCode = Keys.F2 Then
            FrameCreditCard.Visible = True
            ' For these company codes the credit-card panel starts at the card-detail box instead
            ' of the card combo; the same list is repeated in TxtCreditCard_DoubleClick and Coll.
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
        ' Paired with the Leave handler, which calls BackColorSk with 0.
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Each block clears its boxes before looping, so repeated calls recompute totals rather than
    ''' accumulate. In the bank and card lists column 2 is the amount and column 7 the charge.
    ''' </summary>
    Private Sub Coll()
        With LstBank
            Dim i As Integer
            TxtBankTotNos.Text = ""
            TxtBankCharges.Text = ""
            TxtBankTotAmt.Text = ""
            For i = 0 To .Items.Count - 1
                ' Ends equal to the item count; for an empty list the box stays blank.
                TxtBankTotNos.Text = i + 1
                ' Bank rows marked R subtract both amount and charge. Example: a row of 1000 with
                ' charge 10 and an R row of 200 with charge 5 give total 800, charges 5 and cheque
                ' "795.00".
                If UCase(Trim(.Items(i).SubItems(3).Text)) = "R" Then
                    TxtBankCharges.Text = Val(TxtBankCharges.Text) - Val(.Items(i).SubItems(7).Text)
                    TxtBankTotAmt.Text = Val(TxtBankTotAmt.Text) - Val(.Items(i).SubItems(2).Text)
                Else
                    TxtBankCharges.Text = Val(TxtBankCharges.Text) + Val(.Items(i).SubItems(7).Text)
                    TxtBankTotAmt.Text = Val(TxtBankTotAmt.Text) + Val(.Items(i).SubItems(2).Text)
                End If
            Next
            ' A net of zero, including an empty list where both boxes are blank and Val gives 0,
            ' leaves the payment box blank instead of "0.00".
            If Val(Val(TxtBankTotAmt.Text) - Val(TxtBankCharges.Text)) <> 0 Then
                TxtCheque.Text = Format(Val(Val(TxtBankTotAmt.Text) - Val(TxtBankCharges.Text)), "0.00")
            Else
                TxtCheque.Text = ""
            End If
        End With
        With LstCreditCard
            Dim i As Integer
            TxtCreditCardTotNos.Text = ""
            TxtCreditCardCharges.Text = ""
            TxtCreditCardTotAmt.Text = ""
            For i = 0 To .Items.Count - 1
                TxtCreditCardTotNos.Text = i + 1
                ' Card rows always add; there is no R case here.
                TxtCreditCardCharges.Text = Val(TxtCreditCardCharges.Text) + Val(.Items(i).SubItems(7).Text)
                TxtCreditCardTotAmt.Text = Val(TxtCreditCardTotAmt.Text) + Val(.Items(i).SubItems(2).Text)
            Next
            If Val(Val(TxtCreditCardTotAmt.Text) - Val(TxtCreditCardCharges.Text)) <> 0 Then
                TxtCreditCard.Text = Format(Val(Val(TxtCreditCardTotAmt.Text) - Val(TxtCreditCardCharges.Text)), "0.00")
            Else
                TxtCreditCard.Text = ""
            End If
        End With
        With LstChit
            Dim i As Integer
            TxtChitTotNos.Text = ""
            TxtChitTotAmt.Text = ""
            For i = 0 To .Items.Count - 1
                TxtChitTotNos.Text = i + 1
                ' Chit rows have no charge, and column 2 holds the CTotAmount written by
                ' TxtSavNo_KeyDown.
                TxtChitTotAmt.Text = Val(TxtChitTotAmt.Text) + Val(.Items(i).SubItems(2).Text)
            Next
            If Val(TxtChitTotAmt.Text) <> 0 Then
                TxtChitCard.Text = Format(Val(TxtChitTotAmt.Text), "0.00")
            Else
                TxtChitCard.Text = ""
            End If
            ' All three branches call FillChitScheme, so only company codes outside these lists
            ' skip it.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                FillChitScheme()
            ElseIf UCase(Trim(compcode)) = "SRRB8" Then
                FillChitScheme()
            ElseIf UCase(Trim(compcode)) = "SRRB1" Then
                FillChitScheme()
            End If
        End With
    End Sub
    ''' <summary>
    ''' Escape recomputes totals, hides the chit panels and calls the chit box key handler before
    ''' moving to cash. Enter looks up the slip.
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
            Dim SSQL As String
            Dim RsTran As SqlDataReader
            Dim RsOrd As SqlDataReader
            Dim TranDate As String
            TxtSavNo.Text = ""
            ' With RadioNew the date is the latest CurDate of ProjectCode 4 in DateSession;
            ' otherwise, or when no row is read, it is the bill date.
            If RadioNew.Checked = True Then
                RsTran = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
                If RsTran.Read Then
                    TranDate = Format(RsTran!Dates, "dd/MMM/yyyy")
                Else
                    TranDate = Format(DtpBillDate.Value, "dd/MMM/yyyy")
                End If
            Else
                TranDate = Format(DtpBillDate.Value, "dd/MMM/yyyy")
            End If
            ' The date becomes a SQL fragment that compares ClosedDate with a dd/MMM/yyyy string.
            TranDate = " and isnull(ClosedDate,'')='" & Trim(TranDate) & "' "
            ' The branch number is the text after the backtick in CboBranch, so "Main`12" gives
            ' 12. With no backtick InStr returns 0, Mid starts at 1 and Val reads the whole text.
            SSQL = "Select (select top 1 schemename from " & MAINDB & ".Dbo.Scheme where schemecode=D.Schemecode) SchemeName,* from " & TRANDB & ".Dbo.SavMaster D where isnull(de,'')<>'Y' and isnull(CashPaid,'')<>'Y'  and isnull(Closed,'')='Y' and isnull(OnRefNo,0)=0  and CBranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and CRecIssNo=" & Val(TxtSlipNo.Text) & TranDate
            RsOrd = SKDATA(SSQL, MainCon)
            ' Only the first matching record's SavNo is filled in; the user confirms it with Enter
            ' in TxtSavNo.
            If RsOrd.Read Then
                TxtSavNo.Text = Trim(RsOrd!SavNo & "")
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

    Private Sub TxtChitCard_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtChitCard.TextChanged

    End Sub

    Private Sub TxtSavNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSavNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtSavNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSavNo.KeyDown
        If e.KeyCode = Keys.Enter Then

            With LstChit
                ' A blank or zero slip, or a blank savings number, stops before any lookup.
                If Val(Trim(TxtSlipNo.Text)) = 0 Then
                    MsgBox("Invalid Slip No")
                    Exit Sub
                End If
                If Trim(TxtSavNo.Text) = "" Then
                    MsgBox("Invalid Savings No")
                    Exit Sub
                End If
                Dim strsql As String
                strsql = ""
                Dim CAcc As Double = 0
                ' The closing account code comes from paramcontrol. A missing row or null value
                ' leaves it 0, which stops the entry and returns focus to the slip box.
                strsql = "select * from paramcontrol where paramcode='SAVINGSCLOSINGCODE'"
                Dim RscAcc As SqlDataReader = SKDATA(strsql, MainCon)
                If RscAcc.Read Then
                    If Not RscAcc!paramlong Is DBNull.Value Then
                        CAcc = RscAcc!ParamLong
                    End If
                End If
                If Val(CAcc) = 0 Then
                    MsgBox("Please Fill ParamControl Set SAVINGS CLOSING Account Code")
                    TxtSlipNo.Focus()
                    Exit Sub
                End If
                strsql = ""
                Dim i As Integer
                ' A savings number already in column 1 of LstChit, compared trimmed and
                ' case-insensitively, is rejected so it cannot be counted twice.
                For i = 0 To .Items.Count - 1
                    If UCase(Trim(.Items(i).SubItems(1).Text)) = UCase(Trim(TxtSavNo.Text)) Then
                        MsgBox("This Savings No Already Called")
                        Exit Sub
                    End If
                Next
                Dim RsTran As SqlDataReader
                Dim RsOrd As SqlDataReader
                Dim TranDate As String
                If RadioNew.Checked = True Then
                    RsTran = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
                    If RsTran.Read Then
                        TranDate = Format(RsTran!Dates, "dd/MMM/yyyy")
                    Else
                        TranDate = Format(DtpBillDate.Value, "dd/MMM/yyyy")
                    End If
                Else
                    TranDate = Format(DtpBillDate.Value, "dd/MMM/yyyy")
                End If
                TranDate = " and isnull(ClosedDate,'')='" & Trim(TranDate) & "' "
                ' This repeats the slip lookup, including its CashPaid filter, and also matches
                ' SavNo. The quote doubling keeps the typed SavNo inside its string literal.
                strsql = "Select (select top 1 schemename from " & MAINDB & ".Dbo.Scheme where schemecode=D.Schemecode) SchemeName,* from " & TRANDB & ".Dbo.SavMaster D where isnull(de,'')<>'Y' and isnull(CashPaid,'')<>'Y' and isnull(Closed,'')='Y' and isnull(OnRefNo,0)=0 and SavNo='" & Replace(Trim(TxtSavNo.Text), "'", "''") & "' and CBranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and CRecIssNo=" & Val(TxtSlipNo.Text) & TranDate
                RsOrd = SKDATA(strsql, MainCon)
                If RsOrd.Read Then
                    ' The CStr values passed to SubItems.Add are overwritten by each .Text
                    ' assignment. The resulting columns are 0 row number, then 1 SavNo, 2 total, 3
                    ' "I", 4 interest and 5 amount. They continue with 6 scheme name, 7 scheme
                    ' code, 8 closing account, 9 slip no, 10 "CH" and 11 DiffAmt.
                    .Items.Add(CStr(.Items.Count + 1))
                    .Items(.Items.Count - 1).SubItems.Add(CStr(0)).Text = Trim(TxtSavNo.Text)
                    .Items(.Items.Count - 1).SubItems.Add(CStr(1)).Text = Format(Val(RsOrd!CTotAmount & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(CStr(2)).Text = "I"
                    .Items(.Items.Count - 1).SubItems.Add(CStr(3)).Text = Format(Val(RsOrd!CInterestAmt & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(CStr(4)).Text = Format(Val(RsOrd!CAmount & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(CStr(5)).Text = Trim(RsOrd!schemename & "")
                    .Items(.Items.Count - 1).SubItems.Add(CStr(6)).Text = Val(RsOrd!schemecode & "")
                    .Items(.Items.Count - 1).SubItems.Add(CStr(7)).Text = Val(CAcc)
                    .Items(.Items.Count - 1).SubItems.Add(CStr(8)).Text = Val(Trim(TxtSlipNo.Text))
                    .Items(.Items.Count - 1).SubItems.Add(CStr(9)).Text = "CH"
                    .Items(.Items.Count - 1).SubItems.Add(CStr(10)).Text = Format(Val(RsOrd!DiffAmt & ""), "0.00")
                    ' The customer code is taken from the savings record, and the customer box's
                    ' key handler is run with this same Enter event before the slip box is cleared
                    ' for the next slip.
                    TxtCusCode.Text = Val(RsOrd!CusCode & "")
                    Call Coll()
                    TxtSlipNo.Text = ""
                    TxtCusCode_KeyDown(TxtCusCode, e)
                    TxtSlipNo.Focus()
                Else
                    MsgBox("Invalid Savings")
                End If
            End With
        ElseIf e.KeyCode = Keys.Escape Then
            ' Same close sequence as Escape in the slip box, except focus is left wherever
            ' TxtChitCard_KeyDown puts it.
            Call Coll()
            FrameChit.Visible = False
            MsfChit.Visible = False
            MsfChitWas.Visible = False
            Call TxtChitCard_KeyDown(TxtChitCard, E1)
        End If
    End Sub
    Private Sub TxtSavNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSavNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub Button5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' The form is minimized rather than closed, and MainForm.ViewSet is then called.
        Me.WindowState = FormWindowState.Minimized
        My.Forms.MainForm.ViewSet()
    End Sub

    Private Sub TxtSavNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSavNo.TextChanged

    End Sub

    Private Sub TxtCreditCard_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCard.DoubleClick
        ' Focus moves before F2 is sent, so the key goes to the card-detail box or card combo
        ' rather than to this box.
        If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
            TxtCardDet.Focus()
        Else
            CboCreditCard.Focus()
        End If
        SendKeys.Send("{F2}")
    End Sub

    Private Sub TxtCreditCard_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCard.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboCreditCard_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCreditCard.Enter
        BackColorSk(sender, 1)
    End Sub
End Class
