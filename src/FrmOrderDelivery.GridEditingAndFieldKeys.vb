' Handles the keyboard and selection events of the order-delivery form's grids and input fields.
' Choosing a method in CboMethod looks up the stock type of the current MsfPU row, reads a rate
' from bullionJewel for the bill date and writes it into column 13 of that row. MsfSA,
' MsfSaProduct and CboSASubName act together as a pick list: a keystroke fills the list through
' FillProduct, typing moves the selection to the first matching row, and Enter copies the chosen
' row back into MsfSA. The edit-key handlers steer the cursor across MsfPU and MsfSA columns and
' block typing in columns that code fills. Several fields switch colour through BackColorSk, with
' 1 on entry and 0 on leave.
Imports System.Data.SqlClient
Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        FrameWastage.Visible = False
    End Sub

    ''' <summary>
    ''' CASH or EXCHANGE picks the C or E family of rate fields. "BY %" reads the percent field and,
    ''' when it is above zero, scales ServerGRate by it; otherwise the plain rate field is used.
    ''' Example: ServerGRate 6000 and ERatePer 92 give 6000 * 92 / 100 = 5520, rounded to a whole
    ''' number by the "0" format.
    ''' </summary>
    Private Sub CboMethod_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMethod.SelectedIndexChanged
        Dim Rate As Double
        Dim Rs As SqlDataReader
        Dim StockCode As Integer
        ' A blank method or a hidden form skips the lookup entirely, so column 13 keeps its value.
        If Trim(CboMethod.Text) <> "" And Visible Then
            StockCode = 0
            CboStockType.Text = Trim(MsfPU.Item(MsfPU.Row, 1) & "")
            ' The stock type name comes from column 1 of the current MsfPU row; if no StockType
            ' row matches, StockCode stays 0 and that zero is passed to bullionJewel.
            Rs = SKReader("select * from StockType with (nolock) where stocktype=@StockType", MainCon, "@StockType", Trim(CboStockType.Text))
            If Rs.Read Then
                StockCode = Val(Rs!StockTypeCode & "")
            End If
            ' With no cash/exchange choice, only the message is shown and column 13 is left
            ' unchanged.
            If Trim(CboCashExchange.Text) = "" Then
                MsgBox("Invalid Selection CASH / EXCHANGE")
                Exit Sub
            ElseIf Trim(CboCashExchange.Text) = "EXCHANGE" Then
                If UCase(Trim(CboMethod.Text)) = "BY %" Then
                    Rate = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockCode, "ERatePer")), "0.00")
                    If Val(Rate) > 0 Then
                        Rate = Format(Val(Val(ServerGRate) * Val(Rate)) / 100, "0")
                    Else
                        Rate = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockCode, "ERate")), "0.00")
                    End If
                Else
                    Rate = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockCode, "ERate")), "0.00")
                End If
            Else
                If UCase(Trim(CboMethod.Text)) = "BY %" Then
                    Rate = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockCode, "CRatePer")), "0.00")
                    If Val(Rate) > 0 Then
                        Rate = Format(Val(Val(ServerGRate) * Val(Rate)) / 100, "0")
                    Else
                        Rate = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockCode, "CRate")), "0.00")
                    End If
                Else
                    Rate = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockCode, "CRate")), "0.00")
                End If
            End If
            ' Rate is a Double, so the formatted strings above are converted back to numbers; the
            ' cell gets the value with two decimals.
            MsfPU.Item(MsfPU.Row, 13) = Format(Rate, "0.00")
        End If
    End Sub

    ''' <summary>
    ''' Enter is forwarded to the product list's own Enter handling only while the list is shown;
    ''' Down moves focus into the list so the arrow keys browse it.
    ''' </summary>
    Private Sub CboSASubName_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSASubName.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsfSaProduct.Visible Then MsfSaProduct_KeyDown(MsfSaProduct, e)

        ElseIf e.KeyCode = Keys.Down Then
            If MsfSaProduct.Visible = True Then MsfSaProduct.Focus()

        End If

    End Sub

    ''' <summary>
    ''' While the product list is hidden, any typed key calls FillProduct first.
    ''' </summary>
    Private Sub CboSASubName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboSASubName.KeyPress
        If MsfSaProduct.Visible = False Then FillProduct()
    End Sub

    Private Sub CboSASubName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSASubName.TextChanged
        If Trim(CboSASubName.Text) <> "" And MsfSaProduct.Visible Then
            With MsfSaProduct
                Dim I As Integer = 0
                ' Case-insensitive prefix match against column 1, starting at row 1 so row 0 is
                ' skipped; the first match wins. Example: typing "ri" selects the first row whose
                ' column 1 begins with "RI".
                For I = 1 To .Rows.Count - 1
                    On Error Resume Next
                    If UCase(CboSASubName.Text) = UCase(Mid(Trim((.Item(I, 1) & "")), 1, Len(CboSASubName.Text))) Then
                        .Row = I
                        .Col = 1
                        Exit For
                    End If
                Next
            End With
        End If

    End Sub

    ''' <summary>
    ''' Enter in the edit box is routed by column, and the branches are tested in order, so the
    ''' first one that matches decides.
    ''' </summary>
    Private Sub MsfPU_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles MsfPU.KeyDownEdit
        Dim pname As String
        With MsfPU
            If e.KeyCode = Keys.Enter And .Col = .Cols.Count - 9 Then
                .Focus()
                MsfPU_KeyDown(MsfPU, E1)
            ElseIf e.KeyCode = Keys.Enter And .Col = 17 Then
                .Col = 24
                .Focus()
            ElseIf e.KeyCode = Keys.Enter And .Col = 24 Then
                .Col = 26
                .Focus()
                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                    MsfPU_KeyDown(MsfPU, E1)
                End If
            ElseIf e.KeyCode = Keys.Enter And .Col = 3 Then
                .Focus()
                MsfPU_KeyDown(MsfPU, E1)
            ElseIf e.KeyCode = Keys.Enter And (.Col = 24 Or .Col = .Cols.Count - 1) Then
                .Focus()
                pname = Trim(.Item(.Row, 24) & "")
                ' A blank column 24 on this row stops the move and puts the cursor back on column
                ' 24.
                If Trim(pname) = "" Then
                    MsgBox("Invalid Purchase Details", MsgBoxStyle.OkOnly)
                    .Col = 24
                    .Focus()
                    Exit Sub
                End If
                MsfPU_KeyDown(MsfPU, E1)
            ElseIf e.KeyCode = Keys.Enter And .Col <> .Cols.Count - 9 Then
                e.Handled = True
                .Item(.Row, 16) = Format(Val(.Item(.Row, 16) & ""), "0.00")
                .Item(.Row, 14) = Format(Val(.Item(.Row, 16) & ""), "0.00")
                If .Col = 1 Or .Col = 8 Or .Col = 13 Or .Col = 16 Then
                    .Focus()
                    MsfPU_KeyDown(MsfPU, E1)
                Else
                    .Row = .Row
                    .Col = .Col + 1
                    .Focus()
                End If

            ElseIf e.KeyCode = Keys.Enter Then
                .Focus()
                MsfPU_KeyDown(MsfPU, E1)
            ' Keys other than Enter are swallowed in columns 9 to 12, 14 and 15.
            ElseIf .Col = 9 Or .Col = 11 Or .Col = 12 Or .Col = 14 Or .Col = 15 Then
                e.Handled = True
            ElseIf .Col = 10 Then
                e.Handled = True
            End If

        End With
    End Sub

    ''' <summary>
    ''' Typed characters are always blocked in columns 9 to 12 and 14 to 16. Column 13 is also
    ''' blocked for the listed company codes, so there it only holds what code writes, such as the
    ''' rate set from CboMethod.
    ''' </summary>
    Private Sub MsfPU_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles MsfPU.KeyPressEdit
        With MsfPU
            If .Col = 9 Or .Col = 11 Or .Col = 12 Or .Col = 14 Or .Col = 15 Then
                e.Handled = True
            ElseIf .Col = 13 Then
                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
                    e.Handled = True
                End If
            ElseIf .Col = 16 Then
                e.Handled = True
            ElseIf .Col = 10 Then
                e.Handled = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Column 80 fills the product list on its first keystroke; column 78 upper-cases each typed
    ''' character before the grid receives it.
    ''' </summary>
    Private Sub MsfSA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MsfSA.KeyPress
        If MsfSA.Col = 80 Then  'SUBNAME
            If MsfSaProduct.Visible = False Then FillProduct()

        ElseIf MsfSA.Col = 78 Then
            e.KeyChar = UCase(Chr(Asc(e.KeyChar)))

        End If

    End Sub

    Private Sub MsfSA_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles MsfSA.KeyPressEdit
        With MsfSA
            ' Columns 81, 82, 83 and 97 always accept typing. After them, a filled column 78 locks
            ' every column past 78, and a blank one locks every column past 83.
            If .Col = 82 Then
            ElseIf .Col = 81 Then
            ElseIf .Col = 83 Then
            ElseIf .Col = 97 Then
            ElseIf .Col > 78 And Trim((.Item(.Row, 78) & "")) <> "" Then
                e.Handled = True
            ElseIf .Col > 83 And Trim((.Item(.Row, 78) & "")) = "" Then
                e.Handled = True
            ' This branch is reached only when column 78 is blank, because a filled 78 already
            ' locked column 80 above.
            ElseIf .Col = 80 Then  'SUBNAME
                If MsfSaProduct.Visible = False Then e.Handled = True

            ElseIf .Col = 78 Then
                e.KeyChar = UCase(Chr(Asc(e.KeyChar)))

            ' Column 79 accepts only Y or N in either case. The upper-case letter is written
            ' straight into the cell and Escape is sent to close the editor, so one keypress
            ' commits the value.
            ElseIf .Col = 79 Then
                If UCase(Chr(Asc(e.KeyChar))) = "N" Or UCase(Chr(Asc(e.KeyChar))) = "Y" Then
                    e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
                    .Item(.Row, .Col) = UCase(Chr(Asc(e.KeyChar)))
                    SendKeys.Send("{Esc}")
                Else
                    e.Handled = True
                End If
            End If
        End With

    End Sub

    Private Sub MsfSA_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfSA.Leave
        Fills()

    End Sub

    ''' <summary>
    ''' Enter copies column 1 of the chosen product into MsfSA column 80. Column 11 gets column 2
    ''' and the numeric value of column 3 joined by a backtick, e.g. "ABC`15".
    ''' </summary>
    Private Sub MsfSaProduct_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSaProduct.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfSaProduct.Visible = False

        ElseIf e.KeyCode = Keys.Enter Then

            MsfSA.Item(MsfSA.Row, 80) = MsfSaProduct.Item(MsfSaProduct.Row, 1) & ""
            MsfSA.Item(MsfSA.Row, 11) = Trim(MsfSaProduct.Item(MsfSaProduct.Row, 2) & "") & "`" & Val(MsfSaProduct.Item(MsfSaProduct.Row, 3) & "")

            ' For these company codes, the column 3 number goes into TxtTagNo and column 78 and is
            ' processed through TxtTagNo_KeyDown; for all others, the key is passed on to
            ' MsfSalEstimate_KeyDown.
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                TxtTagNo.Text = CStr(Val(MsfSaProduct.Item(MsfSaProduct.Row, 3) & ""))
                MsfSA.Item(MsfSA.Row, 78) = Val(MsfSaProduct.Item(MsfSaProduct.Row, 3) & "")
                TxtTagNo_KeyDown(TxtTagNo, E1)
            Else
                MsfSalEstimate_KeyDown(MsfSA, e)

            End If

            ' Focus returns to MsfSA and the list is hidden only after the chosen row has been
            ' handled.
            MsfSA.Focus()
            MsfSaProduct.Visible = False

        ElseIf e.KeyCode = Keys.Down Then
            MsfSaProduct.Focus()

        End If

    End Sub

    Private Sub RadioModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioModify.Click
        ' The Show handler runs first, and EntMode is then set to 2, so this value overrides any
        ' mode set by RadioShow_Click.
        RadioShow_Click(RadioShow, e)
        EntMode = 2
    End Sub

    Private Sub TxtCash_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCash.KeyPress
        ' Every typed character is discarded, so the field's value only comes from code.
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Writes the current DataView row's reference, number, year and date to SupSalPrint.txt in
    ''' SKCurDir as "name : value" lines, then calls RecPrint with DuplicatePrint set to True for
    ''' that call only.
    ''' </summary>
    Private Sub cmdlogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdlogin.Click
        On Error GoTo ErrHand
        With DataView
            FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            ' Each label is padded to 12 characters before the colon, e.g. "RefNo" plus 7 spaces.
            PrintLine(1, "RefNo" & Space(7) & ":" & Val(.Item("RefNo", .CurrentRow.Index).Value & ""))
            PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(.Item("BillNo", .CurrentRow.Index).Value & ""))
            ' The bill type is always the literal "I".
            PrintLine(1, "BillType" & Space(4) & ":" & "I")
            PrintLine(1, "YearControl" & Space(1) & ":" & Trim(.Item("YearControl", .CurrentRow.Index).Value & ""))
            PrintLine(1, "BillDate" & Space(4) & ":" & Format(.Item("RDate", .CurrentRow.Index).Value, "dd/MMM/yyyy"))

            ' The file is closed before RecPrint runs; on an error, the handler closes file number
            ' 1 and returns without printing.
            FileClose(1)
            DuplicatePrint = True
            RecPrint()
            DuplicatePrint = False
        End With
        Exit Sub
ErrHand:
        FileClose(1)

    End Sub

    Private Sub DataView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataView.KeyDown
        If e.KeyCode = Keys.Escape Then
            FrameView.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Restores colour 0 after Field_Enter set colour 1.
    ''' </summary>
    Private Sub TxtDiscount_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDiscount.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDiscount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDiscount.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>The fields take the focus colour while they have the focus.</summary>
    Private Sub Field_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter, CboBranch.GotFocus, CboCashCounter.Enter, CboCashCounter.GotFocus, CboOnlineType.Enter, CboSASubName.Enter, TxtBalance.Enter, TxtCash.Enter, TxtDiscount.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtEstNos_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEstNos.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>Estimate numbers are digits and commas.</summary>
    Private Sub TxtEstNos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtEstNos.KeyPress
        ' Control characters such as Backspace also pass, so entries can still be edited.
        If Not (Char.IsDigit(e.KeyChar) Or e.KeyChar = "," Or Char.IsControl(e.KeyChar)) Then e.Handled = True
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A blank branch shows the message and keeps the focus on CboBranch; otherwise Enter
            ' moves on to the cash counter.
            If Trim(CboBranch.Text) <> "" Then CboCashCounter.Focus() Else MsgBox("Please Fill BranchName") : CboBranch.Focus()
        End If
    End Sub

    Private Sub CboOnlineType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboOnlineType.KeyDown
        If e.KeyCode = Keys.Enter Then TxtOrderNo.Focus()
    End Sub

    ''' <summary>The estimate list: Escape closes it and goes back to the item grid.</summary>
    Private Sub MsfEstFill_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfEstFill.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfEstFill.Visible = False
            MsfSA.Focus()
        End If
    End Sub

End Class
