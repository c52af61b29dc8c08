' Handles keys pressed in the customer lookup grid CusFlx1. Escape hides the grid and returns
' focus to TxtCell. Enter looks up the highlighted row's customer by the code in column 2,
' skipping rows whose de flag is 'Y'. A found customer fills the form's fields and the LstAddress
' list, then the grid is hidden; if nothing is found, a message is shown.
Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    Private Sub CusFlx1_KeyDown(sender As Object, e As KeyEventArgs) Handles CusFlx1.KeyDown
        Dim rs As SqlClient.SqlDataReader
        Dim S As String

        If e.KeyCode = Keys.Escape Then
            CusFlx1.Visible = False
            Me.TxtCell.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            ' Marking the key handled keeps the grid from also acting on Enter.
            e.Handled = True
            With CusFlx1
                ' Val turns "" into 0 and "12A" into 12, so a blank code skips the lookup without
                ' any message.
                If Trim(.Item(.Row, 1)) <> "" And Val(.Item(.Row, 2)) > 0 Then
                    rs = SKDATA("Select * from customer with (nolock) where cuscode=" & Val(.Item(.Row, 2)) & " and isnull(de,'')<>'Y'", MainCon)
                    If rs.Read Then
                        Me.TxtPrivilegeID.Text = Trim(rs!PrivilegeID & "")
                        Me.TxtCusID.Text = Trim(rs!oper_ShName & "")
                        ' The salutation gets a dot and no space, so "Mr" and "Smith" give
                        ' "Mr.Smith".
                        Me.TxtNames.Text = IIf(Trim(rs!Salutation & "") = "", "", Trim(rs!Salutation & "") & ".") & Trim(rs!CusName & "")
                        With LstAddress
                            .Items.Clear()
                            S = ""
                            ' Appending "" turns a DBNull field into an empty string before Trim.
                            S = Trim(rs!Sof & "")
                            If Trim(S) <> "" Then .Items.Add(S)
                            S = Trim(rs!DoorNo & "")
                            ' The ", " is added only when a door number exists, so "12" and "Main
                            ' St" give "12, Main St".
                            If Trim(S) <> "" Then S = S & ", "
                            S = S & Trim(rs!Add1 & "")
                            If Trim(S) <> "" Then .Items.Add(S)
                            S = Trim(rs!Add2 & "")
                            If Trim(S) <> "" Then .Items.Add(S)
                            S = Trim(rs!Add3 & "")
                            If Trim(S) <> "" Then .Items.Add(S)
                            S = Trim(rs!Area & "")
                            If Trim(S) <> "" Then .Items.Add(S)
                            ' If city and pincode are both empty, S is a single space, which Trim
                            ' treats as blank, so no line is added.
                            S = Trim(rs!City & "") & " " & Trim(rs!Pincode & "")
                            If Trim(S) <> "" Then .Items.Add(S)
                            S = Trim(rs!Phone & "")
                            If Trim(S) <> "" Then .Items.Add(S)
                            S = Trim(rs!Cell & "")
                            If Trim(S) <> "" Then .Items.Add(S)
                            S = Trim(rs!Email & "")
                            If Trim(S) <> "" Then .Items.Add(S)
                            S = Trim(rs!TinNo & "")
                            If Trim(S) <> "" Then .Items.Add(S)
                            S = Trim(rs!PanNo & "")
                            If Trim(S) <> "" Then .Items.Add(S)
                            S = Trim(rs!GstNos & "")
                            If Trim(S) <> "" Then .Items.Add(S)
                        End With
                        Me.TxtPanNo1.Text = Trim(rs!Panno & "")
                        Me.TxtPanNo.Text = Trim(rs!Panno & "")
                        Me.TxtAadharNo.Text = Trim(rs!AadharNo & "")
                        Me.TxtGSTNo.Text = Trim(rs!GstNos & "")
                        Me.TxtCusCode.Text = Val(rs!CusCode & "")
                        ' After the inner With ends, .Visible refers to CusFlx1 again.
                        .Visible = False
                        TxtCusID.Focus()
                        ' This second focus call runs last, so it decides where focus ends up.
                        StrFinder.focus()
                    Else
                        MsgBox("Invalid CustomerID")
                    End If
                    ' The reader is closed whether or not a row was found.
                    rs.Close()
                End If
            End With
        End If
    End Sub

End Class
