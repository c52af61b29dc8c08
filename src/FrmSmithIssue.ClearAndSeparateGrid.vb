' Resets the smith issue form and handles keyboard entry in its separate-item grid. cls blanks the
' total fields and module state, then rebuilds the headers of three C1FlexGrids: MsfSeperate,
' MsfTagNonTag and MsfAmount. SnoFill renumbers the visible rows of any grid. In MsfSeperate,
' Enter moves through the editable columns, recomputes net and pure weight, appends a row once a
' row is complete, and calls CalC after each move.
Partial Public Class FrmSmithIssue
    Inherits System.Windows.Forms.Form

#Region "Variable Declaration"


#End Region
#Region "Functions"
    ''' <summary>
    ''' Also resets cuscode, OrderNo and StrDueDate. Only MsfSeperate is Clear()ed and given a fresh
    ''' data row. The other two grids are cut to Rows.Count = 1, which drops their data rows but
    ''' keeps header row 0.
    ''' </summary>
    Private Sub cls()
        TxtTDS.Text = ""
        cuscode = 0
        OrderNo = ""
        StrDueDate = ""
        TxtOpAmt.Text = ""
        TxtOpWeight.Text = ""
        TxtReceiptAmt.Text = ""
        TxtReceiptPureWt.Text = ""
        TxtIssueAmt.Text = ""
        TxtIssuePureWt.Text = ""
        TxtRate.Text = ""
        TxtCurAmt.Text = ""
        TxtCurWt.Text = ""

        TxtQtyO.Text = ""
        TxtPureWtO.Text = ""
        TxtNetWtO.Text = ""
        TxtGrsWtO.Text = ""
        TxtStoneWtO.Text = ""
        TxtAmountO.Text = ""
        TxtAmounts.Text = ""
        TxtPureWeights.Text = ""
        TxtWeights.Text = ""
        ' Row 0 holds the headers. One blank data row, numbered 1, is then added so entry can
        ' start at once.
        With MsfSeperate
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 13
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "SNo" : .Cols(0).Width = 30
            .Item(.Row, 1) = "Item" : .Cols(1).Width = 100 : .Cols(1).Editor = CboSASubName
            .Item(.Row, 2) = "Weight" : .Cols(2).Width = 80
            .Item(.Row, 3) = "LessWt" : .Cols(3).Width = 75
            .Item(.Row, 4) = "NetWt" : .Cols(4).Width = 75
            .Item(.Row, 5) = "Purity" : .Cols(5).Width = 75
            .Item(.Row, 6) = "PureWeight" : .Cols(6).Width = 80
            ' ProCode and SubCode are hidden. Columns 10–12 stay visible at their default width.
            .Item(.Row, 7) = "ProCode" : .Cols(7).Visible = False
            .Item(.Row, 8) = "Qty" : .Cols(8).Width = 75
            .Item(.Row, 9) = "SubCode" : .Cols(9).Visible = False
            .Item(.Row, 10) = "CategoryCode"
            .Item(.Row, 11) = "MetalType"
            .Item(.Row, 12) = "Amount"
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = .Row
        End With
        With MsfTagNonTag
            .Rows.Count = 1
            ' Columns 13–20 get no header text and are hidden, as is column 12.
            .Cols.Count = 21
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Sno"
            .Item(.Row, 1) = "BarCode" : .Cols(1).Editor = TxtTagNo
            .Item(.Row, 2) = "P"
            .Item(.Row, 3) = "Product"
            .Item(.Row, 4) = "Qty"
            .Item(.Row, 5) = "GrossWt"
            .Item(.Row, 6) = "StoneWt"
            .Item(.Row, 7) = "NetWt"
            .Item(.Row, 8) = "Purity"
            .Item(.Row, 9) = "PureWt"
            .Item(.Row, 10) = "Rate"
            .Item(.Row, 11) = "Amount"
            .Item(.Row, 12) = "SubCode"
            .Cols(0).Width = 50
            .Cols(1).Width = 125
            .Cols(2).Width = 50
            .Cols(3).Width = 150
            .Cols(4).Width = 75
            .Cols(5).Width = 100
            .Cols(6).Width = 100
            .Cols(7).Width = 100
            .Cols(8).Width = 75
            .Cols(9).Width = 100
            .Cols(10).Width = 100
            .Cols(11).Width = 125
            .Cols(12).Visible = False
            .Cols(13).Visible = False
            .Cols(14).Visible = False
            .Cols(15).Visible = False
            .Cols(16).Visible = False
            .Cols(17).Visible = False
            .Cols(18).Visible = False
            .Cols(19).Visible = False
            .Cols(20).Visible = False
        End With
        With MsfAmount
            .Rows.Count = 1
            .Cols.Count = 6
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Sno"
            ' Columns 1 and 4 are edited through CboSaAmount and mTxtChqDate. The CusCode column
            ' is hidden.
            .Item(.Row, 1) = "A/c" : .Cols(1).Editor = CboSaAmount
            .Item(.Row, 2) = "Amount"
            .Item(.Row, 3) = "ChequeNo"
            .Item(.Row, 4) = "ChequeDate" : .Cols(4).Editor = mTxtChqDate
            .Item(.Row, 5) = "CusCode"
            .Cols(0).Width = 50
            .Cols(1).Width = 350
            .Cols(2).Width = 100
            .Cols(3).Width = 150
            .Cols(4).Width = 150
            .Cols(5).Visible = False
        End With
    End Sub
    ''' <summary>
    ''' Numbers rows from 1, counting only visible rows. A hidden row keeps its old number. For
    ''' example, with rows 1–3 and row 2 hidden, rows 1 and 3 become 1 and 2. It then puts the
    ''' cursor on the last row, column 1.
    ''' </summary>
    Private Sub SnoFill(ByVal MsfFill As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim Row As Integer = 0
        Dim SNo As Integer = 0
        Dim Sum As Double = 0
        With MsfFill
            For Row = 1 To .Rows.Count - 1
                If .Rows(Row).Visible = True Then
                    SNo += 1
                    .Item(Row, 0) = SNo
                End If
            Next
            .Row = .Rows.Count - 1
            .Col = 1
            .Focus()
        End With
    End Sub
#End Region
#Region "Keys"

    Private Sub MsfSeperate_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles MsfSeperate.KeyPressEdit
        With MsfSeperate
            ' The condition matches only columns 4 and 6, NetWt and PureWeight, which Enter
            ' computes. Typing there is blocked. Purity (5) stays editable.
            If .Col > 3 And .Col < 7 And .Col <> 5 Then
                e.Handled = True
                Exit Sub
            End If
        End With
    End Sub

    Private Sub MsfSeperate_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MsfSeperate.KeyDown
        With MsfSeperate
            ' Enter follows the order 1→2→3→5→8→12, the last column. Columns not handled
            ' explicitly step to the next column.
            If e.KeyCode = Keys.Enter Then
                ' There must be at least one data row. A header-row cursor is moved to row 1.
                If .Rows.Count < 2 Then Exit Sub
                If .Row <= 0 Then .Row = 1
                If .Col = .Cols.Count - 1 Then
                    ' A new row is added only from the last column of the last row, and only when
                    ' its PureWeight is positive. Otherwise the row is recomputed and the cursor
                    ' returns to LessWt.
                    If .Row = .Rows.Count - 1 And Val(.Item(.Row, 6) & "") > 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Row + 1
                        .Col = 1
                        .Focus()
                    Else

                        .Item(.Row, 2) = Format(Val(.Item(.Row, 2) & ""), "0.000") 'Weight
                        ' Net = weight − less weight, and pure = net × purity / 100, each to three
                        ' decimals. Example: weight 10, less 0.5, purity 91.6 gives net 9.500 and
                        ' pure 8.702.
                        .Item(.Row, 4) = Format(Val(.Item(.Row, 2) & "") - Val(.Item(.Row, 3) & ""), "0.000")
                        .Item(.Row, 6) = Format(Val(Val(.Item(.Row, 4) & "") * Val(.Item(.Row, 5) & "")) / 100, "0.000")
                        .Col = 3
                        .Focus()
                    End If
                ElseIf .Col = 3 Then
                    ' The same recomputation runs on leaving LessWt and Purity, so NetWt and
                    ' PureWeight are current before the cursor moves on.
                    .Item(.Row, 2) = Format(Val(.Item(.Row, 2) & ""), "0.000") 'Weight
                    .Item(.Row, 4) = Format(Val(.Item(.Row, 2) & "") - Val(.Item(.Row, 3) & ""), "0.000")
                    .Item(.Row, 6) = Format(Val(Val(.Item(.Row, 4) & "") * Val(.Item(.Row, 5) & "")) / 100, "0.000")
                    .Col = 5
                    .Focus()
                ElseIf .Col = 5 Then
                    .Item(.Row, 2) = Format(Val(.Item(.Row, 2) & ""), "0.000") 'Weight
                    .Item(.Row, 4) = Format(Val(.Item(.Row, 2) & "") - Val(.Item(.Row, 3) & ""), "0.000")
                    .Item(.Row, 6) = Format(Val(Val(.Item(.Row, 4) & "") * Val(.Item(.Row, 5) & "")) / 100, "0.000")
                    .Col = 8
                    .Focus()
                ElseIf .Col = 8 Then
                    .Col = .Cols.Count - 1
                    .Focus()
                Else
                    .Row = .Row
                    .Col = .Col + 1
                    .Focus()
                End If
                CalC()
            ElseIf e.KeyCode = Keys.Delete Then
                With MsfSeperate
                    ' The bound check keeps header row 0 from being removed. Remaining rows are
                    ' not renumbered here.
                    If .Row > 0 And .Row < .Rows.Count Then .Rows.Remove(.Row)
                    CalC()
                End With
            ElseIf e.KeyCode = Keys.F3 Then
                With MsfSeperate
                    ' F3 appends an unnumbered blank row and selects it.
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    CalC()
                End With
            ElseIf e.KeyCode = Keys.Escape Then
                ' Escape leaves the grid for the second tab and focuses MsfTagNonTag.
                TabControl1.SelectedIndex = 1
                MsfTagNonTag.Focus()
            End If
        End With
    End Sub

#End Region

End Class
