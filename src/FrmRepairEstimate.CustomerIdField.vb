' Looks up a customer when Enter is pressed in the customer ID box, either by short name or, when
' that box is blank, by the numeric code already in the code box. Rows whose de flag is 'Y' are
' skipped. The first matching row fills the cell, name and code boxes and rebuilds the address
' list from its non-blank address and contact fields.
Imports System.Data.SqlClient
Partial Public Class FrmRepairEstimate
    Inherits System.Windows.Forms.Form

    Private Sub TxtCusID_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtCusID.KeyDown
        ' Key code 13 is Enter, so typing other keys does nothing here.
        If e.KeyCode = 13 Then
            Dim Address As String
            Dim rs As SqlDataReader
            If Trim(TxtCusID.Text) = "" Then
                ' Val gives 0 for blank or non-numeric text, so "abc" is rejected just like an
                ' empty code.
                If Not Val(TxtCusCode.Text) = 0 Then
                    ' This lookup also requires a non-blank CusName.
                    rs = SKDATA("Select * from customer where CusCode=" & Val(TxtCusCode.Text) & " and isnull(CusName,'')<>'' and isnull(de,'')<>'Y'", MainCon)
                Else
                    Call MsgBox("Invalid CustomerID") : Call TxtCusID.Focus() : Exit Sub
                End If

            Else
                ' Single quotes are doubled so a name like O'Neil becomes O''Neil inside the SQL
                ' literal.
                rs = SKDATA("Select * from customer where Oper_ShName='" & Replace(Trim(TxtCusID.Text), "'", "''") & "' and isnull(de,'')<>'Y'", MainCon)
            End If
            ' Only the first row is read; with no match, the boxes and the address list keep their
            ' previous contents.
            If rs.Read = True Then
                TxtCell.Text = Trim(rs("Cell") & "")
                TxtNames.Text = Trim(rs("CusName") & "")
                ' Val normalises the stored code, so "0042" shows as 42.
                TxtCusCode.Text = Val(rs("CusCode") & "")

                With LstAddress
                    .Items.Clear()
                    Address = ""
                    Address = Trim(rs("Sof") & "")
                    If Not Trim(Address) = "" Then
                        .Items.Add(Address)
                    End If
                    ' DoorNo and Add1 share one list line, so "12" and "Main St" give "12, Main
                    ' St".
                    Address = Trim(rs("DoorNo") & "")
                    If Not Trim(Address) = "" Then
                        Address = Address & ", "
                    End If
                    Address = Address & Trim(rs("Add1") & "")
                    If Not Trim(Address) = "" Then
                        .Items.Add(Address)
                    End If
                    Address = Trim(rs("Add2") & "")
                    If Not Trim(Address) = "" Then
                        .Items.Add(Address)
                    End If
                    Address = Trim(rs("Add3") & "")
                    If Not Trim(Address) = "" Then
                        .Items.Add(Address)
                    End If
                    Address = Trim(rs("Area") & "")
                    If Not Trim(Address) = "" Then
                        .Items.Add(Address)
                    End If
                    ' If City and Pincode are both blank, the lone space trims to empty and no
                    ' line is added.
                    Address = Trim(rs("City") & "") & " " & Trim(rs("Pincode") & "")
                    If Not Trim(Address) = "" Then
                        .Items.Add(Address)
                    End If
                    Address = Trim(rs("Phone") & "")
                    If Not Trim(Address) = "" Then
                        .Items.Add(Address)
                    End If
                    ' Cell is shown both in TxtCell and as a line in the list.
                    Address = Trim(rs("Cell") & "")
                    If Not Trim(Address) = "" Then
                        .Items.Add(Address)
                    End If
                    Address = Trim(rs("Email") & "")
                    If Not Trim(Address) = "" Then
                        .Items.Add(Address)
                    End If
                    Address = Trim(rs("TinNo") & "")
                    If Not Trim(Address) = "" Then
                        .Items.Add(Address)
                    End If
                    Address = Trim(rs("PanNo") & "")
                    If Not Trim(Address) = "" Then
                        .Items.Add(Address)
                    End If
                    Address = Trim(rs("GstNos") & "")
                    If Not Trim(Address) = "" Then
                        .Items.Add(Address)
                    End If
                End With
            Else
            End If
            ' The reader is closed whether or not a row matched.
            rs.Close()
        End If
    End Sub
    Private Sub TxtCusID_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtCusID.TextChanged

    End Sub
End Class
