' Handles keyboard and editor events on the sales form for picking a customer from a popup grid,
' choosing a branch, typing tag numbers, ticking advance amounts and checking a gift voucher.
' Choosing a customer fills the name, address list, tax IDs and customer code, then uses that code
' to show the outstanding balance and whether an open savings account exists. Advance rows are
' toggled in MsfAdvance and totalled by calcAdv into the form-level RecTotal and TxtAdvance.
' Voucher validation leaves its result in the form-level VouDueDate, VouStaffCode and VouCusCode
' fields.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid

Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

#Region "CusFlx1 Event"
    ''' <summary>
    ''' Escape closes the customer popup grid and returns focus to TxtCell. Enter loads the selected
    ''' row's customer into the form's fields.
    ''' </summary>
    Private Sub CusFlx1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CusFlx1.KeyDown
        Dim Rs As SqlDataReader
        Dim Str As String
        If e.KeyCode = Keys.Escape Then
            CusFlx1.Visible = False
            TxtCell.Focus()
            Exit Sub
        End If
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            With CusFlx1
                ' A row is used only when column 1 is not blank and column 2 holds a positive
                ' numeric customer code; otherwise Enter does nothing.
                If Trim(.Item(.Row, 1)) <> "" And Val(.Item(.Row, 2)) > 0 Then
                    ' Val keeps the code numeric inside the SQL text, and customers marked deleted
                    ' (de = 'Y') are excluded.
                    Rs = SKDATA("Select * from customer with (nolock) where cuscode=" & Val(.Item(.Row, 2)) & " and isnull(de,'')<>'Y'", MainCon)
                    If Rs.Read() Then
                        TxtPrivilegeID.Text = Trim(Rs("PrivilegeID") & "")
                        TxtCusID.Text = Trim(Rs("oper_ShName") & "")
                        ' A salutation gets a trailing period before the name, so "Mr" and "Ravi"
                        ' give "Mr.Ravi"; a blank salutation adds nothing.
                        TxtNames.Text = IIf(Trim(Rs("Salutation") & "") = "", "", Trim(Rs("Salutation") & "") & ".") & Trim(Rs("CusName") & "")
                        With LstAddress
                            .Items.Clear()
                            Str = ""
                            Str = Trim(Rs("Sof") & "")
                            If Trim(Str) <> "" Then
                                .Items.Add(Str)
                            End If
                            Str = Trim(Rs("DoorNo") & "")
                            ' DoorNo and Add1 share one list line joined by ", "; when DoorNo is
                            ' blank, Add1 stands alone.
                            If Trim(Str) <> "" Then Str = Str & ", "
                            Str = Str & Trim(Rs("Add1") & "")
                            If Trim(Str) <> "" Then
                                .Items.Add(Str)
                            End If
                            Str = Trim(Rs("Add2") & "")
                            If Trim(Str) <> "" Then
                                .Items.Add(Str)
                            End If
                            Str = Trim(Rs("Add3") & "")
                            If Trim(Str) <> "" Then
                                .Items.Add(Str)
                            End If
                            Str = Trim(Rs("Area") & "")
                            If Trim(Str) <> "" Then
                                .Items.Add(Str)
                            End If
                            ' City and Pincode are joined by a space, so when both are blank the
                            ' result is " ", which the Trim test below treats as empty and skips.
                            Str = Trim(Rs("City") & "") & " " & Trim(Rs("Pincode") & "")
                            If Trim(Str) <> "" Then
                                .Items.Add(Str)
                            End If
                            Str = Trim(Rs("Phone") & "")
                            If Trim(Str) <> "" Then
                                .Items.Add(Str)
                            End If
                            Str = Trim(Rs("Cell") & "")
                            If Trim(Str) <> "" Then
                                .Items.Add(Str)
                            End If
                            Str = Trim(Rs("Email") & "")
                            If Trim(Str) <> "" Then
                                .Items.Add(Str)
                            End If
                            Str = Trim(Rs("TinNo") & "")
                            If Trim(Str) <> "" Then
                                .Items.Add(Str)
                            End If
                            Str = Trim(Rs("PanNo") & "")
                            If Trim(Str) <> "" Then
                                .Items.Add(Str)
                            End If
                            Str = Trim(Rs("GstNos") & "")
                            If Trim(Str) <> "" Then
                                .Items.Add(Str)
                            End If
                        End With
                        TxtPanNo1.Text = Trim(Rs("Panno") & "")
                        TxtPanNo.Text = Trim(Rs("Panno") & "")
                        TxtAadharNo.Text = Trim(Rs("AadharNo") & "")
                        TxtGSTNo.Text = Trim(Rs("GstNos") & "")
                        ' The balance and savings queries below read the code back from
                        ' TxtCusCode, so it must be filled first.
                        TxtCusCode.Text = Val(Rs("CusCode") & "")
                        TxtCrOpeBalance.Text = ""
                        ' Issues (RecIss = 'I') add and all other entries subtract, so issues of
                        ' 500 and a receipt of 200 give 300. The HAVING clause returns no row when
                        ' the net is zero, which leaves TxtCrOpeBalance blank.
                        Rs = SKDATA("Select sum(case when RecIss='I' then Amount else -Amount end) Amount from OutStanding with (nolock) where isnull(de,'')<>'Y' and CusCode=" & Val(TxtCusCode.Text) & " having isnull(sum(case when RecIss='I' then Amount else -Amount end),0)<>0 ", TranCon)
                        If Rs.Read() Then
                            TxtCrOpeBalance.Text = Format(Val(Rs("Amount") & ""), "0.00")
                            ' A positive net is shown in red and a negative one in green.
                            If Val(TxtCrOpeBalance.Text) > 0 Then
                                TxtCrOpeBalance.ForeColor = Color.Red
                            Else
                                TxtCrOpeBalance.ForeColor = Color.Green
                            End If
                        End If
                        Rs.Close()
                        LblSavExist.Text = ""
                        ' Any single open, undeleted savings record for the customer is enough to
                        ' show the SAVINGS label.
                        Rs = SKDATA("Select * From SavMaster where isnull(de,'')<>'Y' and Cuscode=" & Val(TxtCusCode.Text) & " and isnull(Closed,'')<>'Y' ", TranCon)
                        If Rs.Read() Then
                            LblSavExist.Text = "SAVINGS"
                        End If
                        Rs.Close()

                        ' The grid is hidden, then focus passes through TxtCusID and ends on
                        ' StrFinder.
                        .Visible = False
                        TxtCusID.Focus()
                        StrFinder.focus()
                    Else
                        ' Shown when no undeleted customer matches the code in column 2.
                        MsgBox("Invalid CustomerID")
                    End If
                End If
            End With
        End If
    End Sub


