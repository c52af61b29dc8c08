' Loads this purchase-order form, fills its lookup lists and handles keyboard entry in its grids.
' The load handler reports the current session date, then fills the metal, branch, cash-counter,
' party, manager, staff and category lists, and closes the form if there is no branch or cash
' counter. The print handler writes fields of the selected MsfShow row to a text file and then
' calls RecPrint. Choosing a row in the MsfSaProduct picker copies it into Msf and passes the same
' Enter key on to Msf_KeyDown, which adds rows, moves between columns, deletes rows and
' recalculates.
Imports System.Data.SqlClient
Partial Public Class FrmJewelleryPurchaseOrder
    Inherits System.Windows.Forms.Form

    Private Sub FrmJewelleryPurchaseOrder_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650
        Dim DR As SqlDataReader
        ' Max with no GROUP BY returns a NULL date when no session row matches, so the blank check
        ' below is what reports that case.
        DR = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        If DR.Read = True Then
            If Trim(DR!Dates & "") <> "" Then
                MsgBox("Current Date is " & Format(DR!Dates, "dd/MMM/yyyy"))
            Else
                MsgBox("Date Session Failed")
            End If
        Else
            MsgBox("Date Session Failed")
        End If
        ' The reader is closed before TranCon is queried again for the party list further down.
        DR.Close()
        CboMetal = FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal where isnull(Active,'')<>'N' Order by Name", MainCon, "")
        ' Single quotes are doubled so the company code can sit inside a SQL string literal.
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and CompCode='" & Replace(Trim(compcode), "'", "''") & "'", MainCon, "")
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_ID), "'", "''") & "'", MainCon, "")
        ' Me.Close does not end this handler, so Exit Sub is needed to stop the remaining lists
        ' from loading.
        If CboBranch.Items.Count > 0 Then CboBranch.Text = CboBranch.Items(0) Else MsgBox("Branch Name Empty") : Me.Close() : Exit Sub
        If CboCashCounter.Items.Count > 0 Then CboCashCounter.Text = CboCashCounter.Items(0) Else MsgBox("CashCounter Empty") : Me.Close() : Exit Sub
        ' CboCategory is filled only further down, so this filter uses whatever text that box
        ' holds now; if it is blank, the category clause is dropped. The party list is also
        ' limited to heads whose metal code matches the selected metal name.
        CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' " & IIf(Trim(CboCategory.Text) = "", "", " and isnull(B.Category,'')='" & Replace(Trim(CboCategory.Text), "'", "''") & "'") & " and isnull(A.Metals,'')=(Select Top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') Order By B.CusName", TranCon, "", 1)
        If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
            ' For these company codes, managers are limited to operators with an open, undeleted
            ' department entry in the chosen branch, plus every operator with OperLevel 'Y'. The
            ' branch number is the text after the backtick: for "Main`12", InStr gives 5, Mid
            ' starts at 6 and Val gives 12.
            CboManager = FillComboBox1(CboManager, "Select OperName Name,Oper_Code code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' and isnull(Oper_Code,0) in (Select distinct Oper_Code from OperDepartMent where Branch in(" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ")  and isnull(EndDate,'')='' and isnull(De,'')<>'Y' union Select Distinct Oper_Code from Operator where isnull(OperLevel,'')='Y') order by OperName", MainCon, "", 1)
        Else
            CboManager = FillComboBox1(CboManager, "Select OperName Name,Oper_Code code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' order by OperName", MainCon, "", 1)
        End If

        If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
            ' Staff follow the same branch rule as managers.
            CboStaff = FillComboBox1(CboStaff, "Select OperName Name,Oper_Code code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' and isnull(Oper_Code,0) in (Select distinct Oper_Code from OperDepartMent where Branch in(" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ")  and isnull(EndDate,'')='' and isnull(De,'')<>'Y' union Select Distinct Oper_Code from Operator where isnull(OperLevel,'')='Y') order by OperName", MainCon, "", 1)
        Else
            CboStaff = FillComboBox1(CboStaff, "Select OperName Name,Oper_Code code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' order by OperName", MainCon, "", 1)
        End If

        CboCategory = FillComboBoxNormal(CboCategory, "Select Distinct Category Name from Customer where isnull(de,'')<>'Y' and CusCode in(Select CusCode from " & TRANDB & ".Dbo.AcHeadMaster where isnull(de,'')<>'Y') Order by Name", MainCon, "")
        SkTimer.Enabled = True
        ' The programmatic click runs the RadioNew handlers as if the user had chosen that option.
        RadioNew.PerformClick()
    End Sub

    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        With MsfShow
            ' Any error from here on goes to L1, which closes file 1 and shows the error message.
            On Error GoTo L1
            FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            ' Each label is padded to 12 characters so the colons line up: "RefNo" plus 7 spaces,
            ' "RecIssNo" plus 4, "YearControl" plus 1.
            PrintLine(1, "RefNo" & Space(7) & ":" & Val(.Item(.Row, "RefNo") & ""))
            PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(.Item(.Row, "PoNo") & ""))
            PrintLine(1, "BillType" & Space(4) & ":" & "I")
            PrintLine(1, "YearControl" & Space(1) & ":" & Trim(.Item(.Row, "YearControl") & ""))
            PrintLine(1, "BillDate" & Space(4) & ":" & Format(.Item(.Row, "RDate"), "dd/MMM/yyyy"))
            ' The file is closed before RecPrint so that its contents are written out first.
            FileClose(1)
            RecPrint()
            Exit Sub
        End With
