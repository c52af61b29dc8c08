' Lets the user pull outstanding jewel-repair order lines into the MsfSA grid through a pop-up
' grid, MsfSaProduct. A keypress in CboSASubName calls FillProduct while the pop-up is hidden.
' FillProduct queries undelivered repair orders, by customer code or by repair number, into the
' pop-up and shows it. Further typing moves the pop-up's current row to the first matching entry,
' and Enter or Down hands control to the pop-up. MsfSA's KeyDown steps the user through its cells,
' recomputes weight and amount cells along the way, and appends or removes rows.
Imports System.Data.SqlClient
Imports ADODB
Partial Public Class FrmRepairDelivery
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Enter is forwarded to the pop-up's own KeyDown handler with the same event args, so the pick
    ''' logic is kept in one place. Nothing happens while the pop-up is hidden.
    ''' </summary>
    Private Sub CboSASubName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSASubName.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsfSaProduct.Visible Then
                MsfSaProduct_KeyDown(MsfSaProduct, e)
            End If
        ElseIf e.KeyCode = Keys.Down Then
            If MsfSaProduct.Visible Then
                MsfSaProduct.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Acts only when MsfSA's current column is 1. The pop-up is placed under the current row: row
    ''' 3 gives Top = 3*19 + 157 = 214, and row 0 is treated as row 1.
    ''' </summary>
    Private Sub FillProduct(ByVal RepairNo As String)
        Dim con As SqlConnection
        Dim DaProduct As SqlDataAdapter
        Dim DsProduct As DataSet
        Dim RowIndex As Integer
        Dim PCount As Integer

        If MsfSA.Col = 1 Then
            With MsfSaProduct
                Dim RowInd As Integer = 0
                RowInd = MsfSA.Row
                If RowInd = 0 Then RowInd = 1
                .Top = (RowInd * 19) + 157
                .Width = 1200
                .Height = 225
                .Left = 15
                ' An already visible pop-up is left as it is and not queried again, so repeated
                ' keypresses do not reload it.
                If .Visible = True Then
                    Exit Sub
                Else
                    .Visible = True
                End If

                con = New SqlConnection

                con.ConnectionString = TranStr
                con.Open()
                Dim str As String = ""

                ' The Cols indexes sized and hidden below depend on the order of this select list,
                ' so adding or moving a column shifts them. Each lookup takes top 1, so duplicate
                ' codes in the main database cannot multiply rows.
                str = "Select 0 SNo,'' Sele,convert(varchar,RDate,103) RepairDate,OrderNo,RecIssno BillNo,StoneLine," &
                      "(select top 1 SubSHName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Product," &
                      "(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Description," &
                      "SubCode,Pieces,Weight,LessWeight DustWt,NetWeight,Remarks Work,convert(varchar,DueDate,103) DueDates,DueDate," &
                      "(select top 1 Category from " & MAINDB & ".Dbo.Product where Procode=(select top 1 Procode from " &
                      "" & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) Category," &
                      "Metal,Procode,RefNo,YearControl,Branch,RDate,TagGrsWeight,TagNetWeight,Wastage,Pc,Amount,TCusCode," &
                      "(Select top 1 Cusname from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) CusName "

                ' Lwt totals LessWeight over the non-deleted received (RecIss='R') smith entries
                ' with the same order, SubCode and StoneLine. It is NULL when no such entries
                ' exist.
                str += ",(Select Sum(LessWeight) from JewelRepairSmith where isnull(de,'')<>'Y' And RecIss='R' and OrderNo=D.OrderNo and " &
                      "SubCode=D.SubCode and StoneLine=D.StoneLine) Lwt"

                str += " From JewelOrder D "

                ' Only non-deleted rows with an order number starting with JR and no delivery date
                ' are listed.
                str += " where isnull(de,'')<>'Y'  and " &
                      "isnull(OrderNo,'') Like 'JR%'  and " &
                      "isnull(DeliveryDate,'')='' "
                ' An empty RepairNo filters by the customer code in TxtCusCode, otherwise by
                ' RecIssNo. Val turns the text into a number before it is concatenated, so "12A"
                ' becomes 12 and text with no leading digits becomes 0.
                If Trim(RepairNo) = "" Then
                    str = str & "  and TCusCode=" & Val(TxtCusCode.Text) & " "
                Else
                    str = str & "  and RecIssNo=" & Val(RepairNo) & " "
                End If

                ' For the listed company codes no SRDate condition is added. For every other code,
                ' only rows with a non-empty SRDate appear.
                If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then

                Else
                    str = str & " and isnull(SRDate,'')<>'' "
                End If


                ' The serial numbers written into column 0 below follow this order.
                str = str & " order by RDate,RecIssNo"

                DaProduct = New SqlDataAdapter(str, con)
                DsProduct = New DataSet
                DaProduct.Fill(DsProduct, ("SKSalProduct" & Node_ID))
                con.Close()
                ' Clearing DataSource first makes the grid rebind to the new table.
                .DataSource = Nothing
                .DataSource = DsProduct.Tables(("SKSalProduct" & Node_ID))
                .Cols(0).Width = 40
                .Cols(1).Width = 40
                .Cols(2).Width = 75
                .Cols(3).Visible = False
                .Cols(4).Width = 100
                .Cols(5).Visible = False
                .Cols(6).Width = 75
                .Cols(7).Width = 150
                .Cols(8).Visible = False
                .Cols(9).Width = 75
                .Cols(10).Width = 75
                .Cols(11).Width = 75
                .Cols(12).Width = 75
                .Cols(13).Width = 150
                .Cols(14).Width = 75
                .Cols(15).Width = 75
                .Cols(16).Width = 75
                .Cols(17).Width = 75
                .Cols(18).Width = 75
                .Cols(19).Width = 75

                .Refresh()

                RowIndex = 0
                ' Hides columns 15 through the second-last, overriding the widths set above for 15
                ' to 19 and leaving the last column visible. The loop does not run when the grid
                ' has fewer than 17 columns.
                For PCount = 15 To .Cols.Count - 2
                    .Cols(PCount).Visible = False
                Next
                ' Numbers the data rows 1, 2, 3 and so on in column 0, skipping header row 0.
                For PCount = 1 To .Rows.Count - 1
                    .Item(PCount, 0) = PCount
                Next
                ' Focus returns to the combo so further typing keeps searching the pop-up.
                CboSASubName.Focus()
            End With
        ElseIf MsfSA.Col = 88 Then

        End If
    End Sub

    Private Sub CboSASubName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboSASubName.KeyPress
        ' FillProduct("") filters by customer code, so the pop-up lists that customer's pending
        ' repairs.
        If MsfSaProduct.Visible = False Then FillProduct("")
    End Sub

    Private Sub CboSASubName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSASubName.TextChanged
        Dim PRow As Integer = 0

        ' Empty text or a hidden pop-up leaves the pop-up's position unchanged.
        If Trim(CboSASubName.Text) = "" Or MsfSaProduct.Visible = False Then Exit Sub
        With MsfSaProduct
            PRow = 0
            For PRow = 1 To .Rows.Count - 1
                On Error Resume Next
                ' Case-insensitive prefix match on column 1, so "ri" matches "RING". The first
                ' matching row becomes current, and no match leaves the row where it was.
                If UCase(CboSASubName.Text) = UCase(Mid(Trim(.Item(PRow, 1) & ""), 1, Len(CboSASubName.Text))) Then
                    .Row = PRow
                    .Col = 1
                    Exit For
                End If
            Next
        End With
    End Sub

    Private Sub MsfSA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSA.KeyDown
        With MsfSA
            If e.KeyCode = Keys.Enter Then
                ' A grid with only its header row gets its first data row.
                If .Rows.Count = 1 Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Col = 1
                    .Focus()
                ' Column 9 ends a row: Enter moves to the next row, adding one when on the last.
                ElseIf .Col = 9 Then
                    If .Row = .Rows.Count - 1 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                    Else
                        .Row = .Row + 1
                    End If
                    .Col = 1
                    .Focus()
                ElseIf .Col = 21 Then
                    ' Columns 21 and 22 are formatted to three decimals and column 23 becomes
                    ' their sum. For example, 1.2 and 0.35 give 1.200, 0.350 and 1.550. The same
                    ' is done on leaving column 22, so an edit in either keeps 23 current.
                    .Item(.Row, 21) = Format(Val(.Item(.Row, 21) & ""), "0.000")
                    .Item(.Row, 22) = Format(Val(.Item(.Row, 22) & ""), "0.000")
                    .Item(.Row, 23) = Format((Val(.Item(.Row, 21) & "") + Val(.Item(.Row, 22) & "")), "0.000")
                    .Col = 22
                    .Focus()

                ElseIf .Col = 22 Then
                    .Item(.Row, 21) = Format(Val(.Item(.Row, 21) & ""), "0.000")
                    .Item(.Row, 22) = Format(Val(.Item(.Row, 22) & ""), "0.000")
                    .Item(.Row, 23) = Format((Val(.Item(.Row, 21) & "") + Val(.Item(.Row, 22) & "")), "0.000")
                    .Col = 23
                    .Focus()
                ElseIf .Col = 23 Or .Col = 24 Then
                    .Col = .Col + 1
                    .Focus()
                ElseIf .Col = 25 Then
                    ' Column 27 = col26 × col23 + col25, rounded to a whole number. For example,
                    ' 500 × 1.550 + 100 gives 875.
                    .Item(.Row, 27) = Format(Val(Val(.Item(.Row, 26) & "") * Val(.Item(.Row, 23) & "")) + Val(.Item(.Row, 25) & ""), "0")
                    .Col = 26
                    .Focus()
                ElseIf .Col = 26 Then
                    .Item(.Row, 27) = Format(Val(Val(.Item(.Row, 26) & "") * Val(.Item(.Row, 23) & "")) + Val(.Item(.Row, 25) & ""), "0")
                    .Col = 27
                    .Focus()
                ElseIf .Col = 27 Then
                    .Col = 28
                    .Focus()
                ElseIf .Col = 28 Then
                    ' Column 28 is the last stop in a row: Enter goes to column 1 of the next row,
                    ' adding one if needed.
                    If .Row = .Rows.Count - 1 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Col = 1
                        .Focus()
                    Else
                        .Row = .Row + 1
                        .Col = 1
                        .Focus()
                    End If
                ElseIf .Col = 5 Then
                    .Col = 6
                    .Focus()
                ElseIf .Col = 6 Then
                    ' Column 22 = col6 − (col4 − col5). For example, 10 − (12 − 3) gives 1.000.
                    .Item(.Row, 22) = Format(Val(.Item(.Row, 6) & "") - Val(Val(.Item(.Row, 4) & "") - Val(.Item(.Row, 5) & "")), "0.000")

                    .Col = 7
                    .Focus()
                ElseIf .Col = 8 Then
                    ' From column 8, Enter jumps straight to 21, skipping 9 to 20.
                    .Col = 21
                    .Focus()
                ' Any other column advances by one, except the last column, where Enter does
                ' nothing.
                ElseIf .Col <> .Cols.Count - 1 Then
                    e.Handled = True
                    .Row = .Row
                    .Col = .Col + 1
                    .Focus()
                End If
            ElseIf e.KeyCode = Keys.Escape Then
                TxtAdvance.Focus()

            ElseIf e.KeyCode = Keys.Delete Or (e.KeyCode = Keys.D And e.Modifiers = Keys.Alt) Then
                ' Delete or Alt+D removes the current row, and SnoFill is then called on the grid.
                .Rows.Remove(.Row)
                SnoFill(MsfSA)
            ' Reached only for keys other than Enter, Escape and Delete while the current column
            ' is 80.
            ElseIf .Col = 80 Then
                CboSASubName.Focus()
                CboSASubName_Click(CboSASubName, SKClick)
            End If
        End With
    End Sub


End Class
