' Handles three actions on the repair delivery form: finding a customer by cell number, moving
' ticked rows from the product picker grid into the delivery grid, and reloading products when a
' sub-name is clicked. When the picker is confirmed, rows are copied into MsfSA and Calc runs. The
' advance is then summed from Outstanding for the order number left in TmpOrderNo. Finally the
' customer-code handler is called, the picker and customer panels are hidden, and focus moves to
' MsfSA.
Imports System.Data.SqlClient
Partial Public Class FrmRepairDelivery
    Inherits System.Windows.Forms.Form

    Private Sub TxtCell_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCell.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim dsCus As SqlDataReader
            ' Single quotes in the typed cell number are doubled so they stay inside the SQL
            ' string literal; rows flagged de='Y' are left out, and only the first matching row is
            ' read below.
            dsCus = SKDATA("Select * from customer where Cell='" & Replace(Trim(TxtCell.Text), "'", "''") & "' and isnull(de,'')<>'Y'", MainCon)
            If dsCus.Read = True Then
                TxtCusID.Text = Trim(dsCus("oper_ShName") & "")
                TxtNames.Text = Trim(dsCus("CusName") & "")
                ' Val turns a non-numeric CusCode into 0, and a value like "12A" into 12.
                TxtCusCode.Text = Val(dsCus("CusCode") & "")

                Dim calt As String
                ' The list is cleared and rebuilt on each lookup, and a part is added only when it
                ' is non-blank after trimming, so the number of lines varies by customer.
                With LstAddress
                    .Items.Clear()
                    calt = ""
                    calt = Trim(dsCus("Sof") & "")
                    If Trim(calt) = "" Then
                    Else
                        .Items.Add(calt)
                    End If
                    ' The door number is joined to Add1 as "12, Main Road"; if the door number is
                    ' blank only Add1 is used, and if both are blank no line is added.
                    calt = Trim(dsCus("DoorNo") & "")
                    If Not Trim(calt) = "" Then
                        calt = calt & ", "
                    End If
                    calt = calt & Trim(dsCus("Add1") & "")
                    If Trim(calt) = "" Then
                    Else
                        .Items.Add(calt)
                    End If
                    calt = Trim(dsCus("Add2") & "")
                    If Trim(calt) = "" Then
                    Else
                        .Items.Add(calt)
                    End If
                    calt = Trim(dsCus("Add3") & "")
                    If Trim(calt) = "" Then
                    Else
                        .Items.Add(calt)
                    End If
                    calt = Trim(dsCus("Area") & "")
                    If Trim(calt) = "" Then
                    Else
                        .Items.Add(calt)
                    End If
                    ' City and Pincode are joined by a space; both blank gives " ", which trims to
                    ' empty and is skipped, while a pincode alone is added with a leading space.
                    calt = Trim(dsCus("City") & "") & " " & Trim(dsCus("Pincode") & "")
                    If Trim(calt) = "" Then
                    Else
                        .Items.Add(calt)
                    End If
                    calt = Trim(dsCus("Phone") & "")
                    If Trim(calt) = "" Then
                    Else
                        .Items.Add(calt)
                    End If
                    calt = Trim(dsCus("Cell") & "")
                    If Trim(calt) = "" Then
                    Else
                        .Items.Add(calt)
                    End If
                    calt = Trim(dsCus("Email") & "")
                    If Trim(calt) = "" Then
                    Else
                        .Items.Add(calt)
                    End If
                    calt = Trim(dsCus("TinNo") & "")
                    If Trim(calt) = "" Then
                    Else
                        .Items.Add(calt)
                    End If
                    calt = Trim(dsCus("PanNo") & "")
                    If Trim(calt) = "" Then
                    Else
                        .Items.Add(calt)
                    End If
                    calt = Trim(dsCus("GstNos") & "")
                    If Trim(calt) = "" Then
                    Else
                        .Items.Add(calt)
                    End If
                End With
            Else
                ' When no customer matches, the name, code and address fields keep their earlier
                ' values.
                MsgBox("Invalid CustomerID")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Column 1 holds a "Y" tick: Space toggles the current row, Ctrl+R clears every row from 1
    ''' down, Ctrl+A ticks them all, Escape hides the grid, and Enter copies the ticked rows.
    ''' </summary>
    Private Sub MsfSaProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSaProduct.KeyDown
        Dim i As Integer = 0
        With MsfSaProduct
            If e.KeyCode = Keys.Escape Then
                MsfSaProduct.Visible = False

            ElseIf e.KeyCode = Keys.Space Then
                i = .Row
                If UCase(Trim(.Item(i, 1) & "")) = "Y" Then
                    .Item(i, 1) = ""
                Else
                    .Item(i, 1) = "Y"
                End If
            ElseIf e.KeyCode = Keys.R And e.Modifiers = Keys.Control Then
                For i = 1 To .Rows.Count - 1
                    .Item(i, 1) = ""
                Next
            ElseIf e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then

                For i = 1 To .Rows.Count - 1
                    .Item(i, 1) = "Y"
                Next
            ElseIf e.KeyCode = Keys.Enter Then
                Dim j As Integer = 0
                ' After the loop this holds the order number of the last ticked row, or stays
                ' empty if nothing is ticked.
                TmpOrderNo = ""
                For i = 1 To .Rows.Count - 1
                    If UCase(Trim(.Item(i, 1) & "")) = "Y" Then
                        TmpOrderNo = Trim(.Item(i, "OrderNo") & "")
