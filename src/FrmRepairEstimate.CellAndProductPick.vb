' Handles two kinds of lookup on the repair-estimate form. Pressing Enter in the cell-number box
' loads the matching customer's name, code and address lines. In the product pick grid, Space or
' Ctrl+A/Ctrl+R mark rows with "Y" in column 1, and Enter copies each marked row into MsfSA. A row
' is copied only if MsfSA has no row with the same order number (column 14) and stone line (column
' 15). After copying, the handler recalculates, sums the outstanding advance for the order held in
' TmpOrderNo, and reruns the customer-code handler.
Imports System.Data.SqlClient
Imports System.Drawing.Color
Imports C1.Win.C1FlexGrid
Partial Public Class FrmRepairEstimate
    Inherits System.Windows.Forms.Form

    Private Sub TxtCell_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCell.KeyDown
        Dim DtCheck As SqlDataReader
        If e.KeyCode = Keys.Enter Then
            ' Single quotes in the cell text are doubled before it goes into the query. Rows whose
            ' de is 'Y' are excluded, and only the first matching row is read.
            DtCheck = SKDATA("Select * from customer where Cell='" & Replace(Trim(TxtCell.Text), "'", "''") & "' and isnull(de,'')<>'Y'", MainCon)
            If DtCheck.Read Then
                TxtCusID.Text = Trim(DtCheck.Item("oper_ShName") & "")
                TxtNames.Text = Trim(DtCheck.Item("CusName") & "")
                ' Val turns a blank or null code into 0.
                TxtCusCode.Text = Val(DtCheck.Item("CusCode") & "")
                With LstAddress
                    .Items.Clear()
                    Dim Adr As String = ""
                    Adr = Trim(DtCheck.Item("Sof") & "")
                    If Trim(Adr) <> "" Then .Items.Add(Adr)

                    ' The door number and Add1 share one line. For example, "12" and "Main St"
                    ' give "12, Main St", and a blank door number gives just "Main St".
                    Adr = Trim(DtCheck.Item("DoorNo") & "")
                    If Trim(Adr) <> "" Then Adr = Adr & ", "
                    Adr = Adr & Trim(DtCheck.Item("Add1") & "")
                    If Trim(Adr) <> "" Then .Items.Add(Adr)
                    Adr = Trim(DtCheck.Item("Add2") & "")
                    If Trim(Adr) <> "" Then .Items.Add(Adr)
                    Adr = Trim(DtCheck.Item("Add3") & "")
                    If Trim(Adr) <> "" Then .Items.Add(Adr)
                    Adr = Trim(DtCheck.Item("Area") & "")
                    If Trim(Adr) <> "" Then .Items.Add(Adr)
                    ' City and pincode are joined by a space. If both are blank, the trimmed
                    ' result is empty and no line is added.
                    Adr = Trim(DtCheck.Item("City") & "") & " " & Trim(DtCheck.Item("Pincode") & "")
                    If Trim(Adr) <> "" Then .Items.Add(Adr)
                    Adr = Trim(DtCheck.Item("Phone") & "")
                    If Trim(Adr) <> "" Then .Items.Add(Adr)
                    Adr = Trim(DtCheck.Item("Cell") & "")
                    If Trim(Adr) <> "" Then .Items.Add(Adr)
                    Adr = Trim(DtCheck.Item("Email") & "")
                    If Trim(Adr) <> "" Then .Items.Add(Adr)
                    Adr = Trim(DtCheck.Item("TinNo") & "")
                    If Trim(Adr) <> "" Then .Items.Add(Adr)
                    Adr = Trim(DtCheck.Item("PanNo") & "")
                    If Trim(Adr) <> "" Then .Items.Add(Adr)
                    Adr = Trim(DtCheck.Item("GstNos") & "")
                    If Trim(Adr) <> "" Then .Items.Add(Adr)

                End With
            Else
                ' Nothing else changes on no match, so the name, code and address list keep their
                ' earlier contents.
                MsgBox("Invalid CustomerID")
            End If
        End If
    End Sub


    Private Sub MsfSaProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSaProduct.KeyDown
        Dim Row As Integer = 0
        With MsfSaProduct
            ' Escape closes the pick grid without copying anything.
            If e.KeyCode = Keys.Escape Then
                .Visible = False

            ElseIf e.KeyCode = Keys.Space Then
                ' Space toggles the mark on the current row, and a lower-case "y" also counts as
                ' marked.
                Row = .Row
                If UCase(Trim(.Item(Row, 1) & "")) = "Y" Then
                    .Item(Row, 1) = ""
                Else
                    .Item(Row, 1) = "Y"
                End If
            ElseIf e.KeyCode = Keys.R And e.Modifiers = Keys.Control Then
                ' Ctrl+R clears every mark and Ctrl+A sets every mark. Both loops start at row 1
                ' so the header row stays untouched.
                For Row = 1 To .Rows.Count - 1
                    .Item(Row, 1) = ""
                Next
            ElseIf e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
                For Row = 1 To .Rows.Count - 1
                    .Item(Row, 1) = "Y"
                Next
            ElseIf e.KeyCode = Keys.Enter Then
                Dim SJ As Integer = 0
                ' TmpOrderNo ends up holding the order number of the last marked row, and the
                ' advance query below uses it.
                TmpOrderNo = ""
                For Row = 1 To .Rows.Count - 1
                    If UCase(Trim(.Item(Row, 1) & "")) = "Y" Then
                        TmpOrderNo = Trim(.Item(Row, "OrderNo") & "")
