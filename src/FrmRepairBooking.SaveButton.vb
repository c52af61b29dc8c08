' Validates a repair booking before it is saved. It first resolves the staff short name to an
' operator code, then resolves the customer ID into the name, phone, address list and code fields,
' and then repeats the staff check against a longer list of exempt company codes. Only after all
' of these pass does it run Calc() and require grid rows and a nonzero weight before calling
' save(). Any failed check shows a message and leaves the handler without saving.
Imports System.Data.SqlClient
Partial Public Class FrmRepairBooking
    Inherits System.Windows.Forms.Form

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' SalManCod is reset so that a value from an earlier click cannot pass the later <= 0
        ' test.
        SalManCod = 0
        If Trim(TxtStaffName.Text) = "" Then
            ' For these company codes a blank staff name is allowed. All of them also appear in
            ' the second, longer list below. A code that appears only in the second list, such as
            ' SRRG0, is still stopped here when the staff name is blank.
            If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
            Else
                MsgBox("Invalid Staff Name")
                TxtStaffName.Focus()
                Exit Sub
            End If
        Else
            Dim SalMast As SqlDataReader
            ' Doubling single quotes keeps the name inside the SQL literal, so A'B is sent as
            ' A''B. The operator must not be flagged as deleted (de) or retired (Retd).
            SalMast = SKDATA("Select * from Operator where Oper_ShName='" & Replace(Trim(TxtStaffName.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' ", MainCon)
            If SalMast.Read Then
                ' A null or non-numeric Oper_Code becomes "" and then Val gives 0. That operator
                ' then fails the <= 0 check below unless the company code is exempt.
                SalManCod = Val(SalMast!Oper_Code & "")
            Else
                MsgBox("Invalid Staff Name Kindly Check")
                Exit Sub
            End If
        End If
        If Val(SalManCod) <= 0 Then
            If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
            Else
                MsgBox("Invalid Staff Name")
                Exit Sub
            End If
        End If
        If Trim(TxtCusID.Text) = "" Then
            ' The customer ID is required only for these four company codes. For any other
            ' company, a blank ID skips the customer lookup entirely.
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                MsgBox("Invalid CustomerID")
                TxtCusID.Focus()
                Exit Sub
            End If
        Else
            Dim CusMast As SqlDataReader
            ' The ID is matched against customer.Oper_ShName. The match is rejected if that
            ' customer's name or short name is empty or the customer is marked deleted.
            CusMast = SKDATA("Select * from customer where Oper_ShName='" & Replace(Trim(TxtCusID.Text), "'", "''") & "' and isnull(CusName,'')<>'' and isnull(Oper_ShName,'')<>'' and isnull(de,'')<>'Y'", MainCon)
            If CusMast.Read Then
                TxtCell.Text = Trim(CusMast!Cell & "")
                ' A salutation gets a period before the name, so Mr and Name become "Mr.Name".
                ' With no salutation, only the name is shown.
                TxtNames.Text = IIf(Trim(CusMast!Salutation & "") = "", "", Trim(CusMast!Salutation & "") & ".") & Trim(CusMast!CusName & "")

                ' AddressView is False only while TxtName is written and is then set to True. It
                ' ends True whatever value it held before.
                AddressView = False
                TxtName.Text = Trim(CusMast!CusName & "")
                AddressView = True

                cusflx.Visible = False
                With LstAddress
                    Dim StrAdd As String
                    ' The list is rebuilt from scratch each time, and each part is added only when
                    ' it is non-blank.
                    .Items.Clear()
                    StrAdd = ""
                    StrAdd = Trim(CusMast!Sof & "")
                    If Not (Trim(StrAdd) = "") Then .Items.Add(StrAdd)
                    StrAdd = Trim(CusMast!DoorNo & "")
                    ' With DoorNo 12 and Add1 Main St the line reads "12, Main St". With DoorNo
                    ' blank, the line is just Add1.
                    If Not (Trim(StrAdd) = "") Then StrAdd = StrAdd & ", "
                    StrAdd = StrAdd & Trim(CusMast!Add1 & "")
                    If Not (Trim(StrAdd) = "") Then .Items.Add(StrAdd)
                    StrAdd = Trim(CusMast!Add2 & "")
                    If Not (Trim(StrAdd) = "") Then .Items.Add(StrAdd)
                    StrAdd = Trim(CusMast!Add3 & "")
                    If Not (Trim(StrAdd) = "") Then .Items.Add(StrAdd)
                    StrAdd = Trim(CusMast!Area & "")
                    If Not (Trim(StrAdd) = "") Then .Items.Add(StrAdd)
                    ' City X with no pincode adds "X " with a trailing space. If both are blank,
                    ' the value " " trims to empty and no line is added.
                    StrAdd = Trim(CusMast!City & "") & " " & Trim(CusMast!Pincode & "")
                    If Not (Trim(StrAdd) = "") Then .Items.Add(StrAdd)
                    StrAdd = Trim(CusMast!Phone & "")
                    If Not (Trim(StrAdd) = "") Then .Items.Add(StrAdd)
                    StrAdd = Trim(CusMast!Cell & "")
                    If Not (Trim(StrAdd) = "") Then .Items.Add(StrAdd)
                    StrAdd = Trim(CusMast!Email & "")
                    If Not (Trim(StrAdd) = "") Then .Items.Add(StrAdd)
                    StrAdd = Trim(CusMast!TinNo & "")
                    If Not (Trim(StrAdd) = "") Then .Items.Add(StrAdd)
                    StrAdd = Trim(CusMast!PanNo & "")
                    If Not (Trim(StrAdd) = "") Then .Items.Add(StrAdd)
                    StrAdd = Trim(CusMast!GstNos & "")
                    If Not (Trim(StrAdd) = "") Then .Items.Add(StrAdd)
                    ' Val turns a null or non-numeric Cuscode into 0.
                    TxtCusCode.Text = Val(CusMast!Cuscode & "")
                End With
            Else
                MsgBox("Invalid Customer")
                Exit Sub
            End If
        End If
        ' This second staff pass repeats the lookup. A blank staff name is accepted here for every
        ' code in the longer list.
        SalManCod = 0
        If Trim(TxtStaffName.Text) = "" Then
            If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then
            Else
                MsgBox("Invalid Staff Name")
                TxtStaffName.Focus()
                Exit Sub
            End If
        Else
            Dim SalMast As SqlDataReader
            SalMast = SKDATA("Select * from Operator where Oper_ShName='" & Replace(Trim(TxtStaffName.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' ", MainCon)
            If SalMast.Read Then
                SalManCod = Val(SalMast!Oper_Code & "")
            Else
                MsgBox("Invalid Staff Name Kindly Check")
                Exit Sub
            End If
        End If
        If Val(SalManCod) <= 0 Then
            If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then
            Else
                MsgBox("Invalid Staff Name")
                Exit Sub
            End If
        End If
        ' Calc() runs before the row and weight checks, so those checks read the grid and
        ' TxtWeight after it.
        Calc()
        ' The grid needs more than one row to save, so a single row is refused. TxtWeight must
        ' give a nonzero Val: "abc" gives 0 and is refused, while negative values pass.
        If MsfSA.Rows.Count > 1 Then
            If Val(TxtWeight.Text) <> 0 Then
                save()
            Else
                MsgBox("Invalid Details")
            End If
        Else
            MsgBox("Invalid Details")
        End If
    End Sub
End Class
