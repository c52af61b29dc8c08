' Lets the user pick closed savings accounts by slip number and add them as rows to LstChit on the
' estimate form. F1 on TxtChitCard, or a double-click that sends F1, shows the chit frame and
' moves focus to TxtSlipNo. Enter there finds the matching savings number in SavMaster and fills
' TxtSavNo. Enter on TxtSavNo checks the record again, adds a list row and passes the customer
' code on to TxtCusCode_KeyDown. Escape from either field hides the chit frame and grids and calls
' Coll.
Imports System.Data.SqlClient
Partial Public Class FrmEstimate
    Inherits System.Windows.Forms.Form

    Private Sub TxtChitCard_DoubleClick(sender As Object, e As EventArgs) Handles TxtChitCard.DoubleClick
        TxtChitCard.Focus()
        ' Sending F1 runs the F1 branch of TxtChitCard_KeyDown, so a double-click and the key open
        ' the frame the same way.
        SendKeys.Send("{F1}")
    End Sub

    Private Sub TxtChitCard_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtChitCard.KeyDown
        ' Enter and F2 to F7 return without setting Handled, so the form's own handling of these
        ' keys still happens.
        If e.KeyCode = Keys.Enter Then Exit Sub
        If e.KeyCode = Keys.F7 Then Exit Sub
        If e.KeyCode = Keys.F6 Then Exit Sub
        If e.KeyCode = Keys.F5 Then Exit Sub
        If e.KeyCode = Keys.F4 Then Exit Sub
        If e.KeyCode = Keys.F3 Then Exit Sub
        If e.KeyCode = Keys.F2 Then Exit Sub
        If e.KeyCode = Keys.F1 Then
            FrameChit.Visible = True
            MsfChit.Visible = True

            TxtSlipNo.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            FrameFinal.Visible = False

        Else
            ' Any other key is swallowed. Handled in KeyDown does not stop the character reaching
            ' KeyPress, which is why KeyPress below also sets Handled.
            e.Handled = True
        End If

    End Sub
    Private Sub TxtChitCard_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtChitCard.KeyPress
        e.Handled = True

    End Sub
    Private Sub TxtChitCard_Leave(sender As Object, e As EventArgs) Handles TxtChitCard.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtChitDiscount_Enter(sender As Object, e As EventArgs) Handles TxtChitDiscount.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtChitDiscount_Leave(sender As Object, e As EventArgs) Handles TxtChitDiscount.Leave
        BackColorSk(sender, 0)

    End Sub

    Private Sub TxtChitDiscount_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtChitDiscount.KeyDown
        ' KeyDown and KeyPress both mark every key handled, so the discount box can't be edited
        ' from the keyboard.
        e.Handled = True
    End Sub

    Private Sub TxtChitDiscount_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtChitDiscount.KeyPress
        e.Handled = True

    End Sub
    Private Sub TxtSlipNo_Enter(sender As Object, e As EventArgs) Handles TxtSlipNo.Enter
        BackColorSk(sender, 1)

    End Sub

    Private Sub TxtSlipNo_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtSlipNo.KeyDown
        If e.KeyCode = Keys.Escape Then
            Coll()
            FrameChit.Visible = False
            MsfChit.Visible = False
            MsfChitWas.Visible = False
            ' E1 is passed as the event argument to reuse the chit-card key handler after the
            ' frame closes.
            TxtChitCard_KeyDown(TxtChitCard, E1)
            TxtStaffName.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            TxtSavNo.Text = ""
            Dim rs As SqlDataReader, rsChit As SqlDataReader
            Dim BillDates As String, Billdate As String
            ' With RadioNew checked, the closing date is the latest CurDate for ProjectCode 4.
            ' Otherwise the picker's date is used. Either way it is formatted as text to match
            ' ClosedDate.
            If RadioNew.Checked = True Then
                rs = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
                If rs.Read Then BillDates = Format(rs!Dates, "dd/MMM/yyyy") Else BillDates = Format(DtpBillDate.Value, "dd/MMM/yyyy")
                rs.Close()
            Else
                BillDates = Format(DtpBillDate.Value, "dd/MMM/yyyy")
            End If
            Billdate = " and isnull(ClosedDate,'')='" & Trim(BillDates) & "' "
            ' The branch code is the number after the backtick in the combo text: "Main`3" gives
            ' InStr 5, Mid from 6, then "3", which is 3. The query only matches rows that are
            ' closed, not cash-paid, not deleted and not yet referenced. Only the first matching
            ' SavNo is taken.
            rsChit = SKDATA("Select (select top 1 schemename from " & MAINDB & ".Dbo.Scheme where schemecode=D.Schemecode) SchemeName,* from " & TRANDB & ".Dbo.SavMaster D where isnull(de,'')<>'Y' and isnull(CashPaid,'')<>'Y'  and isnull(Closed,'')='Y' and isnull(OnRefNo,0)=0  and CBranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and CRecIssNo=" & Val(TxtSlipNo.Text) & " " & Billdate, MainCon)
            If rsChit.Read Then
                TxtSavNo.Text = Trim(rsChit!SavNo & "")
                rsChit.Close()
            Else
                rsChit.Close()
                MsgBox("Invalid SlipNo")
                Exit Sub

            End If
            TxtSavNo.Focus()

        End If
    End Sub
    Private Sub TxtSlipNo_Leave(sender As Object, e As EventArgs) Handles TxtSlipNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtSavNo_Enter(sender As Object, e As EventArgs) Handles TxtSavNo.Enter
        BackColorSk(sender, 1)
        ' Selecting the whole text lets a newly typed savings number replace the one filled in
        ' from the slip lookup.
        TxtSavNo.SelectionStart = 0
        TxtSavNo.SelectionLength = Len(TxtSavNo.Text)
    End Sub

    Private Sub TxtSavNo_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtSavNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim LstV As ListView
            LstV = Me.LstChit
            Dim rs As SqlDataReader, rsCmi As SqlDataReader, strSql As String, CmiVal As Double
            Dim BillDates As String, Billdate As String, Cnt As Integer
            Dim rsChit As SqlDataReader


            If Val(Trim(TxtSlipNo.Text)) = 0 Then
                MsgBox("Invalid Slip No")
                Exit Sub

            ElseIf Trim(TxtSavNo.Text) = "" Then
                MsgBox("Invalid Savings No")
                Exit Sub

            End If
            strSql = ""
            CmiVal = 0
            strSql = "select * from paramcontrol where paramcode='SAVINGSCLOSINGCODE'"
            rsCmi = SKDATA(strSql, MainCon)
            If rsCmi.Read Then
                ' A missing or null ParamLong leaves CmiVal at 0, which the next check rejects.
                If rsCmi!paramlong IsNot DBNull.Value Then CmiVal = rsCmi!ParamLong
            End If
            rsCmi.Close()
            If Val(CmiVal) = 0 Then
                MsgBox("Please Fill ParamControl Set SAVINGS CLOSING Account Code")
                TxtSlipNo.Focus()

                Exit Sub

            End If


            strSql = ""
            For Cnt = 0 To LstV.Items.Count - 1
                ' SubItems(1) holds the savings number, since SubItems(0) is the serial text. The
                ' comparison ignores case and surrounding spaces.
                If UCase(Trim(LstV.Items(Cnt).SubItems(1).Text)) = UCase(Trim(TxtSavNo.Text)) Then
                    MsgBox("This Savings No Already Called")
                    Exit Sub

                End If
            Next

            If RadioNew.Checked = True Then
                rs = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
                If rs.Read Then BillDates = Format(rs!Dates, "dd/MMM/yyyy") Else BillDates = Format(DtpBillDate.Value, "dd/MMM/yyyy")
                rs.Close()
            Else
                BillDates = Format(DtpBillDate.Value, "dd/MMM/yyyy")
            End If


            Billdate = " and isnull(ClosedDate,'')='" & Trim(BillDates) & "' "

            ' Unlike the slip lookup, this repeats every filter and also pins SavNo, with quotes
            ' doubled. A savings number typed by hand must therefore belong to the same slip,
            ' branch and date.
            rsChit = SKDATA("Select (select top 1 schemename from " & MAINDB & ".Dbo.Scheme where schemecode=D.Schemecode) SchemeName,* from " & TRANDB & ".Dbo.SavMaster D where isnull(de,'')<>'Y' and isnull(CashPaid,'')<>'Y'  and isnull(Closed,'')='Y' and isnull(OnRefNo,0)=0 and SavNo='" & Replace(Trim(TxtSavNo.Text), "'", "''") & "' and CBranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and CRecIssNo=" & Val(TxtSlipNo.Text) & Billdate, MainCon)
            If rsChit.Read Then
                ' The item text is the next serial number; the third row added gets "3".
                LstV.Items.Add(LstV.Items.Count + 1)
                ' The number passed to Add becomes text that is overwritten at once, so each
                ' column's position comes only from the order of these calls.
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(0).Text = Trim(TxtSavNo.Text)
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(1).Text = Format(Val(rsChit!CTotAmount & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(2).Text = "I"
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(3).Text = Format(Val(rsChit!CInterestAmt & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(4).Text = Format(Val(rsChit!CAmount & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(5).Text = Trim(rsChit!schemename & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(6).Text = Val(rsChit!schemecode & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(7).Text = Val(CmiVal)
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(8).Text = Val(Trim(TxtSlipNo.Text))
                ' The row ends with the closing account code from ParamControl, the slip number,
                ' the fixed "CH" tag and the difference amount.
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(9).Text = "CH"
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(10).Text = Format(Val(rsChit!DiffAmt & ""), "0.00")
                ' CusCode must be read before the reader closes. Closing it before Coll and
                ' TxtCusCode_KeyDown frees MainCon for any commands those calls run.
                TxtCusCode.Text = Val(rsChit!CusCode & "")
                rsChit.Close()
                Coll()
                TxtSlipNo.Text = ""
                ' The same Enter event is forwarded so the customer-code handler loads that
                ' customer. Clearing and refocusing the slip box readies it for the next slip.
                TxtCusCode_KeyDown(TxtCusCode, e)
                TxtSlipNo.Focus()
            Else
                rsChit.Close()
                MsgBox("Invalid Savings")

            End If
            LstV = Nothing
        ElseIf e.KeyCode = Keys.Escape Then
            Coll()
            FrameChit.Visible = False
            MsfChit.Visible = False
            MsfChitWas.Visible = False
            ' Escape here closes the frame like TxtSlipNo's Escape does, but does not move focus
            ' to TxtStaffName.
            TxtChitCard_KeyDown(TxtChitCard, E1)
        End If


    End Sub

End Class
