' Pressing Enter in the customer ID box looks up a customer row by its Oper_ShName and copies its
' name, cell, PAN, AadharNo, GST and code into the form's text boxes. The same row's non-empty
' address and contact fields go one per line into LstAddress.
Imports System.Data.SqlClient
Imports System.Math
Partial Public Class FrmOrderEstimate
    Inherits System.Windows.Forms.Form

    Private Sub TxtCusID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCusID.KeyDown
        Dim dtReader As SqlDataReader
        Dim StrAddress As String
        If e.KeyCode = Keys.Enter Then
            ' Single quotes in the typed ID are doubled so they stay inside the SQL literal; rows
            ' whose de column is 'Y' are excluded, while a NULL de counts as empty and is kept.
            dtReader = SKDATA("Select * from customer where Oper_ShName='" & Replace(Trim(TxtCusID.Text), "'", "''") & "' and isnull(de,'')<>'Y'", MainCon)
            ' Only the first matching row is read; with no match, the text boxes and the address
            ' list keep their previous contents.
            If dtReader.Read Then
                ' Appending "" turns a NULL column into an empty string before Trim.
                TxtCell.Text = Trim(dtReader.Item("Cell") & "")
                TxtNames.Text = Trim(dtReader.Item("CusName") & "")
                With LstAddress
                    .Items.Clear()
                    StrAddress = ""
                    StrAddress = Trim(dtReader.Item("Sof") & "")
                    If Trim(StrAddress) <> "" Then .Items.Add(StrAddress)
                    StrAddress = Trim(dtReader.Item("DoorNo") & "")
                    ' Door number and first address line share one entry: "12" and "Main Rd" give
                    ' "12, Main Rd"; an empty door number leaves just Add1.
                    If Trim(StrAddress) <> "" Then StrAddress = StrAddress & ", "
                    StrAddress = StrAddress & Trim(dtReader.Item("Add1") & "")
                    If Trim(StrAddress) <> "" Then .Items.Add(StrAddress)
                    StrAddress = Trim(dtReader.Item("Add2") & "")
                    If Trim(StrAddress) <> "" Then .Items.Add(StrAddress)
                    StrAddress = Trim(dtReader.Item("Add3") & "")
                    If Trim(StrAddress) <> "" Then .Items.Add(StrAddress)
                    StrAddress = Trim(dtReader.Item("Area") & "")
                    If Trim(StrAddress) <> "" Then .Items.Add(StrAddress)
                    ' The outer Trim drops the joining space when City or Pincode is empty, and
                    ' the line is skipped when both are empty.
                    StrAddress = Trim(dtReader.Item("City") & "") & " " & Trim(dtReader.Item("Pincode") & "")
                    If Trim(StrAddress) <> "" Then .Items.Add(StrAddress)
                    StrAddress = Trim(dtReader.Item("Phone") & "")
                    If Trim(StrAddress) <> "" Then .Items.Add(StrAddress)
                    StrAddress = Trim(dtReader.Item("Cell") & "")
                    If Trim(StrAddress) <> "" Then .Items.Add(StrAddress)
                    StrAddress = Trim(dtReader.Item("Email") & "")
                    If Trim(StrAddress) <> "" Then .Items.Add(StrAddress)
                    StrAddress = Trim(dtReader.Item("TinNo") & "")
                    If Trim(StrAddress) <> "" Then .Items.Add(StrAddress)
                    StrAddress = Trim(dtReader.Item("PanNo") & "")
                    If Trim(StrAddress) <> "" Then .Items.Add(StrAddress)
                    StrAddress = Trim(dtReader.Item("GstNos") & "")
                    If Trim(StrAddress) <> "" Then .Items.Add(StrAddress)
                    TxtPanNo1.Text = Trim(dtReader.Item("Panno") & "")
                    TxtAadharNo.Text = Trim(dtReader.Item("AadharNo") & "")
                    TxtGSTNo.Text = Trim(dtReader.Item("GstNos") & "")
                    ' Val reads the leading number of the code, so a non-numeric or empty code
                    ' shows as 0.
                    TxtCusCode.Text = Val(dtReader.Item("CusCode") & "")
                End With
            End If
            dtReader.Close()

        End If
    End Sub

    Private Sub TxtCusID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCusID.TextChanged

    End Sub
End Class
