' Handles keyboard and mouse events for the product, pieces and order fields of the tagged-piece
' update form. Choosing a row in the DataProduct grid copies its lot, weights, order reference and
' lookup codes into the form's boxes and combos, then passes control to the lot combo's key
' handler. The pieces box checks its value and decides whether the wastage frame can be used. With
' F3 in edit mode, it lets the holder of a password rewrite the piece count of an unissued tag.
' Form-level state such as EntMode, Flag and the Boo flags carries results between these handlers
' and the rest of the form.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Partial Public Class frmTagedPCUpDate
    Inherits System.Windows.Forms.Form

#Region " PrivateVariables "
#End Region

    Private Sub DataProduct_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DataProduct.DoubleClick
        ' A double-click reuses the grid's key handler, so both gestures share one selection path.
        Call DataProduct_KeyDown(DataProduct, E1)
    End Sub

    Private Sub DataProduct_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles DataProduct.KeyDown
        ' Escape cancels the selection. It returns to entry mode 1, clears the order and lot
        ' fields, hides the grid and sends the user back to the lot combo.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            EntMode = 1
            TxtOrdLine.Text = ""
            TxtOrdRepNo.Text = ""
            CboLot.Items.Clear()
            CboLot.Text = ""
            DataProduct.Visible = False
            CboLot.Focus()

        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.Enter Then
            ' The Enter key is marked as handled so the grid does not process it as well, which
            ' could move the current row before it is read below.
            eventArgs.Handled = True
            Dim Ros As Integer = 0
            Dim DataSr As System.Data.SqlClient.SqlDataReader

            With DataProduct
                CboSize.Text = ""
                CboLot.Items.Clear()
                CboLot.Text = ""

                ' The combos and the lot list are cleared before the row is read, so nothing from
                ' an earlier selection remains if the row leaves a field unset.
                Call emp()
                ' The last grid row is never taken, so Enter on it does nothing.
                If .CurrentRow.Index < .RowCount - 1 Then
                    Ros = .CurrentRow.Index
                    ' Each Boo flag is reset here and set again only when the row supplies a
                    ' nonzero code for that lookup, recording which combos were filled from the
                    ' row.
                    BooBranch = False
                    BooPCounter = False
                    BooProName = False
                    BooSubProName = False
                    BooTagtype = False
                    ' Flag becomes "PS" only for PS rows. For any other type it keeps whatever
                    ' value it already had.
                    If UCase(Trim(.Item("BType", Ros).Value & "")) = "PS" Then
                        Flag = "PS"

                    End If
                    lblRno.Text = CStr(Val(.Item("IntLineSet", Ros).Value))
                    CboLot.Items.Add(Val(.Item("LotNo", Ros).Value))
                    CboLot.Text = CStr(Val(.Item("LotNo", Ros).Value))
                    TxtLotPcs.Text = Val(.Item("Piece", Ros).Value)
                    TxtLotWt.Text = Val(.Item("GrsWeight", Ros).Value)
                    TxtPlusPcs.Text = Val(.Item("CPiece", Ros).Value)
                    TxtPlusWt.Text = Val(.Item("CGrsWeight", Ros).Value)
                    ' Balance is lot minus the part already counted. For example, 10 lot pieces
                    ' and 4 counted pieces give 6, and 5.250 minus 2.000 gives 3.250.
                    TxtBalPcs.Text = Val(TxtLotPcs.Text) - Val(TxtPlusPcs.Text)
                    TxtBalWt.Text = Val(TxtLotWt.Text) - Val(TxtPlusWt.Text)
                    TxtOrdRepNo.Text = Trim(.Item("OrderNo", Ros).Value & "")
                    TxtOrdLine.Text = Trim(.Item("StoneLine", Ros).Value & "")
                    If Val(TxtLotPcs.Text) > 0 Then TxtLotPcs.Text = CStr(Val(TxtLotPcs.Text))
                    ' Only positive values are reformatted, weights to three decimals. Zero or
                    ' negative results keep the plain Val text.
                    If Val(TxtLotWt.Text) > 0 Then TxtLotWt.Text = Format(Val(TxtLotWt.Text), "0.000")
                    If Val(TxtPlusPcs.Text) > 0 Then TxtPlusPcs.Text = CStr(Val(TxtPlusPcs.Text))
                    If Val(TxtPlusWt.Text) > 0 Then TxtPlusWt.Text = Format(Val(TxtPlusWt.Text), "0.000")
                    If Val(TxtBalPcs.Text) > 0 Then TxtBalPcs.Text = CStr(Val(TxtBalPcs.Text))
                    If Val(TxtBalWt.Text) > 0 Then TxtBalWt.Text = Format(Val(TxtBalWt.Text), "0.000")

                    If Val(.Item("IssBranch", Ros).Value & "") <> 0 Then
                        ' The same issuing branch code fills both the from-branch and the
                        ' to-branch combos, and the first matching item becomes the displayed
                        ' text.
                        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where Branchcode=" & Val(.Item("IssBranch", Ros).Value), MainCon, "")
                        CboBranch.Text = CStr(CboBranch.Items.Item(0))
                        BooBranch = True
                    End If
                    If Val(.Item("IssBranch", Ros).Value & "") <> 0 Then
                        CboBranchTo = FillComboBox(CboBranchTo, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where Branchcode=" & Val(.Item("IssBranch", Ros).Value), MainCon, "")
                        CboBranchTo.Text = CStr(CboBranchTo.Items.Item(0))
                        BooBranch = True
                    End If
                    If Val(.Item("Counter", Ros).Value) <> 0 Then
                        CboPCounter = FillComboBox(CboPCounter, "select counter Name,CounterCode Code from PCounter where counterCode=" & Val(.Item("Counter", Ros).Value), MainCon, "")
                        CboPCounter.Text = CStr(CboPCounter.Items.Item(0))
                        BooPCounter = True
                    End If
                    If Val(.Item("ProCode", Ros).Value) <> 0 Then
                        CboProName = FillComboBox1(CboProName, "select Proname Name,Procode Code from Product where isnull(active,'')<>'N' and ProCode=" & Val(.Item("ProCode", Ros).Value), MainCon, "", 1)
                        ' This is the only combo here whose text is set only when the lookup
                        ' returned at least one item.
                        If CboProName.Items.Count > 0 Then CboProName.Text = CStr(CboProName.Items.Item(0))
                        BooProName = True
                    End If
                    If Val(.Item("Subcode", Ros).Value) <> 0 Then
                        CboSubProName = FillComboBox1(CboSubProName, "select SubProName Name,Subcode Code from SubProduct where isnull(active,'')<>'N' and Subcode=" & Val(.Item("Subcode", Ros).Value), MainCon, "", 1)
                        CboSubProName.Text = CStr(CboSubProName.Items.Item(0))
                        BooSubProName = True
                    Else
                        ' With no subproduct code on the row, the combo lists every active
                        ' subproduct of the row's product but selects none.
                        CboSubProName = FillComboBox1(CboSubProName, "select SubProName Name,Subcode Code from SubProduct where isnull(active,'')<>'N' and Procode=" & Val(.Item("Procode", Ros).Value), MainCon, "", 1)
                    End If
                    If .Item("TagType", Ros).Value IsNot DBNull.Value Then
                        If Val(.Item("TagType", Ros).Value) <> 0 Then
                            CboTagType = FillComboBox1(CboTagType, "select Type Name,TagTypecode Code from TagType where TagTypeCode=" & Val(.Item("TagType", Ros).Value), MainCon, "", 1)
                            CboTagType.Text = CStr(CboTagType.Items.Item(0))
                            BooTagtype = True
                        End If
                    End If

                    ' The code after the backtick in the combo text is read. For example, "Ring
                    ' `12" gives subcode 12. The subproduct's default piece count then goes into
                    ' the pieces box.
                    DataSr = SKDATA("select * from subproduct where subcode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))), MainCon)
                    If DataSr.Read Then TxtPcs.Text = CStr(Val(DataSr.Item("pieces") & ""))
                    ' When the row has neither a product nor a subproduct code, the subproduct
                    ' list is widened to all active subproducts of products with the row's metal.
                    ' Apostrophes in the metal code are doubled for the SQL literal.
                    If (Val(.Item("Procode", Ros).Value & "") = 0) And (Val(.Item("Subcode", Ros).Value & "") = 0) Then
                        CboSubProName = FillComboBox(CboSubProName, "select SubProName Name,SubCode code from SubProduct where isnull(Active,'')<>'N' and Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal='" & Replace(Trim((.Item("Metalcode", Ros).Value & "")), "'", "''") & "') Order by Name", MainCon, "")
                    End If
                    .Visible = False
                    EntMode = 1
                    CboLot.Focus()

                    ' The same Enter arguments are forwarded so the lot combo continues processing
                    ' as if Enter had been pressed there.
                    CboLot_KeyDown(CboLot, eventArgs)
                End If
            End With
        End If
    End Sub

    Private Sub TxtPcs_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPcs.Enter
        Call BackColorSk(eventSender, 1)
    End Sub

    Private Sub TxtPcs_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtPcs.KeyDown
        Dim DataSr As SqlClient.SqlDataReader
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Enter Then
            ' A zero or non-numeric piece count keeps focus in the box, and the user cannot
            ' continue to gross weight.
            If Val(TxtPcs.Text) = 0 Then
                MsgBox("Pieces Exceed Lot Pieces")
                TxtPcs.Focus()
                Exit Sub
            End If
            ' For the first group of company codes, the wastage frame is enabled only for one
            ' product code or one subproduct code. The second group always enables it. Other
            ' companies leave it unchanged.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) = 5053 Then
                    FrameWastage.Enabled = True
                ElseIf Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) = 1855 Then
                    FrameWastage.Enabled = True
                Else : FrameWastage.Enabled = False
                End If
            ElseIf UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Then
                FrameWastage.Enabled = True
            End If

            TxtGrsWt.Focus()

        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.F3 Then

            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                ' Piece editing is offered only in entry mode 2.
                If EntMode = 2 Then
                    ' The tag must match the number and branch entered and must not be issued or
                    ' marked de='Y'. The update below repeats this filter, so it changes only a
                    ' row that passed this lookup.
                    DataSr = SKDATA("Select * from TagedPC T where isnull(IDate,'')='' and isnull(OIDate,'')='' and  isnull(de,'')<>'Y' and TagId='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))), TranCon)
                    If DataSr.Read Then
                        MsgMessage = "Enter the Password for Piece Edit"
                        MsgTitle = "S.Solsatro"
                        ' FrmMsgBox is driven through shared variables. The masking character is
                        ' set before the dialog and reset to Chr(0) afterwards so later prompts
                        ' show plain text.
                        FrmMsgBox.TxtInput.PasswordChar = Chr(42)  '("*")
                        FrmMsgBox.TxtInput.Text = ""
                        MsgShow = "3"
                        FrmMsgBox.ShowDialog()
                        FrmMsgBox.TxtInput.PasswordChar = Chr(0)  '("")
                        ' The typed password is compared case-insensitively with the
                        ' TAGEDITPASSWORD parameter.
                        If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("TAGEDITPASSWORD", "PARAMTEXT")) Then
                            MsgBox("Invalid Password")
                            Exit Sub
                        End If
                        If Val(TxtPcs.Text) <= 0 Then
                            MsgBox("Invalid Piece")
                            Exit Sub
                        End If

                        ' Besides the new piece count, Transfered is cleared on the tag row. The
                        ' result of SKCREATE decides which message is shown.
                        If SKCREATE("UpDate TagedPC Set Transfered='',Pieces=" & Val(TxtPcs.Text) & " where isnull(IDate,'')='' and isnull(OIDate,'')='' and isnull(de,'')<>'Y' and TagId='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))), TranCon) Then
                            MsgBox("Success")
                        Else
                            MsgBox("UpDate Failed. Kindly ReTry")
                        End If
                    Else
                        MsgBox("Invalid TagNo", MsgBoxStyle.Critical, "S.Solsatro")
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub MsfOrder_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MsfOrder.KeyDown
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            MsfOrder.Visible = False
        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.Enter Then
            ' The order number is taken from column 3 of the current order-grid row and the line
            ' number from column 5, converted through Val.
            TxtOrdRepNo.Text = MsfOrder.Item(MsfOrder.Row, 3) & ""
            TxtOrdLine.Text = CStr(Val(MsfOrder.Item(MsfOrder.Row, 5) & ""))
            TxtOrdRepNo.Focus()
            MsfOrder.Visible = False
        End If
    End Sub

    Private Sub TxtOrdRepNo_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtOrdRepNo.DoubleClick
        Call OrderNos("")
    End Sub

    Private Sub TxtOrdRepNo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtOrdRepNo.Enter
        Call BackColorSk(eventSender, 1)
    End Sub

    Private Sub TxtOrdRepNo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtOrdRepNo.KeyDown
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Enter Then
            ' Enter skips to the purchase cost box when it is visible; otherwise it goes to the
            ' order line.
            If TxtPurCost.Visible Then
                TxtPurCost.Focus()
            Else
                TxtOrdLine.Focus()
            End If

        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.F3 Then
            ' F3 asks for a database name and passes it to OrderNos. F1 and a double-click pass an
            ' empty string instead.
            Call OrderNos(InputBox("Enter DataBaseName"))
        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.F1 Then
            Call OrderNos("")
        End If
    End Sub
End Class