' Before each ticked row is copied, MsfSA rows with a blank order number are removed; each removal
' shifts the row indexes, so the scan restarts from row 1.
RE:
                        For j = 1 To MsfSA.Rows.Count - 1
                            If Trim(MsfSA.Item(j, 14) & "") = "" Then
                                MsfSA.Rows.Remove(j)
                                GoTo RE
                            End If

                            ' A row whose order number and stone line already appear in MsfSA is
                            ' skipped, so confirming the same pick twice adds it once.
                            If Trim(MsfSA.Item(j, 14) & "") = Trim(.Item(i, "OrderNo") & "") And Val(MsfSA.Item(j, 15) & "") = Val(.Item(i, "StoneLine") & "") Then GoTo NextRow
                        Next

                        ' The new row goes at the end of MsfSA, and column 0 gets its row index as
                        ' a serial number.
                        MsfSA.Rows.Count = MsfSA.Rows.Count + 1
                        MsfSA.Row = MsfSA.Rows.Count - 1
                        MsfSA.Item(MsfSA.Row, 0) = MsfSA.Row
                        MsfSA.Item(MsfSA.Row, 1) = .Item(i, "Product") & ""
                        MsfSA.Item(MsfSA.Row, 2) = Trim(.Item(i, "Description") & "")
                        MsfSA.Item(MsfSA.Row, 3) = Val(.Item(i, "Pieces") & "")
                        MsfSA.Item(MsfSA.Row, 4) = Format(Val(.Item(i, "Weight") & ""), "0.000")
                        ' Column 5 takes LWt, falling back to DustWt only when LWt is zero.
                        If Not Val(.Item(i, "LWt") & "") = 0 Then
                            MsfSA.Item(MsfSA.Row, 5) = Format(Val(.Item(i, "LWt") & ""), "0.000")
                        Else
                            MsfSA.Item(MsfSA.Row, 5) = Format(Val(.Item(i, "DustWt") & ""), "0.000")
                        End If

                        MsfSA.Item(MsfSA.Row, 6) = Format(Val(.Item(i, "TagGrsWeight") & ""), "0.000")
                        MsfSA.Item(MsfSA.Row, 7) = Trim(.Item(i, "Work") & "")
                        MsfSA.Item(MsfSA.Row, 8) = Val(.Item(i, "BillNo") & "")
                        MsfSA.Item(MsfSA.Row, 9) = .Item(i, "DueDate")
                        MsfSA.Item(MsfSA.Row, 10) = Val(.Item(i, "ProCode") & "")
                        MsfSA.Item(MsfSA.Row, 11) = Val(.Item(i, "SubCode") & "")
                        MsfSA.Item(MsfSA.Row, 12) = Trim(.Item(i, "Metal") & "")
                        MsfSA.Item(MsfSA.Row, 13) = Trim(.Item(i, "Category") & "")
                        MsfSA.Item(MsfSA.Row, 14) = Trim(.Item(i, "OrderNo") & "")
                        MsfSA.Item(MsfSA.Row, 15) = Val(.Item(i, "StoneLine") & "")
                        MsfSA.Item(MsfSA.Row, 16) = Val(.Item(i, "BillNo") & "")
                        MsfSA.Item(MsfSA.Row, 17) = Val(.Item(i, "RefNo") & "")
                        MsfSA.Item(MsfSA.Row, 18) = Trim(.Item(i, "YearControl") & "")
                        MsfSA.Item(MsfSA.Row, 19) = Val(.Item(i, "Branch") & "")
                        MsfSA.Item(MsfSA.Row, 20) = .Item(i, "RDate")
                        MsfSA.Item(MsfSA.Row, 21) = Format(Val(.Item(i, "Wastage") & ""), "0.000")
                        MsfSA.Item(MsfSA.Row, 22) = Format(Val(.Item(i, "TagNetWeight") & ""), "0.000")
                        ' Column 23 is wastage plus tag net weight, for example 0.250 + 4.100
                        ' gives "4.350".
                        MsfSA.Item(MsfSA.Row, 23) = Format(Val(.Item(i, "Wastage") & "") + Val(.Item(i, "TagNetWeight") & ""), "0.000")
                        MsfSA.Item(MsfSA.Row, 24) = Format(Val(.Item(i, "PC") & ""), "0.00")
                        MsfSA.Item(MsfSA.Row, 25) = Format(Val(.Item(i, "Amount") & ""), "0.00")
                        ' The rate column defaults to ServerGRate and switches to ServerSRate when
                        ' the metal code is "S".
                        MsfSA.Item(MsfSA.Row, 26) = Val(ServerGRate)
                        If Trim(.Item(i, "Metal") & "") = "S" Then
                            MsfSA.Item(MsfSA.Row, 26) = Val(ServerSRate)
                        End If
                        MsfSA.Item(MsfSA.Row, 27) = Format(Val(.Item(i, "Amount") & ""), "0.00")
                        TmpOrderNo = Trim(.Item(i, "OrderNo") & "")
                        ' The customer code comes from the picker's current cursor row, not from
                        ' row i being copied.
                        TxtCusCode.Text = Val(MsfSaProduct.Item(MsfSaProduct.Row, "TCusCode") & "")
                    End If