L1:
        FileClose(1)
        MsgBox(Err.Description)
    End Sub
    Private Sub MsfSaProduct_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSaProduct.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfSaProduct.Visible = False
            Exit Sub
        End If
        If e.KeyCode = Keys.Enter Then
            ' Picker columns 1, 3, 6, 7 and 8 go into grid columns 1 to 5. The numeric ones pass
            ' through Val, so a blank cell becomes 0.
            Msf.Item(Msf.Row, 1) = MsfSaProduct.Item(MsfSaProduct.Row, 1) & ""
            Msf.Item(Msf.Row, 2) = Val(MsfSaProduct.Item(MsfSaProduct.Row, 3) & "")
            Msf.Item(Msf.Row, 3) = Val(MsfSaProduct.Item(MsfSaProduct.Row, 6) & "")
            Msf.Item(Msf.Row, 4) = Trim(MsfSaProduct.Item(MsfSaProduct.Row, 7) & "")
            Msf.Item(Msf.Row, 5) = Trim(MsfSaProduct.Item(MsfSaProduct.Row, 8) & "")
            ' The grid is filled before the Enter key is forwarded, so CalM in Msf_KeyDown already
            ' sees the copied values.
            Msf_KeyDown(Msf, e)
            Msf.Focus()
            MsfSaProduct.Visible = False
        End If
    End Sub
    Private Sub Msf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Msf.Click
    End Sub
    Private Sub Msf_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        With Msf
            ' In show mode only Up and Down are left unhandled; every other key is marked handled.
            If RadioShow.Checked = True Then
                If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then
                Else
                    e.Handled = True
                End If
            Else
                ' A count of 1 means the grid holds only its header row, so Enter adds the first
                ' data row.
                If e.KeyCode = Keys.Enter And .Rows.Count = 1 Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    SnoFill(Msf)
                    .Col = 1
                    .Focus()
                ElseIf e.KeyCode = Keys.F3 Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    SnoFill(Msf)
                    .Col = 1
                    .Focus()
                ElseIf e.KeyCode = Keys.Enter And .Col = .Cols.Count - 1 And .Row = .Rows.Count - 1 And Val((.Item(.Row, 3) & "")) > 0 And Val((.Item(.Row, 7) & "")) > 0 Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    SnoFill(Msf)
                    .Col = 1
                    .Focus()
                ElseIf e.KeyCode = Keys.Enter And .Col = 1 Then
                    CalM()
                    .Col = 6
                    .Focus()
                ElseIf e.KeyCode = Keys.Enter And .Col = 6 Then
                    CalM()
                    .Col = 9
                    .Focus()
                ElseIf e.KeyCode = Keys.Enter And .Col <> .Cols.Count - 1 Then
                    e.Handled = True
                    CalM()
                    .Row = .Row
                    .Col = .Col + 1
                    .Focus()
                ElseIf e.KeyCode = Keys.Enter And .Col = .Cols.Count - 1 Then
                    e.Handled = True
                    ' A new row is added only from the last row; from any other row the cursor
                    ' just moves down.
                    If .Row = .Rows.Count - 1 Then .Rows.Count = .Rows.Count + 1
                    SnoFill(Msf)
                    .Row = .Row + 1
                    .Col = 1
                    .Focus()
                ElseIf e.KeyCode = Keys.Delete Or e.KeyCode = Keys.D And e.Modifiers = Keys.Alt Then
                    .Rows.Remove(.Row)
                    SnoFill(Msf)
                    CalC()
                ElseIf e.KeyCode = Keys.Escape Then
                    ' Escape recalculates and leaves the grid for the staff box.
                    CalM()
                    CboStaff.Focus()
                Else
                    CalM()
                End If
            End If
        End With
    End Sub
    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged
    End Sub
    Private Sub CboDelivery_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDelivery.Enter
        BackColorSk(sender, 1)
    End Sub
End Class
