' Keyboard and lookup handlers for the sales form, plus three larger routines: FillWastate,
' RecPrint and FillTagIDs. The MsfSA grid's KeyDown handler moves the cursor through fixed column
' numbers. It hands the tag, salesman and product columns to the matching text boxes and combo
' boxes. The payment panels build rows in LstCreditCard and LstChit, and they call Coll after
' every change. CboFind is shared: MsfSA sets SalesManCodeGrid to "SALES" before opening it, so
' the chosen code is written back to the grid cell. RecPrint reads the bill key from
' SupSalPrint.txt, rebuilds per-node report tables and binds them to grids. It fills AdvWt and
' other shared print fields, then runs a laser or text print.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    ' The advance weight of the printed bill (RecPrint).
    Private AdvWt As Double

    ' From FrmOrderEstimate.
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Button1 reuses the Show radio button's click handler, so pressing it behaves the same as
        ' choosing Show.
        RadioShow_Click(RadioShow, e)
    End Sub

    ' From FrmOrderEstimate.
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' The form is only minimized, so its controls and entries stay as they are while
        ' MainForm.ViewSet runs.
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    ' From FrmOrderEstimate.
    Private Sub CboCreditCard_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCreditCard.Enter
        ' Enter handlers in this class pass 1 and Leave handlers pass 0 to BackColorSk, so each
        ' control's focus colour is switched on and off in pairs.
        BackColorSk(sender, 1)
    End Sub

    ' From FrmOrderEstimate.
    Private Sub CboCreditCard_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCreditCard.KeyDown
        ' Escape recomputes the totals with Coll before the card frame is hidden. It then forwards
        ' the form-level E1 argument to TxtCreditCard_KeyDown, so the branch taken there depends
        ' on the key E1 carries.
        If e.KeyCode = Keys.Escape Then
            Coll()
            FrameCreditCard.Visible = False
            TxtCreditCard_KeyDown(TxtCreditCard, E1)
        ElseIf e.KeyCode = Keys.Enter Then
            ' The combo text is expected as "BankName`BankAcCode". Without a backtick, the split
            ' below would have no account code, so the entry is refused before any query runs.
            If InStr(Trim(CboCreditCard.Text), "`") = 0 Then
                MsgBox("Invalid Credit Card Name")
                Exit Sub
            End If
            ' The charge is cleared first, so a bank row with neither CommPer nor Commission set
            ' leaves the charge blank.
            TxtCreditCardCharge.Text = ""
            Dim rsbank As SqlDataReader
            ' Text left of the first backtick, trimmed, is the bank name, and the text right of
            ' it, passed through Val, is the account code. For example, "ABC BANK`1205" is looked
            ' up as name "ABC BANK" with code 1205.
            rsbank = SKReader("Select * from BankMaster with (nolock) where BankName=@BankName and BankAcCode=@AcCode", MainCon, "@BankName", Trim(Mid(Trim(CboCreditCard.Text), 1, InStr(Trim(CboCreditCard.Text), "`") - 1)), "@AcCode", Val(Trim(Mid(Trim(CboCreditCard.Text), InStr(Trim(CboCreditCard.Text), "`") + 1))))
            Do While rsbank.Read
                ' CommPer wins over Commission. A percentage gets a "%" suffix, which
                ' TxtCreditCardAmt_KeyDown later looks for to decide between a percent charge and
                ' a flat charge. When several rows match, the last row with a nonzero value sets
                ' the text.
                If Val(rsbank!Commper & "") <> 0 Then
                    TxtCreditCardCharge.Text = Val(rsbank!CommPer & "") & "%"
                ElseIf Val(rsbank!Commission & "") <> 0 Then
                    TxtCreditCardCharge.Text = Val(rsbank!Commission & "")
                End If
            Loop
            ' Number and amount are cleared for the next card, and focus moves to the card number.
            ' From there the focus chain runs card number, then charge, then amount.
            TxtCreditCardNo.Text = ""
            TxtCreditCardAmt.Text = ""
            TxtCreditCardNo.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            Dim Codes As New List(Of Object)
            ' CREDITCARDCODES is a comma-separated list, and each piece is converted with Val.
            ' SKInList receives the Codes list, the prefix "C" and those numbers. Its result is
            ' placed inside in(...), and Codes.ToArray is passed as the query's parameters.
            Dim InList As String = SKInList(Codes, "C", Array.ConvertAll(Split(Trim(SKPARAMCONTROL("CREDITCARDCODES", "ParamText")), ","), Function(C) Val(C)))
            ' The code filter is added only when CREDITCARDCODES is not blank. Otherwise every
            ' bank that is active, has a nonzero BankAcCode and has flag R or CH is listed,
            ' ordered by name.
            CboCreditCard = SKFillCombo1(CboCreditCard, "Select BankName Name,BankAcCode code from BankMaster with (nolock) where isnull(Active,'')<>'N' and isnull(BankAcCode,0)<>0 and isnull(flag,'') in('R','CH') " & IIf(Trim(SKPARAMCONTROL("CREDITCARDCODES", "ParamText")) = "", "", " and isnull(Code,0) in(" & InList & ")") & " order by BankName", MainCon, "", 1, Codes.ToArray)
        End If
    End Sub

    ' From frmOrderEstimate.
    Private Sub CboFind_Enter(sender As Object, e As System.EventArgs) Handles CboFind.Enter
        BackColorSk(sender, 1)
    End Sub

    ' From frmOrderEstimate.
    Private Sub CboFind_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboFind.KeyDown
        ' Escape clears FindResult, so a cancelled search leaves no previous choice behind. Focus
        ' goes back to the grid only when the panel was opened from the sales grid's column 97.
        If e.KeyCode = Keys.Escape Then
            FindResult = ""
            PanelFind.Visible = False
            If SalesManCodeGrid = "SALES" Then
                ' Setting Row and Col to their own values keeps the same cell current while the
                ' focus returns to the grid.
                MsfSA.Row = MsfSA.Row
                MsfSA.Col = MsfSA.Col
                MsfSA.Focus()
            End If
        ElseIf e.KeyCode = Keys.Return Then
            ' Return keeps the whole combo text in FindResult. The grid cell, however, receives
            ' only the part after the first backtick.
            FindResult = CboFind.Text
            PanelFind.Visible = False
            If SalesManCodeGrid = "SALES" Then
                ' The text after the first backtick, trimmed, goes into the current cell, so
                ' "NAME`AB" writes "AB". If the text has no backtick, InStr returns 0, Mid starts
                ' at position 1, and the whole text is written.
                MsfSA(MsfSA.Row, MsfSA.Col) = Trim(Mid(CboFind.Text, InStr(CboFind.Text, "`") + 1))
                MsfSA.Row = MsfSA.Row
                MsfSA.Col = MsfSA.Col
                MsfSA.Focus()
            End If
        End If
    End Sub

    ' From frmOrderEstimate.
    Private Sub CboFind_Leave(sender As Object, e As System.EventArgs) Handles CboFind.Leave
        BackColorSk(sender, 0)
    End Sub

    ' From FrmOrderEstimate.
    Private Sub CboStockType_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStockType.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' F1 reloads the list with stock types whose Active is not 'n' and whose Purchase flag
            ' is 'Y', ordered by name.
            CboStockType = conset.FillComboBoxNormal(CboStockType, "Select StockType From StockType where isnull(Active,'')<>'n' and isnull(Purchase,'')='Y' order by StockType", MainCon, "")
        End If
    End Sub

    ' From FrmEstimate.
    Private Sub DataView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataView.KeyDown
        ' Escape only hides the view frame; the grid's contents are left as they are.
        If e.KeyCode = Keys.Escape Then
            FrameView.Visible = False
        End If
    End Sub

    ' From FrmOrderEstimate.
    Private Sub LstChit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstChit.KeyDown
        With LstChit
            If e.KeyCode = Keys.Escape Then
                ' Escape goes back to the slip number box, so another chit can be entered.
                TxtSlipNo.Focus()
            ElseIf e.KeyCode = Keys.Delete And .Items.Count > 0 And .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()
                For I As Integer = 1 To .Items.Count
                    .Items(I - 1).Text = CStr(I)
                Next
                Coll()
            End If
        End With
    End Sub

    ' From FrmOrderEstimate.
    Private Sub LstCreditCard_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstCreditCard.KeyDown
        With LstCreditCard
            If e.KeyCode = Keys.Escape Then
                ' Escape returns to the card combo for another card.
                CboCreditCard.Focus()
            ElseIf e.KeyCode = Keys.Delete And .Items.Count > 0 And .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()
                For I As Integer = 1 To .Items.Count
                    .Items(I - 1).Text = CStr(I)
                Next
                Coll()
            End If
        End With
    End Sub

    ' From FrmOrderEstimate.
    ''' <summary>
    ''' Leaving either grid, MsfPU or MsfSR, runs Fills.
    ''' </summary>
    Private Sub MsfPU_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfPU.Leave
        Call Fills()
    End Sub

    ' From FrmOrderEstimate.
    ''' <summary>
    ''' Every branch ends with Exit Sub, so the order of the checks decides which one handles a key.
    ''' The specific column checks for Enter must stay above the general move-right step further
    ''' down.
    ''' </summary>
    Private Sub MsfSalEstimate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSA.KeyDown
        Dim I As Integer
        With MsfSA
            ' F6 appends a row and puts the cursor on column 78 of it. Rows.Count - 1 is the new
            ' row's index, because indexing starts at 0.
            If e.KeyCode = Windows.Forms.Keys.F6 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Col = 78
                .Focus() : Exit Sub
            End If

            ' F1 acts only on column 88; on other columns it falls through to the checks below.
            If e.KeyCode = Windows.Forms.Keys.F1 And .Col = 88 Then
                FillProduct() : Exit Sub
            End If

            ' F11 jumps to column 81 in the current row.
            If e.KeyCode = Windows.Forms.Keys.F11 Then
                .Col = 81
                .Focus() : Exit Sub
            End If

            ' Enter on a grid with Rows.Count of 1 creates the first data row and starts it at
            ' column 78, just like F6.
            If e.KeyCode = Windows.Forms.Keys.Enter And .Rows.Count = 1 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Col = 78
                .Focus() : Exit Sub
            End If

            ' Escape moves focus to TxtEstNos and passes the same key arguments on, so that
            ' handler sees Escape too.
            If e.KeyCode = Windows.Forms.Keys.Escape Then
                TxtEstNos.Focus()
                TxtEstNos_KeyDown(TxtEstNos, e)
                Exit Sub
            End If

            ' F1 on column 97 marks SalesManCodeGrid as "SALES" before opening the find panel.
            ' CboFind_KeyDown relies on that mark to write the chosen code back into this cell.
            ' The panel's size and position are fixed pixel values.
            If e.KeyCode = Windows.Forms.Keys.F1 And .Col = 97 Then
                SalesManCodeGrid = "SALES"
                With PanelFind
                    .Width = 380
                    .Height = 200
                    .Top = 163
                    .Left = 435
                    .Visible = True
                    .Refresh()
                End With
                ' Only operators whose de and Retd flags are not 'Y' are listed. A null flag
                ' counts as not set.
                CboFind = conset.FillComboBox(CboFind, "Select OperName Name,Oper_ShName code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' order by OperName", conset.MainCon, "")
                CboFind.Focus() : Exit Sub
            End If

            If e.KeyCode = Windows.Forms.Keys.Enter And .Col = 97 Then
                ' The cell's value is copied to TxtSalManCodeS, so that box's KeyDown handler
                ' validates the grid entry.
                TxtSalManCodeS.Text = .Item(.Row, .Col)
                ' The company code is trimmed and upper-cased, so case and spaces do not matter. A
                ' few codes appear twice in the Or chain, which does not change the result. For
                ' the listed codes an empty salesman cell is accepted without validation. For
                ' every other code, TxtSalManCodeS_KeyDown runs even when the cell is empty.
                If UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" Or UCase(Trim(conset.compcode)) = "SRRG0" _
                    Or UCase(Trim(conset.compcode)) = "MMMMM" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" _
                    Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "NNNNN" _
                    Or UCase(Trim(conset.compcode)) = "SRRQ0" Or UCase(Trim(conset.compcode)) = "SRRE0" Or UCase(Trim(conset.compcode)) = "DDDDD" _
                    Or UCase(Trim(conset.compcode)) = "KKKKK" Or UCase(Trim(conset.compcode)) = "SRR86" Or UCase(Trim(conset.compcode)) = "SRRV0" _
                    Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" _
                    Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" _
                    Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRA4" _
                    Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" _
                    Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRB8" _
                    Or UCase(Trim(conset.compcode)) = "SRRC7" Or UCase(Trim(conset.compcode)) = "SRRD4" Or UCase(Trim(conset.compcode)) = "SRRC9" _
                    Or UCase(Trim(conset.compcode)) = "SRRB1" Or UCase(Trim(conset.compcode)) = "SRRC4" Or UCase(Trim(conset.compcode)) = "SRRB7" _
                    Or UCase(Trim(conset.compcode)) = "SRRB2" Or UCase(Trim(conset.compcode)) = "SRRD8" Or UCase(Trim(conset.compcode)) = "SRRE5" _
                    Or UCase(Trim(conset.compcode)) = "SRRE1" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" _
                    Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "SRRD9" Or UCase(Trim(conset.compcode)) = "SRRB6" _
                    Or UCase(Trim(conset.compcode)) = "SRRP0" Or UCase(Trim(conset.compcode)) = "SRRA7" Then
                    If Trim(TxtSalManCodeS.Text) = "" Then Exit Sub
                    TxtSalManCodeS_KeyDown(TxtSalManCodeS, e)
                Else
                    TxtSalManCodeS_KeyDown(TxtSalManCodeS, e)
                End If
                ' This Exit Sub keeps Enter on column 97 from also reaching the general move-right
                ' step further down.
                Exit Sub
            End If
            If e.KeyCode = Windows.Forms.Keys.Enter And .Col = 80 Then
                ' The product columns are re-resolved only when column 78 is empty. When column 78
                ' holds a tag, Enter on column 80 just exits and the cursor does not move.
                If Trim(.Item(.Row, 78) & "") = "" Then
                    ' The sub-product code is the number after the first backtick in column 11, so
                    ' "RING`12" looks up SubCode 12. The first match is written back to column 11
                    ' in the name and code form that SKFillCombo1 gives.
                    CboSubProName = conset.SKFillCombo1(CboSubProName, "Select SubProName Name ,SubCode Code from Subproduct where SubCode=@SubCode", conset.MainCon, "", 1, "@SubCode", Val(Val(Mid(Trim(.Item(.Row, 11) & ""), InStr(Trim(.Item(.Row, 11) & ""), "`") + 1))))
                    If CboSubProName.Items.Count > 0 Then
                        CboSubProName.Text = CboSubProName.Items(0)
                        .Item(.Row, 11) = CboSubProName.Text
                    Else
                        MsgBox("Invalid Product") : Exit Sub
                    End If
                    ' The product is found through the sub-product's ProCode. If either lookup
                    ' returns nothing, "Invalid Product" is shown and the row is left as it was.
                    CboProName = conset.SKFillCombo1(CboProName, "Select ProName Name ,ProCode Code from Product where Procode=(select top 1 ProCode from Subproduct where SubCode=@SubCode)", conset.MainCon, "", 1, "@SubCode", Val(Val(Mid(Trim(.Item(.Row, 11) & ""), InStr(Trim(.Item(.Row, 11) & ""), "`") + 1))))
                    If CboProName.Items.Count > 0 Then
                        CboProName.Text = CboProName.Items(0)
                        .Item(.Row, 10) = CboProName.Text
                    Else
                        MsgBox("Invalid Product") : Exit Sub
                    End If

                    ' FillValidate runs only after both name columns are set, and then the cursor
                    ' moves on to column 81.
                    FillValidate()
                    .Col = 81
                    .Focus()
                End If
                Exit Sub
            End If
            ' When column 78 holds a tag, Enter on column 81 skips this step and reaches the
            ' general move-right instead.
            If e.KeyCode = Windows.Forms.Keys.Enter And Trim(.Item(.Row, 78) & "") = "" And .Col = 81 Then
                FillValidate()
                .Col = 82
                .Focus() : Exit Sub
            End If
            If e.KeyCode = Windows.Forms.Keys.Enter And .Col = 82 Then
                ' Column 84 is column 82 minus column 83, formatted to three decimals. For
                ' example, 10.500 and 0.250 give "10.250". This runs whether or not a tag is
                ' present.
                .Item(.Row, 84) = Format(Val(.Item(.Row, 82) & "") - Val(.Item(.Row, 83) & ""), "0.000")
                FillValidate()
                .Col = 83
                .Focus() : Exit Sub
            End If
            If e.KeyCode = Windows.Forms.Keys.Enter And Trim(.Item(.Row, 78) & "") = "" And .Col = 83 Then
                ' This repeats the subtraction when leaving column 83 on untagged rows, but stores
                ' the plain number without the three-decimal format.
                .Item(.Row, 84) = Val(.Item(.Row, 82) & "") - Val(.Item(.Row, 83) & "")
                FillValidate()
                .Col = 84
                .Focus() : Exit Sub
            End If
            ' Enter and F3 on column 78 both pass the cell text to TxtTagNo and forward the same
            ' key arguments. TxtTagNo_KeyDown therefore sees the real key, Enter or F3.
            If e.KeyCode = Windows.Forms.Keys.Enter And .Col = 78 Then
                TxtTagNo.Text = .Item(.Row, .Col) & ""
                TxtTagNo_KeyDown(TxtTagNo, e) : Exit Sub
            End If
            If e.KeyCode = Windows.Forms.Keys.F3 And .Col = 78 Then
                TxtTagNo.Text = .Item(.Row, .Col) & ""
                TxtTagNo_KeyDown(TxtTagNo, e) : Exit Sub
            End If


            ' This general step only runs for Enter that no column check above has handled.
            ' Setting e.Handled keeps the grid's own Enter behaviour from also moving the cursor.
            ' On the last column, Enter goes on to the steps below without moving.
            If e.KeyCode = Windows.Forms.Keys.Enter And .Col <> .Cols.Count - 1 Then
                e.Handled = True
                .Row = .Row
                .Col = .Col + 1
                .Focus() : Exit Sub
            End If

            ' Delete, or Alt+D, removes every LstStone item whose sub-item 13 equals column 76 of
            ' the current row. Both sides go through Val, so an empty column 76 matches items
            ' whose sub-item 13 is empty or zero.
            If e.KeyCode = Windows.Forms.Keys.Delete Or (e.KeyCode = Windows.Forms.Keys.D AndAlso e.Modifiers = Windows.Forms.Keys.Alt) Then
                I = 0
