' Handles the chit (savings) and credit-card parts of the order's final payment panel. Key
' handlers on TxtChitCard and TxtCreditCard move focus between payment fields by function key,
' where F1 opens the chit frame and F2 opens the credit-card frame. In the chit frame, a slip
' number is looked up in SavMaster. Enter on the savings number then validates it, checks for
' duplicates and appends a row to LstChit. Coll rebuilds the bank, credit-card and chit totals
' from their lists, and it runs after each added row and on Escape before the frame closes.
Imports System.Data.SqlClient

Partial Public Class FrmOrderEstimate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Focuses the box and sends F1, so TxtChitCard_KeyDown opens the chit frame just as pressing
    ''' F1 would.
    ''' </summary>
    Private Sub TxtChitCard_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChitCard.DoubleClick
        TxtChitCard.Focus()
        SendKeys.Send("{F1}")
    End Sub
    Private Sub TxtChitCard_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtChitCard.KeyPress
        ' Swallows every typed character, so the chit amount can only be filled by Coll from the
        ' LstChit rows.
        e.Handled = True
    End Sub
  
    ''' <summary>
    ''' Function-key map shared in shape with TxtCreditCard_KeyDown; only Enter differs. Escape
    ''' handlers in the chit and credit-card frames also call this method directly.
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
            CboCreditCard.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            FrameChit.Visible = True
            TxtSlipNo.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            FrameFinal.Visible = False
        Else
            ' Any other key is marked handled; typed characters are already blocked by the
            ' KeyPress handler.
            e.Handled = True
        End If
    End Sub

    Private Sub TxtSlipNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSlipNo.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Each block clears its summary boxes and then accumulates through Val of the box's own text,
    ''' so the running total lives in the text box itself. An empty list leaves every box blank.
    ''' </summary>
    Private Sub Coll()
        With LstBank
            TxtBankTotNos.Text = ""
            TxtBankCharges.Text = ""
            TxtBankTotAmt.Text = ""

            Dim I As Integer = -1
            For I = 0 To .Items.Count - 1
                ' Rewritten on every pass, so it ends equal to the row count.
                TxtBankTotNos.Text = I + 1
                ' Rows marked R in column 3 are subtracted. For example, a row of 1000 with charge
                ' 10 and an R row of 200 with charge 0 give a total of 800, charges of 10 and a
                ' cheque of 790.00.
                If UCase(Trim(.Items(I).SubItems(3).Text)) = "R" Then
                    TxtBankCharges.Text = Val(TxtBankCharges.Text) - Val(.Items(I).SubItems(7).Text)
                    TxtBankTotAmt.Text = Val(TxtBankTotAmt.Text) - Val(.Items(I).SubItems(2).Text)
                Else
                    TxtBankCharges.Text = Val(TxtBankCharges.Text) + Val(.Items(I).SubItems(7).Text)
                    TxtBankTotAmt.Text = Val(TxtBankTotAmt.Text) + Val(.Items(I).SubItems(2).Text)
                End If
            Next
            ' The net is the total minus charges; a zero net leaves TxtCheque blank rather than
            ' showing 0.00.
            If Val(Val(TxtBankTotAmt.Text) - Val(TxtBankCharges.Text)) <> 0 Then
                TxtCheque.Text = Format(Val(Val(TxtBankTotAmt.Text) - Val(TxtBankCharges.Text)), "0.00")
            Else
                TxtCheque.Text = ""
            End If
        End With

        With LstCreditCard
            TxtCreditCardTotNos.Text = ""
            TxtCreditCardCharges.Text = ""
            TxtCreditCardTotAmt.Text = ""
            Dim I As Integer = -1
            For I = 0 To .Items.Count - 1
                TxtCreditCardTotNos.Text = I + 1
                ' Credit-card rows are all added, with no R reversal, and the net is again amount
                ' minus charges.
                TxtCreditCardCharges.Text = Val(TxtCreditCardCharges.Text) + Val(.Items(I).SubItems(7).Text)
                TxtCreditCardTotAmt.Text = Val(TxtCreditCardTotAmt.Text) + Val(.Items(I).SubItems(2).Text)
            Next
            If Val(Val(TxtCreditCardTotAmt.Text) - Val(TxtCreditCardCharges.Text)) <> 0 Then
                TxtCreditCard.Text = Format(Val(Val(TxtCreditCardTotAmt.Text) - Val(TxtCreditCardCharges.Text)), "0.00")
            Else
                TxtCreditCard.Text = ""
            End If
        End With

        With LstChit
            TxtChitTotNos.Text = ""
            TxtChitTotAmt.Text = ""
            Dim I As Integer = -1
            For I = 0 To .Items.Count - 1
                TxtChitTotNos.Text = I + 1
                ' Column 2 holds CTotAmount as written by TxtSavNo_KeyDown; chit rows carry no
                ' charges.
                TxtChitTotAmt.Text = Val(TxtChitTotAmt.Text) + Val(.Items(I).SubItems(2).Text)
            Next
            If Val(TxtChitTotAmt.Text) <> 0 Then
                TxtChitCard.Text = Format(Val(TxtChitTotAmt.Text), "0.00")
            Else
                TxtChitCard.Text = ""
            End If
        End With
    End Sub

    ''' <summary>
    ''' Escape recalculates totals, hides the frame, runs the chit key handler and moves to TxtCash.
    ''' Enter looks up the slip and fills TxtSavNo.
    ''' </summary>
    Private Sub TxtSlipNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSlipNo.KeyDown
        If e.KeyCode = Keys.Escape Then
            Coll()
            FrameChit.Visible = False
            TxtChitCard_KeyDown(TxtChitCard, E1)
            TxtCash.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            Dim rssav As SqlDataReader
            TxtSavNo.Text = ""
            ' The branch code is the CboBranch text after the backtick, passed through Val. A
            ' non-numeric slip becomes 0. The filter keeps closed, unpaid, undeleted records with
            ' OnRefNo 0, and only the first row's SavNo is used.
            rssav = SKDATA("Select (select top 1 schemename from " & MAINDB & ".Dbo.Scheme where schemecode=D.Schemecode) SchemeName,* from " & TRANDB & ".Dbo.SavMaster D where isnull(de,'')<>'Y' and isnull(CashPaid,'')<>'Y'  and isnull(Closed,'')='Y' and isnull(OnRefNo,0)=0 " & _
            " and CBranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and CRecIssNo=" & Val(TxtSlipNo.Text) & "", MainCon)
            If rssav.Read Then
                TxtSavNo.Text = Trim(rssav!SavNo & "")
            Else
                ' With no match, TxtSavNo stays blank and focus stays on the slip box.
                MsgBox("Invalid SlipNo")
                Exit Sub
            End If
            TxtSavNo.Focus()
        End If
    End Sub

    Private Sub TxtSlipNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSlipNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtChitCard_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChitCard.TextChanged

    End Sub


    Private Sub TxtSavNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSavNo.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtSavNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSavNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            With LstChit
                ' Checks run in this order: slip number, savings number, closing account code,
                ' duplicate row, then the database match. Each failure exits before anything is
                ' added.
                If Val(Trim(TxtSlipNo.Text)) = 0 Then
                    MsgBox("Invalid Slip No")
                    Exit Sub
                End If
                If Trim(TxtSavNo.Text) = "" Then
                    MsgBox("Invalid Savings No")
                    Exit Sub
                End If
                Dim CLOSEACCODE As Double = 0
                Dim Query As String = ""
                ' A missing row or a null ParamLong leaves the code at 0, which stops entry.
                Query = "select * from paramcontrol where paramcode='SAVINGSCLOSINGCODE'"
                Dim RsParamcontrol As SqlDataReader = SKDATA(Query, MainCon)
                If RsParamcontrol.Read Then
                    If Not RsParamcontrol!paramlong Is DBNull.Value Then
                        CLOSEACCODE = RsParamcontrol!ParamLong
                    End If
                End If

                If Val(CLOSEACCODE) = 0 Then
                    MsgBox("Please Fill ParamControl Set SAVINGS CLOSING Account Code")
                    TxtSlipNo.Focus()
                    Exit Sub
                End If

                Query = ""
                Dim I As Integer = -1
                ' Column 1 holds the savings number, so the same savings number can't be added
                ' twice, whatever its letter case.
                For I = 0 To .Items.Count - 1
                    If UCase(Trim(.Items(I).SubItems(1).Text)) = UCase(Trim(TxtSavNo.Text)) Then
                        MsgBox("This Savings No Already Called")
                        Exit Sub
                    End If
                Next
                Dim rssav As SqlDataReader
                ' Uses the same filter as the slip lookup plus SavNo, with quotes doubled, so the
                ' savings number must belong to this slip and branch.
                rssav = SKDATA("Select (select top 1 schemename from " & MAINDB & ".Dbo.Scheme where schemecode=D.Schemecode) SchemeName,* from " & TRANDB & ".Dbo.SavMaster D where isnull(de,'')<>'Y' and isnull(CashPaid,'')<>'Y' and isnull(Closed,'')='Y' and isnull(OnRefNo,0)=0 and SavNo='" & Replace(Trim(TxtSavNo.Text), "'", "''") & "' and CBranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and CRecIssNo=" & Val(TxtSlipNo.Text) & "", MainCon)
                If rssav.Read = True Then
                    ' The row text is the row number. SubItems.Add creates a subitem from its
                    ' argument, and the Text assignment then replaces it. The resulting columns
                    ' are 1 savings number, 2 total, 3 "I", 4 interest, 5 amount, 6 scheme name, 7
                    ' scheme code, 8 closing account, 9 slip, 10 "CH" and 11 DiffAmt.
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(TxtSavNo.Text)
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Format(Val(rssav!CTotAmount & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = "I"
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = Format(Val(rssav!CInterestAmt & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Format(Val(rssav!CAmount & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(rssav!schemename & "")
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = Val(rssav!schemecode & "")
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = Val(CLOSEACCODE)
                    .Items(.Items.Count - 1).SubItems.Add(8).Text = Val(Trim(TxtSlipNo.Text))
                    .Items(.Items.Count - 1).SubItems.Add(9).Text = "CH"
                    .Items(.Items.Count - 1).SubItems.Add(10).Text = Format(Val(rssav!DiffAmt & ""), "0.00")
                    ' After the row is added, totals are rebuilt and the slip is cleared. The
                    ' record's CusCode is passed to TxtCusCode_KeyDown with the same Enter event,
                    ' and focus returns to the slip box for the next entry.
                    Coll()
                    TxtSlipNo.Text = ""
                    TxtCusCode.Text = Val(rssav!CusCode & "")
                    TxtCusCode_KeyDown(TxtCusCode, e)
                    TxtSlipNo.Focus()
                Else
                    MsgBox("Invalid Savings")
                End If
            End With
            
        ElseIf e.KeyCode = Keys.Escape Then
            ' Unlike Escape on the slip box, this path does not move focus to TxtCash.
            Coll()
            FrameChit.Visible = False
            TxtChitCard_KeyDown(TxtChitCard, E1)

        End If
    End Sub

    Private Sub TxtSavNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSavNo.Leave
        BackColorSk(sender, 0)
    End Sub


    ''' <summary>
    ''' Minimises this form and calls MainForm.ViewSet.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub TxtSavNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSavNo.TextChanged

    End Sub

    ''' <summary>
    ''' While the frame is hidden, the combo can't take focus, so the sent F2 reaches
    ''' TxtCreditCard_KeyDown, which shows the frame and focuses the combo.
    ''' </summary>
    Private Sub TxtCreditCard_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCard.DoubleClick
        CboCreditCard.Focus()
        SendKeys.Send("{F2}")
    End Sub

    Private Sub TxtCreditCard_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCard.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboCreditCard_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCreditCard.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboCreditCard_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCreditCard.KeyDown
        If e.KeyCode = Keys.Escape Then
            Coll()
            FrameCreditCard.Visible = False
            TxtCreditCard_KeyDown(TxtCreditCard, E1)
        ElseIf e.KeyCode = Keys.Enter Then
            ' Combo entries have the form name`code; text without a backtick is rejected.
            If InStr(Trim(CboCreditCard.Text), "`") = 0 Then
                MsgBox("Invalid Credit Card Name")
                Exit Sub
            End If
            TxtCreditCardCharge.Text = ""
            Dim rsbank As SqlDataReader
            ' The text before the backtick matches BankName and the text after matches BankAcCode.
            ' In each row, a nonzero CommPer wins over Commission, for example "2%" versus "15",
            ' and a later row overwrites an earlier one.
            rsbank = SKDATA("Select * from BankMaster with (nolock) where BankName='" & Replace(Trim(Mid(Trim(CboCreditCard.Text), 1, InStr(Trim(CboCreditCard.Text), "`") - 1)), "'", "''") & "' and BankAcCode=" & Val(Trim(Mid(Trim(CboCreditCard.Text), InStr(Trim(CboCreditCard.Text), "`") + 1))) & "", MainCon)
            Do While rsbank.Read
                If Val(rsbank!Commper & "") <> 0 Then
                    TxtCreditCardCharge.Text = Val(rsbank!CommPer & "") & "%"
                ElseIf Val(rsbank!Commission & "") <> 0 Then
                    TxtCreditCardCharge.Text = Val(rsbank!Commission & "")
                End If
            Loop
            TxtCreditCardNo.Text = ""
            TxtCreditCardAmt.Text = ""
            TxtCreditCardNo.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Refills the combo with active BankMaster rows that have a nonzero BankAcCode and
            ' flag R or CH, sorted by name. When the CREDITCARDCODES text is not blank, it is
            ' inserted as an IN list on Code.
            CboCreditCard = FillComboBox1(CboCreditCard, "Select BankName Name,BankAcCode code from BankMaster with (nolock) where isnull(Active,'')<>'N' and isnull(BankAcCode,0)<>0 and isnull(flag,'') in('R','CH') " & IIf(Trim(SKPARAMCONTROL("CREDITCARDCODES", "ParamText")) = "", "", " and isnull(Code,0) in(" & Trim(SKPARAMCONTROL("CREDITCARDCODES", "ParamText")) & ")") & " order by BankName", MainCon, "", 1)
        End If
    End Sub
    ''' <summary>
    ''' Enter and F7 both go to TxtCash; the other keys match the chit box map.
    ''' </summary>
    Private Sub TxtCreditCard_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCreditCard.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtCash.Focus()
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
            CboCreditCard.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            FrameChit.Visible = True
            TxtSlipNo.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            FrameFinal.Visible = False
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCreditCard_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCard.Leave
        BackColorSk(sender, 0)
    End Sub
  
    Private Sub TxtCreditCardAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardAmt.Enter
        BackColorSk(sender, 1)
    End Sub
End Class
