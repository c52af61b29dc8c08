' Handles focus, Enter-key navigation and an address lookup for the report's filter controls.
' Entering a field calls BackColorSk with 1 and leaving calls it with 0, so the field in use
' stands out.
Imports System.Data.SqlClient
' More handlers of the screen's controls, as its sibling screens handle the same controls.
Partial Public Class FrmSalesGP
    Inherits System.Windows.Forms.Form


    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged

    End Sub

    Private Sub Field_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkBillWise.Enter, ChkVendor.Enter, cbosubProductv.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub Field_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkBillWise.KeyDown, ChkVendor.KeyDown, CmbParty.KeyDown, CmbParty1.KeyDown, LstAddress.KeyDown, cbosubProductv.KeyDown
        ' Enter moves focus forward through tab-stop controls, wrapping from the last to the
        ' first.
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, True, True, True, True)
    End Sub

    Private Sub Field_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkBillWise.Leave, ChkVendor.Leave, CmbParty1.Leave, cbosubProductv.Leave
        BackColorSk(sender, 0)
    End Sub
    ' The address of the vendor chosen in the vendor list, in the address list that entering the
    ' vendor list shows.
    Private Sub CmbParty1_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles CmbParty1.ItemSelectionChanged
        ' Changing the selection fires this once to deselect the old item and once to select the
        ' new one, so clearing on each call keeps only the new address.
        LstAddress.Items.Clear()
        If Not e.IsSelected Then Exit Sub
        Dim Cmd As SqlCommand = SKCommand("select CusName,Add1,Add2,Add3,City,Phone from Customer with (nolock) where CusCode=@Code", MainCon)
        Cmd.Parameters.AddWithValue("@Code", Val(SKPickCode(e.Item.Text)))
        Dim Rd As SqlDataReader = Cmd.ExecuteReader
        If Rd.Read Then
            For I As Integer = 0 To Rd.FieldCount - 1
                ' Appending "" turns a null field into an empty string, so null and blank fields
                ' are skipped. The rest are listed in select order: name, address lines, city,
                ' phone.
                If Trim(Rd(I) & "") <> "" Then LstAddress.Items.Add(Trim(Rd(I) & ""))
            Next
        End If
        ' The reader is closed so MainCon is free for the next command.
        Rd.Close()
    End Sub

    Private Sub CmbParty_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles CmbParty.ItemSelectionChanged
    End Sub

    Private Sub LstAddress_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstAddress.SelectedIndexChanged
    End Sub
End Class
