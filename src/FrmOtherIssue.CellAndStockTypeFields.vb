' Looks up a customer by cell number and fills the form's customer fields, and reloads the
' stock-type list on request. Pressing Enter in TxtCell sends a query through SKDATA on MainCon
' and reads the first row of the returned reader. That row fills the ID, name, PAN, Aadhaar, GST
' and code boxes, and its non-blank fields go into LstAddress as lines.
Imports System.Data.SqlClient
Partial Public Class FrmOtherIssue
    Inherits System.Windows.Forms.Form

    Private Sub TxtCell_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtCell.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim DR As SqlDataReader
            ' Single quotes are doubled so the typed value stays inside the SQL literal, and rows
            ' whose de flag is 'Y' are skipped.
            DR = SKDATA("Select * from customer with (nolock) where Cell='" & Replace(Trim(TxtCell.Text), "'", "''") & "' and isnull(de,'')<>'Y'", MainCon)
            ' If several customers share the cell number, only the first row read is used.
            If DR.Read Then
                Me.TxtCusID.Text = Trim(DR!oper_ShName & "")
                Me.TxtNames.Text = Trim(DR!CusName & "")
                With LstAddress
                    Dim S As String
                    ' Cleared first so a new lookup replaces the previous customer's lines instead
                    ' of adding to them.
                    .Items.Clear()
                    S = ""
                    S = Trim(DR!Sof & "")
                    If Trim(S) <> "" Then .Items.Add(S)

                    S = Trim(DR!DoorNo & "")
                    ' DoorNo "12" with Add1 "Main Rd" gives "12, Main Rd"; a blank DoorNo leaves
                    ' Add1 alone.
                    If Trim(S) <> "" Then S = S & ", "
                    S = S & Trim(DR!Add1 & "")
                    If Trim(S) <> "" Then .Items.Add(S)

                    S = Trim(DR!Add2 & "")
                    If Trim(S) <> "" Then .Items.Add(S)

                    S = Trim(DR!Add3 & "")
                    If Trim(S) <> "" Then .Items.Add(S)

                    S = Trim(DR!Area & "")
                    If Trim(S) <> "" Then .Items.Add(S)

                    ' With both City and Pincode blank this is " ", which trims to empty and is
                    ' not added.
                    S = Trim(DR!City & "") & " " & Trim(DR!Pincode & "")
                    If Trim(S) <> "" Then .Items.Add(S)

                    S = Trim(DR!Phone & "")
                    If Trim(S) <> "" Then .Items.Add(S)

                    S = Trim(DR!Cell & "")
                    If Trim(S) <> "" Then .Items.Add(S)

                    S = Trim(DR!Email & "")
                    If Trim(S) <> "" Then .Items.Add(S)

                    S = Trim(DR!TinNo & "")
                    If Trim(S) <> "" Then .Items.Add(S)

                    S = Trim(DR!PanNo & "")
                    If Trim(S) <> "" Then .Items.Add(S)

                    S = Trim(DR!GstNos & "")
                    If Trim(S) <> "" Then .Items.Add(S)


                    Me.TxtPanNo1.Text = Trim(DR!Panno & "")
                    Me.TxtAadharNo.Text = Trim(DR!AadharNo & "")
                    Me.TxtGSTNo.Text = Trim(DR!GstNos & "")
                    ' Val turns a blank or non-numeric code into 0.
                    Me.TxtCusCode.Text = Val(DR!CusCode & "")
                End With
            Else
                MsgBox("Invalid CustomerID")
            End If
            DR.Close()
        End If
    End Sub
    Private Sub RadioNew_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioNew.CheckedChanged

    End Sub

    Private Sub CboStockType_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboStockType.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' Lists only stock types not marked inactive and flagged for purchase, sorted by name.
            Me.CboStockType = FillComboBoxNormal(Me.CboStockType, "Select StockType From StockType with (nolock) where isnull(Active,'')<>'N' and isnull(Purchase,'')='Y' order by StockType", MainCon, "")
        End If
    End Sub

End Class