' After each removal the loop restarts from the label. RemoveAt shifts the later items down, and
' the For bounds were fixed when the loop began.
NextRemoveAt:
                For I = 0 To LstStone.Items.Count - 1
                    If Val(LstStone.Items(I).SubItems(13).Text) = Val(.Item(.Row, 76) & "") Then LstStone.Items.RemoveAt(I) : GoTo NextRemoveAt
                Next I
                ' The grid row is removed only after its stone items, and SnoFill then renumbers
                ' the remaining rows.
                .Rows.Remove(.Row)
                SnoFill(MsfSA)
                Exit Sub
            End If

            ' Any key not handled above while column 80 is current sends focus to CboSASubName and
            ' runs its click handler with SKClick.
            If .Col = 80 Then
                CboSASubName.Focus()
                CboSASubName_Click(CboSASubName, conset.SKClick)
            End If

        End With
    End Sub

    ' From FrmOrderEstimate.
    Private Sub MsfSA_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfSA.RowColChange
        ' Moving onto column 80 by any means puts focus in the sub-product combo, so keystrokes go
        ' there rather than into the cell.
        If MsfSA.Col = 80 Then
            CboSASubName.Focus()
        End If
    End Sub

    ' From FrmOrderEstimate.
    Private Sub MsfSR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfSR.Leave
        Call Fills()
    End Sub

    ' From FrmOrderEstimate.
    Private Sub RadioNew_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioNew.CheckedChanged

    End Sub

    ' From FrmOrderEstimate.
    Private Sub RadioShow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioShow.CheckedChanged
    End Sub

    ' From FrmOrderEstimate.
    Private Sub TabEstimate_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabEstimate.SelectedIndexChanged
        ' Tab 0 focuses the sales grid. A data row is added only when the grid has at most one
        ' row, and the cursor goes to the last row at column 78. Tab 1 does the same for MsfPU at
        ' column 1. Any other tab index does nothing here.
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
    Private Sub TxtBankCharge_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBankCharge.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ' From FrmOrderEstimate.
    Private Sub TxtBankCharge_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBankCharge.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves on from the bank charge to the cheque amount.
            TxtChqAmt.Focus()
        End If
    End Sub

    ' From FrmOrderEstimate.
    Private Sub TxtBankCharge_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBankCharge.Leave
        Call BackColorSk(sender, 0)
    End Sub

    ' From FrmOrderEstimate.
    Private Sub TxtCell_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCell.KeyDown
        ' Enter looks the customer up by cell number. Only the first matching row is read, so when
        ' two customers share a cell number the first one returned is shown.
        If e.KeyCode = Keys.Enter Then
            Dim drv As SqlDataReader
            ' Only customers whose de flag is not 'Y' match.
            drv = conset.SKReader("Select * from customer where Cell=@Cell and isnull(de,'')<>'Y'", MainCon, "@Cell", Trim(TxtCell.Text))
            If drv.Read() = True Then
                ' Oper_ShName from the customer row fills the customer ID box.
                TxtCusID.Text = Trim(drv("oper_ShName") & "")
                TxtNames.Text = Trim(drv("CusName") & "")
                With LstAddress
                    ' The address list is rebuilt from scratch. Each part is added as its own line
                    ' only when it is not blank, so blank fields leave no empty lines.
                    .Items.Clear()
                    Dim SM As String = ""
                    SM = Trim(drv("Sof") & "")
                    If Trim(SM) <> "" Then
                        .Items.Add(SM)
                    End If
                    ' DoorNo and Add1 share one line, joined by ", ". For example, "12" and "Main
                    ' Rd" give "12, Main Rd". When DoorNo is blank, Add1 stands alone.
                    SM = Trim(drv("DoorNo") & "")
                    If Trim(SM) <> "" Then
                        SM = SM & ", "
                    End If
                    SM = SM & Trim(drv("Add1") & "")
                    If Trim(SM) <> "" Then
                        .Items.Add(SM)
                    End If

                    SM = Trim(drv("Add2") & "")
                    If Trim(SM) <> "" Then
                        .Items.Add(SM)
                    End If

                    SM = Trim(drv("Add3") & "")
                    If Trim(SM) <> "" Then
                        .Items.Add(SM)
                    End If

                    SM = Trim(drv("Area") & "")
                    If Trim(SM) <> "" Then
                        .Items.Add(SM)
                    End If

                    ' City and pincode are joined by a space. When both are blank, the single
                    ' space trims to "" and no line is added. When only the city is set, the added
                    ' line keeps its trailing space, because only the test is trimmed.
                    SM = Trim(drv("City") & "") & " " & Trim(drv("Pincode") & "")
                    If Trim(SM) <> "" Then
                        .Items.Add(SM)
                    End If

                    SM = Trim(drv("Phone") & "")
                    If Trim(SM) <> "" Then
                        .Items.Add(SM)
                    End If
                    SM = Trim(drv("Cell") & "")
                    If Trim(SM) <> "" Then
                        .Items.Add(SM)
                    End If

                    SM = Trim(drv("Email") & "")
                    If Trim(SM) <> "" Then
                        .Items.Add(SM)
                    End If
                    SM = Trim(drv("TinNo") & "")
                    If Trim(SM) <> "" Then
                        .Items.Add(SM)
                    End If

                    SM = Trim(drv("PanNo") & "")
                    If Trim(SM) <> "" Then
                        .Items.Add(SM)
                    End If

                    SM = Trim(drv("GstNos") & "")
                    If Trim(SM) <> "" Then
                        .Items.Add(SM)
                    End If
                    ' These boxes come from the same row, so GstNos is shown both in the list and
                    ' in TxtGSTNo. CusCode goes through Val and shows 0 when null.
                    TxtPanNo1.Text = Trim(drv("Panno") & "")
                    TxtAadharNo.Text = Trim(drv("AadharNo") & "")
                    TxtGSTNo.Text = Trim(drv("GstNos") & "")
                    TxtCusCode.Text = Val(drv("CusCode") & "")
                End With
            Else
                ' When no customer row matches, the existing box contents are left as they were.
                MsgBox("Invalid CustomerID")
            End If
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
    ''' <summary>
    ''' Pressing Enter appends one card row to LstCreditCard. The card combo text must be
    ''' "BankName`BankAcCode"; without a backtick the row is refused.
    ''' </summary>
    Private Sub TxtCreditCardAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCreditCardAmt.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            With LstCreditCard
                If InStr(Trim(CboCreditCard.Text), "`") = 0 Then
                    MsgBox("Invalid Credit Card Name")
                    Exit Sub
                Else
                    Dim PACCODE As String = ""
                    Dim CreditCardCode As Double = 0
                    Dim ccccode As Double = 0
                    ' A zero or non-numeric amount adds no row and shows no message.
                    If Val(TxtCreditCardAmt.Text) <> 0 Then
                        If InStr(Trim(CboCreditCard.Text), "`") > 0 Then
                            ' The card account code is the number after the backtick. For example,
                            ' "ABC BANK`1205" gives 1205.
                            CreditCardCode = Val(Trim(Mid(Trim(CboCreditCard.Text), InStr(Trim(CboCreditCard.Text), "`") + 1)))
                        Else
                            PACCODE = "select * from paramcontrol where paramcode='CREDITCARDCODE'"
                            Dim CREDITCARDDR As SqlDataReader
                            CREDITCARDDR = SKDATA(PACCODE, MainCon)
                            If CREDITCARDDR.Read Then
                                If Not CREDITCARDDR("paramlong") Is DBNull.Value Then
                                    CreditCardCode = CREDITCARDDR!ParamLong
                                End If
                            End If
                            If Val(CreditCardCode) = 0 Then
                                MsgBox("Please Fill ParamControl Set CreditCard Account Code")
                                TxtCreditCardAmt.Focus()
                                Exit Sub
                            End If
                        End If
                        Dim Flag As String
                        ' "R" is the default flag, which stays when no BankMaster row matches.
                        Flag = "R"
                        PACCODE = ""
                        If InStr(Trim(CboCreditCard.Text), "`") > 0 Then
                            PACCODE = ""
                            Dim CREDITCARDDR As SqlDataReader
                            ' If several rows match, the last one read sets both the commission
                            ' code and the flag.
                            CREDITCARDDR = SKReader("Select * from BankMaster with (nolock) where BankName=@BankName and BankAcCode=@AcCode", MainCon, "@BankName", Trim(Mid(Trim(CboCreditCard.Text), 1, InStr(Trim(CboCreditCard.Text), "`") - 1)), "@AcCode", Val(Trim(Mid(Trim(CboCreditCard.Text), InStr(Trim(CboCreditCard.Text), "`") + 1))))
                            While CREDITCARDDR.Read
                                PACCODE = CREDITCARDDR!CommissionAcCode & ""
                                Flag = CREDITCARDDR!Flag & ""
                            End While
                        End If
                        ' When the bank row gives no commission account, or gives zero, the
                        ' CREDITCARDCHARGESACCODE setting is used. If that is zero too, no row is
                        ' added.
                        If Val(PACCODE) = 0 Then
                            PACCODE = ""
                            PACCODE = SKPARAMCONTROL("CREDITCARDCHARGESACCODE", "ParamLong")
                            If Val(PACCODE) = 0 Then
                                MsgBox("Please Set CREDITCARDCHARGESACCODE in ParamControl")
                                Exit Sub
                            End If
                        End If
                        ccccode = Val(PACCODE)
                        ' A card code of 0, for example when the text after the backtick is not a
                        ' number, is refused before the row is created.
                        If Val(CreditCardCode) = 0 Then MsgBox("Credit Card Account Code Not Valid") : TxtCreditCardAmt.Focus() : Exit Sub
                        ' The first column is the row's 1-based number, taken as the item count
                        ' before the add.
                        .Items.Add(.Items.Count + 1)
                        If InStr(Trim(CboCreditCard.Text), "`") > 0 Then
                            ' SubItems.Add(n) creates a sub-item whose text is n, and that text is
                            ' replaced straight away. The number only marks the intended slot, so
                            ' slot k ends up at sub-item index k + 1.
                            .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(Mid(Trim(CboCreditCard.Text), 1, InStr(Trim(CboCreditCard.Text), "`") - 1))
                        Else
                            .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(CboCreditCard.Text)
                        End If
                        ' A positive amount is stored with "I". A negative amount is stored as its
                        ' absolute value with "R", so -500 becomes "500" and "R".
                        If Val(TxtCreditCardAmt.Text) > 0 Then
                            .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtCreditCardAmt.Text)
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "I"
                        Else
                            .Items(.Items.Count - 1).SubItems.Add(1).Text = (Val(TxtCreditCardAmt.Text) * -1)
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "R"
                        End If

                        .Items(.Items.Count - 1).SubItems.Add(3).Text = Trim(TxtCreditCardNo.Text)
                        ' The row carries the bill date, not today's date, in dd/MMM/yyyy form.
                        .Items(.Items.Count - 1).SubItems.Add(4).Text = Format(DtpBillDate.Value, "dd/MMM/yyyy")
                        ' A "%" charge stores the percent and amount × percent / 100 to two
                        ' decimals. For example, 10000 at "2%" gives 2 and "200.00". The signed
                        ' amount is used, so -10000 gives "-200.00". Without "%", the charge is
                        ' flat: the percent is 0 and the charge is stored as its own value.
                        If InStr(Trim(TxtCreditCardCharge.Text), "%") > 0 Then
                            .Items(.Items.Count - 1).SubItems.Add(5).Text = Val(Trim(Mid(Trim(TxtCreditCardCharge.Text), 1, InStr(Trim(TxtCreditCardCharge.Text), "%") - 1)))
                            .Items(.Items.Count - 1).SubItems.Add(6).Text = Format(Val(Val(TxtCreditCardAmt.Text) * Val(Trim(Mid(Trim(TxtCreditCardCharge.Text), 1, InStr(Trim(TxtCreditCardCharge.Text), "%") - 1)))) / 100, "0.00")
                        Else
                            .Items(.Items.Count - 1).SubItems.Add(5).Text = 0
                            .Items(.Items.Count - 1).SubItems.Add(6).Text = Format(Val(TxtCreditCardCharge.Text), "0.00")
                        End If
                        ' Sub-items 7 to 9 hold the card account code, the commission account code
                        ' and the bank flag in upper case.
                        .Items(.Items.Count - 1).SubItems.Add(7).Text = Val(CreditCardCode)
                        .Items(.Items.Count - 1).SubItems.Add(8).Text = Val(ccccode)
                        .Items(.Items.Count - 1).SubItems.Add(9).Text = UCase(Trim(Flag))
                        ' Coll recomputes the totals with the new row, and focus goes back to the
                        ' combo for another card.
                        Call Coll()
                        CboCreditCard.Focus()
                    End If
                End If
            End With
        End If
    End Sub

    ' From FrmOrderEstimate.
    Private Sub TxtCreditCardAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCreditCardAmt.KeyPress
        ' Only digits, backspace (character 8) and "." get through. The minus sign is rejected
        ' here, unlike in TxtDiscount.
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
        ' Enter on the charge moves to the amount, where a second Enter adds the card row.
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
        ' Enter on the card number moves to the charge.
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

    Private Sub TxtDiscount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDiscount.KeyPress
        ' The discount filter also lets "-" through, so negative discounts can be typed.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And e.KeyChar <> "." And e.KeyChar <> "-" Then
            e.Handled = True
        End If
    End Sub

    ' From FrmEstimate.
    Private Sub TxtDiscount_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDiscount.Leave
        BackColorSk(sender, 0)
    End Sub

    ' From FrmOtherIssue.
    Private Sub TxtRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter in remarks runs the staff-name check with the same key arguments, so the
            ' remarks box leads into that validation.
            TxtStaffName_KeyDown(TxtStaffName, e)
        End If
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
    Private Sub TxtStaffName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStaffName.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim DRStaff As SqlDataReader
            ' SalManCod is cleared first, so a failed or skipped lookup never keeps an earlier
            ' salesman.
            SalManCod = 0
            If Trim(TxtStaffName.Text) = "" Then
                ' The empty Then part makes this a "not in list" test: for the listed company
                ' codes a blank staff name is accepted, and for any other code it is refused.
                If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then
                Else
                    MsgBox("Invalid Staff Name")
                    Exit Sub
                End If
            Else
                ' Rows with de or Retd set to 'Y' are skipped, and a null flag counts as not set.
                DRStaff = SKReader("Select * from Operator where Oper_ShName=@ShName and isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' ", MainCon, "@ShName", Trim(TxtStaffName.Text))
                If DRStaff.Read = True Then
                    SalManCod = Val(DRStaff("Oper_Code") & "")
                Else
                    MsgBox("Invalid Staff Name Kindly Check")
                    Exit Sub
                End If
            End If
            ' For companies outside the list, a found operator must also have an Oper_Code above
            ' 0. For listed companies, a matched or blank name passes as it is.
            If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then
            Else
                If Val(SalManCod) <= 0 Then
                    MsgBox("Invalid Staff Name")
                    Exit Sub
                End If
            End If

            ' Focus reaches TxtCash only after every check has passed.
            TxtCash.Focus()

        End If
    End Sub

    ' From FrmOrderEstimate.
    Private Sub TxtStaffName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStaffName.Leave
        BackColorSk(sender, 0)
    End Sub

    ' From FrmOrderDelivery.
    ''' <summary>
    ''' This fills the rate, wastage, making-charge and hallmark fields from the first FIXWASTAGE
    ''' rule row that matches the net weight. It does nothing when that customer head row is
    ''' missing.
    ''' </summary>
    Private Sub FillWastate()
        Dim RS_JewelMas As SqlClient.SqlDataReader
        Dim cuscode As Double
        ' Rate mode and the plus rate are reset before any lookup, so an early exit leaves them
        ' off and 0.
        StrRateMode = False
        cuscode = 0
        PlusRate = 0
        RS_JewelMas = SKDATA("select * from customer with (nolock) where cusname='FIXWASTAGE'", MainCon)
        If RS_JewelMas.Read = True Then
            ' The FIXWASTAGE customer's CusCode is the key that the wastage rule rows are stored
            ' under. A null or zero code stops with a message.
            If Not RS_JewelMas("CusCode") Is DBNull.Value Then cuscode = Val(RS_JewelMas("cuscode"))
            If Val(cuscode) = 0 Then MsgBox("Create First this Head FIXWASTAGE in AcHeadMaster ") : Exit Sub
            ' The sub-product code is taken after the backtick in CboSubProName. Only sub-products
            ' whose Taged flag is not 'N' are read here.
            RS_JewelMas = SKReader("Select * from SubProduct with (nolock) where SubCode=@SubCode and isnull(Taged,'')<>'N'", MainCon, "@SubCode", Val(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
            If RS_JewelMas.Read = True Then
                ' For the listed company codes, a tagged sub-product with a tag number already
                ' entered keeps its fields unchanged. Untagged sub-products, or rows without a
                ' tag, go on to the rule lookup.
                If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Then
                    If Trim(TxtTagNo.Text) <> "" Then Exit Sub
                End If
            End If
            ' SubProductWiseWastage picks whether rules are matched by sub-product or by product.
            ' The net weight is rounded to three decimals and matched with BETWEEN, which includes
            ' both ends. For example, 6.000 matches a 4.001–6.000 band.
            If SubProductWiseWastage = True Then
                RS_JewelMas = SKReader("select * from HmMcWastage where isnull(de,'')<>'Y' and cuscode=@CusCode and @NetWt between fromweight and ToWeight and subcode=@SubCode ", MainCon, "@CusCode", Val(cuscode), "@NetWt", CDec(Format(Val(TxtNetWt.Text), "0.000")), "@SubCode", Val(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
            Else
                RS_JewelMas = SKReader("select * from HmMcWastage where isnull(de,'')<>'Y' and cuscode=@CusCode and @NetWt between fromweight and ToWeight and Procode=@ProCode ", MainCon, "@CusCode", Val(cuscode), "@NetWt", CDec(Format(Val(TxtNetWt.Text), "0.000")), "@ProCode", Val(ProCode))
            End If
            ' All twelve boxes are cleared and hidden before the rule is read, so values from an
            ' earlier item never stay on screen.
            TxtWasFix.Text = "" : TxtWasPcs.Text = "" : TxtWasPer.Text = "" : TxtWasgm.Text = ""
            TxtMCfix.Text = "" : TxtMCpcs.Text = "" : TxtMCper.Text = "" : TxtMCgm.Text = ""
            TxtHMfix.Text = "" : TxtHMpcs.Text = "" : TxtHMper.Text = "" : TxtHMgm.Text = ""
            TxtMCfix.Visible = False : TxtMCgm.Visible = False : TxtMCpcs.Visible = False : TxtMCper.Visible = False
            TxtHMfix.Visible = False : TxtHMgm.Visible = False : TxtHMpcs.Visible = False : TxtHMper.Visible = False
            TxtWasFix.Visible = False : TxtWasgm.Visible = False : TxtWasPcs.Visible = False : TxtWasPer.Visible = False

            ' Only the first row the query returns is used.
            If RS_JewelMas.Read = True Then
                If Not RS_JewelMas("Rate") Is DBNull.Value Then TxtRateId.Text = Format(Val(RS_JewelMas("Rate")), "0.00")
                ' A positive Rate turns rate mode on. A null rate counts as 0, so rate mode stays
                ' off.
                If Val(RS_JewelMas("Rate") & "") > 0 Then StrRateMode = True
                ' Gram and piece wastage are rounded to two decimals and then shown with three.
                ' For example, 1.2345 becomes "1.23" and then "1.230".
                If Not RS_JewelMas("WasGm") Is DBNull.Value Then TxtWasgm.Text = Format(Val(Format(Val(RS_JewelMas("wasgm")), "0.00")), "0.000")
                If Not RS_JewelMas("Waspcs") Is DBNull.Value Then TxtWasPcs.Text = Format(Val(Format(Val(RS_JewelMas("waspcs")), "0.00")), "0.000")
                If Not RS_JewelMas("Wasper") Is DBNull.Value Then TxtWasPer.Text = Format(Val((RS_JewelMas("wasper"))), "0.00")
                If Not RS_JewelMas("Wasfix") Is DBNull.Value Then TxtWasFix.Text = Format(Val(Format(Val(RS_JewelMas("wasfix")), "0.00")), "0.000")
                If Not RS_JewelMas("MCGm") Is DBNull.Value Then TxtMCgm.Text = Format(Val(RS_JewelMas("MCgm")), "0.00")
                If Not RS_JewelMas("MCpcs") Is DBNull.Value Then TxtMCpcs.Text = Format(Val(RS_JewelMas("MCpcs")), "0.00")
                If Not RS_JewelMas("MCper") Is DBNull.Value Then TxtMCper.Text = Format(Val(RS_JewelMas("MCper")), "0.00")
                If Not RS_JewelMas("MCfix") Is DBNull.Value Then TxtMCfix.Text = Format(Val(RS_JewelMas("MCfix")), "0.00")
                If Not RS_JewelMas("HMGm") Is DBNull.Value Then TxtHMgm.Text = Format(Val(RS_JewelMas("HMgm")), "0.00")
                If Not RS_JewelMas("HMpcs") Is DBNull.Value Then TxtHMpcs.Text = Format(Val(RS_JewelMas("HMpcs")), "0.00")
                If Not RS_JewelMas("HMper") Is DBNull.Value Then TxtHMper.Text = Format(Val(RS_JewelMas("HMper")), "0.00")
                If Not RS_JewelMas("HMfix") Is DBNull.Value Then TxtHMfix.Text = Format(Val(RS_JewelMas("HMfix")), "0.00")
                If Not RS_JewelMas("RatePlus") Is DBNull.Value Then PlusRate = CDbl(Format(Val(RS_JewelMas("RatePlus")), "0.00"))


                ' Zero values are blanked, so the mode choice below treats them as unset.
                TxtWasgm.Text = IIf(Val(TxtWasgm.Text) = 0, "", Format(Val(TxtWasgm.Text), "0.000"))
                TxtWasPcs.Text = IIf(Val(TxtWasPcs.Text) = 0, "", Format(Val(TxtWasPcs.Text), "0.000"))
                TxtWasPer.Text = IIf(Val(TxtWasPer.Text) = 0, "", Format(Val(TxtWasPer.Text), "0.00"))
                TxtWasFix.Text = IIf(Val(TxtWasFix.Text) = 0, "", Format(Val(TxtWasFix.Text), "0.000"))
                TxtMCgm.Text = IIf(Val(TxtMCgm.Text) = 0, "", Format(Val(TxtMCgm.Text), "0.00"))
                TxtMCpcs.Text = IIf(Val(TxtMCpcs.Text) = 0, "", Format(Val(TxtMCpcs.Text), "0.00"))
                TxtMCper.Text = IIf(Val(TxtMCper.Text) = 0, "", Format(Val(TxtMCper.Text), "0.00"))
                TxtMCfix.Text = IIf(Val(TxtMCfix.Text) = 0, "", Format(Val(TxtMCfix.Text), "0.00"))
                TxtHMgm.Text = IIf(Val(TxtHMgm.Text) = 0, "", Format(Val(TxtHMgm.Text), "0.00"))
                TxtHMpcs.Text = IIf(Val(TxtHMpcs.Text) = 0, "", Format(Val(TxtHMpcs.Text), "0.00"))
                TxtHMper.Text = IIf(Val(TxtHMper.Text) = 0, "", Format(Val(TxtHMper.Text), "0.00"))
                TxtHMfix.Text = IIf(Val(TxtHMfix.Text) = 0, "", Format(Val(TxtHMfix.Text), "0.00"))

                ' The modes are checked in the order FIX, PCS, %, GM, and the first positive value
                ' wins. For example, HMpcs 50 with HMgm 20 picks "PCS". With nothing set, the mode
                ' is "NO" and the FIX box is shown. Only one box per group is made visible.
                If Val(TxtHMfix.Text) > 0 Then
                    CboHm.Text = "FIX" : TxtHMfix.Visible = True
                ElseIf Val(TxtHMpcs.Text) > 0 Then
                    CboHm.Text = "PCS" : TxtHMpcs.Visible = True
                ElseIf Val(TxtHMper.Text) > 0 Then
                    CboHm.Text = "%" : TxtHMper.Visible = True
                ElseIf Val(TxtHMgm.Text) > 0 Then
                    CboHm.Text = "GM" : TxtHMgm.Visible = True
                Else
                    CboHm.Text = "NO" : TxtHMfix.Visible = True
                End If

                If Val(TxtMCfix.Text) > 0 Then
                    CboMC.Text = "FIX" : TxtMCfix.Visible = True
                ElseIf Val(TxtMCpcs.Text) > 0 Then
                    CboMC.Text = "PCS" : TxtMCpcs.Visible = True
                ElseIf Val(TxtMCper.Text) > 0 Then
                    CboMC.Text = "%" : TxtMCper.Visible = True
                ElseIf Val(TxtMCgm.Text) > 0 Then
                    CboMC.Text = "GM" : TxtMCgm.Visible = True
                Else
                    CboMC.Text = "NO" : TxtMCfix.Visible = True
                End If

                If Val(TxtWasFix.Text) > 0 Then
                    CboWas.Text = "FIX" : TxtWasFix.Visible = True
                ElseIf Val(TxtWasPcs.Text) > 0 Then
                    CboWas.Text = "PCS" : TxtWasPcs.Visible = True
                ElseIf Val(TxtWasPer.Text) > 0 Then
                    CboWas.Text = "%" : TxtWasPer.Visible = True
                ElseIf Val(TxtWasgm.Text) > 0 Then
                    CboWas.Text = "GM" : TxtWasgm.Visible = True
                Else
                    CboWas.Text = "NO" : TxtWasFix.Visible = True
                End If

            Else
                ' When no rule row matches, the three FIX boxes are shown empty and focus goes to
                ' CboWas, so the values can be typed in by hand.
                TxtWasFix.Visible = True : TxtMCfix.Visible = True : TxtHMfix.Visible = True
                CboWas.Focus()
            End If
        End If
    End Sub

    ' From FrmOrderDelivery.
    ''' <summary>
    ''' Prints the bill named in SupSalPrint.txt. The five header lines are read first. Then the
    ''' per-node report tables are rebuilt: SKOrdCPrint for payments and SKOrdSPrint for items.
    ''' These tables are bound to the grids, and the grids drive the laser or text print. Only rows
    ''' with the same ref no, bill no, year control and date, and with de not 'Y', are taken.
    ''' </summary>
    Private Sub RecPrint()
        Dim Dsql As SqlConnection, Dsql1 As SqlConnection
        Dim DaSalView1 As SqlDataAdapter, DaSalViewS As SqlDataAdapter, DaSalViewP1 As SqlDataAdapter, DaSalViewP As SqlDataAdapter, DaSalViewS1 As SqlDataAdapter
        Dim DsSalView1 As DataSet, DsSalViewS As DataSet, DsSalViewP1 As DataSet, DsSalViewP As DataSet, DsSalViewS1 As DataSet
        Dim FileLine As Integer
        Dim MyDataReader As SqlDataReader, Str As String, Capty As String
        Dim TxtPrnRefNo As Double, TxtPrnBillNo As Double
        Dim TxtPrnBillType As String, TxtPrnYearControl As String
        Dim StrDate As Date
        Dim StoneDetailss() As String
        Dim Wts As Double, VAs As Double, MCs As Double, Discs As Double, HMs As Double, Tots As Double
        Dim i As Integer, ii As Integer, r As Integer, s As Integer, cnt1 As Integer
        Dim HCell, HCell1 As DataGridViewCellStyle
        Dim QR As Color
        ' LazerPrint and BillRem start cleared, so each print decides them afresh.
        LazerPrint = False
        BillRem = ""
        ' Four company codes always print laser. The first list below always prints text without
        ' asking, the second list always prints laser, and every other company is asked.
        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
            LazerPrint = True
        Else
            If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRR86" Then
            Else
                If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Then
                    LazerPrint = True
                Else
                    If MsgBox("Do You Want Lazer Print", MsgBoxStyle.Question + vbYesNo, "J.Doe") = MsgBoxResult.Yes Then
                        LazerPrint = True
                    End If
                End If
            End If
        End If
        Str = ""
        ReDim StoneDetailss(5)
        Wts = 0.0
        VAs = 0.0
        MCs = 0.0
        Discs = 0.0
        HMs = 0.0
        Wts = 0.0
        VAs = 0.0
        MCs = 0.0
        Discs = 0.0
        Tots = 0.0
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        FileLine = 0
        TxtPrnYearControl = ""
        ' The SALES and PURCHASE flags start false and are set further on by whichever rows exist.
        SALES = False
        PURCHASE = False
        Do While Not EOF(1)
            FileLine = FileLine + 1
            ap = LineInput(1)
            If FileLine = 1 Then
                ' CDbl needs a number after the colon; for example, "RefNo:1523" gives 1523.
                TxtPrnRefNo = CDbl(Mid(ap, InStr(1, ap, ":") + 1))
                PrnRefNo = TxtPrnRefNo
            ElseIf FileLine = 2 Then
                TxtPrnBillNo = CDbl(Mid(ap, InStr(1, ap, ":") + 1))
                PrnBillNo = TxtPrnBillNo
            ElseIf FileLine = 3 Then
                TxtPrnBillType = Mid(ap, InStr(1, ap, ":") + 1)
                PrnBillType = TxtPrnBillType
            ElseIf FileLine = 4 Then
                TxtPrnYearControl = Mid(ap, InStr(1, ap, ":") + 1)
                PrnYearControl = TxtPrnYearControl
                ' Quotes are doubled only in the copy used inside the SQL literal of
                ' CashDenominationStr; PrnYearControl keeps the raw text, which the queries take.
                TxtPrnYearControl = Replace(TxtPrnYearControl, "'", "''")
            ElseIf FileLine = 5 Then
                ' StrDate and PrnBillDate are both parsed from the fifth line.
                StrDate = CDate(Mid(ap, InStr(1, ap, ":") + 1)).ToString("dd/MMM/yyyy")
                PrnBillDate = CDate(Mid(ap, InStr(1, ap, ":") + 1)).ToString("dd/MMM/yyyy")
            End If
        Loop
        FileClose(1)
        ' The bill's key, and the company prefix once it is read, go into each query as parameters.
        Dim Bill = Function() New Object() {"@RefNo", Val(TxtPrnRefNo), "@RecIssNo", Val(TxtPrnBillNo), "@YearControl", Trim(PrnYearControl), "@RDate", StrDate.ToString("dd/MMM/yyyy"), "@Prefix", StrCompanyPrefix}
        PrnBillUpTime = ""
        ' Only two company codes check for gift coupons. The print dialog appears only after a
        ' Yes, because AndAlso skips it on No.
        If UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRG0" Then
            Str = "select * from GiftCoupon C with (nolock) where refno=@RefNo and RecIssNo=@RecIssNo and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate "
            MyDataReader = SKReader(Str, TranCon, Bill())
            If MyDataReader.Read Then
                If MsgBox("Do You Want Gift Coupon Print", MsgBoxStyle.Question + vbYesNo, "J.Doe") = MsgBoxResult.Yes AndAlso SKPrintDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    SKGiftCouponPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
                    SKGiftCouponPrint.PrinterSettings.Copies = 1
                    SKGiftCouponPrint.Print()
                End If
            End If
        End If

        ' Booking views read JewelOrder and every other view reads Sales. The leading space lets
        ' the name be joined straight after "from".
        If Trim(CboViewType.Text) = "ORDER BOOKING" Or Trim(CboOnlineType.Text) = "REPAIR BOOKING" Then
            Capty = " JewelOrder"
        Else
            Capty = " Sales"
        End If
        ' Rows are grouped by YearControl and Branch, and each group adds one to the count. When a
        ' bill spans more than one branch or year, or none, the prefix is cleared.
        Str = "select distinct max(UpTime) UpTime,YearControl,Branch,(Select Top 1 CompanyPreFix from " & MAINDB & ".Dbo.Branch with (nolock) where Branchcode=C.Branch) CompPreFix from " & Capty & " C with (nolock) where refno=@RefNo and RecIssNo=@RecIssNo and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate group by YearControl,Branch"
        Dim StartYearPrefix As String = ""
        MyDataReader = SKReader(Str, TranCon, Bill())
        Dim BrCount As Integer = 0
        While MyDataReader.Read
            BrCount += 1
            StrCompanyPrefix = UCase(Trim(MyDataReader("CompPreFix") & ""))
            StartYearPrefix = UCase(Trim(MyDataReader("YearControl") & ""))
            PrnBillUpTime = Format(MyDataReader("UpTime"), "hh:mm tt")
        End While
        If BrCount <> 1 Then
            StrCompanyPrefix = ""
        End If
        If Trim(StrCompanyPrefix) <> "" Then
            ' Characters 3 and 4 of the year control give the start year, and the next year is
            ' that value plus 1. For example, "YC23" with prefix "ABC" gives "ABC/23-24/", and
            ' "YC99" gives "99-100".
            StartYearPrefix = Mid(Trim(StartYearPrefix), 3, 2) & "-" & Format(Val(Mid(Trim(StartYearPrefix), 3, 2)) + 1, "##")
            StrCompanyPrefix = StrCompanyPrefix & "/" & StartYearPrefix & "/"
        End If
        If Trim(CboViewType.Text) = "ORDER BOOKING" Or Trim(CboOnlineType.Text) = "REPAIR BOOKING" Then
            Str = "select sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag with (nolock) where flag=c.flag COLLATE Latin1_General_CI_AI) Details from collection C with (nolock) where refno=@RefNo and RecIssNo=@RecIssNo and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate and flag not in('RO','LS','S','T') group By RecIss,Flag Order by Details "
        Else
            Str = "select sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag with (nolock) where flag=c.flag COLLATE Latin1_General_CI_AI) Details from collection C with (nolock) where refno=@RefNo and RecIssNo=@RecIssNo and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate  and flag not in('RO','S','T','LS','P','SA','SR')  group By RecIss,Flag Order by Details "
        End If
        PrintCashDenomination = 0
        PrnCashDenomination = False
        ' This holds the same bill key as the parameters, but written as literal SQL text that
        ' begins with " and", so it can be added to a where clause.
        CashDenominationStr = " and refno=" & Val(TxtPrnRefNo) & " and RecIssNo=" & Val(TxtPrnBillNo) & " and yearcontrol='" & Trim(TxtPrnYearControl) & "' and isnull(de,'')<>'Y' and rdate='" & StrDate.ToString("dd/MMM/yyyy") & "' "
        ' Both per-node tables are cleared before the SELECT ... INTO statements below, which need
        ' their target tables not to exist.
        SKCLEAR("SKOrdSPrint" & Trim(Node_ID), RepTranCon)
        SKCLEAR("SKOrdCPrint" & Trim(Node_ID), RepTranCon)
        If Trim(CboViewType.Text) = "ORDER BOOKING" Or Trim(CboOnlineType.Text) = "REPAIR BOOKING" Then
            ' Sno sets the print order of the payment lines: CH 0, R 1, Q 2, O 3, any other flag
            ' 998, cash 999. In the sales query, CR comes after cash at 1000.
            Str = "select (case when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag with (nolock) where flag=c.flag COLLATE Latin1_General_CI_AI) Details  into " & RepTranDB & ".Dbo.SKOrdCPrint" & Trim(Node_ID) & " from collection C with (nolock) where refno=@RefNo and RecIssNo=@RecIssNo and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate and flag not in('RO','LS','S','T') group By RecIss,Flag Order by sno,Details "
        Else
            ' Five parts are joined with Union All, and the INTO on the first part creates the
            ' table from the whole union. CH lines carry the SavNo, OR lines carry the JewelOrder
            ' advance number and date, Q lines carry cheque remarks and number, and R and O lines
            ' carry card details. @Prefix is the value worked out above, because Bill() is
            ' evaluated when SKRun is called.
            Str = "select @Prefix StrCompanyPrefix,(case when ISNULL(Flag,'')='CR' then 1000 when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag with (nolock) where flag=c.flag COLLATE Latin1_General_CI_AI) Details  into " & RepTranDB & ".Dbo.SKOrdCPrint" & Trim(Node_ID) & " from collection C with (nolock) where refno=@RefNo and RecIssNo=@RecIssNo and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate  and flag not in('RO','S','T','LS','P','SA','SR','CH','R','O','Q','OR')  group By RecIss,Flag  "
            Str = Str + " Union All "
            Str = Str & " select @Prefix StrCompanyPrefix,(case when ISNULL(Flag,'')='CR' then 1000 when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag with (nolock) where flag=c.flag COLLATE Latin1_General_CI_AI) + '-' + isnull(SavNo,'')  COLLATE Latin1_General_CI_AI Details from collection C with (nolock) where refno=@RefNo and RecIssNo=@RecIssNo and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate  and flag in('CH')  group By RecIss,Flag,isnull(SavNo,'') "
            Str = Str + " Union All "
            Str = Str & " select @Prefix StrCompanyPrefix,(case when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag with (nolock) where flag=c.flag COLLATE Latin1_General_CI_AI) + ' ADVANCE NO : ' +  isnull((select Top 1 cast(isnull(RecIssNo,0) as varchar(50)) + ' DT : ' + convert(varchar,RDate,103) from JewelOrder where OrderNo=isnull(C.OrderNo,'') and isnull(de,'')<>'Y'),'') Details from collection C with (nolock) where refno=@RefNo and RecIssNo=@RecIssNo and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate  and flag in('OR')  group By RecIss,Flag,isnull(OrderNo,'') "
            Str = Str + " Union All "
            Str = Str & " select @Prefix StrCompanyPrefix,(case when ISNULL(Flag,'')='CR' then 1000 when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags,(case when isnull(Flag,'')='O' then '' else 'CHEQUE' end) + ' ' + ISNULL(Remarks,'')+ '-' + isnull(ChqNo,'') Details from collection C with (nolock) where refno=@RefNo and RecIssNo=@RecIssNo and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate  and flag in('Q')  group By RecIss,Flag,isnull(ChqNo,''),ISNULL(Remarks,'') "
            Str = Str + " Union All "
            Str = Str & " select @Prefix StrCompanyPrefix,(case when ISNULL(Flag,'')='CR' then 1000 when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags,(case when isnull(Flag,'')='O' then '' else 'CARD' end) + ' ' + ISNULL(Remarks,'')+ '-' + isnull(ChqNo,'') Details from collection C with (nolock) where refno=@RefNo and RecIssNo=@RecIssNo and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate  and flag in('R','O')  group By RecIss,Flag,isnull(ChqNo,''),ISNULL(Remarks,'') "
            Str = Str + " Order by sno,Details "
        End If
        ' If the payment table cannot be created, the user is told and nothing is shown or
        ' printed.
        If Not SKRun(Str, TranCon, Bill()) Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "J.Doe")
        Else
            Str = "Select * from SKOrdCPrint" & Trim(Node_ID) & "  Order by sno,Details"
            Dsql = New SqlConnection
            Dsql.ConnectionString = RepTranStr
            Dsql.Open()
            DataSalView.Visible = True
            DataColl.Visible = True
            ' The payment table is loaded twice: into DataColl for the screen and into MsfC, whose
            ' row count later decides whether collections print.
            DaSalView1 = New SqlDataAdapter(Str, Dsql)
            DsSalView1 = New DataSet
            DaSalView1.Fill(DsSalView1, "SKOnlColView" & Node_ID)
            HCell = DataColl.ColumnHeadersDefaultCellStyle
            With HCell
                .Alignment = DataGridViewContentAlignment.TopLeft
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With
            HCell = Nothing
            HCell1 = DataColl.DefaultCellStyle
            With HCell1
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With
            HCell1 = Nothing
            With DataColl
                .DataSource = Nothing
                .RowsDefaultCellStyle.BackColor = Color.PowderBlue
                .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
                .DataSource = DsSalView1.Tables("SKOnlColView" & Node_ID)
                .Refresh()
                ' Column indexes follow the select list, which differs between views. Booking rows
                ' start with Sno, while sales rows start with StrCompanyPrefix.
                .Columns(0).Width = 100
                .Columns(1).Width = 35
                .Columns(2).Visible = False
                .Columns(3).Width = 200
                ' The grid is scrolled to its last row.
                .FirstDisplayedScrollingRowIndex = .RowCount - 1
            End With

            Str = "Select * from SKOrdCPrint" & Trim(Node_ID) & "  Order by sno,Details"

            DaSalViewP1 = New SqlDataAdapter(Str, Dsql)
            DsSalViewP1 = New DataSet
            DaSalViewP1.Fill(DsSalViewP1, "SKOnlColView" & Node_ID)
            With MsfC
                .DataSource = Nothing
                .DataSource = DsSalViewP1.Tables("SKOnlColView" & Node_ID)
                .Refresh()
            End With

            If Trim(CboViewType.Text) = "ORDER BOOKING" Or Trim(CboOnlineType.Text) = "REPAIR BOOKING" Then
                Str = "select (case when reciss='I' then (select Top 1 CategoryName from " & MAINDB & ".Dbo.Category with (nolock) where categorycode=C.categorycode COLLATE Latin1_General_CI_AI) else (select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=C.SubCode) end) ItemName,TagId,Pieces,Weight,NetWeight,Rate,Amount,Tax,Total,DiaWtCt,StnWt,DiamondAmt,StoneAmt,BillType,(case when RecIss='R' then 'I' else 'R' end) RecIss,Purity,Wastage,LessWeight,MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,HMFix,HMGm,HMPcs,HMPer,GRate,SRate,OpenCloseSet,TCusCode,Remarks,Discount,Metal,(select top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_Code=C.SalesMan) SalesMans from " & Capty & " C with (nolock) where refno=@RefNo and RecIssNo=@RecIssNo and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate Order by RecIss,StoneLine "
            Else
                Str = "select isnull(DealerTagId,'') DealerTagId,(case when reciss='R' then (select Top 1 CategoryName from " & MAINDB & ".Dbo.Category with (nolock) where categorycode=C.categorycode COLLATE Latin1_General_CI_AI) else (select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=C.SubCode) end) ItemName,TagId,Pieces,Weight,NetWeight,Rate,Amount,Tax,Total,DiaWtCt,StnWt,DiamondAmt,StoneAmt,BillType,RecIss,Purity,Wastage,LessWeight,MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,HMFix,HMGm,HMPcs,HMPer,GRate,SRate,OpenCloseSet,TCusCode,Remarks,Discount,Metal,(select top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_Code=C.SalesMan) SalesMans from " & Capty & " C with (nolock) where refno=@RefNo and RecIssNo=@RecIssNo and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate  Order by RecIss,StoneLine "
            End If
            If Trim(CboViewType.Text) = "ORDER BOOKING" Or Trim(CboOnlineType.Text) = "REPAIR BOOKING" Then
                Str = "select Stoneline,C.RecIss,0 Sno,Null StoneCalc,Null DiaStone,serno,(case when reciss='I' then (select Top 1 CategoryName from " & MAINDB & ".Dbo.Category with (nolock) where categorycode=C.categorycode COLLATE Latin1_General_CI_AI) else (select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=C.SubCode) end) ItemName,TagId,Pieces,Weight,NetWeight,Rate,Amount,Tax,Total,DiaWtCt,StnWt,DiamondAmt,StoneAmt,BillType,(case when RecIss='R' then 'I' else 'R' end) RecIss,Purity,Wastage,LessWeight,MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,HMFix,HMGm,HMPcs,HMPer,GRate,SRate,OpenCloseSet,TCusCode,Remarks,Discount,Metal,(select top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_Code=C.SalesMan) SalesMans,C.SubCode,C.UpTime from " & Capty & " C with (nolock) where refno=@RefNo and RecIssNo=@RecIssNo and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate Order by RecIss,StoneLine "
            Else
                ' Item lines are given Sno 0 and stone lines, from the table of the same name with
                ' "Stone" added, Sno 1. Ordering by RecIss, StoneLine and Sno therefore puts each
                ' item's stones right after it.
                Str = "select isnull(DealerTagId,'') DealerTagId,@Prefix StrCompanyPrefix,(select top 1 RecISsNo from JewelOrder where OrderNo=C.BillNo and isnull(de,'')<>'Y' and DeliveryRefNo=C.RefNo ) OrderNos,cast('' as varchar(100)) PrnHead,0 SR,0 Ex,0 Sal,0 Pur,0.00 PrnDiscount,cast(0.00 as decimal(15,2)) RndOff,(select Top 1 MetalName from " & MAINDB & ".Dbo.Metal where MetalCode=C.Metal) MetalName,BillRemarks,RecIssNo,Amtbeforedisc,taxbeforedisc,RDate,(case when C.RecIss='R' then (Select top 1 StockType from " & MAINDB & ".dbo.StockType with (nolock) where StockTypeCode=C.ProCode) else (select top 1 StockType from " & MAINDB & ".dbo.StockType with (nolock) where StockTypeCode=(select top 1 StockTypeCode from " & MAINDB & ".Dbo.StockGroup with (nolock) where stockgroupcode=(select top 1 StockGroupCode from " & MAINDB & ".dbo.ProductGroup with (nolock) where productgroupcode=(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product with (nolock) where Procode=(Select top 1 Procode from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=C.Subcode))))) end) StockType,(Select Top 1 KaratName from " & MAINDB & ".Dbo.Karat with (nolock) where Karat_Code=(select top 1 Karat_Code from " & MAINDB & ".dbo.StockType with (nolock) where StockTypeCode=(select top 1 StockTypeCode from " & MAINDB & ".Dbo.StockGroup with (nolock) where stockgroupcode=(select top 1 StockGroupCode from " & MAINDB & ".dbo.ProductGroup with (nolock) where productgroupcode=(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product with (nolock) where Procode=(Select top 1 Procode from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=C.Subcode)))))) KaratName,(select Top 1 Type from " & MAINDB & ".Dbo.TagType with (nolock) where TagTypeCode=C.TagType) TagTypeName,isnull(TagGrsWeight,0)-isnull(weight,0) PSWt,(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=C.SalesMan and RecIss='I') SalesSHName,TaxType,Stoneline,C.RecIss,0 Sno,Null StoneCalc,Null DiaStone,serno,(case when reciss='R' and ISNULL(BillType,'') not in ('SR') then (Select top 1 StockType from " & MAINDB & ".dbo.StockType with (nolock) where StockTypeCode=C.ProCode) else (select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=C.SubCode) COLLATE Latin1_General_CI_AI end) ItemName,(case when reciss='R' and ISNULL(BillType,'') not in ('SR') then '' else (select Top 1 isnull(ShName,'') from " & MAINDB & ".Dbo.Product with (nolock) where ProCode=(Select Top 1 ProCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=C.SubCode)) COLLATE Latin1_General_CI_AI end) HSNCode,TagId,Pieces,Weight,NetWeight,Rate,Amount,Tax,Total,DiaWtCt,StnWt,DiamondAmt,StoneAmt,DiamondTax,StoneTax,BillType,Purity,Wastage,LessWeight,MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,HMFix,HMGm,HMPcs,HMPer,GRate,SRate,OpenCloseSet,TCusCode,Remarks,Discount,Metal,(select top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_Code=C.SalesMan) SalesMans,C.SubCode,C.UpTime"
                ' ValueAdd applies only to issue rows with a rate and a net weight. Gold gives a
                ' percent: ((Total - MakCharge - HM) / NetWeight - Rate) / Rate × 100. For
                ' example, 62000, 1500, 500, 10 and 5500 give (6000 - 5500) / 5500 × 100 = 9.09.
                ' Other metals give the per-gram difference, 500 in this example.
                Str = Str + ",cast((Case when RecIss='I' and isnull(Rate,0)<>0 and isnull(NetWeight,0)<>0 then "
                Str = Str + "(case when isnull(Metal,'')='G' then "
                Str = Str + "((((isnull(Total,0)-(ISNULL(MakCharge,0)+ISNULL(HM,0)))/isnull(NetWeight,0))-isnull(Rate,0))/isnull(Rate,0))*100 "
                Str = Str + " else "
                Str = Str + "((((isnull(Total,0)-(ISNULL(MakCharge,0)+ISNULL(HM,0)))/isnull(NetWeight,0))-isnull(Rate,0))) "
                Str = Str + " end)  else 0 end) as decimal(15,2))"
                Str = Str + " ValueAdd "
                Str = Str + ",(Select Top 1 Salutation from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) Salutation,"
                ' The party name is prefixed with the salutation and a "." when one exists, or
                ' with "Mr/Ms." when it does not.
                Str = Str + "(Select Top 1 (Case when isnull(Salutation,'')<>'' then isnull(Salutation,'') + '.' else 'Mr/Ms.' end) + isnull(CusName,'') from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) PartyName,"
                Str = Str + "(Select Top 1 DoorNo from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) DoorNo,"
                Str = Str + "(Select Top 1 (Case when isnull(DoorNo,'')<>'' then isnull(DoorNo,'') + ', ' else '' end) + (Case when isnull(Add1,'')<>'' then isnull(Add1,'') + ',' else '' end) + (Case when isnull(Add2,'')<>'' then isnull(Add2,'') + ',' else '' end)  + (Case when isnull(Add3,'')<>'' then isnull(Add3,'') + ',' else '' end) + (Case when isnull(Area,'')<>'' then isnull(Area,'') + ',' else '' end) from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) Add1,"
                Str = Str + "(Select Top 1 Add2 from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) Add2,"
                Str = Str + "(Select Top 1 Add3 from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) Add3,"
                Str = Str + "(Select Top 1 Area from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) Area,"
                Str = Str + "(Select Top 1 isnull(City,'') + (Case when isnull(PinCode,'')<>'' then ' - ' + isnull(PinCode,'') else '' end)  from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) City,"
                Str = Str + "(Select Top 1 PinCode from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) PinCode,"
                ' GstNos is printed as "GSTIN : x | PAN : y", or just the PAN line when there is
                ' no GSTIN.
                Str = Str + "(Select Top 1 (Case when isnull(GstNos,'')<>'' then 'GSTIN : ' + isnull(GstNos,'') + isnull((Case when isnull(PanNo,'')<>'' then ' | PAN : ' + isnull(PanNo,'') else '' end),'') else (Case when isnull(PanNo,'')<>'' then 'PAN : ' + isnull(PanNo,'') else '' end) end) from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) GstNos,"
                Str = Str + "(Select Top 1 PanNo from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) PanNo,"
                Str = Str + "(Select Top 1 Phone from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) Phone,"
                Str = Str + "(Select Top 1 (Case when isnull(Phone,'')<>'' then 'Ph : ' + isnull(Phone,'') + '  ' else '' end) + (Case when isnull(Cell,'')<>'' then 'Cell : ' + isnull(Cell,'') else '' end)  Cell from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) Cell, "
                ' An OTHERSTATE tax type puts the whole tax in IGST. Any other tax type splits it
                ' equally, so a tax of 300 gives CGST 150 and SGST 150.
                Str = Str + "0.000 TcsPer,0.00 Tcs,TaxPer,(case when isnull(TaxType,'')='OTHERSTATE' then Tax end) IGST,(case when isnull(TaxType,'') not in('OTHERSTATE') then isnull(Tax,0)/2 end) CGST,(case when isnull(TaxType,'') not in('OTHERSTATE') then isnull(Tax,0)/2 end) SGST"
                Str = Str + " into " & RepTranDB & ".Dbo.SKOrdSPrint" & Trim(Node_ID) & " from " & Capty & " C with (nolock) where refno=@RefNo and RecIssNo=@RecIssNo and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate"
                Str = Str + " union all "
                ' Stone rows reuse the item columns: DiaStnWtCt goes in as DiaWtCt and GrsWeight
                ' as StnWt. Their DiamondTax, StoneTax and ValueAdd are 0.
                Str = Str + " select isnull(DealerTagId,'') DealerTagId,@Prefix StrCompanyPrefix,(select top 1 RecISsNo from JewelOrder where OrderNo=C.BillNo and isnull(de,'')<>'Y' and DeliveryRefNo=C.RefNo ) OrderNos,cast('' as varchar(100)) PrnHead,0 SR,0 Ex,0 Sal,0 Pur,0.00 PrnDiscount,cast(0.00 as decimal(15,2)) RndOff,(select Top 1 MetalName from " & MAINDB & ".Dbo.Metal where MetalCode=C.Metal) MetalName,BillRemarks,RecIssNo,Amtbeforedisc,taxbeforedisc,RDate,(case when C.RecIss='R' then (Select top 1 StockType from " & MAINDB & ".dbo.StockType with (nolock) where StockTypeCode=C.ProCode) else (select top 1 StockType from " & MAINDB & ".dbo.StockType with (nolock) where StockTypeCode=(select top 1 StockTypeCode from " & MAINDB & ".Dbo.StockGroup with (nolock) where stockgroupcode=(select top 1 StockGroupCode from " & MAINDB & ".dbo.ProductGroup with (nolock) where productgroupcode=(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product with (nolock) where Procode=(Select top 1 Procode from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=C.Subcode))))) end) StockType,(Select Top 1 KaratName from " & MAINDB & ".Dbo.Karat with (nolock) where Karat_Code=(select top 1 Karat_Code from " & MAINDB & ".dbo.StockType with (nolock) where StockTypeCode=(select top 1 StockTypeCode from " & MAINDB & ".Dbo.StockGroup with (nolock) where stockgroupcode=(select top 1 StockGroupCode from " & MAINDB & ".dbo.ProductGroup with (nolock) where productgroupcode=(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product with (nolock) where Procode=(Select top 1 Procode from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=C.Subcode)))))) KaratName,(select Top 1 Type from " & MAINDB & ".Dbo.TagType with (nolock) where TagTypeCode=C.TagType) TagTypeName,isnull(TagGrsWeight,0)-isnull(weight,0) PSWt,(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=C.SalesMan and RecIss='I') SalesSHName,TaxType,Stoneline,C.RecIss,1 Sno,StoneCalc,DiaStone,serno,(case when reciss='R'  and ISNULL(BillType,'') not in ('SR') then (Select top 1 StockType from " & MAINDB & ".dbo.StockType with (nolock) where StockTypeCode=C.ProCode) else (select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=C.StoneSubCode) COLLATE Latin1_General_CI_AI end) ItemName,(case when reciss='R' and ISNULL(BillType,'') not in ('SR') then '' else (select Top 1 isnull(ShName,'') from " & MAINDB & ".Dbo.Product with (nolock) where ProCode=(Select Top 1 ProCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=C.StoneSubCode)) COLLATE Latin1_General_CI_AI end) HSNCode,TagId,Pieces,Weight,NetWeight,Rate,Amount,Tax,Total,DiaStnWtCt DiaWtCt,GrsWeight StnWt,DiamondAmt,StoneAmt,0 DiamondTax,0 StoneTax,BillType,Purity,Wastage,LessWeight,MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,HMFix,HMGm,HMPcs,HMPer,GRate,SRate,OpenCloseSet,TCusCode,Remarks,Discount,Metal,(select top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_Code=C.SalesMan) SalesMans,C.SubCode,C.UpTime,0 ValueAdd "
                Str = Str + ",(Select Top 1 Salutation from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) Salutation,"
                Str = Str + "(Select Top 1 (Case when isnull(Salutation,'')<>'' then isnull(Salutation,'') + '.' else 'Mr/Ms.' end) + isnull(CusName,'') from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) PartyName,"
                Str = Str + "(Select Top 1 DoorNo from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) DoorNo,"
                Str = Str + "(Select Top 1 (Case when isnull(DoorNo,'')<>'' then isnull(DoorNo,'') + ', ' else '' end) + (Case when isnull(Add1,'')<>'' then isnull(Add1,'') + ',' else '' end) + (Case when isnull(Add2,'')<>'' then isnull(Add2,'') + ',' else '' end)  + (Case when isnull(Add3,'')<>'' then isnull(Add3,'') + ',' else '' end) + (Case when isnull(Area,'')<>'' then isnull(Area,'') + ',' else '' end) from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) Add1,"
                Str = Str + "(Select Top 1 Add2 from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) Add2,"
                Str = Str + "(Select Top 1 Add3 from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) Add3,"
                Str = Str + "(Select Top 1 Area from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) Area,"
                Str = Str + "(Select Top 1 isnull(City,'') + (Case when isnull(PinCode,'')<>'' then ' - ' + isnull(PinCode,'') else '' end)  from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) City,"
                Str = Str + "(Select Top 1 PinCode from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) PinCode,"
                Str = Str + "(Select Top 1 (Case when isnull(GstNos,'')<>'' then 'GSTIN : ' + isnull(GstNos,'') + isnull((Case when isnull(PanNo,'')<>'' then ' | PAN : ' + isnull(PanNo,'') else '' end),'') else (Case when isnull(PanNo,'')<>'' then 'PAN : ' + isnull(PanNo,'') else '' end) end) from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) GstNos,"
                Str = Str + "(Select Top 1 PanNo from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) PanNo,"
                Str = Str + "(Select Top 1 Phone from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) Phone,"
                Str = Str + "(Select Top 1 (Case when isnull(Phone,'')<>'' then 'Ph : ' + isnull(Phone,'') + '  ' else '' end) + (Case when isnull(Cell,'')<>'' then 'Cell : ' + isnull(Cell,'') else '' end)  Cell from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) Cell, "
                Str = Str + "0.000 TcsPer,0.00 Tcs,TaxPer,(case when isnull(TaxType,'')='OTHERSTATE' then Tax end) IGST,(case when isnull(TaxType,'') not in('OTHERSTATE') then isnull(Tax,0)/2 end) CGST,(case when isnull(TaxType,'') not in('OTHERSTATE') then isnull(Tax,0)/2 end) SGST"
                Str = Str + " from " & Capty & "Stone C with (nolock) where refno=@RefNo and RecIssNo=@RecIssNo and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate "
                Str = Str + " Order by C.RecIss,StoneLine,Sno "
            End If
            If Not SKRun(Str, TranCon, Bill()) Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "J.Doe")
            Else
                ' For four company codes, receipt rows are collapsed into summed lines grouped by
                ' their shared fields, while issue rows stay as they are. StoneLine 999999999 puts
                ' each summed line last within the receipt rows.
                If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Then
                    Str = "Select * from SKOrdSPrint" & Trim(Node_ID) & " C  where isnull(reciss,'')<>'R' "
                    Str = Str + " union all"
                    Str = Str & " Select Null DealerTagId,@Prefix StrCompanyPrefix,OrderNos,PrnHead,SR,Ex,Sal,Pur,PrnDiscount,RndOff,MetalName,BillRemarks,RecIssNo,sum(Amtbeforedisc) Amtbeforedisc,sum(taxbeforedisc) taxbeforedisc,RDate,Null StockType,KaratName,TagTypeName,"
                    Str = Str & "sum(PSWt) PSWt,Null SalesSHName,TaxType,999999999 Stoneline,RecIss,0 Sno,Null StoneCalc,DiaStone,serno,Null ItemName,"
                    Str = Str & "Null HSNCode,Null TagId,sum(Pieces) Pieces,sum(Weight) Weight,sum(NetWeight) NetWeight,0 Rate,"
                    Str = Str & "sum(Amount) Amount,sum(Tax) Tax,sum(Total) Total,sum(DiaWtCt) DiaWtCt,sum(StnWt) StnWt,sum(DiamondAmt) DiamondAmt,sum(StoneAmt) StoneAmt,"
                    Str = Str & "sum(DiamondTax) DiamondTax,sum(StoneTax) StoneTax,Null BillType,Null Purity,sum(Wastage) Wastage,sum(LessWeight) LessWeight,sum(MakCharge) MakCharge,"
                    Str = Str & "sum(HM) HM,sum(Others) Others,0 WasFix,0 WasGm,0 WasPcs,0 WasPer,0 McFix,0 McGm,0 McPcs,0 McPer,0 HMFix,0 HMGm,0 HMPcs,0 HMPer,GRate,SRate,"
                    Str = Str & "Null OpenCloseSet,TCusCode,Null Remarks,sum(Discount) Discount,Metal,Null SalesMans,0 SubCode,Max(UpTime) UpTime,sum(ValueAdd) ValueAdd"
                    Str = Str & ",Salutation,PartyNAme,DoorNo,Add1,Add2,Add3,Area,City,PinCode,GstNos,PanNo,Phone,Cell,sum(TCSPer) TCSPer,sum(TCS) TCS,TaxPer,sum(IGST) IGST,sum(CGST) CGST,sum(SGST) SGST"
                    Str = Str & " from SKOrdSPrint" & Trim(Node_ID) & " C where isnull(reciss,'')='R' "
                    Str = Str & " group by OrderNos,MetalName,BillRemarks,RecIssNo,RDate,KaratName,TagTypeName,TaxType,RecIss,DiaStone,SerNo,GRate,SRate,TCusCode,Metal"
                    Str = Str & ",TaxPer ,Salutation,PartyNAme,DoorNo,Add1,Add2,Add3,Area,City,PinCode,GstNos,PanNo,Phone,Cell,PrnHead,SR,Ex,Sal,Pur,PrnDiscount,RndOff"
                    Str = Str & " Order by C.RecIss,StoneLine,Sno "
                Else
                    Str = "Select * from SKOrdSPrint" & Trim(Node_ID) & " C Order by C.RecIss,StoneLine,Sno "
                End If

                Dsql1 = New SqlConnection
                Dsql1.ConnectionString = RepTranStr
                Dsql1.Open()
                DaSalViewS = New SqlDataAdapter(Str, Dsql1)
                ' The four-code query refers to @Prefix, so the parameter is set on the adapter's
                ' command.
                DaSalViewS.SelectCommand.Parameters.AddWithValue("@Prefix", StrCompanyPrefix)
                DsSalViewS = New DataSet
                DaSalViewS.Fill(DsSalViewS, "SKOnlSalView" & Node_ID)
                HCell = DataSalView.ColumnHeadersDefaultCellStyle
                With HCell
                    .Alignment = DataGridViewContentAlignment.TopLeft
                    .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
                End With
                HCell = Nothing
                HCell1 = DataSalView.DefaultCellStyle
                With HCell1
                    .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
                End With
                HCell1 = Nothing

                ' DataSalView shows every line. MsfS gets issue rows only and MsfP receipt rows
                ' only, and their row counts later decide which sections print.
                With DataSalView
                    .DataSource = Nothing
                    .RowsDefaultCellStyle.BackColor = Color.PowderBlue
                    .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
                    .DataSource = Nothing
                    .DataSource = DsSalViewS.Tables("SKOnlSalView" & Node_ID)
                    .Refresh()
                    .Columns(0).Width = 250
                    .FirstDisplayedScrollingRowIndex = .RowCount - 1
                End With

                Str = "Select * from SKOrdSPrint" & Trim(Node_ID) & " C where isnull(RecIss,'')<>'R' Order by C.RecIss,StoneLine,Sno "
                DaSalViewS1 = New SqlDataAdapter(Str, Dsql1)
                DsSalViewS1 = New DataSet
                DaSalViewS1.Fill(DsSalViewS1, "SKOnlSalViewS" & Node_ID)
                With MsfS
                    .DataSource = Nothing
                    .DataSource = DsSalViewS1.Tables("SKOnlSalViewS" & Node_ID)
                    .Refresh()
                End With

                Str = "Select * from SKOrdSPrint" & Trim(Node_ID) & " C where isnull(RecIss,'')='R' Order by C.RecIss,StoneLine,Sno "
                DaSalViewP = New SqlDataAdapter(Str, Dsql1)
                DsSalViewP = New DataSet
                DaSalViewP.Fill(DsSalViewP, "SKOnlSalViewP" & Node_ID)
                With MsfP
                    .DataSource = Nothing
                    .DataSource = DsSalViewP.Tables("SKOnlSalViewP" & Node_ID)
                    .Refresh()
                End With
                ' The print totals and the "SALES" heading are reset before the discount and
                ' round-off are read.
                PrnAmount = 0
                PrnTax = 0
                PrnTotal = 0
                PrnDiscount = 0
                PrnRndOff = 0
                PrnSGrsWt = 0
                PrnSNetWt = 0
                PrnSLessWt = 0
                PrnSQty = 0
                PrnPGrsWt = 0
                PrnPNetWt = 0
                PrnPLessWt = 0
                PrnPQty = 0
                PrintHead = "SALES"
                AdvWt = 0

                Str = "select sum(case when RecIss='I' then Weight else -Weight end) Weight from Outstanding C where refno=@RefNo and RecIssNo=@RecIssNo and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate "
                MyDataReader = SKReader(Str, TranCon, Bill())
                If MyDataReader.Read Then
                    AdvWt = Val(MyDataReader("Weight") & "")
                End If

                ' LS is the discount and RO the round-off. Receipt amounts stay positive and issue
                ' amounts are negated, so an issue LS of 25 gives -25. When both sides have rows,
                ' the last one read sets the value.
                Str = "select sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag with (nolock) where flag=c.flag COLLATE Latin1_General_CI_AI) Details from collection C with (nolock) where refno=@RefNo and RecIssNo=@RecIssNo and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate and flag in('LS','RO') group By RecIss,Flag Order by Details "
                MyDataReader = SKReader(Str, TranCon, Bill())
                While MyDataReader.Read
                    If UCase(Trim(MyDataReader("flags") & "")) = "LS" Then
                        If UCase(Trim(MyDataReader("RecIss") & "")) = "R" Then
                            PrnDiscount = Val(MyDataReader("amounts") & "")
                        Else
                            PrnDiscount = Val(MyDataReader("amounts") & "") * -1
                        End If
                    Else
                        If UCase(Trim(MyDataReader("flags") & "")) = "RO" Then
                            If UCase(Trim(MyDataReader("RecIss") & "")) = "R" Then
                                PrnRndOff = Val(MyDataReader("amounts") & "")
                            Else
                                PrnRndOff = Val(MyDataReader("amounts") & "") * -1
                            End If
                        End If
                    End If
                End While
                ' Both halves of this union use the same filter, and the text-print path only
                ' checks whether it returns a row. Non-booking views look for issue rows and ORDER
                ' BOOKING looks for receipt rows.
                Str = "select refno from " & Capty & " C with (nolock) where refno=@RefNo and RecIssNo=@RecIssNo and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate "
                If Not Trim(CboViewType.Text) = "ORDER BOOKING" Then
                    Str = Str & " and reciss='I' "
                Else
                    Str = Str & " and reciss='R' "
                End If
                Str = Str & " UNION ALL select refno from " & Capty & " C with (nolock) where refno=@RefNo and RecIssNo=@RecIssNo and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate "
                If Not Trim(CboViewType.Text) = "ORDER BOOKING" Then
                    Str = Str & " and reciss='I' "
                Else
                    Str = Str & " and reciss='R' "
                End If
                TotSalesAmount = 0
                TotPurchaseAmount = 0
                If LazerPrint Then
                    StartLine = 0
                    With DataSalView
                        ' The first non-empty BillRemarks is kept. Any non-R row marks sales and
                        ' any R row marks purchase. The loop stops one row short of RowCount.
                        For i = StartLine To .RowCount - 2
                            If Trim(BillRem) = "" Then
                                BillRem = Trim(.Item("BillRemarks", i).Value & "")
                            End If
                            If Not UCase(Trim(.Item("RecIss", i).Value & "")) = "R" Then
                                SALES = True
                                SalesP = True
                            Else
                                PURCHASE = True
                                PurchaseP = True
                            End If
                        Next
                    End With
                    ' The rates start from row 0's GRate and SRate. Each issue gold or silver row
                    ' then overwrites them with its own Rate, so the last such row wins. Six
                    ' company codes keep the row-0 values instead.
                    PrnGRate = Format(Val(DataSalView.Item("GRate", 0).Value & ""), "0.00")
                    PrnSRate = Format(Val(DataSalView.Item("SRate", 0).Value & ""), "0.00")
                    IGST = False
                    With DataSalView
                        For ii = 0 To .Rows.Count - 1
                            If Trim(BillRem) = "" Then
                                BillRem = Trim(.Item("BillRemarks", ii).Value & "")
                            End If
                            ' One OTHERSTATE row anywhere in the bill is enough to switch the tax
                            ' summary to IGST columns.
                            If UCase(Trim(.Item("TaxType", ii).Value & "")) = "OTHERSTATE" Then
                                IGST = True
                            End If
                            If UCase(Trim(.Item("Metal", ii).Value & "")) = "G" And UCase(Trim(.Item("RecIss", ii).Value & "")) = "I" Then
                                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                                Else
                                    PrnGRate = Format(Val(DataSalView.Item("Rate", ii).Value & ""), "0.00")
                                End If
                            Else
                                If UCase(Trim(.Item("Metal", ii).Value & "")) = "S" And UCase(Trim(.Item("RecIss", ii).Value & "")) = "I" Then
                                    If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                                    Else
                                        PrnSRate = Format(Val(DataSalView.Item("Rate", ii).Value & ""), "0.00")
                                    End If
                                End If
                            End If
                        Next
                    End With

                    ' Every tax array slot from 0 to 5 is blanked and both counters are reset, so
                    ' nothing from an earlier bill prints.
                    TaxArray(0) = ""
                    TaxArray(1) = ""
                    TaxArray(2) = ""
                    TaxArray(3) = ""
                    TaxArray(4) = ""
                    TaxArray(5) = ""
                    TaxArrayP(0) = ""
                    TaxArrayP(1) = ""
                    TaxArrayP(2) = ""
                    TaxArrayP(3) = ""
                    TaxArrayP(4) = ""
                    TaxArrayP(5) = ""
                    TaxArraySPer(0) = ""
                    TaxArraySPer(1) = ""
                    TaxArraySPer(2) = ""
                    TaxArraySPer(3) = ""
                    TaxArraySPer(4) = ""
                    TaxArraySPer(5) = ""
                    TaxArraySAmt(0) = ""
                    TaxArraySAmt(1) = ""
                    TaxArraySAmt(2) = ""
                    TaxArraySAmt(3) = ""
                    TaxArraySAmt(4) = ""
                    TaxArraySAmt(5) = ""
                    TaxArraySTax(0) = ""
                    TaxArraySTax(1) = ""
                    TaxArraySTax(2) = ""
                    TaxArraySTax(3) = ""
                    TaxArraySTax(4) = ""
                    TaxArraySTax(5) = ""

                    TaxArrayPPer(0) = ""
                    TaxArrayPPer(1) = ""
                    TaxArrayPPer(2) = ""
                    TaxArrayPPer(3) = ""
                    TaxArrayPPer(4) = ""
                    TaxArrayPPer(5) = ""
                    TaxArrayPAmt(0) = ""
                    TaxArrayPAmt(1) = ""
                    TaxArrayPAmt(2) = ""
                    TaxArrayPAmt(3) = ""
                    TaxArrayPAmt(4) = ""
                    TaxArrayPAmt(5) = ""
                    TaxArrayPTax(0) = ""
                    TaxArrayPTax(1) = ""
                    TaxArrayPTax(2) = ""
                    TaxArrayPTax(3) = ""
                    TaxArrayPTax(4) = ""
                    TaxArrayPTax(5) = ""
                    TaxSCnt = 0
                    TaxPCnt = 0
                    TaxPurchaseSep = False
                    If TaxBreakUpPrint Then
                        ' Five company codes list the sales and purchase tax break-ups separately;
                        ' the rest get one combined table.
                        If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
                            TaxPurchaseSep = True
                        End If
                        If TaxPurchaseSep Then
                            ' Issue rows with a nonzero rate are grouped by TaxPer into the sales
                            ' arrays, and receipt rows into the purchase arrays. r indexes slots 0
                            ' to 5.
                            Str = "select Sum(case when RecIss='I' then Tax else -Tax end) Tax,Sum(case when RecIss='I' then Amount else -Amount end) Amount,isnull(TaxPer,0) TaxPer from " & Capty & " S  with (nolock) where refno=@RefNo and RecIssNo=@RecIssNo and yearcontrol=@YearControl and rdate=@RDate and RecIss='I' and isnull(TaxPer,0)<>0 group by isnull(TaxPer,0)  "
                            MyDataReader = SKReader(Str, TranCon, Bill())
                            r = 0
                            While MyDataReader.Read
                                TaxSCnt = TaxSCnt + 1
                                TaxArraySPer(r) = Val(MyDataReader("TaxPer") & "")
                                TaxArraySAmt(r) = Format(Val(MyDataReader("Amount") & ""), "0.00")
                                TaxArraySTax(r) = Format(Val(MyDataReader("Tax") & ""), "0.00")
                                r = r + 1
                            End While
                            Str = "select Sum(case when RecIss='R' then Tax else -Tax end) Tax,Sum(case when RecIss='R' then Amount else -Amount end) Amount,isnull(TaxPer,0) TaxPer from " & Capty & " S  with (nolock) where refno=@RefNo and RecIssNo=@RecIssNo and yearcontrol=@YearControl and rdate=@RDate and RecIss='R' group by isnull(TaxPer,0)  "
                            MyDataReader = SKReader(Str, TranCon, Bill())
                            r = 0
                            While MyDataReader.Read
                                TaxPCnt = TaxPCnt + 1
                                TaxArrayPPer(r) = Val(MyDataReader("TaxPer") & "")
                                TaxArrayPAmt(r) = Format(Val(MyDataReader("Amount") & ""), "0.00")
                                TaxArrayPTax(r) = Format(Val(MyDataReader("Tax") & ""), "0.00")
                                r = r + 1
                            End While
                        Else
                            ' Slot 0 holds the header line, and rate lines start at slot 1, so
                            ' slots 1 to 5 take the grouped rates.
                            Str = "select Sum(Tax) Tax,Sum(Amount) Amount,isnull(TaxPer,0) TaxPer from " & Capty & " S  with (nolock) where refno=@RefNo and RecIssNo=@RecIssNo and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate group by isnull(TaxPer,0)  "
                            MyDataReader = SKReader(Str, TranCon, Bill())
                            s = 0
                            If Not IGST Then
                                TaxArray(s) = LSet("TAX  %", 6) + " " + RSet("AMOUNT", 13) + " " + RSet("TAX", 11) + " " + RSet("CGST %", 6) + " " + RSet("CGST AMT", 11) + " " + RSet("SGST %", 6) + " " + RSet("SGST AMT", 11)
                            Else
                                TaxArray(s) = LSet("TAX  %", 6) + " " + RSet("AMOUNT", 13) + " " + RSet("TAX", 11) + " " + RSet("IGST %", 6) + " " + RSet("IGST AMT", 11)
                            End If
                            While MyDataReader.Read
                                s = s + 1
                                If Not IGST Then
                                    ' Each rate line is padded to fixed widths, and CGST and SGST
                                    ' each get half the rate and half the tax. For example, 3 % on
                                    ' 10000.00 with tax 300.00 shows 1.5 % and 150.00 twice.
                                    TaxArray(s) = LSet(Val(MyDataReader("TaxPer") & ""), 4) + " % " + RSet(Format(Val(MyDataReader("Amount") & ""), "0.00"), 13) + " " + RSet(Format(Val(MyDataReader("Tax") & ""), "0.00"), 11) + " " + RSet(Format(Val(MyDataReader("TaxPer") & "") / 2, "") + " %", 6) + " " + RSet(Format(Val(MyDataReader("Tax") & "") / 2, "0.00"), 11) + " " + RSet(Format(Val(MyDataReader("TaxPer") & "") / 2, "") + " %", 6) + " " + RSet(Format(Val(MyDataReader("Tax") & "") / 2, "0.00"), 11)
                                Else
                                    TaxArray(s) = LSet(Val(MyDataReader("TaxPer") & ""), 4) + " % " + RSet(Format(Val(MyDataReader("Amount") & ""), "0.00"), 13) + " " + RSet(Format(Val(MyDataReader("Tax") & ""), "0.00"), 11) + " " + RSet(Format(Val(MyDataReader("TaxPer") & ""), "") + " %", 6) + " " + RSet(Format(Val(MyDataReader("Tax") & ""), "0.00"), 11)
                                End If
                            End While
                        End If
                    End If

                    If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRRA7" Then
                        StartLine = 0
                        ' A non-numeric, zero or negative copy count becomes 1.
                        cnt1 = Val(InputBox("Enter The Copys", "J.Doe", 1))
                        If cnt1 <= 0 Then
                            cnt1 = 1
                        End If
                        If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
                        End If
                        ' Cancelling the print dialog stops the print after the tables and grids
                        ' have already been filled.
                        If SKPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                        PrintSales = False
                        PrintPurchase = False
                        PrintCollection = False
                        ' A section prints only when its grid has more than one row.
                        If MsfS.Rows.Count > 1 Then
                            PrintSales = True
                        End If
                        If MsfP.Rows.Count > 1 Then
                            PrintPurchase = True
                        End If
                        If MsfC.Rows.Count > 1 Then
                            PrintCollection = True
                        End If
                        PrintSalesAmount = False
                        ' Five company codes print through SKSalPrint with Printformats 1 and may
                        ' add a cash denomination. The other listed codes use SKPrint2, each with
                        ' the chosen number of copies.
                        If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRE0" Then
                            Printformats = 1
                            If MsgBox("Cash Denomination Print", MsgBoxStyle.Question + vbYesNo, "J.Doe") = MsgBoxResult.Yes Then
                                PrnCashDenomination = True
                            End If
                            SKSalPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
                            SKSalPrint.PrinterSettings.Copies = cnt1
                            SKSalPrint.Print()
                        Else
                            SKPrint2.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
                            SKPrint2.PrinterSettings.Copies = cnt1
                            SKPrint2.Print()
                        End If
                    Else
                        ' Companies outside the list print one copy with SKPrint.
                        StartLine = 0
                        If SKPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                        SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
                        SKPrint.PrinterSettings.Copies = 1
                        SKPrint.Print()
                    End If

                Else
                    ' The text path writes SKBill.txt on file number 1. CompanyHead and
                    ' DetailsPrint run after the file is opened, once the issue-row check finds a
                    ' row.
                    MyDataReader = SKReader(Str, TranCon, Bill())
                    If MyDataReader.Read Then
                        SALES = True
                        StartLine = 0
                        If Not LazerPrint Then
                            FileOpen(1, SKCurDir & "\SKBill.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                            CompanyHead()
                            DetailsPrint()
                        Else
                            StartLine = 0
                            SKPrintDialog.ShowDialog()
                            SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
                            SKPrint.PrinterSettings.Copies = 1
                            SKPrint.Print()
                        End If
                    Else
                        SALES = False
                    End If

                    ' Receipt rows are checked in the sales table. When sales were printed first,
                    ' the discount and round-off are cleared so they appear on only one of the two
                    ' prints.
                    Str = "select refno from sales C where refno=@RefNo and RecIssNo=@RecIssNo and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate  and reciss='R' "
                    MyDataReader = SKReader(Str, TranCon, Bill())
                    If MyDataReader.Read Then
                        PrnAmount = 0
                        PrnTax = 0
                        PrnTotal = 0
                        PURCHASE = True
                        PrnTax = 0
                        If SALES Then
                            PrnDiscount = 0
                            PrnRndOff = 0
                        End If
                        StartLine = 0
                        If Not LazerPrint Then
                            MsgBox("Purchase Print Wait")
                            FileOpen(1, SKCurDir & "\SKBill.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                            CompanyHead()
                            DetailsPrint()
                        Else
                            Exit Sub
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ' From FrmEstimate.
    Private Sub FillTagIDs()
        Dim Cnt As Integer
        Dim MsfT As C1.Win.C1FlexGrid.C1FlexGrid
        ' No is the default button, so pressing Enter on this prompt skips the barcode selection.
        If MsgBox("Are You Show Barcode", MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, "J.Doe") = vbNo Then
            Exit Sub
        End If
        FrmBarcodeBulk.ShowDialog()
        MsfTagedShow = MainForm.MsfTaged
        MsfT = MsfTagedShow
        With MsfT
            ' Each row of MainForm.MsfTaged marked "Y" in Sele is pushed through TxtTagNo_KeyDown
            ' in turn. Its TagID is written to column 78 of whatever MsfSA row is current at that
            ' moment.
            For Cnt = 1 To .Rows.Count - 1
                If UCase(Trim(.Item(Cnt, "Sele") & "")) = "Y" Then
                    TxtTagNo.Text = Trim(.Item(Cnt, "TagID") & "")
                    MsfSA.Item(MsfSA.Row, 78) = TxtTagNo.Text
                    TxtTagNo_KeyDown(TxtTagNo, E1)
                End If
            Next
        End With
    End Sub

    ' From FrmOrderEstimate.
    Private Sub TxtCreditCard_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCreditCard.KeyDown
        ' Enter and F7 go to cash, F6 to discount, F5 to to-be-balance, F4 to credit balance and
        ' F3 to the bank. F2 opens the card frame, F1 opens the chit frame and Escape hides the
        ' final frame. Any other key is marked handled.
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

End Class
