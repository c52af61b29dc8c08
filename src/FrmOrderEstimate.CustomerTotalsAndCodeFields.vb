' Loads a customer into the order estimate form when a code is typed into TxtCusCode and Enter is
' pressed, filling a display list of address lines and the separate editable address, identity and
' date fields. Dates come from one non-deleted 'Person' row of CustomerDetails. Escape skips the
' lookup. A found customer and Escape both end in TxtPanNo_KeyDown, which records the code in
' cuscode and, on Enter, enables and focuses the save button.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports System.Math
Partial Public Class FrmOrderEstimate
    Inherits System.Windows.Forms.Form

    Private Sub CusTotal()
    End Sub

    Private Sub TxtCusCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCusCode.KeyDown
        Dim D As String
        If e.KeyCode = Keys.Enter Then
            If Val(TxtCusCode.Text) > 0 Then
                ' Only the number from Val goes into the SQL text, so "12abc" looks up 12. Each
                ' date subquery takes one CustomerDetails row whose de is not 'Y'.
                Dim Dr As SqlDataReader = SKDATA("select (select Top 1 WeddingDate from CustomerDetails where isnull(de,'')<>'Y' and Person='Person' and CusCode=D.CusCode) WeddingDate,(select Top 1 DateOfBirth from CustomerDetails where isnull(de,'')<>'Y' and Person='Person' and CusCode=D.CusCode) DOB,* from Customer D  where cuscode=" & Val(TxtCusCode.Text), MainCon)
                Try
                If Dr.Read Then
                    TxtCusID.Text = Dr("Oper_ShName") & ""
                    TxtNames.Text = Trim(Dr("CusName") & "")
                    TxtCell.Text = Trim(Dr("Cell") & "")

                    ' Empty lines are skipped. DoorNo "12" and Add1 "Main St" give "12, Main St",
                    ' and an empty DoorNo gives just Add1. City and Pincode are joined by a space,
                    ' so when both are empty the line is skipped.
                    With LstAddress
                        .Items.Clear()
                        D$ = ""
                        D$ = Trim((Dr("Sof") & ""))
                        If Trim(D) <> "" Then .Items.Add((D))
                        D$ = Trim((Dr("DoorNo") & ""))
                        If Trim(D) <> "" Then D = D & ", "
                        D = D + Trim((Dr("Add1") & ""))
                        If Trim(D) <> "" Then .Items.Add((D))
                        D$ = Trim((Dr("Add2") & ""))
                        If Trim(D) <> "" Then .Items.Add((D))
                        D$ = Trim((Dr("Add3") & ""))
                        If Trim(D) <> "" Then .Items.Add((D))
                        D$ = Trim((Dr("Area") & ""))
                        If Trim(D) <> "" Then .Items.Add((D))
                        D = Trim((Dr("City") & "")) & " " & Trim((Dr("Pincode") & ""))
                        If Trim(D) <> "" Then .Items.Add((D))
                        D$ = Trim((Dr("Phone") & ""))
                        If Trim(D) <> "" Then .Items.Add((D))

                        D$ = Trim((Dr("Cell") & ""))
                        If Trim(D) <> "" Then .Items.Add((D))
                        D$ = Trim((Dr("Email") & ""))
                        If Trim(D) <> "" Then .Items.Add((D))
                        D$ = Trim((Dr("TinNo") & ""))
                        If Trim(D) <> "" Then .Items.Add((D))
                        D$ = Trim((Dr("PanNo") & ""))
                        If Trim(D) <> "" Then .Items.Add((D))
                        D$ = Trim((Dr("GstNos") & ""))
                        If Trim(D) <> "" Then .Items.Add((D))
                        TxtPanNo1.Text = Trim(Dr("Panno") & "")
                        TxtAadharNo.Text = Trim(Dr("AadharNo") & "")
                        TxtGSTNo.Text = Trim(Dr("GstNos") & "")
                    End With
                    TxtCo.Text = Dr("cof") & ""
                    TxtDoorNo.Text = Dr("doorno") & ""
                    TxtAddress1.Text = Dr("add1") & ""
                    TxtAddress2.Text = Dr("add2") & ""
                    TxtAddress3.Text = Dr("add3") & ""
                    CboArea.Text = Dr("area") & ""
                    CboCity.Text = Dr("city") & ""
                    TxtPincode.Text = Dr("pincode") & ""
                    TxtPhone.Text = Dr("phone") & ""
                    TxtCellNo.Text = Dr("cell") & ""
                    TxtPanNo.Text = Dr("PanNo") & ""
                    CboReligion.Text = Dr("Religion") & ""
                    Ecuscode = Dr("cuscode")
                    TxtCusCode.Text = Val(Ecuscode)
                    TxtName.Text = Dr("cusname") & ""
                    ' A null date reads as an empty string, and then the mask placeholder is shown
                    ' in place of a formatted date.
                    If Trim(Dr("DOB") & "") <> "" Then
                        DtpChildDob.Text = Format(Dr("Dob"), "dd/MM/yyyy")
                    Else
                        DtpChildDob.Text = "__-__-____"
                    End If
                    If Trim(Dr("WeddingDate") & "") <> "" Then
                        DtpWeddingDate.Text = Format(Dr("WeddingDate"), "dd/MM/yyyy")
                    Else
                        DtpWeddingDate.Text = "__-__-____"
                    End If
                    TxtPanNo.Focus()
                    cusflx.Visible = False
                    ' The reader is closed before the PAN handler runs. The Return still passes
                    ' through the Finally block, which closes it again.
                    Dr.Close()
                    ' Forwarding the same Enter event lets the PAN handler enable the save button
                    ' and move focus there. This takes focus away from TxtPanNo, which was focused
                    ' just above.
                    TxtPanNo_KeyDown(TxtPanNo, e)
                    Return
                End If
                Finally
                    Dr.Close()
                End Try
            Else
                ' A code of zero or less reaches here, which includes an empty box because Val("")
                ' is 0.
                MsgBox("Invalid Customer")
                TxtCusID.Focus()
                Exit Sub
            End If
            ' This runs only when no customer row matched. The code is still positive here, so
            ' EntMode becomes 1 and focus moves to TxtCo.
            If Val(TxtCusCode.Text) > 0 Then
                EntMode = 1
            End If
            TxtCo.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape hides cusflx without a lookup. The PAN handler then only records the current
            ' code.
            cusflx.Visible = False
            TxtPanNo_KeyDown(TxtPanNo, e)
        End If
    End Sub

    ''' <summary>
    ''' On both Enter and Escape, cuscode is set from the numeric value of TxtCusCode. Only Enter
    ''' also enables and focuses cmdSave and marks the key as handled.
    ''' </summary>
    Private Sub TxtPanNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPanNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            cuscode = Val(TxtCusCode.Text)
            cmdSave.Enabled = True
            cmdSave.Focus()
            e.Handled = True
        ElseIf e.KeyCode = Keys.Escape Then
            cuscode = Val(TxtCusCode.Text)
        End If
    End Sub


End Class
