' Validates and resolves the customer and staff entered on the repair estimate form, then hands
' off to Calc and save. The save button's handler runs its checks in a fixed order: the Show
' option, then the customer, then the staff member, then the grid and weight. Each failed check
' shows a message box and exits without saving. The customer lookup fills the cell, name and
' address controls and writes back the customer code. The staff lookup sets the shared SalManCod
' that later steps read.
Imports C1.Win.C1FlexGrid
Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports System.IO.Stream

Partial Public Class FrmRepairEstimate
    Inherits System.Windows.Forms.Form

#Region " Windows Form DESIGNER "

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click

        ' rs5 is reused for the customer query and then for the operator query; only the first row
        ' of each result is read.
        Dim rs5 As SqlDataReader
        Dim Addr As String

        ' When the Show option is selected, saving is refused outright.
        If RadioShow.Checked = True Then
            MsgBox("You Are Select Show Option", MsgBoxStyle.OkOnly)


            Exit Sub
        End If

        ' A blank short-name box falls back to the numeric code; Val gives 0 for blank, "0" or
        ' text such as "abc", so any of these is rejected.
        If Trim(TxtCusID.Text) = "" Then
            If Val(TxtCusCode.Text) <> 0 Then
                rs5 = SKDATA("Select * from customer where CusCode=" & Val(TxtCusCode.Text) & " and isnull(CusName,'')<>'' and isnull(de,'')<>'Y'", MainCon)
            Else
                MsgBox("Invalid CustomerID")
                TxtCusID.Focus()
                Exit Sub
            End If
        Else
            ' Quotes are doubled so a short name such as O'Neil is matched literally; rows with an
            ' empty name or short name, or with de set to 'Y', are excluded.
            rs5 = SKDATA("Select * from customer where Oper_ShName='" & Replace(Trim(TxtCusID.Text), "'", "''") & "' and isnull(CusName,'')<>'' and isnull(Oper_ShName,'')<>'' and isnull(de,'')<>'Y'", MainCon)
        End If
        ' If several customers share the short name, the first row returned wins.
        If rs5.Read Then
            TxtCell.Text = Trim(rs5.Item("Cell") & "")
            TxtNames.Text = Trim(rs5.Item("CusName") & "")

            With LstAddress
                ' The list is cleared and rebuilt so no lines from a previous customer remain;
                ' each non-blank field becomes its own line, in this order.
                .Items.Clear()
                Addr = ""
                Addr = Trim(rs5.Item("Sof") & "")
                If Trim(Addr) <> "" Then .Items.Add(Addr)

                ' DoorNo and Add1 share one line: "12" and "Main St" give "12, Main St", and a
                ' blank DoorNo leaves just Add1.
                Addr = Trim(rs5.Item("DoorNo") & "")
                If Trim(Addr) <> "" Then
                    Addr = Addr & ", "
                End If
                Addr = Addr & Trim(rs5.Item("Add1") & "")
                If Trim(Addr) <> "" Then .Items.Add(Addr)

                Addr = Trim(rs5.Item("Add2") & "")
                If Trim(Addr) <> "" Then .Items.Add(Addr)
                Addr = Trim(rs5.Item("Add3") & "")
                If Trim(Addr) <> "" Then .Items.Add(Addr)
                Addr = Trim(rs5.Item("Area") & "")
                If Trim(Addr) <> "" Then .Items.Add(Addr)
                ' City and Pincode are joined by a space; if both are blank the result " " trims
                ' to empty, so no line is added.
                Addr = Trim(rs5.Item("City") & "") & " " & Trim(rs5.Item("Pincode") & "")
                If Trim(Addr) <> "" Then .Items.Add(Addr)
                Addr = Trim(rs5.Item("Phone") & "")
                If Trim(Addr) <> "" Then .Items.Add(Addr)
                Addr = Trim(rs5.Item("Cell") & "")
                If Trim(Addr) <> "" Then .Items.Add(Addr)
                Addr = Trim(rs5.Item("Email") & "")
                If Trim(Addr) <> "" Then .Items.Add(Addr)
                Addr = Trim(rs5.Item("TinNo") & "")
                If Trim(Addr) <> "" Then .Items.Add(Addr)
                Addr = Trim(rs5.Item("PanNo") & "")
                If Trim(Addr) <> "" Then .Items.Add(Addr)
                Addr = Trim(rs5.Item("GstNos") & "")
                If Trim(Addr) <> "" Then .Items.Add(Addr)

                ' The resolved code is written back, so later steps see it even when the customer
                ' was found by short name.
                TxtCusCode.Text = Val(rs5.Item("Cuscode") & "")

            End With
        Else
            MsgBox("Invalid Customer")
            Exit Sub
        End If

        ' Reset so a staff code from an earlier click cannot carry over.
        SalManCod = 0
        If Trim(TxtStaffName.Text) = "" Then
            ' For the company codes listed here, a blank staff name is allowed and SalManCod stays
            ' 0.
            If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" _
            Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" _
            Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" _
            Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" _
            Or UCase(Trim(compcode)) = "SRRQ0" _
            Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" _
            Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" _
            Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" _
            Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" _
            Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" _
            Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" _
            Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" _
            Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" _
            Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" _
            Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then

            Else
                MsgBox("Invalid Staff Name")
                TxtStaffName.Focus()
                Exit Sub
            End If
        Else
            ' The operator must not be flagged deleted (de) or retired (Retd).
            rs5 = SKDATA("Select * from Operator where Oper_ShName='" & Replace(Trim(TxtStaffName.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' ", MainCon)
            If rs5.Read Then
                SalManCod = Val(rs5.Item("Oper_Code") & "")
            Else
                MsgBox("Invalid Staff Name Kindly Check")
                Exit Sub
            End If
        End If

        ' This check also catches an operator row whose Oper_Code is 0 or non-numeric; the same
        ' company list permits a zero code.
        If Val(SalManCod) <= 0 Then
            If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" _
            Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" _
            Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" _
            Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" _
            Or UCase(Trim(compcode)) = "SRRQ0" _
            Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" _
            Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" _
            Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" _
            Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" _
            Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" _
            Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" _
            Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" _
            Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" _
            Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" _
            Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then

            Else
                MsgBox("Invalid Staff Name")
                Exit Sub
            End If
        End If

        ' Calc runs before the grid and weight checks; a grid with only one row is rejected.
        Calc()
        If MsfSA.Rows.Count > 1 Then
            ' A blank, "0" or non-numeric weight all give 0 from Val and block the save.
            If Val(TxtWeight.Text) <> 0 Then
                Call save()
            Else
                MsgBox("Invalid Details")
            End If
        Else
            MsgBox("Invalid Details")
        End If




    End Sub


#End Region

End Class
