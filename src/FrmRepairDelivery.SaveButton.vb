' Checks a repair delivery entry before saving it. It finds the customer by short name, or by
' numeric code when the short name is blank, and fills the name, cell and address list from that
' row. It then looks up the staff member's operator code into SalManCod, although a fixed list of
' company codes may go on without one. Only when both lookups pass does it run Calc and then call
' save, and save needs at least one grid row past the first and a nonzero weight. Each failed
' check shows a message and leaves the handler without saving.
Imports System.Data.SqlClient
Partial Public Class FrmRepairDelivery
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saving is refused while the Show option is selected, before any lookup is done.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Dim rsCus As SqlDataReader
        Dim Add1 As String
        If RadioShow.Checked = True Then
            MsgBox("You Are Select Show Option")
            Exit Sub
        Else
        End If
        ' The short name takes precedence, and the code is used only when the short name is blank.
        ' Val turns non-numeric text into 0, so a code of "abc" is treated as no code and
        ' rejected.
        If Trim(TxtCusID.Text) = "" Then
            If Val(TxtCusCode.Text) <> 0 Then
                rsCus = SKDATA("Select * from customer where CusCode=" & Val(TxtCusCode.Text) & " and isnull(CusName,'')<>'' and isnull(de,'')<>'Y'", MainCon)
            Else
                MsgBox("Invalid CustomerID")
                TxtCusID.Focus()
                Exit Sub
            End If
        Else
            ' Single quotes are doubled so a name such as O'Neil stays inside the SQL literal.
            ' Rows with a blank name or short name, or with de set to 'Y', are excluded.
            rsCus = SKDATA("Select * from customer where Oper_ShName='" & Replace(Trim(TxtCusID.Text), "'", "''") & "' and isnull(CusName,'')<>'' and isnull(Oper_ShName,'')<>'' and isnull(de,'')<>'Y'", MainCon)
        End If
        ' Only the first matching row is read, so if several customers share a short name the
        ' first one returned is used.
        If rsCus.Read = True Then
            TxtCell.Text = Trim("" & rsCus.Item("Cell"))
            TxtNames.Text = Trim("" & rsCus.Item("CusName"))
            ' The list is rebuilt from scratch, and each part is added only when it is non-blank
            ' after trimming, so empty columns leave no blank lines.
            With LstAddress
                .Items.Clear()
                Add1 = ""
                Add1 = Trim("" & rsCus.Item("Sof"))
                If Trim(Add1) <> "" Then
                    .Items.Add(Add1)
                End If
                ' Door number and Add1 share one line, so "12" and "Main St" give "12, Main St". A
                ' blank door number drops the comma.
                Add1 = Trim("" & rsCus.Item("DoorNo"))
                If Trim(Add1) <> "" Then
                    Add1 = Add1 & ", "
                End If
                Add1 = Add1 & Trim("" & rsCus.Item("Add1"))
                If Trim(Add1) <> "" Then
                    .Items.Add(Add1)
                End If
                Add1 = Trim("" & rsCus.Item("Add2"))
                If Trim(Add1) <> "" Then
                    .Items.Add(Add1)
                End If
                Add1 = Trim("" & rsCus.Item("Add3"))
                If Trim(Add1) <> "" Then
                    .Items.Add(Add1)
                End If
                Add1 = Trim("" & rsCus.Item("Area"))
                If Trim(Add1) <> "" Then
                    .Items.Add(Add1)
                End If
                ' City and pincode are joined by a space. If both are blank the lone space trims
                ' to nothing and no line is added, but if only one is present the added line keeps
                ' the extra space.
                Add1 = Trim("" & rsCus.Item("City")) & " " & Trim("" & rsCus.Item("Pincode"))
                If Trim(Add1) <> "" Then
                    .Items.Add(Add1)
                End If
                Add1 = Trim("" & rsCus.Item("Phone"))
                If Trim(Add1) <> "" Then
                    .Items.Add(Add1)
                End If
                Add1 = Trim("" & rsCus.Item("Cell"))
                If Trim(Add1) <> "" Then
                    .Items.Add(Add1)
                End If
                Add1 = Trim("" & rsCus.Item("Email"))
                If Trim(Add1) <> "" Then
                    .Items.Add(Add1)
                End If
                Add1 = Trim("" & rsCus.Item("TinNo"))
                If Trim(Add1) <> "" Then
                    .Items.Add(Add1)
                End If
                Add1 = Trim("" & rsCus.Item("PanNo"))
                If Trim(Add1) <> "" Then
                    .Items.Add(Add1)
                End If
                Add1 = Trim("" & rsCus.Item("GstNos"))
                If Trim(Add1) <> "" Then
                    .Items.Add(Add1)
                End If
                ' The code box is rewritten from the matched row, so a lookup by short name also
                ' fills in the numeric code.
                TxtCusCode.Text = Val("" & rsCus.Item("Cuscode"))
            End With
        Else
            MsgBox("Invalid Customer")
            Exit Sub
        End If
        ' The code is reset on every attempt so an earlier lookup's value cannot carry over.
        SalManCod = 0
        If Trim(TxtStaffName.Text) = "" Then
            ' For these company codes a blank staff name is accepted and SalManCod stays 0. Any
            ' other company must enter one.
            If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then
            Else
                MsgBox("Invalid Staff Name")
                TxtStaffName.Focus()
                Exit Sub
            End If
        Else
            Dim rsSalMan As SqlDataReader
            ' Operators with de or Retd set to 'Y' are excluded.
            rsSalMan = SKDATA("Select * from Operator where Oper_ShName='" & Replace(Trim(TxtStaffName.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' ", MainCon)
            If rsSalMan.Read = True Then
                SalManCod = Val("" & rsSalMan.Item("Oper_Code"))
            Else
                MsgBox("Invalid Staff Name Kindly Check")
                Exit Sub
            End If
        End If
        ' This second check catches a matched operator whose Oper_Code is 0 or non-numeric. The
        ' same company list may still go on with 0.
        If Val(SalManCod) <= 0 Then
            If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then
            Else
                MsgBox("Invalid Staff Name")
                Exit Sub
            End If
        End If

        Calc()
        ' The grid needs more than one row, and the weight must not be blank, zero or non-numeric,
        ' since Val gives 0 for all of these.
        If MsfSA.Rows.Count > 1 Then
            If Val(TxtWeight.Text) <> 0 Then
                save()
            Else
                MsgBox("Invalid Details")
                Exit Sub
            End If
        Else
            MsgBox("Invalid Details")
            Exit Sub
        End If
    End Sub
End Class
