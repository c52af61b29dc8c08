' Fills tag entry fields from a lot row picked in the DataProduct grid, then walks the user by
' Enter key through pieces, gross weight, less weight and net weight. Double-clicking the order
' number opens the MsfOrder grid of open jewel orders for the current sub-product, and Enter there
' copies the chosen order number and line back. EntMode and the Boo* flags are form state that the
' row pick sets. The grid's Enter path ends by passing the same key event to CboLot_KeyDown, so
' the lot combo's own Enter handling runs on the newly filled values.
Imports System
Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Partial Public Class frmTagSplit
    Inherits System.Windows.Forms.Form

    Private Sub DataProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataProduct.KeyDown
        ' Escape abandons the pick: it clears the order fields and the lot combo, hides the grid,
        ' sets EntMode to 1 and returns focus to the lot combo.
        If e.KeyCode = Keys.Escape Then
            EntMode = 1
            TxtOrdLine.Text = ""
            TxtOrdRepNo.Text = ""
            CboLot.Items.Clear()
            CboLot.Text = ""
            DataProduct.Visible = False
            CboLot.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            Dim sno As Integer = 0
            With DataProduct
                ' Marking the key as handled keeps the grid from acting on Enter itself, so the
                ' current row stays the one read below.
                e.Handled = True
                CboSize.Text = ""
                CboLot.Items.Clear()
                CboLot.Text = ""
                emp()
                ' Only rows before the last index are taken; Enter on the last row does nothing
                ' beyond the clearing above.
                If .CurrentRow.Index < .RowCount - 1 Then
                    sno = .CurrentRow.Index
                    ' Each flag starts False and is set True only when the matching code in the
                    ' row is nonzero and its combo was loaded with that single record.
                    BooBranch = False
                    BooPCounter = False
                    BooProName = False
                    BooSubProName = False
                    BooTagtype = False
                    lblRno.Text = Val(.Item("IntLineSet", sno).Value)
                    CboLot.Items.Add(Val(.Item("LotNo", sno).Value))
                    CboLot.Text = Val(.Item("LotNo", sno).Value)
                    TxtLotPcs.Text = Val(.Item("Piece", sno).Value)
                    TxtLotWt.Text = Val(.Item("GrsWeight", sno).Value)
                    TxtPlusPcs.Text = Val(.Item("CPiece", sno).Value)
                    TxtPlusWt.Text = Val(.Item("CGrsWeight", sno).Value)
                    ' Balance is lot minus the C-prefixed counted values; for example, lot 10 pcs
                    ' and 25.5 wt with 4 pcs and 9.25 wt counted gives 6 and 16.25, shown as
                    ' 16.250 below.
                    TxtBalPcs.Text = Val(TxtLotPcs.Text) - Val(TxtPlusPcs.Text)
                    TxtBalWt.Text = Val(TxtLotWt.Text) - Val(TxtPlusWt.Text)
                    TxtOrdRepNo.Text = Trim(.Item("OrderNo", sno).Value & "")
                    TxtOrdLine.Text = Trim(.Item("StoneLine", sno).Value & "")
                    ' Only positive values are re-rendered, with weights at three decimals; zero
                    ' or negative results keep the plain Val text, e.g. "0" or "-2.5".
                    If Val(TxtLotPcs.Text) > 0.0 Then TxtLotPcs.Text = Val(TxtLotPcs.Text)
                    If Val(TxtLotWt.Text) > 0.0 Then TxtLotWt.Text = Format(Val(TxtLotWt.Text), "0.000")
                    If Val(TxtPlusPcs.Text) > 0.0 Then TxtPlusPcs.Text = Val(TxtPlusPcs.Text)
                    If Val(TxtPlusWt.Text) > 0.0 Then TxtPlusWt.Text = Format(Val(TxtPlusWt.Text), "0.000")
                    If Val(TxtBalPcs.Text) > 0.0 Then TxtBalPcs.Text = Val(TxtBalPcs.Text)
                    If Val(TxtBalWt.Text) > 0.0 Then TxtBalWt.Text = Format(Val(TxtBalWt.Text), "0.000")
                    If Val(.Item("IssBranch", sno).Value & "") <> 0 Then
                        ' Each lookup is expected to return a row for the code; Items.Item(0)
                        ' raises an exception when the result leaves the combo empty.
                        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where Branchcode=" & Val(.Item("IssBranch", sno).Value), MainCon, "")
                        CboBranch.Text = CboBranch.Items.Item(0)
                        BooBranch = True
                    End If
                    If Val(.Item("Counter", sno).Value) <> 0 Then
                        CboPCounter = FillComboBox(CboPCounter, "select counter Name,CounterCode Code from PCounter where counterCode=" & Val(.Item("Counter", sno).Value), MainCon, "")
                        CboPCounter.Text = CboPCounter.Items.Item(0)
                        BooPCounter = True
                    End If
                    If Val(.Item("ProCode", sno).Value) <> 0 Then
                        CboProName = FillComboBox1(CboProName, "select Proname Name,Procode Code from Product where ProCode=" & Val(.Item("ProCode", sno).Value), MainCon, "", 1)
                        CboProName.Text = CboProName.Items.Item(0)
                        BooProName = True
                    End If
                    If Val(.Item("Subcode", sno).Value) <> 0 Then
                        CboSubProName = FillComboBox1(CboSubProName, "select SubProName Name,Subcode Code from SubProduct where Subcode=" & Val(.Item("Subcode", sno).Value), MainCon, "", 1)
                        CboSubProName.Text = CboSubProName.Items.Item(0)
                        BooSubProName = True
                    Else
                        ' With no sub-product code, the combo is loaded with every sub-product of
                        ' the row's product and none is selected, so the user picks one.
                        CboSubProName = FillComboBox1(CboSubProName, "select SubProName Name,Subcode Code from SubProduct where Procode=" & Val(.Item("Procode", sno).Value), MainCon, "", 1)
                    End If
                    If .Item("TagType", sno).Value IsNot DBNull.Value Then
                        If Val(.Item("TagType", sno).Value) <> 0 Then
                            CboTagType = FillComboBox1(CboTagType, "select Type Name,TagTypecode Code from TagType where TagTypeCode=" & Val(.Item("TagType", sno).Value), MainCon, "", 1)
                            CboTagType.Text = CboTagType.Items.Item(0)
                            BooTagtype = True
                        End If
                    End If
                    Dim MyRd As SqlDataReader
                    ' The sub-product code is the text after the first backtick; "RING `42" gives
                    ' InStr 6, Mid from 7 gives "42". Without a backtick, InStr is 0 and the whole
                    ' text is read. When the sub-product is found, its pieces column sets TxtPcs.
                    MyRd = SKDATA("select * from subproduct where subcode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))), MainCon)
                    If MyRd.Read Then
                        TxtPcs.Text = Val(MyRd("pieces") & "")
                    End If
                    ' A row with neither product nor sub-product widens the list to active
                    ' sub-products of any product with the row's metal; single quotes in the metal
                    ' code are doubled for the SQL literal.
                    If Val(.Item("Procode", sno).Value & "") = 0.0 And Val(.Item("Subcode", sno).Value & "") = 0.0 Then
                        CboSubProName = FillComboBox(CboSubProName, "select SubProName Name,SubCode code from SubProduct where isnull(Active,'')<>'N' and Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(.Item("Metalcode", sno).Value & ""), "'", "''") & "') Order by Name", MainCon, "")
                    End If
                    ' The grid is hidden and EntMode reset before the same Enter event is
                    ' forwarded to the lot combo handler, which continues with the values just
                    ' filled.
                    .Visible = False
                    EntMode = 1
                    CboLot.Focus()
                    CboLot_KeyDown(CboLot, e)
                End If
            End With
        End If
    End Sub

    Private Sub TxtPcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPcs.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPcs.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Val gives 0 for blank or non-numeric text, so those inputs also block moving on to
            ' gross weight.
            If Val(TxtPcs.Text) = 0 Then
                MsgBox("Pieces Exceed Lot Pieces")
                TxtPcs.Focus()
                Exit Sub
            End If
            TxtGrsWt.Focus()
        End If
    End Sub

    Private Sub MsfOrder_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfOrder.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfOrder.Visible = False
        ElseIf e.KeyCode = Keys.Enter Then
            ' Column 3 is OrderNo and column 5 is StoneLine, following the SELECT order SNo, Sele,
            ' OrderDate, OrderNo, BillNo, StoneLine.
            TxtOrdRepNo.Text = MsfOrder.Item(MsfOrder.Row(), 3) & ""
            TxtOrdLine.Text = Val(MsfOrder.Item(MsfOrder.Row(), 5) & "")
            TxtOrdRepNo.Focus()
            MsfOrder.Visible = False
        End If
    End Sub

    Private Sub TxtOrdRepNo_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOrdRepNo.DoubleClick
        With MsfOrder
            .Top = 204
            .Width = 910
            .Height = 320
            .Left = 91
            Dim strquery As String
            Dim Da As SqlDataAdapter
            Dim Ds As DataSet
            ' Position is set first, but when the grid is already showing the handler returns, so
            ' the query is not rerun.
            If .Visible = True Then Exit Sub
            .Visible = True
            Dim OrCon As New SqlConnection
            ' The adapter opens and closes this connection itself during Fill.
            OrCon.ConnectionString = TranStr
            Dim i As Integer
            strquery = ""
            strquery = "Select 0 SNo,'' Sele,convert(varchar,RDate,103) OrderDate,OrderNo,RecIssno BillNo,StoneLine,(select top 1 SubSHName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Product,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) " & _
                             "Description,SubCode,Pieces,Weight,LessWeight DustWt,NetWeight,Remarks Work,convert(varchar,SDueDate,103) DueDates,SDueDate,(select top 1 Category from " & MAINDB & ".Dbo.Product where Procode=(select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) Category,Metal,Procode,RefNo,YearControl,Branch,RDate From JewelOrder D "
            ' Lists orders whose number starts with JO, that are not marked de = 'Y' and that have
            ' no SRDate.
            strquery = strquery & " where isnull(OrderNo,'') Like 'JO%' and  isnull(de,'')<>'Y' and isnull(SRDate,'')='' "
            ' For the company codes listed, the SIDate condition is skipped; every other code also
            ' requires a non-empty SIDate.
            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Then
            Else
                strquery = strquery & " and isnull(SIDate,'')<>'' "
            End If

            ' Limits the list to the sub-product code parsed from the combo text, as in the row
            ' pick above.
            strquery = strquery & " and SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
            strquery = strquery & " order by RDate,RecIssNo"
            Da = New SqlDataAdapter(strquery, OrCon)
            Ds = New DataSet
            ' The table name carries Node_ID, and the grid is bound by that same name.
            Da.Fill(Ds, "SKOrdProduct" & Node_ID)
            .DataSource = Nothing
            .DataSource = Ds.Tables("SKOrdProduct" & Node_ID)
            ' Indexes follow the SELECT order: Sele, OrderNo, StoneLine and SubCode are hidden,
            ' and column 14 shows the due date as text.
            .Cols(0).Width = 40
            .Cols(1).Visible = False
            .Cols(2).Width = 75
            .Cols(3).Visible = False
            .Cols(4).Width = 100
            .Cols(5).Visible = False
            .Cols(6).Width = 75
            .Cols(7).Width = 250
            .Cols(8).Visible = False
            .Cols(9).Width = 75
            .Cols(10).Width = 75
            .Cols(11).Width = 75
            .Cols(12).Width = 75
            .Cols(13).Width = 200
            .Cols(14).Width = 75
            .Refresh()
            ' Index 15 is SDueDate, so it and every later column (Category through RDate) are
            ' hidden.
            For i = 15 To .Cols.Count - 1
                .Cols(i).Visible = False
            Next
            ' Row 0 is the header, so serial numbers 1, 2, … go into the SNo column from row 1.
            For i = 1 To .Rows.Count - 1
                .Item(i, 0) = i
            Next
            .Focus()
        End With
    End Sub

    Private Sub TxtOrdRepNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOrdRepNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtOrdRepNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOrdRepNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter goes to purchase cost when that box is shown, and otherwise straight to the
            ' order line.
            If TxtPurCost.Visible Then
                TxtPurCost.Focus()
            Else
               TxtOrdLine.Focus()
            End If

        ElseIf e.KeyCode = Keys.F1 Then

        End If
    End Sub

    Private Sub TxtRateId_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRateId.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRateId_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRateId.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtOrdRepNo.Focus()
        End If
    End Sub

    Private Sub TxtGrsWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGrsWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtGrsWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtGrsWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A zero or blank gross weight needs confirmation only when the rate id is also zero.
            ' Answering No keeps focus here; otherwise the box is blanked and entry moves on.
            If Val(TxtGrsWt.Text) = 0.0 Then
                If Val(TxtRateId.Text) = 0 Then
                    If MsgBox("Weight Zero Are You Allow", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "J.Doe") = MsgBoxResult.No Then
                        TxtGrsWt.Focus()
                        Exit Sub
                    End If
                End If
                TxtGrsWt.Text = ""
            Else
                ' Rounds to three decimals, e.g. "12.34567" becomes "12.346".
                TxtGrsWt.Text = Format(Val(Format(Val(TxtGrsWt.Text), "0.000")), "0.000")
            End If
            TxtLessWt.Focus()
        End If
    End Sub

    Private Sub TxtLessWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLessWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtLessWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtLessWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A zero or blank less weight is shown as blank; any other value is rounded to three
            ' decimals.
            If Val(TxtLessWt.Text) = 0.0 Then
                TxtLessWt.Text = ""
            Else
                TxtLessWt.Text = Format(Val(Format(Val(TxtLessWt.Text), "0.000")), "0.000")
            End If
            ' Net is gross minus less, with blanks read as 0; for example, 12.346 - 0.500 gives
            ' "11.846".
            TxtNetWt.Text = Format(Val(Format(Val(Val(TxtGrsWt.Text) - Val(TxtLessWt.Text)), "0.000")), "0.000")
            TxtNetWt.Focus()
        End If
    End Sub

    Private Sub TxtNetWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNetWt.Enter
        BackColorSk(sender, 1)
    End Sub
End Class