' Removing a row shifts the indexes of the rows after it, so the scan restarts from the top. Rows
' in MsfSA with a blank order number are dropped this way before any duplicate check.
e_L:
                        For SJ = 1 To MsfSA.Rows.Count - 1
                            If Trim(MsfSA.Item(SJ, 14) & "") = "" Then
                                MsfSA.Rows.Remove(SJ)
                                GoTo e_L
                            ElseIf Trim(MsfSA.Item(SJ, 14) & "") = Trim(.Item(Row, "OrderNo") & "") And Val(MsfSA.Item(SJ, 15) & "") = Val(.Item(Row, "StoneLine") & "") Then
                                GoTo NL
                            End If
                        Next
                        ' A new row is appended at the end, and column 0 receives its row index as
                        ' a serial number.
                        MsfSA.Rows.Count = MsfSA.Rows.Count + 1
                        MsfSA.Row = MsfSA.Rows.Count - 1
                        MsfSA.Item(MsfSA.Row, 0) = MsfSA.Row
                        MsfSA.Item(MsfSA.Row, 1) = .Item(Row, "Product") & ""
                        MsfSA.Item(MsfSA.Row, 2) = Trim(.Item(Row, "Description") & "")
                        MsfSA.Item(MsfSA.Row, 3) = Val(.Item(Row, "Pieces") & "")
                        MsfSA.Item(MsfSA.Row, 4) = Format(Val(.Item(Row, "Weight") & ""), "0.000")
                        ' LWt is used when it is non-zero; otherwise DustWt fills column 5.
                        If Val(.Item(Row, "LWt") & "") <> 0 Then
                            MsfSA.Item(MsfSA.Row, 5) = Format(Val(.Item(Row, "LWt") & ""), "0.000")
                        Else
                            MsfSA.Item(MsfSA.Row, 5) = Format(Val(.Item(Row, "DustWt") & ""), "0.000")
                        End If
                        MsfSA.Item(MsfSA.Row, 6) = Format(Val(.Item(Row, "TagGrsWeight") & ""), "0.000")
                        MsfSA.Item(MsfSA.Row, 7) = Trim(.Item(Row, "Work") & "")
                        MsfSA.Item(MsfSA.Row, 8) = Val(.Item(Row, "BillNo") & "")
                        MsfSA.Item(MsfSA.Row, 9) = .Item(Row, "DueDate")
                        MsfSA.Item(MsfSA.Row, 10) = Val(.Item(Row, "ProCode") & "")
                        MsfSA.Item(MsfSA.Row, 11) = Val(.Item(Row, "SubCode") & "")
                        MsfSA.Item(MsfSA.Row, 12) = Trim(.Item(Row, "Metal") & "")
                        MsfSA.Item(MsfSA.Row, 13) = Trim(.Item(Row, "Category") & "")

                        MsfSA.Item(MsfSA.Row, 14) = Trim(.Item(Row, "OrderNo") & "")
                        MsfSA.Item(MsfSA.Row, 15) = Val(.Item(Row, "StoneLine") & "")
                        MsfSA.Item(MsfSA.Row, 16) = Val(.Item(Row, "BillNo") & "")
                        MsfSA.Item(MsfSA.Row, 17) = Val(.Item(Row, "RefNo") & "")
                        MsfSA.Item(MsfSA.Row, 18) = Trim(.Item(Row, "YearControl") & "")
                        MsfSA.Item(MsfSA.Row, 19) = Val(.Item(Row, "Branch") & "")
                        MsfSA.Item(MsfSA.Row, 20) = .Item(Row, "RDate")


                        MsfSA.Item(MsfSA.Row, 21) = Format(Val(.Item(Row, "Wastage") & ""), "0.000")
                        MsfSA.Item(MsfSA.Row, 22) = Format(Val(.Item(Row, "TagNetWeight") & ""), "0.000")
                        ' Column 23 is wastage plus tag net weight. For example, 0.5 and 10.25
                        ' give "10.750".
                        MsfSA.Item(MsfSA.Row, 23) = Format(Val(.Item(Row, "Wastage") & "") + Val(.Item(Row, "TagNetWeight") & ""), "0.000")
                        MsfSA.Item(MsfSA.Row, 24) = Format(Val(.Item(Row, "PC") & ""), "0.00")
                        MsfSA.Item(MsfSA.Row, 25) = Format(Val(.Item(Row, "Amount") & ""), "0.00")

                        ' The gold rate is the default, and it is replaced by the silver rate when
                        ' the metal is "S".
                        MsfSA.Item(MsfSA.Row, 26) = Val(ServerGRate)

                        If Trim(.Item(Row, "Metal") & "") = "S" Then MsfSA.Item(MsfSA.Row, 26) = Val(ServerSRate)

                        MsfSA.Item(MsfSA.Row, 27) = Format(Val(.Item(Row, "Amount") & ""), "0.00")
                        TmpOrderNo = Trim(.Item(Row, "OrderNo") & "")
                        ' Each copied row overwrites the customer code, so the last marked row
                        ' decides which customer is reloaded.
                        TxtCusCode.Text = Val(.Item(Row, "TCusCode") & "")
