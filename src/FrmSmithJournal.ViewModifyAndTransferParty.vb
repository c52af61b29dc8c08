' Lists purchase and issue entries from dpurchase for the chosen date range in the DataProduct
' grid, lets the user mark a listed entry deleted, and checks the party picked for a transfer.
' Views rebuilds a report table named with a Node_ID suffix, reads it back sorted and binds it to
' the grid. Both radio buttons and the delete handler call Views, so the grid shows the table as
' rebuilt at that moment. The party and category combos fill their lists on F1 and call
' BackColorSk on Enter and Leave.
Partial Public Class FrmSmithJournal
    Inherits System.Windows.Forms.Form

    Private Sub RadioShow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioShow.CheckedChanged

    End Sub

    Private Sub RadioShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioShow.Click
        Call Views()
    End Sub
    Private Sub Views()
        Dim ADOR As SqlClient.SqlDataAdapter
        Dim ADODS As DataSet
        Dim tempAcc As Double
        tempAcc = Val(SKPARAMCONTROL("DTRANSFERACCODE", "ParamLong"))
        ' SKCLEAR gets the same per-node table name used below, because a SQL Server SELECT INTO
        ' cannot create a table that already exists.
        Call SKCLEAR("SMITHJOURNAL" & Node_ID, RepTranCon)
        ' Copies rows in the From–To range whose de is not Y, with null counted as not deleted,
        ' into the report database. Node_ID in the name keeps each node's copy apart.
        Call SKCREATE("Select Convert(varchar,RDate,103) Dates,RecIssNo,C.CusName,RecIss,Amount,Weight,Rate,Remarks,RefNo,BillNo,BillDate,ChqNo,Chqdate,YearControl,D.ProjectCode,D.Branch,IssBranch,Node_ID,RecIssType,D.De,D.Cuscode,RDate  into " & RepTranDB & ".Dbo.SMITHJOURNAL" & Node_ID & " from dpurchase d inner join " & MAINDB & ".dbo.Customer C on C.Cuscode=D.Cuscode where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(d.de,'')<>'Y' ", TranCon)

        ' Reads the copy back in YearControl, RefNo, RecIssNo order, so the grid order does not
        ' depend on how the SELECT INTO stored the rows.
        ADOR = New SqlClient.SqlDataAdapter("select * from SMITHJOURNAL" & Node_ID & " order by YearControl,RefNo,RecIssNo", RepTranCon)
        ADODS = New DataSet
        ADOR.Fill(ADODS, "SMITHJOURNAL" & Node_ID)
        With DataProduct.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            .BackColor = Color.Yellow
            .ForeColor = Color.Red
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With

        With DataProduct
            ' Clearing DataSource first makes the grid build its columns again from the new table.
            .DataSource = Nothing
            .Visible = True
            .DataSource = ADODS.Tables("SMITHJOURNAL" & Node_ID)
            .Refresh()
            ' Column positions follow the select list above: Dates, RecIssNo, CusName, RecIss,
            ' Amount, Weight, Rate and Remarks take these widths.
            .Columns(0).Width = 75
            .Columns(1).Width = 75
            .Columns(2).Width = 250
            .Columns(3).Width = 50
            .Columns(4).Width = 100
            .Columns(5).Width = 100
            .Columns(6).Width = 100
            .Columns(7).Width = 100

            Dim colCol As Integer
            colCol = 0
            ' Columns from RefNo onward are hidden but stay bound, so the delete handler can still
            ' read RefNo, YearControl, De and RDate by name.
            For colCol = 8 To .ColumnCount - 1 Step 1
                .Columns(colCol).Visible = False
            Next
            .Focus()

        End With
    End Sub


    Private Sub RadioModify_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioModify.CheckedChanged

    End Sub

    Private Sub RadioModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioModify.Click
        Call Views()
    End Sub

    Private Sub DataProduct_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataProduct.KeyDown
        Dim chk As Boolean
        Dim StrSql As String

        ' The Delete key does anything only in modify mode.
        If e.KeyCode = Keys.Delete And RadioModify.Checked = True Then
            If MsgBox("Do You Confirm Delete", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                With DataProduct
                    ' Reads the hidden De column of the current row. A row already marked Y stops
                    ' here and nothing is updated.
                    If UCase(Trim(Convert.ToString(.Item("De", .CurrentRow.Index).Value))) = "Y" Then
                        MsgBox("Already Delete")
                        Exit Sub
                    End If
                    ' Marks the entry deleted rather than removing it: sets de to Y, clears
                    ' Transfered, and records the user code, date and time. The time parts are not
                    ' zero-padded, so it reads like 9:5:7. The row is matched on RecIssNo, RefNo,
                    ' YearControl and RDate.
                    StrSql = "Update Dpurchase set Transfered='',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(.Item("RecIssNo", .CurrentRow.Index).Value) & " and RefNo=" & Val(.Item("RefNo", .CurrentRow.Index).Value) & " and YearControl =" & Trim(.Item("YearControl", .CurrentRow.Index).Value) & " and Rdate='" & Format(.Item("RDate", .CurrentRow.Index).Value, "dd/MMM/yyyy") & "'"
                    chk = SKCREATE(StrSql, TranCon)
                    If chk = True Then
                        MsgBox("Delete Over")
                    Else
                        MsgBox("Failure")
                    End If
                    ' Reloads after success or failure. A deleted row drops out because Views
                    ' skips de = Y.
                    Call Views()
                End With
            End If
        End If
    End Sub

    Private Sub CmdWtRateConversion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdWtRateConversion.Click

    End Sub

    Private Sub CmbTransferParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbTransferParty.Enter
        ' Passes 1 here, and the Leave handler passes 0.
        Call BackColorSk(sender, 1)

    End Sub

    Private Sub CmbTransferParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbTransferParty.KeyDown
        Dim chk As Boolean
        Dim tAcc As Double
        If e.KeyCode = Keys.Enter Then
            ' The party code is the text after the backtick, so "Name `123" gives 123. With no
            ' backtick, InStr returns 0 and the whole text is read, which for a name gives 0 and
            ' is rejected.
            If Val(Trim(Mid(CmbTransferParty.Text, InStr(Trim(CmbTransferParty.Text), "`") + 1))) = 0 Then
                MsgBox("Party Name Invalid")
                CmbTransferParty.Focus()
            Else
                tAcc = 1
                ' The command and reader live on MainForm's StrSql and RSS.
                My.Forms.MainForm.StrSql = New SqlClient.SqlCommand("select * from AcHeadMaster where cuscode=" & Val(Trim(Mid(CmbTransferParty.Text, InStr(Trim(CmbTransferParty.Text), "`") + 1))), TranCon)

                ' Closes the connection if it is open, so the Open below starts from a closed
                ' state.
                If My.Forms.MainForm.StrSql.Connection.State <> ConnectionState.Closed Then My.Forms.MainForm.StrSql.Connection.Close()
                My.Forms.MainForm.StrSql.Connection.Open()
                Call My.Forms.MainForm.StrSql.ExecuteNonQuery()
                My.Forms.MainForm.RSS = My.Forms.MainForm.StrSql.ExecuteReader
                ' The party is valid if AcHeadMaster returns at least one row for the code.
                chk = My.Forms.MainForm.RSS.Read
                My.Forms.MainForm.RSS.Close()
                If chk = False Then
                    MsgBox("Party Name Invalid")
                    CmbTransferParty.Focus()
                Else
                    Button1.Focus()
                End If
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 lists parties that are not deleted in either table and whose Metals equals the
            ' first letter of CboMetal, with quotes doubled. The F4 keystroke then opens the list.
            CmbTransferParty = FillComboBox1(CmbTransferParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'')='" & Replace(Mid(Trim(CboMetal.Text), 1, 1), "'", "''") & "' Order By B.CusName", TranCon, "", 1)
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub CmbTransferParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbTransferParty.Leave
        Call BackColorSk(sender, 0)

    End Sub

    Private Sub CmbTransferParty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbTransferParty.SelectedIndexChanged

    End Sub

    Private Sub DataProduct_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataProduct.CellContentClick

    End Sub

    Private Sub CboCategory_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Enter
        Call BackColorSk(sender, 1)

    End Sub

    Private Sub CboCategory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCategory.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves on to CboConvertType.
            CboConvertType.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 lists each distinct Customer category containing SMITH, VENDOR, DEALER or
            ' CUSTOMER, read through MainCon.
            CboCategory = FillComboBoxNormal(CboCategory, "Select distinct Category Name from Customer where (Category like '%SMITH%' or Category like '%VENDOR%' or Category like '%DEALER%' or Category like '%CUSTOMER%') order by Name", MainCon, "")
            ' Selects the first category so the box is not left empty after a fill.
            If CboCategory.Items.Count > 0 Then CboCategory.Text = CboCategory.Items(0)
        End If
    End Sub

    Private Sub CboCategory_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Leave
        Call BackColorSk(sender, 0)

    End Sub

End Class
