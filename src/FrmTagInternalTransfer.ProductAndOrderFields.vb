' Lets the user pick a source row from the DataProduct grid and copies its lot, piece, weight,
' order and master-data codes into the form's fields, then passes control on to the lot combo's
' key handler. On Enter, the grid handler fills each combo from a one-code database lookup and
' sets matching Boo flags when a value came from the row. It also sets the form-wide Flag and
' EntMode values. The other handlers check the pieces entry, move focus between the order number,
' order line and purchase cost fields, and take an order number and line from the MsfOrder grid.
Imports System.Data.SqlClient
Partial Public Class FrmTagInternalTransfer
    Inherits System.Windows.Forms.Form

    Private Sub DataProduct_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataProduct.DoubleClick
        ' Sends the double click through the grid's key handler with E1, so what happens depends
        ' on the key E1 carries; only Escape and Enter do anything there.
        DataProduct_KeyDown(DataProduct, E1)

    End Sub

    Private Sub DataProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataProduct.KeyDown
        ' Escape leaves the grid without picking a row: it clears the order and lot fields and
        ' puts EntMode back to 1.
        If e.KeyCode = Keys.Escape Then
            EntMode = 1
            TxtOrdLine.Text = ""
            TxtOrdRepNo.Text = ""
            CboLot.Items.Clear()
            CboLot.Text = ""
            DataProduct.Visible = False
            CboLot.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            ' Marking Enter as handled keeps the grid from moving to the next row, so CurrentRow
            ' is still the row the user chose.
            e.Handled = True
            Dim n As Integer = 0
            With DataProduct
                CboSize.Text = ""
                CboLot.Items.Clear()
                CboLot.Text = ""
                emp()

                ' The last grid row is never taken; pressing Enter on it only does the clearing
                ' above.
                If .CurrentRow.Index < (.RowCount - 1) Then
                    n = .CurrentRow.Index

                    ' These flags are True only for the combos that get a value from this row
                    ' below; the others stay False.
                    BooBranch = False
                    BooPCounter = False
                    BooProName = False
                    BooSubProName = False
                    BooTagtype = False

                    ' Flag is set only for a "PS" row; any other BType leaves its earlier value.
                    If UCase(Trim(.Item("BType", n).Value & "")) = "PS" Then Flag = "PS"
                    lblrno.Text = Val(.Item("IntLineSet", n).Value)
                    CboLot.Items.Add(Val(.Item("LotNo", n).Value))
                    CboLot.Text = Val(.Item("LotNo", n).Value)
                    txtLotPcs.Text = Val(.Item("Piece", n).Value)
                    txtlotwt.Text = Val(.Item("GrsWeight", n).Value)
                    TxtPlusPcs.Text = Val(.Item("CPiece", n).Value)
                    txtpluswt.Text = Val(.Item("CGrsWeight", n).Value)
                    ' Balance is the lot figure minus the C figure, e.g. Piece 10 and CPiece 4
                    ' give 6, and GrsWeight 12.5 minus CGrsWeight 4.25 gives 8.25.
                    txtbalpcs.Text = Val(txtlotpcs.text) - Val(txtpluspcs.text)
                    txtbalwt.Text = Val(TxtLotWt.Text) - Val(txtpluswt.text)
                    txtordrepno.Text = Trim(.Item("OrderNo", n).Value & "")
                    txtordline.Text = Trim(.Item("StoneLine", n).Value & "")

                    ' Only positive values are reformatted, so 8.25 becomes "8.250"; zero or
                    ' negative weights keep their unformatted form.
                    If Val(txtlotpcs.text) > 0 Then txtlotpcs.text = Val(txtlotpcs.text)
                    If Val(txtlotwt.text) > 0 Then txtlotwt.text = Format(Val(txtlotwt.text), "0.000")
                    If Val(txtpluspcs.text) > 0 Then txtpluspcs.text = Val(txtpluspcs.text)
                    If Val(txtpluswt.text) > 0 Then txtpluswt.text = Format(Val(txtpluswt.text), "0.000")
                    If Val(txtbalpcs.text) > 0 Then txtbalpcs.text = Val(txtbalpcs.text)
                    If Val(txtbalwt.text) > 0 Then txtbalwt.text = Format(Val(txtbalwt.text), "0.000")

                    If Val(.Item("IssBranch", n).Value & "") <> 0 Then
                        ' The lookup is filtered on the one branch code, and its first item
                        ' becomes the shown text.
                        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where Branchcode=" & Val(.Item("IssBranch", n).Value), MainCon, "")
                        CboBranch.Text = (CboBranch.Items(0))
                        BooBranch = True
                    End If

                    If Val(.Item("Counter", n).Value) <> 0 Then
                        CboPCounter = FillComboBox(CboPCounter, "select counter Name,CounterCode Code from PCounter where counterCode=" & Val(.Item("Counter", n).Value), MainCon, "")
                        CboPCounter.Text = (CboPCounter.Items(0))
                        BooPCounter = True
                    End If

                    If Val(.Item("ProCode", n).Value) <> 0 Then
                        CboProName = FillComboBox1(CboProName, "select Proname Name,Procode Code from Product where isnull(active,'')<>'N' and ProCode=" & Val(.Item("ProCode", n).Value), MainCon, "", 1)
                        If CboProName.Items.Count > 0 Then CboProName.Text = (CboProName.Items(0))
                        BooProName = True
                    End If

                    ' With no subproduct code, the combo lists every active subproduct of the
                    ' row's product, but no item is chosen and BooSubProName stays False.
                    If Val(.Item("Subcode", n).Value) <> 0 Then
                        CboSubProName = FillComboBox1(CboSubProName, "select SubProName Name,Subcode Code from SubProduct where isnull(active,'')<>'N' and Subcode=" & Val(.Item("Subcode", n).Value), MainCon, "", 1)
                        CboSubProName.Text = (CboSubProName.Items(0))
                        BooSubProName = True
                    Else
                        CboSubProName = FillComboBox1(CboSubProName, "select SubProName Name,Subcode Code from SubProduct where isnull(active,'')<>'N' and Procode=" & Val(.Item("Procode", n).Value), MainCon, "", 1)
                    End If

                    ' TagType is checked for DBNull first, and a zero code leaves the combo as it
                    ' is.
                    If Not .Item("TagType", n).Value Is DBNull.Value Then
                        If Val(.Item("TagType", n).Value) <> 0 Then
                            CboTagType = FillComboBox1(CboTagType, "select Type Name,TagTypecode Code from TagType where TagTypeCode=" & Val(.Item("TagType", n).Value), MainCon, "", 1)
                            CboTagType.Text = (CboTagType.Items(0))
                            BooTagtype = True
                        End If
                    End If

                    ' The subproduct code is the text after the first backtick in the combo text;
                    ' if there is no backtick, the whole text goes to Val. A matching subproduct
                    ' sets the default piece count.
                    Dim readerPcs As SqlDataReader = SKDATA("select * from subproduct where subcode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))), MainCon)
                    If readerPcs.Read Then
                        TxtPcs.Text = Val(readerPcs.Item("pieces") & "")
                    End If
                    readerPcs.Close()

                    ' A row with no product and no subproduct code lists the active subproducts
                    ' whose product's Metal equals the row's Metalcode, with quotes doubled for
                    ' the SQL literal.
                    If Val(.Item("Procode", n).Value & "") = 0 And Val(.Item("Subcode", n).Value & "") = 0 Then
                        CboSubProName = FillComboBox(CboSubProName, "select SubProName Name,SubCode code from SubProduct where isnull(Active,'')<>'N' and Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(.Item("Metalcode", n).Value & ""), "'", "''") & "') Order by Name", MainCon, "")
                    End If

                    DataProduct.Visible = False
                    EntMode = 1
                    CboLot.Focus()

                    ' Passing the same Enter arguments carries on the entry flow as if Enter had
                    ' been pressed on the lot combo.
                    CboLot_KeyDown(CboLot, e)
                End If
            End With
        End If
    End Sub

    Private Sub TxtPcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPcs.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPcs.KeyDown
        ' Key code 13 is Enter.
        If e.KeyCode = 13 Then
            ' A zero or non-numeric piece count is rejected and focus stays in this box.
            If Val(TxtPcs.Text) = 0 Then MsgBox("Pieces Exceed Lot Pieces") : TxtPcs.Focus() : Exit Sub
            ' Only for these company codes does the product code after the backtick decide the
            ' wastage frame: it is enabled for code 5053 and disabled otherwise. For other
            ' companies the frame keeps its current state.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) = 5053 Then FrameWastage.Enabled = True Else FrameWastage.Enabled = False
            End If
            TxtGrsWt.Focus()
        End If
    End Sub

    Private Sub MsfOrder_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfOrder.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfOrder.Visible = False
        ElseIf e.KeyCode = Keys.Enter Then
            ' Column 3 of the selected row holds the order number and column 5 the order line,
            ' which Val turns into a number.
            TxtOrdRepNo.Text = MsfOrder.Item(MsfOrder.Row, 3) & ""
            TxtOrdLine.Text = Val(MsfOrder.Item(MsfOrder.Row, 5) & "")
            TxtOrdRepNo.Focus()
            MsfOrder.Visible = False
        End If
    End Sub

    Private Sub TxtOrdRepNo_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOrdRepNo.DoubleClick
        OrderNos("")
    End Sub

    Private Sub TxtOrdRepNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOrdRepNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtOrdRepNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOrdRepNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter goes to the purchase cost box only when it is shown, and otherwise to the
            ' order line.
            If TxtPurCost.Visible = True Then
                TxtPurCost.Focus()
            Else : TxtOrdLine.Focus()
            End If
        ElseIf e.KeyCode = Keys.F3 Then
            ' F3 asks for a database name and passes it to OrderNos; F1 and a double click pass an
            ' empty string.
            OrderNos(InputBox("Enter DataBaseName"))
        ElseIf e.KeyCode = Keys.F1 Then
            OrderNos("")
        End If
    End Sub
End Class
