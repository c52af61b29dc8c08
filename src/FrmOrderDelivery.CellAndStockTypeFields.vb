' On Enter in the cell box, looks up a customer by cell number over MainCon and fills the ID,
' name, tax-number and code boxes, plus an address list built from the customer's columns.
' Pressing F1 in the stock-type combo reloads it with active purchase stock types. The two
' handlers share no state other than the connection.
Imports System.Data.SqlClient
Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    Private Sub TxtCell_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCell.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim DrCus As SqlDataReader
            ' The trimmed cell text has its single quotes doubled to fit inside the SQL literal;
            ' rows whose de is 'Y' are skipped, and a NULL de counts as not deleted.
            DrCus = SKDATA("Select * from customer with (nolock) where Cell='" & Replace(Trim(TxtCell.Text), "'", "''") & "' and isnull(de,'')<>'Y'", MainCon)
            ' Only the first matching row is read, so if several customers share a cell number the
            ' rest are ignored.
            If DrCus.Read Then
                ' Appending "" turns a DBNull column into an empty string before Trim.
                TxtCusID.Text = Trim(DrCus("oper_ShName") & "")
                TxtNames.Text = Trim(DrCus("CusName") & "")

                With LstAddress
                    .Items.Clear()
                    Dim vAddr As String = ""
                    vAddr = Trim(DrCus("Sof") & "")
                    If Trim(vAddr) <> "" Then .Items.Add(vAddr)
                    vAddr = Trim(DrCus("DoorNo") & "")
                    ' DoorNo "12" and Add1 "Main Rd" give "12, Main Rd"; a blank DoorNo leaves
                    ' just Add1, and no item is added when both are blank.
                    If Trim(vAddr) <> "" Then vAddr = vAddr & ", "
                    vAddr = vAddr & Trim(DrCus("Add1") & "")
                    If Trim(vAddr) <> "" Then .Items.Add(vAddr)

                    vAddr = Trim(DrCus("Add2") & "")
                    If Trim(vAddr) <> "" Then .Items.Add(vAddr)
                    vAddr = Trim(DrCus("Add3") & "")
                    If Trim(vAddr) <> "" Then .Items.Add(vAddr)
                    vAddr = Trim(DrCus("Area") & "")
                    If Trim(vAddr) <> "" Then .Items.Add(vAddr)
                    ' City and pincode form one item; if only one is present the added text keeps
                    ' the joining space, because Trim applies only to the check.
                    vAddr = Trim(DrCus("City") & "") & " " & Trim(DrCus("Pincode") & "")
                    If Trim(vAddr) <> "" Then .Items.Add(vAddr)
                    vAddr = Trim(DrCus("Phone") & "")
                    If Trim(vAddr) <> "" Then .Items.Add(vAddr)
                    vAddr = Trim(DrCus("Cell") & "")
                    If Trim(vAddr) <> "" Then .Items.Add(vAddr)
                    vAddr = Trim(DrCus("Email") & "")
                    If Trim(vAddr) <> "" Then .Items.Add(vAddr)
                    vAddr = Trim(DrCus("TinNo") & "")
                    If Trim(vAddr) <> "" Then .Items.Add(vAddr)
                    vAddr = Trim(DrCus("PanNo") & "")
                    If Trim(vAddr) <> "" Then .Items.Add(vAddr)
                    vAddr = Trim(DrCus("GstNos") & "")
                    If Trim(vAddr) <> "" Then .Items.Add(vAddr)
                    TxtPanNo1.Text = Trim(DrCus("Panno") & "")
                    TxtAadharNo.Text = Trim(DrCus("AadharNo") & "")
                    TxtGSTNo.Text = Trim(DrCus("GstNos") & "")
                    ' Val keeps the leading number, so "00123" shows as "123" and a blank code
                    ' shows as "0".
                    TxtCusCode.Text = Val(DrCus("CusCode") & "")

                End With
            Else
                ' With no match, the boxes and list keep their previous contents.
                MsgBox("Invalid CustomerID")
            End If
            DrCus.Close()
        End If
    End Sub


    Private Sub RadioNew_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioNew.CheckedChanged

    End Sub

    Private Sub CboStockType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStockType.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' Only stock types not marked 'n' for Active and with Purchase 'Y' are listed, sorted
            ' by name.
            CboStockType = FillComboBoxNormal(CboStockType, "Select StockType From StockType with (nolock) where isnull(Active,'')<>'n' and isnull(Purchase,'')='Y' order by StockType", MainCon, "")
        End If
    End Sub
End Class
