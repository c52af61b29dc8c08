' Pressing Enter in the customer ID box looks up a customer whose Oper_ShName equals the trimmed
' text, with single quotes doubled, and copies the first matching row into the contact, tax and
' address fields. The address list is cleared and rebuilt with one line per non-blank column. When
' no row matches, the fields keep their earlier values.
Imports System.Data.SqlClient
Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    Private Sub TxtCusID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCusID.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim rs As SqlDataReader
            ' isnull(de,'') treats a null flag as not deleted, so only rows flagged Y are
            ' excluded.
            rs = SKDATA("Select * from customer with (nolock) where Oper_ShName='" & Replace(Trim(TxtCusID.Text), "'", "''") & "' and isnull(de,'')<>'Y'", MainCon)
            If rs.Read Then
                TxtCell.Text = Trim(rs("Cell") & "")
                TxtNames.Text = Trim(rs("CusName") & "")

                With LstAddress
                    .Items.Clear()
                    Dim sAdd As String = ""

                    sAdd = Trim(rs("Sof") & "")
                    If Trim(sAdd) <> "" Then .Items.Add(sAdd)

                    sAdd = Trim(rs("DoorNo") & "")
                    ' The comma is added only when DoorNo is present: DoorNo 12 with Add1 Main St
                    ' gives "12, Main St", while a blank DoorNo gives Main St alone.
                    If Trim(sAdd) <> "" Then sAdd = sAdd & ", "
                    sAdd = sAdd & Trim(rs("Add1") & "")
                    If Trim(sAdd) <> "" Then .Items.Add(sAdd)

                    sAdd = Trim(rs("Add2") & "")
                    If Trim(sAdd) <> "" Then .Items.Add(sAdd)

                    sAdd = Trim(rs("Add3") & "")
                    If Trim(sAdd) <> "" Then .Items.Add(sAdd)

                    sAdd = Trim(rs("Area") & "")
                    If Trim(sAdd) <> "" Then .Items.Add(sAdd)

                    ' A blank City and Pincode leave just the joining space, which trims to empty,
                    ' so no line is added.
                    sAdd = Trim(rs("City") & "") & " " & Trim(rs("Pincode") & "")
                    If Trim(sAdd) <> "" Then .Items.Add(sAdd)

                    sAdd = Trim(rs("Phone") & "")
                    If Trim(sAdd) <> "" Then .Items.Add(sAdd)

                    sAdd = Trim(rs("Cell") & "")
                    If Trim(sAdd) <> "" Then .Items.Add(sAdd)

                    sAdd = Trim(rs("Email") & "")
                    If Trim(sAdd) <> "" Then .Items.Add(sAdd)

                    sAdd = Trim(rs("TinNo") & "")
                    If Trim(sAdd) <> "" Then .Items.Add(sAdd)

                    sAdd = Trim(rs("PanNo") & "")
                    If Trim(sAdd) <> "" Then .Items.Add(sAdd)

                    sAdd = Trim(rs("GstNos") & "")
                    If Trim(sAdd) <> "" Then .Items.Add(sAdd)
                End With

                TxtPanNo1.Text = Trim(rs("Panno") & "")
                TxtAadharNo.Text = Trim(rs("AadharNo") & "")
                TxtGSTNo.Text = Trim(rs("GstNos") & "")
                ' Val turns a blank or non-numeric code into 0, so the box then shows 0.
                TxtCusCode.Text = Val(rs("CusCode") & "")
            Else

            End If
            ' The reader is closed whether or not a row was read.
            rs.Close()
        End If
    End Sub

    Private Sub TxtCusID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCusID.TextChanged

    End Sub
End Class
