' Resets the contra-entry form. Cls sets the voucher date from the latest date session for project
' code 4 and rebuilds the 15-column grid header, attaching editor controls to some columns. It
' also recreates the list view columns and, when only one project exists, loads the node's active
' cash counters and runs the cash counter KeyDown handler. The Enter handlers recolour the focused
' combo box.
Imports System.Data.SqlClient
Partial Public Class FrmContra
    Inherits System.Windows.Forms.Form

    Private Sub Cls()
        ChkPettyCash.Checked = False

        ' The server date is the fallback; a valid session date below overwrites it.
        DtpDate.Value = Format(conset.ServerDate, "dd/MMM/yyyy")
        Dim Reader As SqlDataReader
        Reader = conset.SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", conset.TranCon)
        If Reader.Read Then
            ' Appending "" turns a DBNull result into an empty string, so a NULL maximum date (no
            ' session rows) is treated as a failed session.
            If Trim(Reader.Item("Dates") & "") <> "" Then
                DtpDate.Value = Format(Reader.Item("Dates"), "dd/MMM/yyyy")
                DateValid = True
            Else
                MsgBox("Date Session Failed")
                DateValid = False
                Me.Close()
            End If
        Else
            MsgBox("Date Session Failed")
            Me.Close()
        End If
        Reader.Close()

        With Msf
            ' Cutting to one row discards previous entries and keeps only the header row, which is
            ' refilled below.
            .Rows.Count = 1
            .Cols.Count = 15

            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "S.No" : .Cols(0).Width = 50
            .Item(.Row, 1) = "Credit A/c" : .Cols(1).Width = 200 : .Cols(1).Editor = CboSASubName
            .Item(.Row, 2) = "ID" : .Cols(2).Width = 75
            .Item(.Row, 3) = "Cell" : .Cols(3).Width = 100
            .Item(.Row, 4) = "Name" : .Cols(4).Width = 200
            .Item(.Row, 5) = "Staff" : .Cols(5).Width = 75 : .Cols(5).Editor = CboStaff
            .Item(.Row, 6) = "Remarks" : .Cols(6).Width = 175
            .Item(.Row, 7) = "Amount" : .Cols(7).Width = 75
            .Item(.Row, 8) = "NextDue" : .Cols(8).Width = 75 : .Cols(8).Editor = DtpDueDate
            .Item(.Row, 9) = "Chq.No" : .Cols(9).Width = 100
            .Item(.Row, 10) = "Chq.Date" : .Cols(10).Width = 75 : .Cols(10).Editor = DtpChqDate
            ' Columns 11 to 14 are hidden but stay readable from the grid.
            .Item(.Row, 11) = "AcCode" : .Cols(11).Visible = False
            .Item(.Row, 12) = "CusCode" : .Cols(12).Visible = False
            .Item(.Row, 13) = "StaffCode" : .Cols(13).Visible = False
            .Item(.Row, 14) = "StaffCusCode" : .Cols(14).Visible = False
            ' Adds one empty data row after the header and makes it current.
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
        End With

        With LstAdd
            .Clear()
            .Columns.Add("Nos", 35, HorizontalAlignment.Right)
            ' A zero width keeps the account code in each item without showing it.
            .Columns.Add("AcctCode", 0, HorizontalAlignment.Right)
            .Columns.Add("Name", 300, HorizontalAlignment.Left)
            .Columns.Add("Amount", 75, HorizontalAlignment.Right)
            .Columns.Add("Remarks", 300, HorizontalAlignment.Right)
        End With
        TxtAmount.Text = ""
        If cboProject.Items.Count = 1 Then
            cboProject.Text = (cboProject.Items(0))
            ' Single quotes in Node_ID are doubled so the SQL literal stays intact.
            CboCashCounter = conset.FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and isnull(Node_id,'')='" & Replace(Trim(conset.Node_ID), "'", "''") & "'", conset.MainCon, "")
            If CboCashCounter.Items.Count > 0 Then CboCashCounter.Text = (CboCashCounter.Items(0))
            ' Calls the KeyDown handler directly, passing conset.E1 as its event arguments.
            CboCashCounter_KeyDown(CboCashCounter, conset.E1)
        Else
            cboProject.Focus()
            ' F4 drops the project list open.
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub CboCashCounter_Enter(sender As Object, e As EventArgs) Handles CboCashCounter.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBranch_Enter(sender As Object, e As EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
        ' F4 opens the branch list as soon as it gains focus.
        SendKeys.Send("{F4}")
    End Sub

    Private Sub CboBank_Enter(sender As Object, e As EventArgs) Handles CboBank.Enter
        BackColorSk(sender, 1)
    End Sub

End Class
