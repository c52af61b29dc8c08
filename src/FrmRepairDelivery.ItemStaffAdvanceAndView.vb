' Handles keys and mouse events for the item grid and for the staff-name and advance fields, and
' fills two lookup grids from SQL Server: a list of repair deliveries and a customer search. On
' Enter, the staff name is checked against the Operator table and the matched code is stored in
' the form-level SalManCod before focus moves to the advance field and then to the cash field. The
' show radio button and the reset button rebuild the delivery view from the transaction database
' and restore the previously selected row. The customer search panel queries the customer table
' again on each text change once at least two characters are typed.
Imports System.Data.SqlClient
Partial Public Class FrmRepairDelivery
    Inherits System.Windows.Forms.Form

    Private Sub MsfSA_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles MsfSA.KeyDownEdit
        With Me.MsfSA
            ' Enter on the last column and Enter on any other column both return focus to the grid
            ' and pass the form-level E1 to the grid's KeyDown handler. Only the non-last-column
            ' branch marks the edit key as handled.
            If e.KeyCode = Keys.Enter And .Col = .Cols.Count - 1 Then
                Me.MsfSA.Focus()
                MsfSA_KeyDown(MsfSA, E1)
            ElseIf e.KeyCode = Keys.Enter And .Col <> .Cols.Count - 1 Then
                e.Handled = True
                Me.MsfSA.Focus()
                MsfSA_KeyDown(MsfSA, E1)
            End If
        End With
    End Sub
    Private Sub MsfSA_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles MsfSA.KeyPressEdit
        With MsfSA
            If .Col = 82 Then
            End If
        End With
    End Sub
    Private Sub MsfSA_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MsfSA.MouseDoubleClick
        FillProduct("")
    End Sub
    Private Sub TxtStaffName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStaffName.Enter
        ' Passes 1 on Enter and 0 on Leave, so BackColorSk can tell focus gain from focus loss.
        ' The same pairing is used for TxtAdvance.
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtStaffName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStaffName.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Dim Myrs As SqlDataReader
                ' Reset first, so a blank name or a failed lookup never keeps the code from an
                ' earlier entry.
                SalManCod = 0
                If Trim(TxtStaffName.Text) = "" Then
                    ' A blank name is accepted only when the trimmed, upper-cased company code is
                    ' one of the listed codes. Any other company gets a message and stays on this
                    ' field.
                    If UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" Or UCase(Trim(conset.compcode)) = "SRRG0" Or UCase(Trim(conset.compcode)) = "MMMMM" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "NNNNN" Or UCase(Trim(conset.compcode)) = "SRRQ0" Or UCase(Trim(conset.compcode)) = "SRRE0" Or UCase(Trim(conset.compcode)) = "DDDDD" Or UCase(Trim(conset.compcode)) = "KKKKK" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRA7" Or UCase(Trim(conset.compcode)) = "SRR86" Then
                    Else
                        MsgBox("Invalid Staff Name")
                        Exit Sub
                    End If
                Else
                    ' Single quotes in the typed name are doubled so the literal stays valid.
                    ' Operators flagged de = 'Y' or Retd = 'Y' are excluded, so only active ones
                    ' match.
                    Myrs = conset.SKDATA("Select * from Operator where Oper_ShName='" & Replace(Trim(TxtStaffName.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' ", conset.MainCon)
                    If Myrs.Read = True Then
                        ' Appending "" turns a DBNull Oper_Code into an empty string, and Val then
                        ' gives 0. A matched name with no code therefore ends up with SalManCod =
                        ' 0 and is caught by the check below.
                        SalManCod = Val(Myrs.Item("Oper_Code") & "")
                    Else
                        MsgBox("Invalid Staff Name Kindly Check")
                        Exit Sub
                    End If
                End If
                ' A zero code is passed for the same company codes as the blank-name case. For
                ' example, a blank name under an unlisted company already exits above, while a
                ' matched operator whose code is null under an unlisted company exits here.
                If Val(SalManCod) <= 0 Then
                    If UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" Or UCase(Trim(conset.compcode)) = "SRRG0" Then
                    ElseIf UCase(Trim(conset.compcode)) = "MMMMM" Then
                    ElseIf UCase(Trim(conset.compcode)) = "IIIII" Then
                    ElseIf UCase(Trim(conset.compcode)) = "RRRRR" Then
                    ElseIf UCase(Trim(conset.compcode)) = "JJJJJ" Then
                    ElseIf UCase(Trim(conset.compcode)) = "NNNNN" Then
                    ElseIf UCase(Trim(conset.compcode)) = "SRRQ0" Then
                    ElseIf UCase(Trim(conset.compcode)) = "SRRE0" Then
                    ElseIf UCase(Trim(conset.compcode)) = "DDDDD" Then
                    ElseIf UCase(Trim(conset.compcode)) = "KKKKK" Then
                    ElseIf UCase(Trim(conset.compcode)) = "SRRV0" Then
                    ElseIf UCase(Trim(conset.compcode)) = "SRR11" Then
                    ElseIf UCase(Trim(conset.compcode)) = "SRRAQ" Then
                    ElseIf UCase(Trim(conset.compcode)) = "SRRAR" Then
                    ElseIf UCase(Trim(conset.compcode)) = "SRRA0" Then
                    ElseIf UCase(Trim(conset.compcode)) = "SRRD0" Then
                    ElseIf UCase(Trim(conset.compcode)) = "SRRB4" Then
                    ElseIf UCase(Trim(conset.compcode)) = "SRRB5" Then
                    ElseIf UCase(Trim(conset.compcode)) = "SRRR0" Then
                    ElseIf UCase(Trim(conset.compcode)) = "SRRA4" Then
                    ElseIf UCase(Trim(conset.compcode)) = "SRRE8" Then
                    ElseIf UCase(Trim(conset.compcode)) = "SRRH0" Then
                    ElseIf UCase(Trim(conset.compcode)) = "SRRI0" Then
                    ElseIf UCase(Trim(conset.compcode)) = "SRRC8" Then
                    ElseIf UCase(Trim(conset.compcode)) = "AEJ12" Then
                    ElseIf UCase(Trim(conset.compcode)) = "SRRA7" Then
                    ElseIf UCase(Trim(conset.compcode)) = "SRR86" Then
                    Else
                        MsgBox("Invalid Staff Name") : Exit Sub
                    End If
                End If
                ' Focus reaches the advance field only after every check above has passed.
                TxtAdvance.Focus()
            Case Keys.F1
                With Me.PanelFind
                    .Width = 380
                    .Height = 200
                    .Top = 96
                    .Left = 332
                    .Visible = True
                    .Refresh()
                    ' F1 opens the find panel at a fixed position and lists active operators
                    ' ordered by full name. Each entry carries OperName as Name and the short name
                    ' as code, and the short name is the value the Enter lookup expects.
                    Me.CboFind = conset.FillComboBox(Me.CboFind, "Select OperName Name,Oper_ShName code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' order by OperName", conset.MainCon, "")
                    Me.CboFind.Focus()
                End With
        End Select
    End Sub
    Private Sub TxtStaffName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStaffName.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtAdvance_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAdvance.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtAdvance_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAdvance.KeyDown
        ' Enter moves on to the cash field. Every other key is marked handled.
        If e.KeyCode = Keys.Enter Then TxtCash.Focus() Else e.Handled = True
    End Sub

    Private Sub TxtAdvance_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAdvance.KeyPress
        ' Every typed character is swallowed, so the user cannot edit the advance text from the
        ' keyboard.
        e.Handled = True
    End Sub
    Private Sub TxtAdvance_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAdvance.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtAdvance_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAdvance.TextChanged

    End Sub

    Private Sub MsfSA_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfSA.Click
    End Sub

    Private Sub RadioShow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioShow.CheckedChanged
    End Sub
    Private Sub FillView()
        ' ViewShowTF stays False while the grid is cleared and rebound, and is set to True only
        ' after the new data, column layout and row are in place.
        EntMode = 3

        ViewShowTF = False
        MsfView.DataSource = Nothing
        MsfView.Refresh()

        Dim SqlCon As New SqlConnection
        ' Deliveries are read through TranStr, but operator names come from the MAINDB database by
        ' its qualified name inside the query.
        SqlCon.ConnectionString = TranStr
        SqlCon.Open()
        Dim TableCondition As String = "", WhereCondition As String = ""
        TableCondition = " JewelOrder"
        ' First half of the query: JewelOrder rows that are not deleted, have a BillNo starting
        ' with JR and have a DeliveryDate. Style 103 formats the date as dd/mm/yyyy for display,
        ' and the raw DeliveryDate is kept as Rdate. UpStaffName uses the operator's short name,
        ' or the full name when the short name is empty.
        WhereCondition = "select DeliveryNo BillNo,CONVERT(VARCHAR(10), Deliverydate, 103) BillDate,DeliveryNode_ID Node_ID,DeliveryBillNo BillNos,DeliveryRefNo RefNo,DeliveryYearControl YearControl,S.TCusCode,Deliverybranch Branch,DeliveryCashCounterCode CashCounterCode,DeliveryDate Rdate,Null StaffName,(Select Top 1 (Case when isnull(Oper_ShName,'')<>'' then isnull(Oper_ShName,'') else isnull(OperName,'') end) from " & MAINDB & ".Dbo.Operator where Oper_Code=S.DeliveryUpStaff) UpStaffName from " & TableCondition & " S where isnull(de,'')<>'Y' and isnull(BillNo,'') like 'JR%' and isnull(DeliveryDate,'')<>'' "

        ' Grouping on every delivery column gives one row per delivery, not one per item line.
        WhereCondition &= " group by DeliveryCashCounterCode,Deliverybranch,DeliveryNo,Deliverydate,DeliveryNode_ID,TCusCode,DeliveryBillNo,DeliveryRefNo,DeliveryYearControl,DeliveryUpStaff"
        ' Appending "Stone" to the table name queries the stone table with the same column list,
        ' so the UNION lines up column by column.
        WhereCondition &= " union select DeliveryNo BillNo,CONVERT(VARCHAR(10), DeliveryDATE, 103) BillDate,DeliveryNode_ID Node_ID,DeliveryBillNo BillNos,DeliveryRefNo RefNo,DeliveryYearControl YearControl,S.TCusCode,Deliverybranch branch,DeliveryCashCounterCode CashCounterCode,DeliveryDate Rdate,Null StaffName,(Select Top 1 (Case when isnull(Oper_ShName,'')<>'' then isnull(Oper_ShName,'') else isnull(OperName,'') end) from " & MAINDB & ".Dbo.Operator where Oper_Code=S.DeliveryUpStaff) UpStaffName from " & TableCondition & "Stone S where isnull(de,'')<>'Y'  and isnull(BillNo,'') like 'JR%' and isnull(DeliveryDate,'')<>''  "
        ' Stone deliveries whose refno already appears among delivered JewelOrder rows are left
        ' out, so a delivery recorded in both tables is listed once.
        WhereCondition &= " and refno not in(select distinct refno from " & TableCondition & " where  isnull(de,'')<>'Y' and isnull(DeliveryDate,'')<>'' )"
        WhereCondition &= " group by DeliveryCashCounterCode,Deliverybranch,DeliveryNo,Deliverydate,DeliveryNode_ID,TCusCode,DeliveryBillNo,DeliveryRefNo,DeliveryYearControl,DeliveryUpStaff"
        ' Newest delivery date comes first, and DeliveryNo descending breaks ties within a day.
        WhereCondition &= " order by Deliverydate Desc, DeliveryNo Desc"

        Dim SqlCmd As New SqlDataAdapter(WhereCondition, SqlCon)
        Dim MyDs As New DataSet
        ' The table name is built from Node_ID, and the same name is used to bind the grid below,
        ' so the two expressions must stay identical.
        SqlCmd.Fill(MyDs, "SKRepDelvView" & Node_ID)
        SqlCon.Close()
        With MsfView
            .Visible = True
            .DataSource = Nothing
            .DataSource = MyDs.Tables("SKRepDelvView" & Node_ID)

            .Refresh()

            .Cols(0).Width = 100
            .Cols(0).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            .Cols(1).Width = 100
            ' Only delivery number and date are shown. The other columns stay in the bound table
            ' so code reading the selected row can still use them.
            For i As Integer = 2 To MsfView.Cols.Count - 1
                .Cols(i).Visible = False
            Next

            ' The saved row is restored only if it still exists. For example, CurViewRow = 5
            ' against a grid whose last row index is 3 leaves the selection where binding put it.
            If CurViewRow <= MsfView.Rows.Count - 1 Then .Row = CurViewRow

            .Col = 0
            .Focus()
        End With
        ViewShowTF = True
    End Sub
    Private Sub RadioShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioShow.Click
        FillView()
    End Sub
    Private Sub cmdReSet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReSet.Click
        ' Reset simply reruns the same view load as the show button.
        RadioShow_Click(RadioShow, e)
    End Sub
    Private Sub TxtNames_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtNames.DoubleClick
        FillAddress()
    End Sub
    Private Sub FillAddress()
        With Me.FrameCustomer
            .Visible = True
            .Width = 549
            .Height = 250
            .Refresh()
            ' Focus goes to TxtName so typing starts the search at once.
            TxtName.Focus()
        End With
    End Sub
    Private Sub TxtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtName.TextChanged
        Dim Sqlc As New SqlConnection
        Dim workstring As String = ""
        Dim FindText As String = ""
        Sqlc.ConnectionString = MainStr
        Sqlc.Open()
        ' addressShow is False until a result has been bound, so it stays False when the text is
        ' too short to search.
        addressShow = False
        With cusflx
            .Visible = True
            .Left = 5
            .Top = 45
            .Width = 1225
            .Height = 525
            ' No query runs for fewer than two non-blank characters. The grid is still shown with
            ' whatever it held before.
            If Len(Trim(TxtName.Text)) > 1 Then
                If CboAddressSearch.Text = "ADDRESS" Then
                    workstring = "select distinct rno,cusname,cuscode,isnull(Cell,'') Cell, isnull(Phone,'') Phone,isnull(doorno,'')+ ' ' + isnull(add1,'')+ ' ' + isnull(area,'')+ ' ' + isnull(city,'') Address from Customer where isnull(Category,'')<>'VENDOR' and isnull(de,'')<>'Y' and (add1 like @Find or add2 like @Find  or add3 like @Find  or area like @Find  or city like @Find ) order by cusname"
                    ' Address mode matches the text anywhere in address lines, area or city: "Ra"
                    ' becomes "%Ra%".
                    FindText = "%" & Trim(TxtName.Text) & "%"
                Else
                    workstring = "select distinct rno,cusname,cuscode,isnull(Cell,'') Cell, isnull(Phone,'') Phone,isnull(doorno,'')+ ' ' + isnull(add1,'')+ ' ' + isnull(area,'')+ ' ' + isnull(city,'') Address from Customer where isnull(Category,'')<>'VENDOR' and  isnull(de,'')<>'Y' and (cusname like @Find or Cell like @Find or phone like @Find or cuscode like @Find) order by cusname"
                    ' Other modes use a prefix match on name, cell, phone or customer code: "Ra"
                    ' becomes "Ra%". Vendors and deleted customers are excluded in both modes.
                    FindText = Trim(TxtName.Text) & "%"
                End If
                Dim Sqlcmd As New SqlDataAdapter(workstring, Sqlc)
                ' The search text goes in as a parameter, so quotes in it need no escaping, unlike
                ' the staff lookup.
                Sqlcmd.SelectCommand.Parameters.AddWithValue("@Find", FindText)
                Dim MyDs As New DataSet

                Sqlcmd.Fill(MyDs, "SKCUSREPO" & Node_ID)
                .DataSource = Nothing
                .DataSource = MyDs.Tables("SKCUSREPO" & Node_ID)
                .Refresh()

                ' Column 0 holds rno and is hidden. The widths then follow the query's column
                ' order: name, code, cell, phone, address.
                .Cols(0).Visible = False
                .Cols(1).Width = 250
                .Cols(2).Width = 130
                .Cols(3).Width = 120
                .Cols(4).Width = 120
                .Cols(5).Width = 500
                addressShow = True
            End If
        End With
        ' The connection is opened on every keystroke, even when no query runs, and is closed here
        ' in both cases.
        Sqlc.Close()

    End Sub
End Class
