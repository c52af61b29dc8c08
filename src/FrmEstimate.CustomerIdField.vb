' Fills the estimate's customer fields when Enter is pressed in the customer ID box. It looks up a
' non-deleted customer by short name and copies code, cell, name and address lines into the form.
' The customer code it puts in TxtCusCode is then used to total that customer's outstanding
' balance. One reader variable serves both queries, so the first reader is closed before the
' second is opened.
Imports System.Data.SqlClient
Partial Public Class FrmEstimate
    Inherits System.Windows.Forms.Form

    Private Sub TxtCusID_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtCusID.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtCrOpeBalance.Text = ""
            Dim RsCus As SqlDataReader
            ' Single quotes in the typed ID are doubled so it stays inside the SQL literal, and a
            ' null de counts as not deleted.
            RsCus = SKDATA("Select * from customer with (nolock) where Oper_ShName='" & Replace(Trim(TxtCusID.Text), "'", "''") & "' and isnull(de,'')<>'Y'", MainCon)
            If RsCus.Read = True Then
                ' Val makes the code numeric, so a non-numeric code shows as 0.
                TxtCusCode.Text = Val(RsCus("CusCode") & "")
                TxtCell.Text = Trim(RsCus("Cell") & "")
                TxtNames.Text = Trim(RsCus("CusName") & "")
                With LstAddress
                    .Items.Clear()
                    Dim Source As String
                    Source = ""
                    Source = Trim(RsCus("Sof") & "")
                    If Trim(Source) <> "" Then .Items.Add(Source)
                    Source = Trim(RsCus("DoorNo") & "")
                    ' A ", " separator is added only when a door number exists: "12" and "Main St"
                    ' give "12, Main St", while a blank door number gives just "Main St".
                    If Trim(Source) <> "" Then Source = Source & ", "
                    Source = Source & Trim(RsCus("Add1") & "")
                    If Trim(Source) <> "" Then .Items.Add(Source)
                    Source = Trim(RsCus("Add2") & "")
                    If Trim(Source) <> "" Then .Items.Add(Source)
                    Source = Trim(RsCus("Add3") & "")
                    If Trim(Source) <> "" Then .Items.Add(Source)
                    Source = Trim(RsCus("Area") & "")
                    If Trim(Source) <> "" Then .Items.Add(Source)
                    Source = Trim(RsCus("City") & "") & " " & Trim(RsCus("Pincode") & "")
                    ' When city and pincode are both blank, the joined " " trims to empty and is
                    ' skipped.
                    If Trim(Source) <> "" Then .Items.Add(Source)
                    Source = Trim(RsCus("Phone") & "")
                    If Trim(Source) <> "" Then .Items.Add(Source)
                    Source = Trim(RsCus("Cell") & "")
                    If Trim(Source) <> "" Then .Items.Add(Source)
                    Source = Trim(RsCus("Email") & "")
                    If Trim(Source) <> "" Then .Items.Add(Source)
                    Source = Trim(RsCus("TinNo") & "")
                    If Trim(Source) <> "" Then .Items.Add(Source)
                    Source = Trim(RsCus("PanNo") & "")
                    If Trim(Source) <> "" Then .Items.Add(Source)
                    Source = Trim(RsCus("GstNos") & "")
                    If Trim(Source) <> "" Then .Items.Add(Source)
                    TxtPanNo1.Text = Trim(RsCus("Panno") & "")
                    TxtCrOpeBalance.Text = ""
                    RsCus.Close()
                    ' 'I' rows add and all others subtract, so issues of 500 and a receipt of 200
                    ' give 300. HAVING returns no row for a zero net, which leaves the box blank.
                    RsCus = SKDATA("Select sum(case when RecIss='I' then Amount else -Amount end) Amount from OutStanding with (nolock) where isnull(de,'')<>'Y' and CusCode=" & Val(TxtCusCode.Text) & " having isnull(sum(case when RecIss='I' then Amount else -Amount end),0)<>0 ", TranCon)
                    If RsCus.Read = True Then
                        TxtCrOpeBalance.Text = Format(Val(RsCus("Amount") & ""), "0.00")
                        ' A positive balance shows red, and zero or negative shows green.
                        If Val(TxtCrOpeBalance.Text) > 0 Then TxtCrOpeBalance.ForeColor = Color.Red Else TxtCrOpeBalance.ForeColor = Color.Green
                    End If
                    RsCus.Close()
                End With
            Else
                ' With no match, the other fields keep their earlier values. Only the balance box
                ' was cleared above.
                RsCus.Close()

            End If
        End If
    End Sub

    ''' <summary>
    ''' Does nothing, so lookups happen only on Enter.
    ''' </summary>
    Private Sub TxtCusID_TextChanged(sender As Object, e As EventArgs) Handles TxtCusID.TextChanged

    End Sub

End Class
