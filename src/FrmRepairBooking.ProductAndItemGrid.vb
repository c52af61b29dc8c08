' Handles the keyboard and mouse work of the repair booking form: looking up a customer by cell
' number, and choosing products for the item grid MsfSA from a pop-up grid, MsfSaProduct.
' Double-clicking MsfSA, or clicking or typing in CboSASubName, calls FillProduct, which loads
' active sub-products for the metal chosen in CboMetal. Typing in CboSASubName moves the picker to
' the first row that matches. Enter copies the chosen row into the current MsfSA row, and
' MsfSA_KeyDown then moves the cursor, adds, computes or deletes rows.
Imports System.Data.SqlClient
Partial Public Class FrmRepairBooking
    Inherits System.Windows.Forms.Form

#Region "CUSTOMER DETAIL WHILE TYPE CELL NO  "
    Private Sub TxtCell_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCell.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim RsCustomer As SqlDataReader
            ' Lookup runs only on Enter, and any single quotes typed are doubled. Customers
            ' flagged de='Y' are excluded, and only the first matching row is read.
            RsCustomer = SKDATA("Select * from customer where Cell='" & Replace(Trim(TxtCell.Text), "'", "''") & "' and isnull(de,'')<>'Y'", MainCon)
            If RsCustomer.Read Then
                TxtCusID.Text = Trim(RsCustomer("oper_ShName") & "")
                TxtNames.Text = Trim(RsCustomer("CusName") & "")
                ' AddressView is False while TxtName is set and True again afterwards, so anything
                ' that checks it sees the name assignment with the flag off.
                AddressView = False
                TxtName.Text = Trim(RsCustomer("CusName") & "")
                AddressView = True
                ' Val turns the code into a number, so a blank CusCode shows as 0.
                TxtCusCode.Text = Val(RsCustomer("CusCode") & "")

                cusflx.Visible = False
                ' Each field is added as a line only when it is not blank. DoorNo "12" and Add1
                ' "Main St" give "12, Main St"; a blank DoorNo gives just "Main St". City and
                ' Pincode are joined by a space, and when both are blank the trimmed " " is
                ' skipped.
                With LstAddress
                    .Items.Clear()
                    Dim str As String
                    str = ""
                    str = Trim(RsCustomer("Sof") & "")
                    If Trim(str) <> "" Then .Items.Add(str)
                    str = Trim(RsCustomer("DoorNo") & "")
                    If Trim(str) <> "" Then str = str & ", "
                    str = str + Trim(RsCustomer("Add1") & "")
                    If Trim(str) <> "" Then .Items.Add(str)
                    str = Trim(RsCustomer("Add2") & "")
                    If Trim(str) <> "" Then .Items.Add(str)
                    str = Trim(RsCustomer("Add3") & "")
                    If Trim(str) <> "" Then .Items.Add(str)
                    str = Trim(RsCustomer("Area") & "")
                    If Trim(str) <> "" Then .Items.Add(str)
                    str = Trim(RsCustomer("City") & "") + " " + Trim(RsCustomer("Pincode") & "")
                    If Trim(str) <> "" Then .Items.Add(str)
                    str = Trim(RsCustomer("Phone") & "")
                    If Trim(str) <> "" Then .Items.Add(str)
                    str = Trim(RsCustomer("Cell") & "")
                    If Trim(str) <> "" Then .Items.Add(str)
                    str = Trim(RsCustomer("Email") & "")
                    If Trim(str) <> "" Then .Items.Add(str)
                    str = Trim(RsCustomer("TinNo") & "")
                    If Trim(str) <> "" Then .Items.Add(str)
                    str = Trim(RsCustomer("PanNo") & "")
                    If Trim(str) <> "" Then .Items.Add(str)
                    str = Trim(RsCustomer("GstNos") & "")
                    If Trim(str) <> "" Then .Items.Add(str)
                End With


            Else
                MsgBox("Invalid CustomerID")
            End If
        End If
    End Sub

#End Region