NL:
                    End If
                Next
                ' Totals are recalculated once, after all marked rows are copied.
                Call Calc()
                TxtAdvance.Text = ""
                Dim Qry As String = ""
                ' Receipts (reciss 'R') count as positive and other entries as negative, giving
                ' the net balance across every bill that includes the order. Only Amt is used
                ' below.
                Qry = "select sum(case when reciss='R' then Amount else -Amount end) Amt,sum(case when reciss='R' then Weight else -Weight end) Wt from Outstanding S where isnull(de,'')<>'Y'  "
                Qry = Qry & " and BillNo in(Select Distinct BillNo from OutStanding where isnull(de,'')<>'Y' and OrderNo ='" & Replace(Trim(TmpOrderNo), "'", "''") & "') "
                Dim DtCheck As SqlDataReader = SKDATA(Qry, TranCon)
                While DtCheck.Read
                    ' The aggregate query yields a single row. A null sum becomes 0 through Val,
                    ' so the box shows "0.00".
                    TxtAdvance.Text = Val(TxtAdvance.Text) + Val(DtCheck.Item("Amt") & "")
                End While
                TxtAdvance.Text = Format(Val(TxtAdvance.Text), "0.00")
                ' Runs the customer-code key handler with E1 so the customer details follow the
                ' code set above.
                TxtCusCode_KeyDown(TxtCusCode, E1)
                cusflx.Visible = False
                FrameCustomer.Visible = False
                MsfSA.Focus()
                MsfSaProduct.Visible = False
            ElseIf e.KeyCode = Keys.Down Then
                ' Down moves focus to the pick grid.
                MsfSaProduct.Focus()
            End If
        End With
    End Sub

    Private Sub CboSASubName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSASubName.Click
        ' Refills the product list with an empty filter whenever the sub-name combo is clicked.
        FillProduct("")
    End Sub

End Class
