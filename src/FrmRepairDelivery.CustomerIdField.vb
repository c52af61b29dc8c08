' Fills the repair-delivery form's customer details when Enter is pressed in the customer ID box.
' The lookup matches the typed ID against Oper_ShName or, if that box is blank, the numeric
' customer code, and skips rows whose de column is 'Y'. From the first matching row it sets the
' cell, name and code boxes, then rebuilds LstAddress from each non-blank contact field in a fixed
' order.
Imports System.Data.SqlClient
Partial Public Class FrmRepairDelivery
    Inherits System.Windows.Forms.Form

    Private Sub TxtCusID_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtCusID.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim SQLS, RPAddress As String
            Dim RP As SqlDataReader
            With LstAddress
                If Trim(TxtCusID.Text) = "" Then
                    ' Val gives 0 for blank or non-numeric text, so a code lookup runs only for a
                    ' nonzero code, and then only for customers with a name; otherwise the user is
                    ' told and focus returns to the ID box.
                    If Val(TxtCusCode.Text) <> 0 Then RP = SKDATA("Select * from customer where CusCode=" & Val(TxtCusCode.Text) & " and isnull(CusName,'')<>'' and isnull(de,'')<>'Y'", MainCon) Else MsgBox("Invalid CustomerID") : TxtCusID.Focus() : Exit Sub
                Else
                    ' Quotes in the typed ID are doubled so an apostrophe does not end the SQL
                    ' string literal.
                    RP = SKDATA("Select * from customer where Oper_ShName='" & Replace(Trim(TxtCusID.Text), "'", "''") & "' and isnull(de,'')<>'Y'", MainCon)
                End If
                ' Only the first row is read; if none matches, the boxes and list keep their
                ' earlier contents.
                If RP.Read = True Then
                    TxtCell.Text = Trim(RP("Cell").ToString & "")
                    TxtNames.Text = Trim(RP("CusName").ToString & "")
                    TxtCusCode.Text = Val(RP("CusCode").ToString & "")
                    .Items.Clear()
                    RPAddress = ""
                    RPAddress = Trim(RP("Sof").ToString & "")
                    If Trim(RPAddress) <> "" Then .Items.Add(RPAddress)
                    RPAddress = Trim(RP("DoorNo").ToString & "")
                    ' Door number and Add1 share one line, e.g. "12" and "Main St" give "12, Main
                    ' St"; a blank door number leaves Add1 alone.
                    If Trim(RPAddress) <> "" Then RPAddress = RPAddress & ", "
                    RPAddress = RPAddress & Trim(RP("Add1").ToString & "")
                    If Trim(RPAddress) <> "" Then .Items.Add(RPAddress)
                    RPAddress = Trim(RP("Add2").ToString & "")
                    If Trim(RPAddress) <> "" Then .Items.Add(RPAddress)
                    RPAddress = Trim(RP("Add3").ToString & "")
                    If Trim(RPAddress) <> "" Then .Items.Add(RPAddress)
                    RPAddress = Trim(RP("Area").ToString & "")
                    If Trim(RPAddress) <> "" Then .Items.Add(RPAddress)
                    ' With both City and Pincode blank this is " ", which trims to empty and is
                    ' skipped.
                    RPAddress = Trim(RP("City").ToString & "") & " " & Trim(RP("Pincode").ToString & "")
                    If Trim(RPAddress) <> "" Then .Items.Add(RPAddress)
                    RPAddress = Trim(RP("Phone").ToString & "")
                    If Trim(RPAddress) <> "" Then .Items.Add(RPAddress)
                    RPAddress = Trim(RP("Cell").ToString & "")
                    If Trim(RPAddress) <> "" Then .Items.Add(RPAddress)
                    RPAddress = Trim(RP("Email").ToString & "")
                    If Trim(RPAddress) <> "" Then .Items.Add(RPAddress)
                    RPAddress = Trim(RP("TinNo").ToString & "")
                    If Trim(RPAddress) <> "" Then .Items.Add(RPAddress)
                    RPAddress = Trim(RP("PanNo").ToString & "")
                    If Trim(RPAddress) <> "" Then .Items.Add(RPAddress)
                    RPAddress = Trim(RP("GstNos").ToString & "")
                    If Trim(RPAddress) <> "" Then .Items.Add(RPAddress)
                Else
                End If
            End With
        End If

    End Sub

    ''' <summary>
    ''' Empty handler; typing in the ID box does nothing until Enter.
    ''' </summary>
    Private Sub TxtCusID_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtCusID.TextChanged

    End Sub
End Class
