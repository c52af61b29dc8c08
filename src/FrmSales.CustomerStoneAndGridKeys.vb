Imports System.Data.SqlClient
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

#Region "Focus colours"
    Private Sub Field_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboArea.Enter, CboBranch.Enter, CboCity.Enter, CboPCW.Enter, CboStProcode.Enter, CboStSize.Enter, _
            CboStSubcode.Enter, TxtAddress1.Enter, TxtAddress2.Enter, TxtAddress3.Enter, TxtCellNo.Enter, TxtCo.Enter, TxtDoorNo.Enter, TxtName.Enter, TxtPhone.Enter, _
            TxtPincode.Enter, TxtRemarks.Enter, TxtStAmt.Enter, TxtStPcs.Enter, TxtStRate.Enter, TxtStTaxs.Enter, TxtStWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub Field_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboArea.Leave, CboCity.Leave, CboStProcode.Leave, TxtAddress1.Leave, TxtAddress2.Leave, _
            TxtAddress3.Leave, TxtCellNo.Leave, TxtCo.Leave, TxtDoorNo.Leave, TxtName.Leave, TxtPhone.Leave, TxtPincode.Leave, TxtRefStaff.Leave, TxtRemarks.Leave
        BackColorSk(sender, 0)
    End Sub
#End Region

