' Partial form handlers for cash denominations, gift vouchers and privilege customers on the order
' delivery screen. For each note denomination, a value box and a total box are locked against
' typing, and a quantity box works out its line total when focus leaves it and then calls Tot.
' Double-clicking column 13 of the MsfPU grid overrides that row's rate, behind a password for
' certain company codes. Pressing Enter in the voucher box checks the voucher and sets the
' VouDueDate, VouStaffCode and VouCusCode fields that other code reads. Pressing Enter in the
' privilege box looks the customer up by privilege ID, or else by cell number through the CusFlx1
' grid.
Imports System.Data.SqlClient
Imports System.Math
Imports System.Drawing.Printing

Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every box gets the same highlight pattern: BackColorSk is called with 1 when focus arrives
    ''' and with 0 when it leaves.
    ''' </summary>
    Private Sub Txt2000_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Txt2000.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Setting Handled in both KeyDown and KeyPress stops typing from changing Txt2000, so it acts
    ''' as a display of the note value used by TxtQty2000_Leave.
    ''' </summary>
    Private Sub Txt2000_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Txt2000.KeyDown
        e.Handled = True
    End Sub

    Private Sub Txt2000_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt2000.KeyPress
        e.Handled = True
    End Sub

    Private Sub Txt2000_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt2000.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub Txt2000_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt2000.TextChanged

    End Sub

    Private Sub Txt200_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Txt200.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub Txt200_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Txt200.KeyDown
        e.Handled = True
    End Sub

    Private Sub Txt200_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt200.KeyPress
        e.Handled = True
    End Sub

    Private Sub Txt200_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt200.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub Txt200_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt200.TextChanged

    End Sub

    Private Sub TxtQty2000_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty2000.Enter
        BackColorSk(sender, 1)
        ' Selects the current quantity so that typing a new number replaces it instead of adding
        ' to it.
        TxtQty2000.SelectionLength = Len(TxtQty2000.Text)
    End Sub

    ''' <summary>
    ''' Return moves on to the next quantity box. Escape also moves on but then runs the TxtTotalAmt
    ''' key handler with the shared E1 arguments, so that handler's action happens without leaving
    ''' this box by hand.
    ''' </summary>
    Private Sub TxtQty2000_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtQty2000.KeyDown
        If e.KeyCode = Keys.Return Then
            TxtQty1000.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            TxtQty1000.Focus()
            TxtTotalAmt_KeyDown(TxtTotalAmt, E1)
        End If
    End Sub

    ''' <summary>
    ''' The line total is worked out only when focus leaves the box, so the total box and Tot stay
    ''' out of date while the user is still typing.
    ''' </summary>
    Private Sub TxtQty2000_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty2000.Leave
        BackColorSk(sender, 0)
        If Val(TxtQty2000.Text) > 0 Then
            ' Multiplies the quantity by the note value read from Txt2000. For example, quantity 3
            ' with Txt2000 holding 2000 gives "6000.00".
            TxtTot2000.Text = Format(Val(TxtQty2000.Text) * Val(Txt2000.Text), "0.00")
        Else
            ' Val returns 0 for blank, zero, negative or non-numeric text, so every such entry
            ' clears both the quantity and its total.
            TxtQty2000.Text = ""
            TxtTot2000.Text = ""
        End If
        ' Tot runs in both branches, so clearing a quantity also updates the overall figure.
        Tot()
    End Sub

    Private Sub TxtQty2000_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty2000.TextChanged

    End Sub

    Private Sub TxtQty200_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty200.Enter
        BackColorSk(sender, 1)
        TxtQty200.SelectionLength = Len(TxtQty200.Text)
    End Sub

    Private Sub TxtQty200_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtQty200.KeyDown
        ' Only Return is handled here, and it jumps to the 100 box. Unlike the 2000 box, Escape
        ' does nothing.
        If e.KeyCode = Keys.Return Then TxtQty100.Focus()
    End Sub

    Private Sub TxtQty200_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty200.Leave
        BackColorSk(sender, 0)
        ' Same rule as the 2000 line: a quantity of 4 with Txt200 holding 200 gives "800.00", and
        ' anything Val reads as 0 or less clears the pair.
        If Val(TxtQty200.Text) > 0 Then
            TxtTot200.Text = Format(Val(TxtQty200.Text) * Val(Txt200.Text), "0.00")
        Else
            TxtQty200.Text = ""
            TxtTot200.Text = ""
        End If
        Tot()
    End Sub

    Private Sub TxtTot200_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTot200.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' TxtTot200 is filled only by TxtQty200_Leave. Swallowing keys here stops the user from typing
    ''' a total that would not match the quantity.
    ''' </summary>
    Private Sub TxtTot200_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTot200.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTot200_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTot200.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTot200_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot200.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTot2000_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTot2000.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' TxtTot2000 likewise only shows the figure computed in TxtQty2000_Leave.
    ''' </summary>
    Private Sub TxtTot2000_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTot2000.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTot2000_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTot2000.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTot2000_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot2000.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TextBox20_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox20.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' TextBox20 is locked against typing in the same way as the note value boxes.
    ''' </summary>
    Private Sub TextBox20_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox20.KeyDown
        e.Handled = True
    End Sub

    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        e.Handled = True
    End Sub

    Private Sub TextBox20_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox20.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TextBox20_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox20.TextChanged

    End Sub

    Private Sub TextBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' TextBox1 is locked against typing in the same way.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        e.Handled = True
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        e.Handled = True
    End Sub

    Private Sub TextBox1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtCardDet_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCardDet.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtCardDet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCardDet.KeyDown
        If e.KeyCode = Keys.Return Then
            CboCreditCard.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape passes this box's own key arguments on to the card combo's KeyDown handler,
            ' so that handler sees Escape as if the key had been pressed there.
            CboCreditCard_KeyDown(CboCreditCard, e)
        End If
    End Sub

    Private Sub TxtCardDet_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCardDet.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub MsfPU_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MsfPU.MouseDoubleClick
        ' Only column 13, the rate column, reacts to a double-click. Other columns ignore it.
        If MsfPU.Col = 13 Then
            Dim NewRate As Double
            ' The password prompt applies only when the trimmed, upper-cased company code is one
            ' of these six values. Any other company goes straight to the rate input.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                MsgMessage = "Enter Password for Rate"
                MsgTitle = "R.Anand"
                FrmMsgBox.TxtInput.PasswordChar = "*"
                FrmMsgBox.TxtInput.Text = ""
                MsgShow = "3"
                FrmMsgBox.ShowDialog()
                FrmMsgBox.TxtInput.PasswordChar = ""
                ' The reply is trimmed and upper-cased, and the stored parameter text is only
                ' upper-cased, so the match ignores case. A mismatch leaves the grid unchanged.
                If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("ORDERRATEPASSWORD", "PARAMTEXT")) Then
                    MsgBox("Invalid Password")
                    Exit Sub
                End If
            End If
            ' Val turns blank, cancelled or non-numeric input into 0, and that is rejected next. A
            ' negative number is not 0, so it passes this check.
            NewRate = Val(InputBox("Enter the Rate"))
            If Val(NewRate) = 0 Then
                MsgBox("Invalid Rate")
                Exit Sub
            End If
            ' Putting the grid back on the current row and column 13 before focus returns makes
            ' the keyboard handler work on the edited cell.
            MsfPU.Row = MsfPU.Row
            MsfPU.Col = 13
            MsfPU.Focus()
            MsfPU(MsfPU.Row, 13) = Format(Val(NewRate), "0.00")
            ' The new rate is written with two decimals, and then the grid's KeyDown handler runs
            ' with the shared E1 arguments so that the grid carries the change through as if a key
            ' had been pressed.
            MsfPU_KeyDown(MsfPU, E1)
        End If

    End Sub

    Private Sub TxtVoucher_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVoucherNo.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtVoucher_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtVoucherNo.KeyDown
        If e.KeyCode = Keys.Return Then
            ' The three voucher fields go back to their defaults on every Enter. A voucher that is
            ' rejected or not found therefore leaves no due-date flag, staff code or customer code
            ' behind from an earlier voucher.
            VouDueDate = False
            VouStaffCode = 0
            VouCusCode = 0
            Dim RD As SqlDataReader
            ' Only a new bill checks whether this customer already used a voucher on the bill
            ' date. In modify mode no query runs, so RD stays Nothing.
            If RadioModify.Checked = True Then
            Else
                RD = SKDATA("Select * from GiftVoucher where isnull(de,'')<>'Y' and AdjtDated='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' and TCusCode=" & Val(cuscode), MainCon)
            End If
            ' The Nothing test lets modify mode skip the duplicate check. A matching row stops the
            ' process before the voucher itself is read.
            If RD IsNot Nothing AndAlso RD.Read = True Then
                MsgBox("This Customer Already Use Voucher No " & Trim(RD("VoucherId") & "") & " on " & Format(DtpBillDate.Value, "dd/MMM/yyyy"))
                Exit Sub
            End If
            ' DaysV counts days from the bill date to TODATE, plus one. If TODATE equals the bill
            ' date, DATEDIFF gives 0, so DaysV is 1. If TODATE is the day before, DaysV is 0.
            ' Doubling single quotes keeps the typed ID inside the SQL string literal.
            RD = SKDATA("Select (DATEDIFF(D,'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',TODATE)+1) as DaysV,* from GiftVoucher where isnull(de,'')<>'Y' and VoucherID='" & Replace(Trim(TxtVoucherNo.Text), "'", "''") & "' ", MainCon)
            If RD.Read = True Then
                If RadioModify.Checked = True Then
                Else
                    ' The already-adjusted check applies only to new bills, so modify mode can
                    ' reload a voucher the bill has already used.
                    If UCase(Trim(RD("Adjt") & "")) = "Y" Then
                        MsgBox("This Voucher Already Adjusted")
                        Exit Sub
                    End If
                End If
                ' VouDueDate becomes True only when DaysV is positive, that is, when the bill date
                ' is on or before TODATE.
                If Val(RD("DaysV") & "") > 0 Then
                    VouDueDate = True
                End If
                VouStaffCode = Val(RD("StaffCode") & "")
                VouCusCode = Val(RD("CusCode") & "")
            Else
                ' With an unknown voucher the fields keep the defaults set at the top.
                MsgBox("Invalid Voucher")
            End If
        Else
        End If
    End Sub
    Private Sub TxtVoucher_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVoucherNo.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtPrivilegeID_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPrivilegeID.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtPrivilegeID_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPrivilegeID.KeyDown
        If e.KeyCode = Keys.Return Then
            Dim RD As SqlDataReader, PriCusCode As Double
            ' The name and points label are cleared first, so a failed lookup never shows the
            ' previous customer.
            LblPrivilege.Text = ""
            TxtPrivilegeName.Text = ""
            ' A blank ID skips all lookups and moves straight to cash entry.
            If Trim(TxtPrivilegeID.Text) <> "" Then
                ' Several customers may share the ID. Ordering by CusCode makes the lowest code
                ' win.
                RD = SKDATA("Select * from Customer with (nolock) where isnull(de,'')<>'Y' and isnull(PrivilegeId,'')='" & Replace(Trim(TxtPrivilegeID.Text), "'", "''") & "' Order by CusCode", MainCon)
                If RD.Read = True Then
                    PriCusCode = 0
                    PriCusCode = Val(RD("CusCode") & "")
                    TxtPrivilegeName.Text = Trim(RD("CusName") & "")
                    ' The points balance adds receipt rows and subtracts every other row. It reads
                    ' from TranCon, not MainCon. RD("CusCode") is read from the customer reader
                    ' before RD is replaced.
                    RD = SKDATA("Select Sum(Case when RecIss='R' then Amount else -Amount end) Amount from CustomerPoints with (nolock) where isnull(de,'')<>'Y' and CusCode=" & Val(RD("CusCode") & "") & " and isnull(CusCode,0)<>0 ", TranCon)
                    If RD.Read = True Then
                        LblPrivilege.Text = Format(Val(RD("Amount") & ""), "0.00")
                    End If
                    RD.Close()
                    ' The prompt to copy the privilege customer into the bill's customer box
                    ' appears only for new bills. No is the default button.
                    If RadioNew.Checked = True Then
                        If MsgBox("Privilege Address Same to Bill Address", MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "R.Anand") = MsgBoxResult.Yes Then
                            TxtCusCode.Text = Val(PriCusCode)
                            TxtCusCode_KeyDown(TxtCusCode, E1)
                        End If
                    End If
                    TxtCash.Focus()
                Else
                    RD.Close()
                    StrFinder = TxtPrivilegeID
                    ' When no ID matches, the text is tried as a cell number. This local
                    ' connection hides the form-level MainCon and is disposed right after the
                    ' fill. Unlike the ID lookup, the cell number is passed as a parameter.
                    Dim MainCon As New SqlConnection
                    Dim SEARCHSTR As String = ""
                    MainCon.ConnectionString = MainStr
                    MainCon.Open()
                    Dim CusDa As SqlDataAdapter
                    Dim CusDs As DataSet
                    ' addressShow stays False while the grid is rebuilt and is set to True once
                    ' the columns have their widths.
                    addressShow = False
                    With CusFlx1
                        .Visible = True
                        .Left = 5
                        .Top = 91
                        .Width = 1225
                        .Height = 460
                        SEARCHSTR = "select distinct rno,cusname,cuscode,isnull(Cell,'') Cell,isnull(PrivilegeID,'') PrivilegeID,isnull(Phone,'') Phone,isnull(Oper_SHName,'') CustID,isnull(doorno,'')+ ' ' + isnull(add1,'')+ ' ' + isnull(area,'')+ ' ' + isnull(city,'') Address from customer with (nolock)" & " where isnull(PrivilegeID,'')<>'' and  isnull(de,'')<>'Y' and Cell=@Cell order by cusname"
                        CusDa = New SqlDataAdapter(SEARCHSTR, MainCon)
                        CusDa.SelectCommand.Parameters.AddWithValue("@Cell", Trim(TxtPrivilegeID.Text))
                        CusDs = New DataSet
                        CusDa.Fill(CusDs, "SKCUSREPO" & Node_ID)
                        MainCon.Dispose()
                        .DataSource = Nothing
                        .DataSource = CusDs.Tables("SKCUSREPO" & Node_ID)
                        .Refresh()
                        .Cols(0).Visible = False
                        .Cols(1).Width = 250
                        .Cols(2).Visible = False
                        .Cols(3).Width = 120
                        .Cols(4).Width = 120
                        .Cols(5).Width = 120
                        .Cols(6).Width = 130
                        .Cols(7).Width = 500
                        addressShow = True
                        ' Row 0 is the header row, so a count of 1 or less means no match. A count
                        ' of exactly 2 means one match, which is picked at once by passing the
                        ' current Enter key arguments to the grid's KeyDown handler.
                        If .Rows.Count <= 1 Then
                            MsgBox("Invalid Privilege ID")
                            .Visible = False
                        ElseIf .Rows.Count = 2 Then
                            .Row = .Rows.Count - 1
                            .Col = 1
                            .Focus()
                            CusFlx1_KeyDown(CusFlx1, e)
                        Else
                            ' With several matches the cursor goes to the first data row, and the
                            ' user picks a row from the grid.
                            .Row = 1
                            .Col = 1
                            .Focus()
                        End If
                    End With
                    Exit Sub
                End If
            Else
                TxtCash.Focus()
            End If
        End If
    End Sub

    Private Sub TxtPrivilegeID_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPrivilegeID.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
