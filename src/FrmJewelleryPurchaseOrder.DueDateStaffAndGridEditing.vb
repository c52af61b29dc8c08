' Drives keyboard entry on the jewellery purchase order form, from the party and due date through
' the staff and manager combos to the item grid. Enter on the due date checks the party text,
' reads that customer's record into LstAddress through the shared MainForm.StrSql and
' MainForm.RSS, and moves focus to remarks. Enter then steps from staff to manager, and Enter on
' manager calls Save. F1 on either combo reloads its list of operators. While RadioShow is
' checked, the grid events discard edit keys; otherwise they filter keystrokes by column and call
' CalM to recalculate.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports System.Drawing.Printing
Partial Public Class FrmJewelleryPurchaseOrder
    Inherits System.Windows.Forms.Form

    Private Sub DtpDueDate_KeyDown(sender As Object, e As KeyEventArgs) Handles DtpDueDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Party text must hold a backtick, as in "name`code"; InStr returns 0 when none is
            ' present, so the entry is rejected and focus goes back to the party combo.
            If Val(InStr(Trim(CmbParty.Text), "`")) <= 0 Then
                MsgBox("Party Name Invalid")
                CmbParty.Focus()
                Exit Sub
            End If
            ' The customer code is the text after the backtick, trimmed and passed through Val:
            ' "Ravi Traders`125" gives 125, and a non-numeric suffix gives 0.
            MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty.Text, (InStr(Trim(CmbParty.Text), "`") + 1)))) & "", MainCon)
            ' Connection.State is a ConnectionState value whose Closed member is 0, so any other
            ' state closes the connection before it is reopened.
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            Dim b As String
            With LstAddress
                .Items.Clear()
                ' Items.Clear empties the rows, then Clear also removes the column headers, so
                ' nothing from a previous party remains.
                .Clear()
                ' r counts the customer rows read and is checked after the loop to detect a code
                ' with no match.
                r = 0
                Do While MainForm.RSS.Read
                    ' The list is wiped for every row, so if several customers share the code only
                    ' the last one's details remain, though r counts them all.
                    .Clear()
                    ' The customer name becomes the single column header, 500 pixels wide;
                    ' appending "" turns a DBNull field into an empty string for the test.
                    .Columns.Add(IIf(MainForm.RSS("cusname") & "" = "", "", MainForm.RSS("cusname")), 500, HorizontalAlignment.Left)
                    b = ""
                    ' Each field follows the same pattern: a null or empty value becomes "", and
                    ' only non-blank trimmed text is added, so missing fields leave no blank
                    ' lines.
                    b = IIf(MainForm.RSS("sof") & "" = "", "", MainForm.RSS("sof"))
                    If Trim(b) <> "" Then .Items.Add(Trim(b))
                    b = ""
                    b = IIf(MainForm.RSS("cof") & "" = "", "", MainForm.RSS("cof"))
                    If Trim(b) <> "" Then .Items.Add(Trim(b))
                    b = ""
                    b = IIf(MainForm.RSS("doorno") & "" = "", "", MainForm.RSS("doorno"))
                    If Trim(b) <> "" Then .Items.Add(Trim(b))
                    b = ""
                    b = IIf(MainForm.RSS("add1") & "" = "", "", MainForm.RSS("add1"))
                    If Trim(b) <> "" Then .Items.Add(Trim(b))
                    b = ""
                    b = IIf(MainForm.RSS("add2") & "" = "", "", MainForm.RSS("add2"))
                    If Trim(b) <> "" Then .Items.Add(Trim(b))
                    b = ""
                    b = IIf(MainForm.RSS("add3") & "" = "", "", MainForm.RSS("add3"))
                    If Trim(b) <> "" Then .Items.Add(Trim(b))
                    b = ""
                    b = IIf(MainForm.RSS("area") & "" = "", "", MainForm.RSS("area"))
                    If Trim(b) <> "" Then .Items.Add(Trim(b))
                    b = ""
                    ' City and pincode share one line, three spaces apart; if both are empty the
                    ' result is three spaces, which Trim reduces to "" and skips.
                    b = IIf(MainForm.RSS("city") & "" = "", "", MainForm.RSS("city")) & "   " & _
                    IIf(MainForm.RSS("pincode") & "" = "", "", MainForm.RSS("pincode"))
                    If Trim(b) <> "" Then .Items.Add(Trim(b))
                    b = ""
                    b = IIf(MainForm.RSS("phone") & "" = "", "", MainForm.RSS("phone"))
                    If Trim(b) <> "" Then .Items.Add(Trim(b))
                    b = ""
                    b = IIf(MainForm.RSS("cell") & "" = "", "", MainForm.RSS("cell"))
                    If Trim(b) <> "" Then .Items.Add(Trim(b))
                    b = ""
                    b = IIf(MainForm.RSS("PanNo") & "" = "", "", MainForm.RSS("PanNo"))
                    If Trim(b) <> "" Then .Items.Add("Pan No : " & Trim(b))
                    b = ""
                    b = IIf(MainForm.RSS("TinNo") & "" = "", "", MainForm.RSS("TinNo"))
                    If Trim(b) <> "" Then .Items.Add("Tin No : " & Trim(b))
                    b = ""
                    ' The account number, with its "A/c No" label, is appended only when BankAcNo
                    ' has a value; a bank name alone still makes a line.
                    b = IIf(MainForm.RSS("BankName") & "" = "", "", MainForm.RSS("BankName")) & IIf(MainForm.RSS("BankAcNo") & "" = "", "", "  A/c No " & MainForm.RSS("BankAcNo"))
                    If Trim(b) <> "" Then .Items.Add(Trim(b))
                    b = ""
                    b = IIf(MainForm.RSS("IFSCCODE") & "" = "", "", "IFSC : " & MainForm.RSS("IFSCCODE"))
                    If Trim(b) <> "" Then .Items.Add(Trim(b))
                    b = ""
                    b = IIf(MainForm.RSS("contactperson") & "" = "", "", "Contact   : " & MainForm.RSS("contactperson"))
                    If Trim(b) <> "" Then .Items.Add(Trim(b))
                    b = ""
                    b = IIf(MainForm.RSS("contactpersoncell") & "" = "", "", "ContactNo : " & MainForm.RSS("contactpersoncell"))
                    If Trim(b) <> "" Then .Items.Add(Trim(b))
                    r = r + 1
                Loop
                ' Exiting here keeps focus on the due date, so the user cannot move on to remarks
                ' until the code matches a customer.
                If r = 0 Then MsgBox("Party Name Invalid") : Exit Sub
            End With
            TxtRemarks.Focus()
        End If
    End Sub
    Private Sub DtpDueDate_ValueChanged(sender As Object, e As EventArgs) Handles DtpDueDate.ValueChanged

    End Sub
    Private Sub CboStaff_Enter(sender As Object, e As EventArgs) Handles CboStaff.Enter
        ' BackColorSk is called with 1 on Enter and with 0 on Leave for both staff and manager
        ' combos.
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboStaff_KeyDown(sender As Object, e As KeyEventArgs) Handles CboStaff.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves from staff to manager, whose own Enter handler saves the order.
            CboManager.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' For these five company codes, F1 lists only active, non-retired operators who have
            ' an open, non-deleted department entry in the selected branch, plus every operator
            ' with OperLevel 'Y'. The branch code is taken from CboBranch's text after the
            ' backtick, in the same way as the party code.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
                Me.CboStaff = CType(FillComboBox1(CboStaff, "Select OperName Name,Oper_Code code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' and isnull(Oper_Code,0) in (Select distinct Oper_Code from OperDepartMent where Branch in(" & Val(Trim(Mid(CboBranch.Text, (InStr(Trim(CboBranch.Text), "`") + 1)))) & ")  and isnull(EndDate,'')='' and isnull(De,'')<>'Y' union Select Distinct Oper_Code from Operator where isnull(OperLevel,'')='Y') order by OperName", MainCon, "", 1), ComboBox)
            Else
                ' For every other company code, F1 lists all operators not marked deleted or
                ' retired, sorted by name.
                Me.CboStaff = CType(FillComboBox1(CboStaff, "Select OperName Name,Oper_Code code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' order by OperName", MainCon, "", 1), ComboBox)
            End If
        End If
    End Sub

    Private Sub CboStaff_Leave(sender As Object, e As EventArgs) Handles CboStaff.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboStaff_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboStaff.SelectedIndexChanged

    End Sub

    Private Sub CboManager_Enter(sender As Object, e As EventArgs) Handles CboManager.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboManager_KeyDown(sender As Object, e As KeyEventArgs) Handles CboManager.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter on the manager combo is the last step of entry and calls Save directly.
            Save()

        ElseIf e.KeyCode = Keys.F1 Then
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
                ' Same branch-filtered query as for the staff combo.
                Me.CboManager = CType(FillComboBox1(CboManager, "Select OperName Name,Oper_Code code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' and isnull(Oper_Code,0) in (Select distinct Oper_Code from OperDepartMent where Branch in(" & Val(Trim(Mid(CboBranch.Text, (InStr(Trim(CboBranch.Text), "`") + 1)))) & ")  and isnull(EndDate,'')='' and isnull(De,'')<>'Y' union Select Distinct Oper_Code from Operator where isnull(OperLevel,'')='Y') order by OperName", MainCon, "", 1), ComboBox)
            Else
                Me.CboManager = CType(FillComboBox1(CboManager, "Select OperName Name,Oper_Code code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' order by OperName", MainCon, "", 1), ComboBox)
            End If
        End If
    End Sub
    Private Sub CboManager_Leave(sender As Object, e As EventArgs) Handles CboManager.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboManager_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboManager.SelectedIndexChanged

    End Sub
    Private Sub Msf_KeyDownEdit(sender As Object, e As KeyEditEventArgs) Handles Msf.KeyDownEdit
        If RadioShow.Checked = True Then
            ' Setting Handled discards the key, so the grid cannot be edited while RadioShow is
            ' checked.
            e.Handled = True
        Else
            With Msf
                ' Return in the last column recalculates, refocuses the grid and passes E1 to
                ' Msf_KeyDown; the key is left unhandled here, whereas Return in any other column
                ' is marked handled before being passed on.
                If e.KeyCode = Keys.Return And .Col = .Cols.Count - 1 Then
                    CalM()
                    Msf.Focus()
                    Msf_KeyDown(Msf, E1)
                ElseIf e.KeyCode = Keys.Return And .Col <> .Cols.Count - 1 Then
                    CalM()
                    e.Handled = True
                    Msf.Focus()
                    Msf_KeyDown(Msf, E1)
                ' In columns 7 and 8 every key other than Return is discarded after recalculating,
                ' so the editor never takes typed input there.
                ElseIf .Col = 7 Or .Col = 8 Then
                    CalM()
                    e.Handled = True
                Else
                    CalM()
                End If
            End With
        End If
    End Sub

    Private Sub Msf_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress

    End Sub

    Private Sub Msf_KeyPressEdit(sender As Object, e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles Msf.KeyPressEdit
        If RadioShow.Checked = True Then
            e.Handled = True
        Else
            With Msf
                ' Columns 1 and 13 accept any character, so free text can be entered there.
                If .Col = 1 Then
                    CalM()
                ElseIf .Col = 13 Then
                    CalM()
                ElseIf .Col = 7 Or .Col = 8 Then
                    CalM()
                    e.Handled = True
                Else
                    ' Other columns accept only digits, backspace (code 8) and '.'; for example,
                    ' "12.5" goes through but "a" is dropped. A second '.' is not blocked.
                    If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Chr(Asc(e.KeyChar)) = "." Then
                        e.Handled = True
                    End If
                    CalM()
                End If
            End With
        End If
    End Sub

    Private Sub Msf_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Msf.MouseDoubleClick
        ' A double-click always calls FillProduct, whether or not RadioShow is checked.
        FillProduct()
    End Sub
End Class
