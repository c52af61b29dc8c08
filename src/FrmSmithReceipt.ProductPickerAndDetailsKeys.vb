' Gives the main grid Msf lookup popups and keyboard handling, so the user can pick a product or a
' pending job order for the current row and then edit that row's detail lines in MsfDetails.
' FillProduct is the shared entry point: a double-click, a click, or a keystroke in CboSASubName
' opens a product list when Msf is on column 1, or an order list when it is on column 22. Both
' queries filter on the party code read from CmbParty. Picking a product writes its code into Msf
' column 16, and the order query later filters on that code. Msf column 21 holds the key that
' links a main row to its detail rows, which carry the same value in MsfDetails column 1.
Imports System.Data.SqlClient
Partial Public Class FrmSmithReceipt
    Inherits System.Windows.Forms.Form


    Private Sub FillProduct()
        ' With only the header row there is no data row to pick for, so the key handler is run
        ' with E1 and no popup opens.
        If Msf.Rows.Count = 1 Then Msf_KeyDown(Msf, E1) : Exit Sub
        If Msf.Col = 1 Then
            With MsfSaProduct
                Dim i As Integer = 0
                Dim j As Integer = 0
                ' Places the popup under the current row. Msf.Row 0 gives j = 1 and Top = 171, and
                ' row 10 gives Top = 361. From row 11 on, Top is fixed at 400.
                j = Msf.Row + 1
                ' j is 0 only when Msf.Row is -1, meaning no row is selected, so the popup falls
                ' back to the first row position.
                If j = 0 Then j = 1
                If j <= 11 Then
                    .Top = (j * 19) + 152
                Else
                    .Top = 400
                End If
                .Width = 550
                .Height = 200
                .Left = 20
                ' If the list is already open, a repeat call only repositions it and returns
                ' without querying again, so typing in the search box does not reload the list.
                If .Visible = True Then Exit Sub
                .Visible = True


                Dim Sql As String
                Dim sConn As New SqlConnection(MainStr)
                Sql = ""
                ' SNo is selected as 0 and then renumbered 1, 2, 3 in the loop below.
                Sql = "Select 0 SNo,SubShName Product,SubProName Description,SubCode From SubProduct "
                ' The party code is the number after the backtick in CmbParty, so "Name `25" gives
                ' 25. The query keeps only active subproducts that have a non-deleted wastage
                ' entry for that party.
                Sql = Sql + " where isnull(Active,'')<>'N' and SubCode in(Select subcode from SmithHMMCWastage where isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ")"
                ' Also requires the whole chain SubProduct, Product, ProductGroup, StockGroup,
                ' StockType to be active at each level, ending at the metal recorded for the party
                ' in AcHeadMaster.
                Sql = Sql + " and isnull(SubCode,0) in((select subcode from subproduct where ProCode in(select ProCode from Product where ProductGroupCode in(select ProductGroupCode from productGroup where StockGroupCode in(select StockGroupCode from StockGroup where StockTypeCode in(select StockTypeCode from StockType where isnull(Active,'')<>'N' and Metal_Code=(select top 1 Metal_Code from Metal where MetalCode=(Select Top 1 Metals from " & TRANDB & ".Dbo.AcHeadMaster where CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "))) and isnull(Active,'')<>'N') and isnull(Active,'')<>'N') and isnull(Active,'')<>'N') and isnull(Active,'')<>'N')) "

                Sql = Sql + " order by SubShName"
                Dim cmd As New SqlDataAdapter(Sql, sConn)
                Dim dt As New DataSet
                cmd.Fill(dt, "SKSalProduct" & Node_ID)
                .DataSource = Nothing
                .DataSource = dt.Tables("SKSalProduct" & Node_ID)
                .Cols(0).Width = 40
                .Cols(1).Width = 100
                .Cols(2).Width = 350
                ' SubCode is hidden but is still read on Enter to fill Msf column 16.
                .Cols(3).Visible = False
                .Refresh()
                For i = 1 To .Rows.Count - 1
                    .Item(i, 0) = i
                Next

                ' Focus goes to the search box so typed text moves the highlight through
                ' TextChanged.
                CboSASubName.Focus()
            End With
        ElseIf Msf.Col = 22 Then
            With MsfOrder
                Dim i As Integer = 0
                Dim j As Integer = 0
                j = Msf.Row + 1
                If j = 0 Then j = 1
                .Top = (j * 19) + 152
                .Width = 1200
                .Height = 225
                .Left = 20
                If .Visible = True Then Exit Sub
                .Visible = True


                Dim Sql As String
                ' Orders are read through TranStr, and product names and categories are looked up
                ' in the MAINDB tables.
                Dim sConn As New SqlConnection(TranStr)
                Sql = ""
                Sql = "Select 0 SNo,'' Sele,convert(varchar,RDate,103) OrderDate,OrderNo,RecIssno BillNo,StoneLine,(select top 1 SubSHName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Product,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Description,SubCode,Pieces,Weight,LessWeight DustWt,NetWeight,Remarks Work,convert(varchar,SDueDate,103) DueDates,SDueDate,(select top 1 Category from " & MAINDB & ".Dbo.Product where Procode=(select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) Category,Metal,Procode,RefNo,YearControl,Branch,RDate From JewelOrder D "
                ' Keeps undeleted JO orders for this party as smith, in the party's metal, where
                ' SIDate is filled and SRDate is empty.
                Sql = Sql + " where isnull(OrderNo,'') Like 'JO%' and  isnull(de,'')<>'Y' and Metal=(select Top 1 Metals from AcHeadMaster where CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ") and SmithCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and isnull(SRDate,'')='' and isnull(SIDate,'')<>'' "
                ' Restricts to the subproduct code the product picker stored in Msf column 16. If
                ' that cell is empty, Val gives 0.
                Sql = Sql + " and SubCode=" & Val(Msf.Item(Msf.Row, 16) & "")
                Sql = Sql + " order by RDate,RecIssNo"

                Dim cmd As New SqlDataAdapter(Sql, sConn)
                Dim dt As New DataSet
                cmd.Fill(dt, "SKOrdProduct" & Node_ID)
                .DataSource = Nothing
                .DataSource = dt.Tables("SKOrdProduct" & Node_ID)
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
                ' Columns from SDueDate onward stay in the bound table but are hidden from view.
                For i = 15 To .Cols.Count - 1
                    .Cols(i).Visible = False
                Next
                For i = 1 To .Rows.Count - 1
                    .Item(i, 0) = i
                Next
                .Focus()
            End With
        End If

    End Sub

    Private Sub Msf_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Msf.MouseDoubleClick
        If Msf.Rows.Count = 1 Then Msf_KeyDown(Msf, E1) : Exit Sub
        FillProduct()
    End Sub

    Private Sub CboSASubName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSASubName.Click
        ' Clicking the search box acts like a double-click on the main grid, which reopens or
        ' repositions the popup.
        Msf_MouseDoubleClick(Msf, e)
    End Sub

    Private Sub MsfSaProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSaProduct.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfSaProduct.Visible = False
        ElseIf e.KeyCode = Keys.Down Then
            MsfSaProduct.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            ' Copies the product short name into column 1 and SubCode into column 16. It then
            ' passes the same Enter key to Msf_KeyDown so the main grid advances as if Enter had
            ' been pressed there.
            Msf.Item(Msf.Row, 1) = MsfSaProduct.Item(MsfSaProduct.Row, 1) & ""
            Msf.Item(Msf.Row, 16) = Val(MsfSaProduct.Item(MsfSaProduct.Row, 3) & "")
            Msf_KeyDown(Msf, e)
            Msf.Focus()
            MsfSaProduct.Visible = False
        End If
    End Sub

    Private Sub CboSASubName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSASubName.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter commits the highlighted product only while the list is showing.
            If MsfSaProduct.Visible = True Then MsfSaProduct_KeyDown(MsfSaProduct, e)
        ElseIf e.KeyCode = Keys.Down Then
            If MsfSaProduct.Visible = True Then MsfSaProduct.Focus()
        End If
    End Sub

    Private Sub CboSASubName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboSASubName.KeyPress
        ' Any keystroke while the list is hidden opens it, and the key still reaches the box.
        If MsfSaProduct.Visible = False Then
            FillProduct()
            Exit Sub
        End If
    End Sub

    Private Sub CboSASubName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSASubName.TextChanged
        If Trim(CboSASubName.Text) <> "" And MsfSaProduct.Visible = True Then
            With MsfSaProduct
                Dim i As Integer = 0
                For i = 1 To .Rows.Count - 1
                    On Error Resume Next
                    ' Case-insensitive prefix match, so typing "ri" selects the first name
                    ' beginning with "RI". Rows are sorted by SubShName, so this is the
                    ' alphabetically first match.
                    If UCase(CboSASubName.Text) = UCase(Mid(Trim(.Item(i, 1) & ""), 1, Len(CboSASubName.Text))) Then
                        .Row = i
                        .Col = 1
                        Exit For
                    End If
                Next i
            End With
        End If
    End Sub

    ''' <summary>
    ''' Shows only the detail rows whose column 1 equals column 21 of the new Msf row, then
    ''' recalculates through CalC.
    ''' </summary>
    Private Sub Msf_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.RowColChange
        With MsfDetails
            If Msf.Row < 0 Then Exit Sub
            Dim i As Integer = 0
            For i = 1 To .Rows.Count - 1
                If Val(.Item(i, 1) & "") = Val(Msf.Item(Msf.Row, 21) & "") Then
                    .Rows(i).Visible = True
                Else
                    .Rows(i).Visible = False
                End If
            Next
            CalC()
        End With
    End Sub
    ''' <summary>
    ''' Minimises every open form except those tagged "mainform" and the form whose name matches
    ''' this one.
    ''' </summary>
    Private Sub VisibleSep()
        Dim ObjFrm As Form
        For Each ObjFrm In Application.OpenForms
            If Not Trim(ObjFrm.Tag) = "mainform" And Not Trim(ObjFrm.Name) = Me.Name Then ObjFrm.WindowState = FormWindowState.Minimized
        Next
    End Sub

    Private Sub MsfDetails_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfDetails.KeyDown
        With MsfDetails
            ' In show mode only Up and Down get through, so the details can be browsed but not
            ' edited.
            If RadioShow.Checked = True Then
                If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then
                Else
                    e.Handled = True
                End If
            ElseIf e.KeyCode = Keys.Enter And .Rows.Count = 1 Then
            ElseIf e.KeyCode = Keys.Enter And .Col = .Cols.Count - 1 Then
                Dim i As Integer
                Dim j As Double = 0
                Dim x As Double = 0
                FillDetails()
                ' Totals column 5 and column 4 over the detail rows that belong to the current Msf
                ' row.
                For i = 1 To .Rows.Count - 1
                    If Val(.Item(i, 1) & "") = Val(Msf.Item(Msf.Row, 21) & "") Then
                        j = Val(j) + Val(.Item(i, 5) & "")
                        x = Val(x) + Val(.Item(i, 4) & "")
                    End If
                Next
                ' If the column 5 total is below Msf column 5, or the column 4 total differs from
                ' Msf column 2, a linked detail row is added. For example, a column 4 total of 2
                ' against 3 adds a row. Otherwise editing returns to Msf column 13.
                If Val(j) < Val(Msf.Item(Msf.Row, 5) & "") Or Val(x) <> Val(Msf.Item(Msf.Row, 2) & "") Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(MsfDetails.Row, 1) = Val(Msf.Item(Msf.Row, 21) & "")
                    .Col = 2
                    .Focus()
                Else
                    Msf.Row = Msf.Row
                    Msf.Col = 13
                    Msf.Focus()
                    Exit Sub
                End If
            ElseIf e.KeyCode = Keys.Enter And .Col = 2 Then
                .Col = 3
                .Focus()
            ElseIf e.KeyCode = Keys.Enter And .Col = 3 Then
                FillWastate()
                FillDetails()
                .Col = 4
                .Focus()
            ElseIf e.KeyCode = Keys.Enter And .Col = 5 Then
                FillWastate()
                FillDetails()
                .Col = 15
                .Focus()
            ElseIf e.KeyCode = Keys.Enter And .Col = 15 Then
                e.Handled = True
                ' Column 16 is set to column 15 times column 4, so 2.5 × 4 gives 10. A zero in
                ' column 15 leaves column 16 as typed.
                If Not Val(.Item(.Row, 15) & "") = 0 Then
                    .Item(.Row, 16) = Val(.Item(.Row, 15) & "") * Val(.Item(.Row, 4) & "")
                End If
                FillDetails()
                .Col = 16
                .Focus()
            ElseIf e.KeyCode = Keys.Enter And Not .Col = .Cols.Count - 1 Then
                e.Handled = True
                ' Any other Enter moves one column to the right on the same row.
                .Row = .Row
                .Col = .Col + 1
                FillDetails()
                .Focus()
            ElseIf (e.KeyCode = Keys.Delete) Or ((e.KeyCode = Keys.D) And (e.Modifiers = Keys.Alt)) Then
                ' Delete or Alt+D removes the current detail row without asking.
                .Rows.Remove(.Row)
            ElseIf e.KeyCode = Keys.Escape Then
                ' Escape leaves the details and returns to Msf column 13 on the same row.
                Msf.Row = Msf.Row
                Msf.Col = 13
                Msf.Focus()
            End If
        End With
    End Sub
End Class
