' Loads a customer into the repair booking form when Enter is pressed in the customer ID field. A
' blank ID with one of the listed company codes hands off to FillAddress. Otherwise the customer
' is looked up by short name, and the row fills the name, cell and code boxes, an address summary
' list and the address edit fields. Control then passes to the PAN field's KeyDown handler.
' AddressView and Ecuscode are form state set along the way.
Imports System.drawing.printing
Partial Public Class FrmRepairBooking
    Inherits System.Windows.Forms.Form

    Sub TxtCusID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCusID.KeyDown
        Dim i As SqlClient.SqlDataReader
        Dim ss As String
        If e.KeyCode = Keys.Enter Then
            If Trim(TxtCusID.Text) = "" Then
                ' When the ID is blank, only these company codes go to FillAddress. For any other
                ' code, a blank ID falls through to the lookup below with an empty short name.
                If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then
                    FillAddress()
                    Exit Sub
                End If
            Else
            End If
            ' Single quotes in the ID are doubled so it stays one SQL literal. Rows whose de
            ' column is 'Y' are excluded. Only the first returned row is read.
            i = SKDATA("Select * from customer where Oper_ShName='" & Replace(Trim(TxtCusID.Text), "'", "''") & "' and isnull(de,'')<>'Y'", MainCon)
            If i.Read Then
                TxtCell.Text = Trim(i("Cell") & "")
                ' A salutation gets a trailing dot before the name, so Salutation "Dr" and CusName
                ' "Lee" give "Dr.Lee". A blank salutation gives just the name.
                TxtNames.Text = IIf(Trim(i("Salutation") & "") = "", "", Trim(i("Salutation") & "") & ".") & Trim(i("CusName") & "")
                ' AddressView is False only while TxtName is set, then restored, so code reading
                ' it during that change sees False.
                AddressView = False
                TxtName.Text = Trim(i("CusName") & "")
                AddressView = True
                ' Val turns an empty or non-numeric CusCode into 0.
                TxtCusCode.Text = Val(i("CusCode") & "")
                cusflx.Visible = False
                With LstAddress
                    .Items.Clear()
                    ss = ""
                    ' Each summary line is added only if it is non-blank after trimming.
                    ss = Trim(i("Sof") & "")
                    If Trim(ss) <> "" Then .Items.Add(ss)
                    ss = Trim(i("DoorNo") & "")
                    ' DoorNo "12" and Add1 "Main Rd" give "12, Main Rd". If Add1 is blank the line
                    ' is still added as "12, ".
                    If Trim(ss) <> "" Then ss = ss & ", "
                    ss = ss & Trim(i("Add1") & "")
                    If Trim(ss) <> "" Then .Items.Add(ss)
                    ss = Trim(i("Add2") & "")
                    If Trim(ss) <> "" Then .Items.Add(ss)
                    ss = Trim(i("Add3") & "")
                    If Trim(ss) <> "" Then .Items.Add(ss)
                    ss = Trim(i("Area") & "")
                    If Trim(ss) <> "" Then .Items.Add(ss)
                    ' City and pincode share one line joined by a space, and it is kept if either
                    ' part is present.
                    ss = Trim(i("City") & "") & " " & Trim(i("Pincode") & "")
                    If Trim(ss) <> "" Then .Items.Add(ss)
                    ss = Trim(i("Phone") & "")
                    If Trim(ss) <> "" Then .Items.Add(ss)
                    ss = Trim(i("Cell") & "")
                    If Trim(ss) <> "" Then .Items.Add(ss)
                    ss = Trim(i("Email") & "")
                    If Trim(ss) <> "" Then .Items.Add(ss)
                    ss = Trim(i("TinNo") & "")
                    If Trim(ss) <> "" Then .Items.Add(ss)
                    ss = Trim(i("PanNo") & "")
                    If Trim(ss) <> "" Then .Items.Add(ss)
                    ss = Trim(i("GstNos") & "")
                    If Trim(ss) <> "" Then .Items.Add(ss)
                    ' The edit fields get the untrimmed stored values, unlike the summary lines
                    ' above.
                    TxtCo.Text = i("cof") & ""
                    TxtDoorNo.Text = i("doorno") & ""
                    TxtAddress1.Text = i("add1") & ""
                    TxtAddress2.Text = i("add2") & ""
                    TxtAddress3.Text = i("add3") & ""
                    CboArea.Text = i("area") & ""
                    CboCity.Text = i("city") & ""
                    TxtPincode.Text = i("pincode") & ""
                    TxtPhone.Text = i("phone") & ""
                    TxtCellNo.Text = i("cell") & ""
                    TxtPanNo.Text = i("PanNo") & ""
                    ' Ecuscode holds the code as text, while TxtCusCode holds its Val result.
                    Ecuscode = i("cuscode") & ""
                    CboSalutation.Text = i("Salutation") & ""
                    .Visible = False
                    TxtPanNo.Focus()
                    ' Runs the PAN field's KeyDown handler directly with E1 as its key arguments,
                    ' so what happens next depends on the key E1 carries.
                    Call TxtPanNo_KeyDown(TxtPanNo, E1)
                End With
            Else
            End If
        End If
    End Sub

    ''' <summary>
    ''' Empty handler, so typing in the ID field triggers nothing until Enter.
    ''' </summary>
    Private Sub TxtCusID_TextChanged(sender As Object, e As EventArgs) Handles TxtCusID.TextChanged

    End Sub

End Class
