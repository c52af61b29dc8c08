' Resets the journal entry form and highlights combo boxes as they take focus. Cls clears the
' inputs and sets the entry date from the latest DateSession row for project 4, closing the form
' if there is none. It then rebuilds the grid header and entry row and the list view columns.
' Finally it either picks the only project and loads its active cash counters, or opens the
' project drop-down. The Enter handlers recolour the focused combo through BackColorSk, and the
' branch handler also drops its list.
Partial Public Class FrmJournal
    Inherits System.Windows.Forms.Form

    Private Sub Cls()
        ChkPettyCash.Checked = False
        CboTranType.Text = CboTranType.Items(1)
        ' The server date is only a fallback, replaced below when a session date exists.
        DtpDate.Value = Format(conset.ServerDate, "dd/MMM/yyyy")
        Dim DR As SqlClient.SqlDataReader
        DR = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        If DR.Read Then
            ' Max over no rows still returns one NULL row, and appending "" turns that DBNull into
            ' an empty string so it takes the failure branch.
            If Trim(DR!Dates & "") <> "" Then
                DtpDate.Value = Format(DR!Dates, "dd/MMM/yyyy")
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
        ' Me.Close does not leave this method, so the reader is still closed and the rest of Cls
        ' still runs.
        DR.Close()
        With Msf
            .Rows.Count = 1
            .Cols.Count = 15
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "S.No" : .Cols(0).Width = 50
            .Item(.Row, 1) = "Credit A/c" : .Cols(1).Width = 200
            .Cols(1).Editor = CboSASubName
            .Item(.Row, 2) = "ID" : .Cols(2).Width = 75
            .Item(.Row, 3) = "Cell" : .Cols(3).Width = 100
            .Item(.Row, 4) = "Name" : .Cols(4).Width = 200
            .Item(.Row, 5) = "Staff" : .Cols(5).Width = 75
            .Cols(5).Editor = CboStaff
            .Item(.Row, 6) = "Remarks" : .Cols(6).Width = 175
            .Item(.Row, 7) = "Amount" : .Cols(7).Width = 75
            .Item(.Row, 8) = "NextDue" : .Cols(8).Width = 75
            .Cols(8).Editor = DtpDueDate
            .Item(.Row, 9) = "Chq.No" : .Cols(9).Width = 100
            .Item(.Row, 10) = "Chq.Date" : .Cols(10).Width = 75
            .Cols(10).Editor = DtpChqDate
            ' Columns 11 to 14 are hidden and hold codes behind the visible names.
            .Item(.Row, 11) = "AcCode" : .Cols(11).Visible = False
            .Item(.Row, 12) = "CusCode" : .Cols(12).Visible = False
            .Item(.Row, 13) = "StaffCode" : .Cols(13).Visible = False
            .Item(.Row, 14) = "StaffCusCode" : .Cols(14).Visible = False
            ' Adds the first blank entry row below the header and makes it current.
            .Rows.Count += 1
            .Row = .Rows.Count - 1
        End With
        With LstAdd
            .Clear()
            .Columns.Add("Nos", 35, HorizontalAlignment.Right)
            ' A width of 0 hides AcctCode while keeping its value in each item.
            .Columns.Add("AcctCode", 0, HorizontalAlignment.Right)
            .Columns.Add("Name", 300, HorizontalAlignment.Left)
            .Columns.Add("Amount", 75, HorizontalAlignment.Right)
            .Columns.Add("Remarks", 300, HorizontalAlignment.Right)
        End With
        TxtAmount.Text = ""
        If cboProject.Items.Count = 1 Then
            cboProject.Text = cboProject.Items(0)
            ' Single quotes in Node_ID are doubled so it stays inside the SQL string literal.
            CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and isnull(Node_id,'')='" & Replace(Trim(Node_ID), "'", "''") & "'", MainCon, "")
            If CboCashCounter.Items.Count > 0 Then CboCashCounter.Text = CboCashCounter.Items(0)
            ' Calls the KeyDown handler directly with E1 so its logic runs without a keypress.
            CboCashCounter_KeyDown(CboCashCounter, E1)
        Else
            cboProject.Focus()
            ' F4 opens the drop-down so the user must choose a project.
            SendKeys.Send("{F4}")
        End If

    End Sub
    Private Sub CboCashCounter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
        SendKeys.Send("{F4}")
    End Sub

    Private Sub CboBank_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBank.Enter
        BackColorSk(sender, 1)
    End Sub

End Class