NextRow:
                Next
                ' Calc runs once, after every ticked row has been added.
                Calc()
                TxtAdvance.Text = ""
                Dim dsOutStock As SqlDataReader
                Dim SqlStr As String = ""
                ' Receipts ('R') count as positive and all other entries as negative, so R 5000
                ' and one issue of 1500 net to 3500. The sum covers every non-deleted entry on any
                ' bill linked to TmpOrderNo.
                SqlStr = "select sum(case when reciss='R' then Amount else -Amount end) Amt,sum(case when reciss='R' then Weight else -Weight end) Wt from Outstanding S where isnull(de,'')<>'Y'  "
                SqlStr = SqlStr & " and BillNo in(Select Distinct BillNo from OutStanding where isnull(de,'')<>'Y' and OrderNo ='" & Replace(Trim(TmpOrderNo), "'", "''") & "') "
                dsOutStock = SKDATA(SqlStr, TranCon)
                ' The aggregate returns a single row; a NULL sum with no matches becomes 0 through
                ' Val.
                While dsOutStock.Read
                    TxtAdvance.Text = Val(TxtAdvance.Text) + Val(dsOutStock("Amt") & "")
                End While
                TxtAdvance.Text = Format(Val(TxtAdvance.Text), "0.00")
                ' TxtCusCode and E1 are passed to the customer-code key handler so that the code
                ' set above is acted on without a key press.
                TxtCusCode_KeyDown(TxtCusCode, E1)
                cusflx.Visible = False
                FrameCustomer.Visible = False
                MsfSA.Focus()
                MsfSaProduct.Visible = False
            ElseIf e.KeyCode = Keys.Down Then
                ' The Down arrow keeps focus in the picker grid.
                MsfSaProduct.Focus()
            End If
        End With
    End Sub

    Private Sub CboSASubName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSASubName.Click
        ' Each click reloads the products by calling FillProduct with an empty argument.
        FillProduct("")
    End Sub
End Class