#Region "Customer"
    ''' <summary>
    ''' The customer's details: Enter goes on to the next field and on the cell number to the PAN
    ''' number, which closes the frame; Escape leaves the frame as the salutation does. F1 on the
    ''' area and city lists them again.
    ''' </summary>
    Private Sub Customer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtName.KeyDown, TxtCo.KeyDown, TxtDoorNo.KeyDown, _
            TxtAddress1.KeyDown, TxtAddress2.KeyDown, TxtAddress3.KeyDown, CboArea.KeyDown, CboCity.KeyDown, TxtPincode.KeyDown, TxtPhone.KeyDown, TxtCellNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            If sender Is TxtName And cusflx.Visible And cusflx.Rows.Count > 1 Then
                cusflx.Focus()
                Exit Sub
            End If
            Dim Order() As Control = {TxtName, TxtCo, TxtDoorNo, TxtAddress1, TxtAddress2, TxtAddress3, CboArea, CboCity, TxtPincode, TxtPhone, TxtCellNo, TxtPanNo}
            e.Handled = True
            Order(Array.IndexOf(Order, sender) + 1).Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            cusflx.Visible = False
            TxtPanNo_KeyDown(TxtPanNo, e)
        ElseIf e.KeyCode = Keys.F1 And sender Is CboArea Then
            CboArea = AreaBox(CboArea)
        ElseIf e.KeyCode = Keys.F1 And sender Is CboCity Then
            CboCity = CityBox(CboCity)
        End If
    End Sub

    Private Sub TxtName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtName.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    ' From FrmRepairDelivery: the customers whose name, cell, phone or code begins with the name
    ' typed, listed in cusflx.
    Private Sub TxtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtName.TextChanged
        Dim Sqlc As New SqlConnection
        Dim workstring As String = ""
        Dim FindText As String = ""
        If Not TxtName.Focused Then Exit Sub
        Sqlc.ConnectionString = MainStr
        Sqlc.Open()
        addressShow = False
        With cusflx
            .Visible = True
            If Len(Trim(TxtName.Text)) > 1 Then
                workstring = "select distinct rno,cusname,cuscode,isnull(Cell,'') Cell, isnull(Phone,'') Phone,isnull(doorno,'')+ ' ' + isnull(add1,'')+ ' ' + isnull(area,'')+ ' ' + isnull(city,'') Address from Customer where isnull(Category,'')<>'VENDOR' and  isnull(de,'')<>'Y' and (cusname like @Find or Cell like @Find or phone like @Find or cuscode like @Find) order by cusname"
                FindText = Trim(TxtName.Text) & "%"
                Dim Sqlcmd As New SqlDataAdapter(workstring, Sqlc)
                Sqlcmd.SelectCommand.Parameters.AddWithValue("@Find", FindText)
                Dim MyDs As New DataSet
                Sqlcmd.Fill(MyDs, "SKCUSREPO" & Node_ID)
                .DataSource = Nothing
                .DataSource = MyDs.Tables("SKCUSREPO" & Node_ID)
                .Refresh()
                .Cols(0).Visible = False
                .Cols(1).Width = 250
                .Cols(2).Width = 130
                .Cols(3).Width = 120
                .Cols(4).Width = 120
                .Cols(5).Width = 500
                addressShow = True
            End If
        End With
        Sqlc.Close()
    End Sub

    ''' <summary>
    ''' The customer list: Enter takes the customer (as the repair booking does) and shows the
    ''' bill's customer, Escape clears the customer; the list is not typed into.
    ''' </summary>
    Private Sub cusflx_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cusflx.KeyDown
        If e.KeyCode = Keys.Escape Then
            TxtCusCode.Text = ""
            TxtName.Text = ""
            cusflx.Visible = False
            CboSalutation.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            e.Handled = True
            With cusflx
                If .Row > 0 AndAlso Trim(.Item(.Row, 1) & "") <> "" And Val(.Item(.Row, 2) & "") > 0 Then
                    TxtCusCode.Text = Val(.Item(.Row, 2) & "")
                    .Visible = False
                    TxtCusCode_KeyDown(TxtCusCode, E1)
                End If
            End With
        End If
    End Sub

    Private Sub cusflx_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cusflx.KeyPress
        e.Handled = True
    End Sub

    Private Sub cusflx_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles cusflx.EnterCell
        cusflx.Col = 1
    End Sub

    ''' <summary>Double-click on the customer's name opens the customer's details.</summary>
    Private Sub TxtNames_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtNames.DoubleClick
        If Val(TxtCusCode.Text) = 0 Then Exit Sub
        FrameCustomer.Visible = True
        TxtCusCode_KeyDown(TxtCusCode, E1)
    End Sub

    ''' <summary>The customer's earlier bills (F3 on the customer ID): Escape goes back to the ID.</summary>
    Private Sub MsfCustomerDetails_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfCustomerDetails.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfCustomerDetails.Visible = False
            TxtCusID.Focus()
        End If
    End Sub

    Private Sub MsfCustomerDetails_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfCustomerDetails.Click
        MsfCustomerDetails.Focus()
    End Sub
#End Region

#Region "Stones"
    ''' <summary>
    ''' The stone of a line, field by field (as the delivery challan enters it): the stone
    ''' product lists its sub-products, the sub-product its sizes, then the unit, pieces, weight
    ''' and rate; the rate gives the amount before tax and the tax the amount, whose Enter adds
    ''' the stone (TxtStAmt_KeyDown). Escape on the stone product closes the stone list.
    ''' </summary>
    Private Sub CboStProcode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStProcode.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboStProcode.Text) = "" Then
                MsgBox("Invalid Stone Name")
                Exit Sub
            End If
            CboStSubcode = SKFillCombo1(CboStSubcode, "select SubProName Name,Subcode Code from SubProduct where isnull(active,'')<>'N' and isnull(metal,'') in ('D','T') and procode=@ProCode order by SubProName", MainCon, "", 1, "@ProCode", Val(Trim(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))))
            CboStSubcode.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboStProcode = FillComboBox1(CboStProcode, "select ProName Name,ProCode Code from Product where isnull(active,'')<>'N' and isnull(metal,'') in('T','D') order by ProName", MainCon, "", 1)
        ElseIf e.KeyCode = Keys.Escape Then
            LstSt.Visible = False
            MsfSA.Focus()
        End If
    End Sub

    Private Sub CboStSubcode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStSubcode.KeyDown
        If e.KeyCode = Keys.F1 Then
            CboStSubcode = SKFillCombo1(CboStSubcode, "select SubProName Name,Subcode Code from SubProduct where isnull(active,'')<>'N' and isnull(metal,'') in ('D','T') and procode=@ProCode order by SubProName", MainCon, "", 1, "@ProCode", Val(Trim(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))))
        ElseIf e.KeyCode = Keys.Enter Then
            If Trim(CboStSubcode.Text) = "" Then
                MsgBox("Fill Ston Sub ProName")
            Else
                CboStSize = SKFillCombo1(CboStSize, "select SizeName Name,sizeCode Code from SizeMaster where isnull(active,'')<>'N'  and procode=@ProCode order by SizeName", MainCon, "NONE", 1, "@ProCode", Val(Trim(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))))
                CboStSize.Focus()
            End If
        End If
    End Sub

    Private Sub CboStSize_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStSize.KeyDown
        If e.KeyCode = Keys.Enter Then CboPCW.Focus()
    End Sub

    Private Sub CboPCW_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPCW.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboPCW.Text) = "" Then Exit Sub
            TxtStPcs.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            With CboPCW
                .Items.Clear()
                .Items.Add("PIECES")
                .Items.Add("GRAM")
                .Items.Add("CARAT")
            End With
        End If
    End Sub

    Private Sub TxtStPcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStPcs.KeyDown
        If e.KeyCode = Keys.Enter Then TxtStWt.Focus()
    End Sub

    Private Sub TxtStWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStWt.KeyDown
        If e.KeyCode = Keys.Enter Then TxtSTRate.Focus()
    End Sub

    ''' <summary>A stone priced by the piece is its pieces at the rate, any other by its weight.</summary>
    Private Sub TxtStRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSTRate.KeyDown
        If e.KeyCode = Keys.Enter Then
            If UCase(Mid(Trim(CboPCW.Text), 1, 1)) = "P" Then
                TxtStAmtWOTax.Text = Format(Val(TxtStPcs.Text) * Val(TxtSTRate.Text), "0.00")
            Else
                TxtStAmtWOTax.Text = Format(Val(TxtStWt.Text) * Val(TxtSTRate.Text), "0.00")
            End If
            TxtStTaxs.Focus()
        End If
    End Sub

    Private Sub TxtStTaxs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStTaxs.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtStAmt.Text = Format(Val(TxtStAmtWOTax.Text) + Val(TxtStTaxs.Text), "0.00")
            TxtStAmt.Focus()
        End If
    End Sub
