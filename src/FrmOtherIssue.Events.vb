' Handles keyboard, focus and list events for the other-issue form. Most fields call BackColorSk
' with 1 when entered and 0 when left. Enter and function keys step focus through the customer,
' credit-card and payment fields, and several amount boxes refuse typed characters. Typing a
' customer name queries the Customer table into cusflx, and the Enter key on the name field moves
' into that list. Moving to a bill row of MsfView writes that bill's keys to SupSalPrint.txt and
' only then calls ViewShow; changing tab puts focus on the last row of MsfSA or MsfPU.
Imports System.Data.SqlClient
' The other issue's control events: its controls are the sales bill's, so
' these are the sales bill's handlers of the same events (FrmSales).
Partial Public Class FrmOtherIssue
    Inherits System.Windows.Forms.Form

    ' From FrmOrderEstimate.
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Passes RadioShow itself as the sender, so RadioShow_Click sees the same sender as when
        ' the radio button is clicked directly.
        RadioShow_Click(RadioShow, e)
    End Sub

    ' From FrmOrderEstimate.
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Me.WindowState = FormWindowState.Minimized
        ' MainForm.ViewSet is called after this form is minimized.
        MainForm.ViewSet()
    End Sub

    ' From FrmOrderEstimate.
    Private Sub CboCreditCard_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCreditCard.Enter
        BackColorSk(sender, 1)
    End Sub


    ' From FrmEstimate.
    Private Sub DataView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataView.KeyDown
        If e.KeyCode = Keys.Escape Then
            FrameView.Visible = False
        End If
    End Sub



    ' From FrmOrderEstimate.
    ''' <summary>
    ''' Leaving either grid, MsfPU or MsfSR, runs Fills.
    ''' </summary>
    Private Sub MsfPU_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfPU.Leave
        Call Fills()
    End Sub

    ' From FrmOrderEstimate.
    Private Sub MsfSA_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfSA.RowColChange
        ' Column 80 of MsfSA is where the sub-name is chosen, so reaching it hands focus to the
        ' CboSASubName list instead of the grid cell.
        If MsfSA.Col = 80 Then
            CboSASubName.Focus()
        End If
    End Sub

    ' From FrmOrderEstimate.
    Private Sub MsfSR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfSR.Leave
        Call Fills()
    End Sub

    ' From FrmOrderEstimate.
    Private Sub RadioShow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioShow.CheckedChanged
    End Sub

    ' From FrmOrderEstimate.
    Private Sub TabEstimate_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabEstimate.SelectedIndexChanged
        ' Each tab makes sure its grid has a row below the first before focusing it. For example,
        ' with Rows.Count = 1 the count becomes 2, Row is set to 1, and the cursor lands in column
        ' 78 for MsfSA or column 1 for MsfPU.
        If Me.TabEstimate.SelectedIndex = 0 Then
            If MsfSA.Rows.Count <= 1 Then
                MsfSA.Rows.Count = MsfSA.Rows.Count + 1
            End If
            MsfSA.Row = MsfSA.Rows.Count - 1
            MsfSA.Col = 78
            MsfSA.Focus()
        ElseIf Me.TabEstimate.SelectedIndex = 1 Then


            If MsfPU.Rows.Count <= 1 Then
                MsfPU.Rows.Count = MsfPU.Rows.Count + 1
            End If
            MsfPU.Row = MsfPU.Rows.Count - 1
            MsfPU.Col = 1
            MsfPU.Focus()

        End If

    End Sub

    ' From FrmOrderEstimate.
    Private Sub TxtCell_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCell.TextChanged

    End Sub

    ' From FrmOrderEstimate.
    Private Sub TxtCreditCardAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardAmt.Enter
        BackColorSk(sender, 1)
    End Sub


    ' From FrmOrderEstimate.
    Private Sub TxtCreditCardAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCreditCardAmt.KeyPress
        ' Lets through digit keys, backspace (Asc 8) and the period; for any other character
        ' Handled is set, so the box drops it. For example, typing "a" leaves the text unchanged.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not e.KeyChar = "." Then
            e.Handled = True
        End If
    End Sub

    ' From FrmOrderEstimate.
    Private Sub TxtCreditCardAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardAmt.Leave
        Call BackColorSk(sender, 0)
    End Sub

    ' From FrmOrderEstimate.
    Private Sub TxtCreditCardCharge_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardCharge.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ' From FrmOrderEstimate.
    Private Sub TxtCreditCardCharge_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCreditCardCharge.KeyDown
        ' Enter steps through the card fields in the order number, charge, amount, as the KeyDown
        ' handler of TxtCreditCardNo below shows.
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then TxtCreditCardAmt.Focus()
    End Sub

    ' From FrmOrderEstimate.
    Private Sub TxtCreditCardCharge_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardCharge.Leave
        Call BackColorSk(sender, 0)
    End Sub

    ' From FrmOrderEstimate.
    Private Sub TxtCreditCardNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardNo.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ' From FrmOrderEstimate.
    Private Sub TxtCreditCardNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCreditCardNo.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then TxtCreditCardCharge.Focus()
    End Sub

    ' From FrmOrderEstimate.
    Private Sub TxtCreditCardNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardNo.Leave
        Call BackColorSk(sender, 0)
    End Sub

    ' From FrmEstimate.
    Private Sub TxtDiscount_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDiscount.Enter
        BackColorSk(sender, 1)
    End Sub

    ' From FrmEstimate.
    Private Sub TxtDiscount_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDiscount.Leave
        BackColorSk(sender, 0)
    End Sub

    ' From FrmOrderEstimate.
    Private Sub TxtSavNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSavNo.Leave
        BackColorSk(sender, 0)
    End Sub

    ' From FrmOrderEstimate.
    Private Sub TxtSavNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSavNo.TextChanged

    End Sub

    ' From FrmOrderEstimate.
    Private Sub TxtStaffName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStaffName.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ' From FrmOrderEstimate.
    Private Sub TxtStaffName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStaffName.Leave
        BackColorSk(sender, 0)
    End Sub

    ' From FrmOrderEstimate.
    Private Sub TxtCreditCard_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCreditCard.KeyDown
        ' Enter and F1 to F7 jump to the payment fields. F2 and F1 make FrameCreditCard or
        ' FrameChit visible before focusing a control inside it, because a control in a hidden
        ' frame cannot take focus.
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

    ''' <summary>
    ''' One handler serves every listed field's Enter event, so adding a field to the Handles list
    ''' is enough to give it the same BackColorSk(sender, 1) call.
    ''' </summary>
    Private Sub Field_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboArea.Enter, CboBranch.Enter, CboCity.Enter, CboPCW.Enter, CboStProcode.Enter, CboStSize.Enter, CboStSubcode.Enter, TxtAddress1.Enter, TxtAddress2.Enter, TxtAddress3.Enter, TxtCellNo.Enter, TxtCo.Enter, TxtDoorNo.Enter, TxtName.Enter, TxtPhone.Enter, TxtPincode.Enter, TxtRemarks.Enter, TxtStAmt.Enter, TxtStPcs.Enter, TxtStRate.Enter, TxtStTaxs.Enter, TxtStWt.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' The Leave list is shorter than the Enter list above. CboBranch, CboPCW, CboStSize,
    ''' CboStSubcode and the TxtSt fields are not in it, so leaving them makes no
    ''' BackColorSk(sender, 0) call here.
    ''' </summary>
    Private Sub Field_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboArea.Leave, CboCity.Leave, CboStProcode.Leave, TxtAddress1.Leave, TxtAddress2.Leave, TxtAddress3.Leave, TxtCellNo.Leave, TxtCo.Leave, TxtDoorNo.Leave, TxtName.Leave, TxtPhone.Leave, TxtPincode.Leave, TxtRemarks.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' The customer's details: Enter goes on to the next field and on the cell number to the PAN
    ''' number, which closes the frame; Escape leaves the frame as the salutation does. F1 on the
    ''' area and city lists them again.
    ''' </summary>
    Private Sub Customer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtName.KeyDown, TxtCo.KeyDown, TxtDoorNo.KeyDown, TxtAddress1.KeyDown, TxtAddress2.KeyDown, TxtAddress3.KeyDown, CboArea.KeyDown, CboCity.KeyDown, TxtPincode.KeyDown, TxtPhone.KeyDown, TxtCellNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' While the name search list is showing results (more than one row), Enter on the name
            ' moves into cusflx to pick a customer rather than going on to the next field.
            If sender Is TxtName And cusflx.Visible And cusflx.Rows.Count > 1 Then
                cusflx.Focus()
                Exit Sub
            End If
            ' Order must list the handled controls in tab order, with TxtPanNo last. The handled
            ' senders sit at indexes 0 to 10, so index + 1 never runs past the array. For example,
            ' CboCity at index 7 moves focus to TxtPincode at index 8. A sender missing from Order
            ' gives IndexOf = -1, and focus goes to index 0, TxtName.
            Dim Order() As Control = {TxtName, TxtCo, TxtDoorNo, TxtAddress1, TxtAddress2, TxtAddress3, CboArea, CboCity, TxtPincode, TxtPhone, TxtCellNo, TxtPanNo}
            e.Handled = True
            Order(Array.IndexOf(Order, sender) + 1).Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            cusflx.Visible = False
            ' The same KeyEventArgs is forwarded with TxtPanNo as the sender, so TxtPanNo_KeyDown
            ' handles the Escape as if it had been pressed there.
            TxtPanNo_KeyDown(TxtPanNo, e)
        ElseIf e.KeyCode = Keys.F1 And sender Is CboArea Then
            ' CboArea and CboCity are WithEvents fields, since Handles names them. Assigning
            ' AreaBox's or CityBox's result back to the field moves these handlers onto whatever
            ' control is returned.
            CboArea = AreaBox(CboArea)
        ElseIf e.KeyCode = Keys.F1 And sender Is CboCity Then
            CboCity = CityBox(CboCity)
        End If
    End Sub

    ' From FrmRepairDelivery: the customers whose name, cell, phone or code begins with the name
    ' typed, listed in cusflx.
    Private Sub TxtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtName.TextChanged
        Dim Sqlc As New SqlConnection
        Dim workstring As String = ""
        Dim FindText As String = ""
        ' Runs only while the user is typing in TxtName, so text set from code, for instance when
        ' a customer is loaded, does not start a query.
        If Not TxtName.Focused Then Exit Sub
        Sqlc.ConnectionString = MainStr
        Sqlc.Open()
        addressShow = False
        With cusflx
            .Visible = True
            ' A search needs at least two non-blank characters. For example, "a" only makes the
            ' list visible, with its old rows and addressShow False, while "ab" searches with the
            ' pattern "ab%".
            If Len(Trim(TxtName.Text)) > 1 Then
                ' Vendors and rows with de = 'Y' are left out. The one @Find prefix pattern is
                ' matched against name, cell, phone and code, with null cell, phone and address
                ' parts turned into empty strings.
                workstring = "select distinct rno,cusname,cuscode,isnull(Cell,'') Cell, isnull(Phone,'') Phone,isnull(doorno,'')+ ' ' + isnull(add1,'')+ ' ' + isnull(area,'')+ ' ' + isnull(city,'') Address from Customer where isnull(Category,'')<>'VENDOR' and  isnull(de,'')<>'Y' and (cusname like @Find or Cell like @Find or phone like @Find or cuscode like @Find) order by cusname"
                FindText = Trim(TxtName.Text) & "%"
                Dim Sqlcmd As New SqlDataAdapter(workstring, Sqlc)
                Sqlcmd.SelectCommand.Parameters.AddWithValue("@Find", FindText)
                Dim MyDs As New DataSet
                ' The DataSet table name carries Node_ID, and the same name is used to read the
                ' table back for the grid.
                Sqlcmd.Fill(MyDs, "SKCUSREPO" & Node_ID)
                ' Clearing DataSource first forces the grid to rebind to the new table even when
                ' the structure is the same.
                .DataSource = Nothing
                .DataSource = MyDs.Tables("SKCUSREPO" & Node_ID)
                .Refresh()
                ' Column visibility and widths are set by position, so changing the column order
                ' of the select changes which column each width applies to.
                .Cols(0).Visible = False
                .Cols(1).Width = 250
                .Cols(2).Width = 130
                .Cols(3).Width = 120
                .Cols(4).Width = 120
                .Cols(5).Width = 500
                ' addressShow becomes True only after a successful search has filled the grid.
                addressShow = True
            End If
        End With
        Sqlc.Close()
    End Sub


    Private Sub cusflx_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cusflx.KeyPress
        ' The customer list is read-only; typed characters are swallowed.
        e.Handled = True
    End Sub

    Private Sub cusflx_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles cusflx.EnterCell
        ' Entering any cell moves the cursor back to column 1, so the current cell always stays in
        ' column 1.
        cusflx.Col = 1
    End Sub

    ''' <summary>Double-click on the customer's name opens the customer's details.</summary>
    Private Sub TxtNames_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtNames.DoubleClick
        ' Val gives 0 for an empty or non-numeric code, so the details frame opens only once a
        ' numeric customer code is present.
        If Val(TxtCusCode.Text) = 0 Then Exit Sub
        FrameCustomer.Visible = True
        TxtCusCode_KeyDown(TxtCusCode, E1)
    End Sub

    ''' <summary>The Show list is not typed into: its keys go to MsfView_KeyDown, a click shows the bill.</summary>
    Private Sub MsfView_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles MsfView.KeyDownEdit
        e.Handled = True
        ' Keys pressed in the grid's editor are rebuilt as a KeyEventArgs from e.KeyData and sent
        ' through MsfView_KeyDown, so both paths share one key handler.
        MsfView_KeyDown(MsfView, New KeyEventArgs(e.KeyData))
    End Sub

    Private Sub MsfView_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MsfView.KeyPress
        e.Handled = True
    End Sub

    Private Sub MsfView_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles MsfView.KeyPressEdit
        e.Handled = True
    End Sub

    Private Sub MsfView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfView.Click
        ' A click re-runs the row change, so clicking the row that is already current, which
        ' raises no RowColChange, still shows that bill.
        MsfView_RowColChange(MsfView, e)
    End Sub

    Private Sub MsfEstFill_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfEstFill.KeyDown
        ' Escape closes the MsfEstFill list and returns focus to TxtEstNos.
        If e.KeyCode = Keys.Escape Then
            MsfEstFill.Visible = False
            TxtEstNos.Focus()
        End If
    End Sub

    ' From FrmRepairBooking: a new bill.
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        RadioNew_Click(RadioNew, SKClick)
    End Sub

    ''' <summary>The branch is the cash counter's: an empty branch takes the first of the list.</summary>
    Private Sub CboBranch_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.GotFocus
        ' Only an empty branch is filled in, so a branch already chosen is kept when the list gets
        ' focus again.
        If CboBranch.Items.Count > 0 And Trim(CboBranch.Text) = "" Then CboBranch.Text = CboBranch.Items(0)
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        ' Enter moves on from the branch to the cash counter.
        If e.KeyCode = Keys.Enter Then CboCashCounter.Focus()
    End Sub

    Private Sub TxtAdvance_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAdvance.KeyDown
        ' TxtAdvance, TxtBalance, TxtCheque and TxtCash block typed characters through KeyPress,
        ' so their values change only when code sets them.
        e.Handled = True
    End Sub

    Private Sub TxtAdvance_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAdvance.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtAdvance_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAdvance.TextChanged

    End Sub

    Private Sub TxtBalance_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBalance.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtBalance_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBalance.TextChanged

    End Sub

    Private Sub TxtCheque_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCheque.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtCheque_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCheque.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtCash_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCash.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtCash_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCash.TextChanged

    End Sub




    Private Sub TxtEstNos_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEstNos.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Moving to a bill in the Show list shows its lines and payments (ViewShow), as a row of
    ''' DataView does.
    ''' </summary>
    Private Sub MsfView_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfView.RowColChange
        With MsfView
            ' Row 0 is the grid's header, and ViewShowTF must be True, so nothing is written until
            ' a bill row is reached with showing enabled.
            If ViewShowTF = False Or .Row < 1 Then Exit Sub
            ' Output mode recreates SupSalPrint.txt in SKCurDir each time, holding only the
            ' current bill.
            FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            ' Each label is padded to 12 characters before its colon. For example, "RefNo" plus 7
            ' spaces and "YearControl" plus 1 space are both 12. RefNo and BillNo pass through &
            ' "" and Val, so a null value is written as 0.
            PrintLine(1, "RefNo" & Space(7) & ":" & Val(.Item(.Row, "RefNo") & ""))
            PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(.Item(.Row, "BillNo") & ""))
            ' BillType is always written as "I".
            PrintLine(1, "BillType" & Space(4) & ":" & "I")
            PrintLine(1, "YearControl" & Space(1) & ":" & Trim(.Item(.Row, "YearControl") & ""))
            ' The date is written as day, three-letter month and four-digit year separated by
            ' slashes.
            PrintLine(1, "BillDate" & Space(4) & ":" & Format(.Item(.Row, "RDate"), "dd/MMM/yyyy"))
            FileClose(1)
            ' ViewShow is called only after FileClose, so the file is complete when it runs.
            ViewShow()
        End With
    End Sub



    Private Sub TxtCreditCard_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCard.TextChanged

    End Sub

    Private Sub TxtCheque_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCheque.TextChanged

    End Sub

    Private Sub TxtChitCard_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChitCard.DoubleClick
        TxtChitCard.Focus()
        ' Double-clicking focuses the chit field and sends it F1, so the field's own F1 handling
        ' runs as if the key had been pressed there.
        SendKeys.Send("{F1}")
    End Sub

    Private Sub TxtChitCard_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtChitCard.KeyPress
        ' The chit field accepts no typed characters.
        e.Handled = True
    End Sub


    Private Sub TxtSlipNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSlipNo.Enter
        BackColorSk(sender, 1)
    End Sub


    Private Sub TxtSlipNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSlipNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtChitCard_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtChitCard.TextChanged

    End Sub

    Private Sub TxtSavNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSavNo.Enter
        BackColorSk(sender, 1)
        ' Entering the field selects all of its text, so the first key typed replaces the whole
        ' number.
        TxtSavNo.SelectionStart = 0
        TxtSavNo.SelectionLength = Len(TxtSavNo.Text)
    End Sub



    Private Sub TxtEstNos_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtEstNos.TextChanged

    End Sub

    Private Sub TxtStaffName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtStaffName.TextChanged

    End Sub

End Class
