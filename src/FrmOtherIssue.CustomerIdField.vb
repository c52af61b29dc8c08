' Looks up a customer when Enter is pressed in the customer ID box and fills the form from the
' first matching row. It queries by short name through SKDATA on MainCon, then copies contact and
' tax identity fields into text boxes. It also builds a one-value-per-line address list in
' LstAddress.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Partial Public Class FrmOtherIssue
    Inherits System.Windows.Forms.Form

    Private Sub TxtCusID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCusID.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim RsCus As SqlDataReader
            Dim stradd As String
            ' Single quotes are doubled so a name like O'Neil stays inside the literal; rows whose
            ' de flag is 'Y' are excluded, and a null de counts as not deleted.
            RsCus = SKDATA("Select * from customer with (nolock) where Oper_ShName='" & Replace(Trim(TxtCusID.Text), "'", "''") & "' and isnull(de,'')<>'Y'", MainCon)
            ' With no match, the fields keep their previous values rather than being cleared.
            If RsCus.Read Then
                ' Appending "" turns a DBNull column into an empty string before Trim.
                TxtCell.Text = Trim(RsCus.Item("Cell") & "")
                TxtNames.Text = Trim(RsCus.Item("CusName") & "")

                With LstAddress
                    .Items.Clear()
                    stradd = ""
                    stradd = Trim(RsCus.Item("Sof") & "")
                    If Trim(stradd) <> "" Then .Items.Add(stradd)

                    stradd = Trim(RsCus.Item("DoorNo") & "")
                    ' The comma is added only when a door number exists: "12" and "Main St" give
                    ' "12, Main St"; a blank door gives just "Main St".
                    If Not Trim(stradd) = "" Then stradd = stradd & ", "
                    stradd = stradd & Trim(RsCus.Item("Add1") & "")
                    If Not Trim(stradd) = "" Then .Items.Add(stradd)

                    stradd = Trim(RsCus.Item("Add2") & "")
                    If Not Trim(stradd) = "" Then .Items.Add(stradd)

                    stradd = Trim(RsCus.Item("Add3") & "")
                    If Not Trim(stradd) = "" Then .Items.Add(stradd)


                    stradd = Trim(RsCus.Item("Area") & "")
                    If Not Trim(stradd) = "" Then .Items.Add(stradd)

                    ' With a blank city and pincode "600001", the result is " 600001", which is
                    ' non-blank and added with its leading space.
                    stradd = Trim(RsCus.Item("City") & "") & " " & Trim(RsCus.Item("Pincode") & "")
                    If Not Trim(stradd) = "" Then .Items.Add(stradd)

                    stradd = Trim(RsCus.Item("Phone") & "")
                    If Not Trim(stradd) = "" Then .Items.Add(stradd)

                    stradd = Trim(RsCus.Item("Cell") & "")
                    If Not Trim(stradd) = "" Then .Items.Add(stradd)

                    stradd = Trim(RsCus.Item("Email") & "")
                    If Not Trim(stradd) = "" Then .Items.Add(stradd)

                    stradd = Trim(RsCus.Item("TinNo") & "")
                    If Not Trim(stradd) = "" Then .Items.Add(stradd)

                    stradd = Trim(RsCus.Item("PanNo") & "")
                    If Not Trim(stradd) = "" Then .Items.Add(stradd)

                    stradd = Trim(RsCus.Item("GstNos") & "")
                    If Not Trim(stradd) = "" Then .Items.Add(stradd)

                    TxtPanNo1.Text = Trim(RsCus.Item("Panno") & "")
                    TxtAadharNo.Text = Trim(RsCus.Item("AadharNo") & "")
                    TxtGSTNo.Text = Trim(RsCus.Item("GstNos") & "")

                    ' Val yields 0 for a blank or non-numeric code, so the box then shows "0".
                    TxtCusCode.Text = Val(RsCus.Item("CusCode") & "")
                End With
            Else
            End If
            ' The reader is closed whether or not a row was found.
            RsCus.Close()
        End If
    End Sub


    Private Sub TxtCusID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCusID.TextChanged

    End Sub
End Class
