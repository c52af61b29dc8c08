' Looks up a customer by the numeric code typed into the customer code box and fills the form's
' address list, edit fields and date pickers from that record. Pressing Enter with a matching code
' loads the record, hides the customer grid and passes the same key event on to the PAN box
' handler. That handler copies the code into the shared customer code value and moves focus to the
' enabled Save button. Escape also hides the grid and goes through the same handler, but only
' records the code.
Imports System.Data.SqlClient
Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    Private Sub CusTotal()
        Exit Sub
    End Sub


    Private Sub TxtCusCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCusCode.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Val reads leading digits, so "12abc" looks up code 12, while empty, zero or
            ' non-numeric text shows the invalid message instead.
            If Val(TxtCusCode.Text) > 0 Then
                Dim rs As SqlDataReader
                ' The subqueries take the wedding date and birth date from the first detail row of
                ' type 'Person' whose deletion flag is not 'Y'. A null flag counts as not deleted.
                ' All Customer columns come after those two.
                rs = SKDATA("select (select Top 1 WeddingDate from CustomerDetails where isnull(de,'')<>'Y' and Person='Person' and CusCode=D.CusCode) WeddingDate,(select Top 1 DateOfBirth from CustomerDetails where isnull(de,'')<>'Y' and Person='Person' and CusCode=D.CusCode) DOB,* from Customer D  where cuscode=" & Val(TxtCusCode.Text) & "", MainCon)
                ' When no row matches, the reader is closed below and control falls through to set
                ' entry mode and focus the C/O field for a new entry.
                If rs.Read = True Then
                    TxtCusID.Text = rs("Oper_ShName") & ""
                    TxtNames.Text = Trim(rs("CusName") & "")
                    TxtCell.Text = Trim(rs("Cell") & "")
                    With LstAddress
                        .Items.Clear()
                        ' The list shows one line per non-blank part, so empty columns leave no
                        ' gaps.
                        Dim tmp1 As String = ""
                        tmp1 = Trim(rs("Sof") & "")
                        If Trim(tmp1) <> "" Then
                            .Items.Add(tmp1)
                        End If
                        ' The door number is joined to Add1 with a comma only when it has a value.
                        ' For example, "12" and "Main St" give "12, Main St", and a blank door
                        ' number gives just "Main St".
                        tmp1 = Trim(rs("DoorNo") & "")
                        If Trim(tmp1) <> "" Then
                            tmp1 = tmp1 & ", "
                        End If
                        tmp1 = tmp1 & Trim(rs("Add1") & "")
                        If Trim(tmp1) <> "" Then
                            .Items.Add(tmp1)
                        End If
                        tmp1 = Trim(rs("Add2") & "")
                        If Trim(tmp1) <> "" Then
                            .Items.Add(tmp1)
                        End If
                        tmp1 = Trim(rs("Add3") & "")
                        If Trim(tmp1) <> "" Then
                            .Items.Add(tmp1)
                        End If
                        tmp1 = Trim(rs("Area") & "")
                        If Trim(tmp1) <> "" Then
                            .Items.Add(tmp1)
                        End If
                        ' If both City and Pincode are blank, the single space trims to empty and
                        ' no line is added.
                        tmp1 = Trim(rs("City") & "") & " " & Trim(rs("Pincode") & "")
                        If Trim(tmp1) <> "" Then
                            .Items.Add(tmp1)
                        End If
                        tmp1 = Trim(rs("Phone") & "")
                        If Trim(tmp1) <> "" Then
                            .Items.Add(tmp1)
                        End If
                        tmp1 = Trim(rs("Cell") & "")
                        If Trim(tmp1) <> "" Then
                            .Items.Add(tmp1)
                        End If
                        tmp1 = Trim(rs("Email") & "")
                        If Trim(tmp1) <> "" Then
                            .Items.Add(tmp1)
                        End If
                        tmp1 = Trim(rs("TinNo") & "")
                        If Trim(tmp1) <> "" Then
                            .Items.Add(tmp1)
                        End If
                        tmp1 = Trim(rs("PanNo") & "")
                        If Trim(tmp1) <> "" Then
                            .Items.Add(tmp1)
                        End If
                        tmp1 = Trim(rs("GstNos") & "")
                        If Trim(tmp1) <> "" Then
                            .Items.Add(tmp1)
                        End If

                        TxtPanNo1.Text = Trim(rs("Panno") & "")
                        TxtAadharNo.Text = Trim(rs("AadharNo") & "")
                        TxtGSTNo.Text = Trim(rs("GstNos") & "")
                    End With

                    TxtCo.Text = rs("cof") & ""
                    TxtDoorNo.Text = rs("doorno") & ""
                    TxtAddress1.Text = rs("add1") & ""
                    TxtAddress2.Text = rs("add2") & ""
                    TxtAddress3.Text = rs("add3") & ""
                    CboArea.Text = rs("area") & ""
                    CboCity.Text = rs("city") & ""
                    TxtPincode.Text = rs("pincode") & ""
                    TxtPhone.Text = rs("phone") & ""
                    TxtCellNo.Text = rs("cell") & ""
                    TxtPanNo.Text = rs("PanNo") & ""
                    CboReligion.Text = rs("Religion") & ""
                    ' Writing the stored code back normalises the typed text, so "007" becomes "7"
                    ' before the PAN handler reads it.
                    Ecuscode = CDbl(rs("cuscode"))
                    TxtCusCode.Text = Val(Ecuscode)
                    TxtName.Text = rs("cusname") & ""
                    ' A null date becomes an empty string through the concatenation, so the picker
                    ' shows the blank mask instead of a date.
                    If Trim(rs("DOB") & "") <> "" Then
                        DtpChildDob.Text = Format(rs("Dob"), "dd/MM/yyyy")
                    Else
                        DtpChildDob.Text = "__-__-____"
                    End If
                    If Trim(rs("WeddingDate") & "") <> "" Then
                        DtpWeddingDate.Text = Format(rs("WeddingDate"), "dd/MM/yyyy")
                    Else
                        DtpWeddingDate.Text = "__-__-____"
                    End If
                    TxtPanNo.Focus()
                    cusflx.Visible = False
                    ' The reader is closed before the handoff. The Enter arguments go to the PAN
                    ' handler, which enables Save, focuses it and marks the key handled.
                    rs.Close()
                    TxtPanNo_KeyDown(TxtPanNo, e)
                    ' Leaving here skips the new-entry branch below, which is only for codes with
                    ' no record.
                    Exit Sub
                End If
                rs.Close()
            Else
                MsgBox("Invalid Customer")
                TxtCusID.Focus()
                Exit Sub
            End If
            If Val(TxtCusCode.Text) > 0 Then
                EntMode = 1
            End If
            TxtCo.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape hides the grid without a lookup. The PAN handler then only stores the current
            ' code.
            cusflx.Visible = False
            TxtPanNo_KeyDown(TxtPanNo, e)
        End If
    End Sub


    Private Sub TxtPanNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPanNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The shared code comes from the text box, so after a lookup it matches the normalised
            ' customer code.
            cuscode = Val(TxtCusCode.Text)
            cmdSave.Enabled = True
            cmdSave.Focus()
            e.Handled = True
        ElseIf e.KeyCode = Keys.Escape Then
            cuscode = Val(TxtCusCode.Text)
        End If
    End Sub

End Class
