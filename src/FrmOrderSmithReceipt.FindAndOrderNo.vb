' Lets the user pick a staff name from a pop-up find panel and load an order's products from its
' order number. Double-clicking the staff name box shows the panel and fills its combo box from
' the Operator table. Enter or Escape in the combo hides the panel and returns focus to the staff
' name box. Enter in the order number box loads products into the product grid and moves focus
' there. Each box calls BackColorSk with 1 when entered and 0 when left.
Partial Public Class FrmOrderSmithReceipt
    Inherits System.Windows.Forms.Form

#Region "Controls Top Find Panel"

    Private Sub CboFind_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFind.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboFind_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboFind.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape stores an empty FindResult and leaves the staff name box unchanged.
            FindResult = ""
            PanelFind.Visible = False
            TxtStaffName.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            FindResult = CboFind.Text
            PanelFind.Visible = False
            ' Keeps the trimmed text after the first backtick, so "Ann ` A1" becomes "A1"; with no
            ' backtick InStr gives 0, Mid starts at 1 and the whole text is kept.
            TxtStaffName.Text = Trim(Mid(CboFind.Text, InStr(CboFind.Text, "`") + 1))
            TxtStaffName.Focus()
        End If
    End Sub

    Private Sub CboFind_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFind.Leave
        BackColorSk(sender, 0)
    End Sub


#End Region

#Region "TxtStaffName"


    Private Sub TxtStaffName_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TxtStaffName.MouseDoubleClick
        With PanelFind
            .Width = 380
            .Height = 200
            .Top = 96
            .Left = 332
            .Visible = True
            .Refresh()
        End With
        ' isnull makes operators with a null de or Retd flag count as not 'Y', so they are listed.
        CboFind = conset.FillComboBox(CboFind, "Select OperName Name,Oper_ShName code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' order by OperName", conset.MainCon, "")
        CboFind.Focus()
    End Sub


#End Region
#Region "TxtOrderNumber"

    Private Sub TxtOrderNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOrderNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtOrderNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOrderNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' With only the first row (Count 1), a row is added so Row = Count - 1 selects row 1
            ' rather than row 0.
            If MsfSA.Rows.Count <= 1 Then MsfSA.Rows.Count += 1
            MsfSA.Row = MsfSA.Rows.Count - 1
            MsfSA.Col = 1
            FillProduct(TxtOrderNo.Text)
            ' Row 1 is selected only when FillProduct left a data row; column 2 is set either way.
            If MsfSaProduct.Rows.Count > 1 Then MsfSaProduct.Row = 1
            MsfSaProduct.Col = 2
            MsfSaProduct.Focus()
        End If
    End Sub

    Private Sub TxtOrderNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOrderNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtOrderNo_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TxtOrderNo.MouseDoubleClick
    End Sub

    Private Sub TxtOrderNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOrderNo.TextChanged
    End Sub


#End Region

#Region "MsfView"
    Private Sub MsfView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfView.Click
    End Sub

#End Region


End Class