#Region " Product Selection "

    Private Sub MsfSaProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSaProduct.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfSaProduct.Visible = False
            Exit Sub
        End If
        If e.KeyCode = Keys.Enter Then
            ' Picker columns follow FillProduct's query (1 Product, 2 Description, 3 SubCode, 4
            ' Category, 5 Metal, 6 Procode). They land in MsfSA columns 1, 2, 11, 13, 12 and 10,
            ' and Procode and SubCode are stored as numbers.
            MsfSA(MsfSA.Row, 1) = MsfSaProduct(MsfSaProduct.Row, 1) & ""

            MsfSA(MsfSA.Row, 2) = MsfSaProduct(MsfSaProduct.Row, 2) & ""

            MsfSA(MsfSA.Row, 10) = Val(MsfSaProduct(MsfSaProduct.Row, 6) & "")
            MsfSA(MsfSA.Row, 11) = Val(MsfSaProduct(MsfSaProduct.Row, 3) & "")

            MsfSA(MsfSA.Row, 12) = Trim((MsfSaProduct(MsfSaProduct.Row, 5) & ""))

            MsfSA(MsfSA.Row, 13) = Trim((MsfSaProduct(MsfSaProduct.Row, 4) & ""))
            ' Replays the same Enter on MsfSA so the cursor advances as if Enter were pressed
            ' there. From column 1 it moves to column 2, or adds the first row when the grid holds
            ' only its header.
            MsfSA_KeyDown(MsfSA, e)
            MsfSA.Focus()
            MsfSaProduct.Visible = False

        ElseIf e.KeyCode = Keys.Down Then
            MsfSaProduct.Focus()
        End If
    End Sub

    Private Sub CboSASubName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSASubName.Click
        FillProduct()
    End Sub

    Private Sub CboSASubName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSASubName.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter or Down in the combo acts on the picker only while it is shown.
            If MsfSaProduct.Visible Then MsfSaProduct_KeyDown(MsfSaProduct, e)
        ElseIf e.KeyCode = Keys.Down Then
            If MsfSaProduct.Visible Then MsfSaProduct.Focus()
        End If
    End Sub

    Private Sub FillProduct()
        ' The picker is loaded only when the current MsfSA column is 1. For any other column
        ' nothing happens.
        If MsfSA.Col = 1 Then
            If Trim(CboMetal.Text) = "" Then
                MsgBox("Invalid Metal") : Exit Sub
            End If
            With MsfSaProduct
                Dim c As Integer
                c = 0
                c = MsfSA.Row
                ' Places the picker under the current row, with row 0 treated as row 1. Row 3
                ' gives Top = 3*19+157 = 214.
                If c = 0 Then c = 1
                .Top = (c * 19) + 157
                .Width = 550
                .Height = 225
                .Left = 10
                ' When the picker is already open, it is only repositioned and not reloaded.
                If .Visible = True Then Exit Sub
                .Visible = True
                Dim RsCon As New SqlConnection
                RsCon.ConnectionString = MainStr
                RsCon.Open()

                Dim str As String
                str = ""
                str = "Select 0 SNo,SubShName Product,SubProName Description,SubCode,(select top 1 Category from Product where Procode=S.ProCode) Category,(select top 1 Metal from Product where Procode=S.ProCode) Metal,Procode From SubProduct S "
                str = str & " where isnull(Active,'')<>'N' "
                ' The metal name is passed as a parameter. Sub-products must be active, and their
                ' Product must be active and carry the metal code of the first Metal row with that
                ' name.
                str = str & " and isnull(ProCode,0) in(Select ProCode from Product where isnull(Active,'')<>'N' and isnull(Metal,'')=(Select Top 1 MetalCode from Metal where MetalName=@MetalName) ) "
                str = str & " order by SubShName"
                Dim sds3 As New SqlDataAdapter(str, RsCon)
                sds3.SelectCommand.Parameters.AddWithValue("@MetalName", Trim(CboMetal.Text))
                Dim dt3 As New DataSet
                ' The table name carries Node_ID, and the same name is used again to bind it.
                sds3.Fill(dt3, "SKSalProduct" & Node_ID)
                RsCon.Close()

                ' Clearing DataSource first makes the grid rebind even when a table was bound
                ' before.
                .DataSource = Nothing
                .DataSource = dt3.Tables("SKSalProduct" & Node_ID)
                .Cols(0).Width = 40
                .Cols(1).Width = 100
                .Cols(2).Width = 350
                .Cols(3).Visible = False
                .Cols(4).Visible = False
                .Cols(5).Visible = False
                .Cols(6).Visible = False
                .Refresh()
                Dim k As Integer
                ' The query returns SNo as 0, so it is refilled here with 1..n in display order.
                ' Row 0 is the header.
                For k = 1 To .Rows.Count - 1
                    .Item(k, 0) = k
                Next
                CboSASubName.Focus()
            End With
        ElseIf MsfSA.Col = 88 Then


        End If
    End Sub

    Private Sub CboSASubName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboSASubName.KeyPress
        ' Any keypress opens the picker only while it is hidden, so typing to search does not
        ' reload the list.
        If MsfSaProduct.Visible Then Exit Sub

        FillProduct()
    End Sub

    Private Sub CboSASubName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSASubName.TextChanged
        If Trim(CboSASubName.Text) = "" Then Exit Sub
        If MsfSaProduct.Visible = False Then Exit Sub

        With MsfSaProduct
            Dim i As Integer
            i = 0
            For i = 1 To .Rows.Count - 1
                On Error Resume Next
                ' Compares the typed text with the same-length start of each product name,
                ' ignoring case. "ri" matches "RING", and the first match becomes the current row.
                ' On Error Resume Next lets any failing row be skipped.
                If UCase(CboSASubName.Text) = UCase(Mid(Trim(.Item(i, 1) & ""), 1, Len(CboSASubName.Text))) Then
                    .Row = i
                    .Col = 1
                    Exit For
                End If

            Next
        End With

    End Sub

#End Region

#Region "MSF SA KEY DOWN"

    Private Sub MsfSA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSA.KeyDown
        With MsfSA
            ' Enter on a grid with only its header row adds the first data row and starts at
            ' column 1.
            If e.KeyCode = Keys.Enter And .Rows.Count = 1 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Col = 1
                .Focus()
            ElseIf e.KeyCode = Keys.Escape Then
                TxtAdvance.Focus()
            ElseIf e.KeyCode = Keys.Enter And .Col = 9 Then
                If .Row = .Rows.Count - 1 Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                Else
                    .Row = .Row + 1
                End If
                .Col = 1
                .Focus()
            ElseIf e.KeyCode = Keys.Enter And .Col = 4 Then
                ' Columns 4 and 5 are reformatted to three decimals and column 6 becomes their
                ' difference. 12.5 and 0.75 give 11.750. Enter in column 5 then jumps past column
                ' 6 to column 7.
                .Item(.Row, 4) = Format(Val(.Item(.Row, 4) & ""), "0.000")
                .Item(.Row, 5) = Format(Val(.Item(.Row, 5) & ""), "0.000")
                .Item(.Row, 6) = Format(Val(.Item(.Row, 4) & "") - Val(.Item(.Row, 5) & ""), "0.000")
                .Col = 5
                .Focus()
            ElseIf e.KeyCode = Keys.Enter And .Col = 5 Then
                .Item(.Row, 4) = Format(Val(.Item(.Row, 4) & ""), "0.000")
                .Item(.Row, 5) = Format(Val(.Item(.Row, 5) & ""), "0.000")
                .Item(.Row, 6) = Format(Val(.Item(.Row, 4) & "") - Val(.Item(.Row, 5) & ""), "0.000")
                .Col = 7
                .Focus()
            ElseIf e.KeyCode = Keys.Enter And Not .Col = .Cols.Count - 1 Then
                e.Handled = True
                .Row = .Row
                .Col = .Col + 1
                .Focus()
            ElseIf e.KeyCode = Keys.Delete Or (e.KeyCode = Keys.D And e.Modifiers = Keys.Alt) Then
                .Rows.Remove(.Row)
                SnoFill(MsfSA)
            Else
                ' Any other key with the current column at 80 sends focus to CboSASubName and
                ' opens the picker through its click handler.
                If .Col = 80 Then
                    CboSASubName.Focus()
                    CboSASubName_Click(CboSASubName, SKClick)
                End If
            End If
        End With
    End Sub

    Private Sub MsfSA_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles MsfSA.KeyDownEdit
        With MsfSA
            ' Enter while editing a cell refocuses the grid and passes navigation to
            ' MsfSA_KeyDown. Only the branch for columns other than the last marks the key
            ' handled.
            If e.KeyCode = Keys.Enter And .Col = .Cols.Count - 1 Then
                MsfSA.Focus()
                MsfSA_KeyDown(MsfSA, E1)

            ElseIf e.KeyCode = Keys.Enter And Not .Col = .Cols.Count - 1 Then
                e.Handled = True
                MsfSA.Focus()
                MsfSA_KeyDown(MsfSA, E1)
            End If
        End With
    End Sub

#End Region

#Region "MsfSA_KeyPressEdit"
    Private Sub MsfSA_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles MsfSA.KeyPressEdit
        With MsfSA
            If .Col = 82 Then

            End If
        End With
    End Sub
#End Region

#Region "MsfSA_MouseDoubleClick"
    Private Sub MsfSA_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MsfSA.MouseDoubleClick
        ' A double-click opens the picker the same way a click on the combo does, and only when
        ' the current column is 1.
        FillProduct()
    End Sub
#End Region

    Private Sub TxtStaffName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStaffName.Enter
        ' Calls BackColorSk with the control that gained focus and 1.
        BackColorSk(sender, 1)
    End Sub

End Class