#End Region

#Region "CboBranch Event"
    Private Sub CboBranchV_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranchV.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves focus to RadioShow and runs its click handler directly, passing SKClick as the
    ''' event arguments. F1 reloads the list from active branches ordered by name, passing "ALL" to
    ''' FillComboBox.
    ''' </summary>
    Private Sub CboBranchV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranchV.KeyDown
        If e.KeyCode = Keys.Enter Then
            RadioShow.Focus()
            RadioShow_Click(RadioShow, SKClick)
        ElseIf e.KeyCode = Keys.F1 Then
            CboBranchV = FillComboBox(CboBranchV, "select Branch Name,BranchCode Code from Branch with (nolock) where isnull(Active,'')<>'N' Order by Name", MainCon, "ALL")
        End If
    End Sub

    Private Sub CboBranchV_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranchV.Leave
        BackColorSk(sender, 0)
    End Sub

#End Region

#Region "TxtTagNo_KeyPress"

    ''' <summary>
    ''' Every typed character is upper-cased before it reaches the box.
    ''' </summary>
    Private Sub TxtTagNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTagNo.KeyPress
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub

#End Region

#Region "MsfSA Events"
    ''' <summary>
    ''' Only grid columns 78 and 97 get an upper-casing text editor; other columns keep the default
    ''' editor.
    ''' </summary>
    Private Sub MsfSA_SetupEditor(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles MsfSA.SetupEditor
        With MsfSA
            If .Col = 78 Then
                Dim cText As TextBox = .Editor
                cText.CharacterCasing = CharacterCasing.Upper
            ElseIf .Col = 97 Then
                Dim cText As TextBox = .Editor
                cText.CharacterCasing = CharacterCasing.Upper
            End If
        End With
    End Sub
#End Region

#Region "MsfAdvance Events"
    Private Sub TxtSRBillNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSRBillNo.TextChanged

    End Sub
    ''' <summary>
    ''' Sums column 6 from row 1 onward, so row 0 is not counted; blank cells count as 0. Values
    ''' 100, blank and 250.50 give 350.5, which is stored in RecTotal and shown in TxtAdvance.
    ''' </summary>
    Private Sub calcAdv()
        Dim I As Integer = 0
        RecTotal = 0
        With MsfAdvance
            For I = 1 To .Rows.Count - 1
                RecTotal = RecTotal + Val(.Item(I, 6))
            Next
        End With
        TxtAdvance.Text = RecTotal
    End Sub

    Private Sub MsfAdvance_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfAdvance.KeyDown
        With MsfAdvance
            If e.KeyCode = Keys.Enter Then
                ' Enter toggles the row: a non-zero amount in column 6 is cleared, otherwise
                ' column 5 is copied in with two decimals, e.g. 1200 becomes "1200.00". The total
                ' is recalculated either way.
                If Val(.Item(.Row, 6)) <> 0 Then
                    .Item(.Row, 6) = ""
                    calcAdv()
                Else
                    .Item(.Row, 6) = Format(Val(.Item(.Row, 5) & ""), "0.00")
                    calcAdv()
                End If
            ElseIf e.KeyCode = Keys.Escape Then
                ' Escape and the keypad Multiply key both refresh the total before hiding the grid
                ' and returning to TxtCash.
                calcAdv()
                .Visible = False
                TxtCash.Focus()
            ElseIf e.KeyCode = Keys.Multiply Then
                calcAdv()
                .Visible = False
                TxtCash.Focus()
            End If
        End With
    End Sub

    Private Sub MsfAdvance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfAdvance.Click

    End Sub
#End Region

#Region "TxtVoucherNo events"

    ''' <summary>
    ''' BackColorSk is called with 1 when the voucher box gains focus and with 0 when it loses it,
    ''' as the branch combo does.
    ''' </summary>
    Private Sub TxtVoucher_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVoucherNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtVoucher_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtVoucherNo.KeyDown
        Dim Rs As SqlDataReader

        If e.KeyCode = Keys.Enter Then
            ' The three voucher results are reset first, so any rejected or unknown voucher leaves
            ' them False and 0.
            VouDueDate = False
            VouStaffCode = 0
            VouCusCode = 0
            Dim Str(10) As String
            ' When modifying, rows whose RefNo, YearControl or BillNos matches the selected bill
            ' are left out, so the bill being edited does not count as an earlier use. The unused
            ' array slots join as empty text.
            If RadioModify.Checked = True Then
                Str(0) = "Select * from GiftVoucher where isnull(de,'')<>'Y' and AdjtDated='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' and TCusCode=" & Val(cuscode)
                Str(1) = " and Adjtrefno<>" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & ""))
                Str(2) = " and AdjtYearControl<>'" & Replace(Trim(MsfView.Item(MsfView.Row, "YearControl") & ""), "'", "''") & "'"
                Str(3) = " and AdjtBillNo<>'" & Replace(Trim(MsfView.Item(MsfView.Row, "BillNos") & ""), "'", "''") & "'"
                Rs = SKDATA(Join(Str, ""), MainCon)
            Else
                Rs = SKDATA("Select * from GiftVoucher where isnull(de,'')<>'Y' and AdjtDated='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' and TCusCode=" & Val(cuscode), MainCon)
            End If

            ' A customer may adjust only one voucher on a given bill date.
            If Rs.Read() Then
                MsgBox("This Customer Already Use Voucher No " & Trim(Rs("VoucherId") & "") & " on " & Format(DtpBillDate.Value, "dd/MMM/yyyy"))
                Exit Sub
            End If
            Dim Str1(4) As String
            ' DaysV counts days from the bill date to TODATE inclusive: a bill on the 10th with
            ' TODATE the 12th gives 2 + 1 = 3, the same day gives 1, and a TODATE before the bill
            ' date gives 0 or less.
            Str1(0) = "Select (DATEDIFF(D,'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',TODATE)+1) as DaysV,* from GiftVoucher where isnull(de,'')<>'Y' and VoucherID='" & Replace(Trim(TxtVoucherNo.Text), "'", "''") & "' "
            Rs = SKDATA(Join(Str1, ""), MainCon)
            If Rs.Read() Then
                If RadioModify.Checked = True Then

                    ' When modifying, a voucher already tied to a bill is accepted only if that
                    ' bill is the one selected in MsfView; a voucher with no bill passes.
                    If UCase(Trim(Rs("AdjtBillno") & "")) <> "" Then
                        If UCase(Trim(Rs("AdjtBillno") & "")) <> UCase(Trim(MsfView.Item(MsfView.Row, "BillNos") & "")) Then
                            MsgBox("Invalid Voucher Id")
                            Exit Sub
                        End If
                    End If
                Else
                    ' For a new bill, any voucher flagged Adjt = 'Y' is rejected.
                    If UCase(Trim(Rs("Adjt") & "")) = "Y" Then
                        MsgBox("This Voucher Already Adjusted")
                        Exit Sub
                    End If
                End If


                ' VouDueDate becomes True only when the bill date falls on or before the voucher's
                ' TODATE.
                If Val(Rs("DaysV") & "") > 0 Then
                    VouDueDate = True
                End If

                ' The voucher's staff and customer codes are kept for the rest of the form even
                ' when VouDueDate stays False.
                VouStaffCode = Val(Rs("StaffCode") & "")
                VouCusCode = Val(Rs("CusCode") & "")
            Else
                MsgBox("Invalid Voucher")
            End If
        Else

        End If
    End Sub

    Private Sub TxtVoucher_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVoucherNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtVoucher_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtVoucherNo.TextChanged

    End Sub

    Private Sub TxtStaffName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtStaffName.TextChanged

    End Sub

#End Region

End Class