#End Region

#Region "Grids"
    ''' <summary>Enter in an edited return cell goes on as Enter on the grid does.</summary>
    Private Sub MsfSR_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles MsfSR.KeyDownEdit
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            MsfSR.Focus()
            MsfSR_KeyDown(MsfSR, E1)
        End If
    End Sub

    ''' <summary>A returned line from a bill (with a tag) takes no typing; a tag is typed in capitals.</summary>
    Private Sub MsfSR_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MsfSR.KeyPress
        If MsfSR.Col = 78 Then e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub MsfSR_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles MsfSR.KeyPressEdit
        With MsfSR
            If .Col = 78 Then
                e.KeyChar = UCase(e.KeyChar)
            ElseIf Trim(.Item(.Row, 78) & "") <> "" Then
                e.Handled = True
            End If
        End With
    End Sub

    ''' <summary>The Show list is not typed into: its keys go to MsfView_KeyDown, a click shows the bill.</summary>
    Private Sub MsfView_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles MsfView.KeyDownEdit
        e.Handled = True
        MsfView_KeyDown(MsfView, New KeyEventArgs(e.KeyData))
    End Sub

    Private Sub MsfView_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MsfView.KeyPress
        e.Handled = True
    End Sub

    Private Sub MsfView_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles MsfView.KeyPressEdit
        e.Handled = True
    End Sub

    Private Sub MsfView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfView.Click
        MsfView_RowColChange(MsfView, e)
    End Sub

    Private Sub MsfEstFill_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfEstFill.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfEstFill.Visible = False
            TxtEstNos.Focus()
        End If
    End Sub
#End Region

#Region "Bill"
    ' From FrmRepairBooking: a new bill.
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        RadioNew_Click(RadioNew, SKClick)
    End Sub

    ''' <summary>The branch is the cash counter's: an empty branch takes the first of the list.</summary>
    Private Sub CboBranch_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.GotFocus
        If CboBranch.Items.Count > 0 And Trim(CboBranch.Text) = "" Then CboBranch.Text = CboBranch.Items(0)
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then CboCashCounter.Focus()
    End Sub

    ''' <summary>The reference staff, checked on save: Enter goes on to the cash.</summary>
    Private Sub TxtRefStaff_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRefStaff.KeyDown
        If e.KeyCode = Keys.Enter Then TxtCash.Focus()
    End Sub

    Private Sub TxtRefStaff_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRefStaff.TextChanged

    End Sub

    Private Sub TxtDiscount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDiscount.TextChanged

    End Sub
#End Region
End Class
