' Fills the estimate form's customer fields when Enter is pressed in the cell-number box, and
' reloads the stock-type list when F1 is pressed in its combo. The cell lookup reads one
' non-deleted customer row and copies its ID, name, PAN and an address block into the form.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid

Partial Public Class FrmEstimate
    Inherits System.Windows.Forms.Form

    Private Sub TxtCell_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCell.KeyDown
        Dim DR As SqlDataReader
        If e.KeyCode = Keys.Enter Then
            ' Single quotes are doubled so the typed number stays inside the SQL literal, and rows
            ' with de = 'Y' are excluded.
            DR = SKDATA("Select * from customer with (nolock) where Cell='" & Replace(Trim(TxtCell.Text), "'", "''") & "' and isnull(de,'')<>'Y'", MainCon)
            ' Only the first row is read, so if several customers share a cell number, which one
            ' fills the form depends on the row order the query returns.
            If DR.Read = True Then
                TxtCusID.Text = Trim(DR("oper_ShName") & "")
                TxtNames.Text = Trim(DR("CusName") & "")
                With LstAddress
                    ' Clearing first stops lines from an earlier lookup staying in the list.
                    .Items.Clear()
                    Dim AddStr As String = ""
                    AddStr = Trim(DR("Sof") & "")
                    If Trim(AddStr) <> "" Then .Items.Add(AddStr)
                    AddStr = Trim(DR("DoorNo") & "")
                    ' The comma is added only when a door number exists: "12" and "Main St" give
                    ' "12, Main St". With an empty Add1, "12, " is still added.
                    If Trim(AddStr) <> "" Then AddStr = AddStr & ", "
                    AddStr = AddStr & Trim(DR("Add1") & "")
                    If Trim(AddStr) <> "" Then .Items.Add(AddStr)
                    AddStr = Trim(DR("Add2") & "")
                    If Trim(AddStr) <> "" Then .Items.Add(AddStr)
                    AddStr = Trim(DR("Add3") & "")
                    If Trim(AddStr) <> "" Then .Items.Add(AddStr)
                    AddStr = Trim(DR("Area") & "")
                    If Trim(AddStr) <> "" Then .Items.Add(AddStr)
                    ' When city and pincode are both empty this is a single space, which trims to
                    ' empty, so no line is added.
                    AddStr = Trim(DR("City") & "") & " " & Trim(DR("Pincode") & "")
                    If Trim(AddStr) <> "" Then .Items.Add(AddStr)
                    AddStr = Trim(DR("Phone") & "")
                    If Trim(AddStr) <> "" Then .Items.Add(AddStr)
                    AddStr = Trim(DR("Cell") & "")
                    If Trim(AddStr) <> "" Then .Items.Add(AddStr)
                    AddStr = Trim(DR("Email") & "")
                    If Trim(AddStr) <> "" Then .Items.Add(AddStr)
                    AddStr = Trim(DR("TinNo") & "")
                    If Trim(AddStr) <> "" Then .Items.Add(AddStr)
                    AddStr = Trim(DR("PanNo") & "")
                    If Trim(AddStr) <> "" Then .Items.Add(AddStr)
                    AddStr = Trim(DR("GstNos") & "")
                    If Trim(AddStr) <> "" Then .Items.Add(AddStr)
                    TxtPanNo1.Text = Trim(DR("Panno") & "")
                End With
            Else
                MsgBox("Invalid CustomerID")
            End If
            ' The reader is closed on both branches, whether or not a customer was found.
            DR.Close()
        End If
    End Sub

    Private Sub RadioNew_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioNew.CheckedChanged


    End Sub

    Private Sub CboStockType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStockType.KeyDown

        If e.KeyCode = Keys.F1 Then
            ' F1 rebuilds the list from stock types that are not marked inactive and are flagged
            ' for purchase, sorted by name.
            CboStockType = FillComboBoxNormal(CboStockType, "Select StockType From StockType with (nolock) where isnull(Active,'')<>'N' and isnull(Purchase,'')='Y' order by StockType", MainCon, "")
        End If
    End Sub

    Private Sub MsfPU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfPU.Click

    End Sub

End Class
