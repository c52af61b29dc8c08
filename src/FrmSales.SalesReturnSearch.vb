' Lets the sales form find earlier sales bills and bring them in as sales returns. The search
' button builds a query over the current transaction database's Sales table. When a previous-year
' database is set, it joins those rows with a union and fills the MsfSRDetails grid. In that grid
' the user marks rows with Space and confirms with Enter. Confirmed rows are checked against tags
' already in MsfSR, and FillValidateSR then passes each one to FillSR. A separate handler writes
' the DataView row under the cursor to a text file before ViewShow is called.
Imports System.Data.SqlClient

Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    Private Sub DataView_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DataView.RowEnter
        With DataView
            ' Nothing happens when the cursor enters the grid's last row; every other row writes
            ' the file below.
            If e.RowIndex = .Rows.Count - 1 Then

            Else
                ' ViewShowTF gates both the file write and the ViewShow call.
                If ViewShowTF = False Then
                    Exit Sub
                End If
                ' The file is rewritten on each row change, so it only ever holds the row most
                ' recently entered.
                FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                ' Each label is padded to twelve characters so the colons line up, for example
                ' "RefNo" plus seven spaces and "YearControl" plus one.
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(.Item("RefNo", e.RowIndex).Value))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(.Item("BillNo", e.RowIndex).Value))
                PrintLine(1, "BillType" & Space(4) & ":" & "I")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(.Item("YearControl", e.RowIndex).Value))
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(.Item("RDate", e.RowIndex).Value, "dd/MMM/yyyy"))
                FileClose(1)
                ViewShow()
            End If
        End With
    End Sub

    Private Sub cmdSR_Click(sender As Object, e As EventArgs) Handles cmdSR.Click
        Dim SRCon As SqlConnection
        Dim SRadp As SqlDataAdapter
        Dim SRds As DataSet
        Dim i As Integer
        Dim SQLStr As String
        With MsfSRDetails
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                ' Assigning the formatted string back to each picker drops any time part, so
                ' DateDiff below counts whole calendar days.
                DtpBillDate.Value = Format(DtpBillDate.Value, "dd/MMM/yyyy")
                DtpSRFrDate.Value = Format(DtpSRFrDate.Value, "dd/MMM/yyyy")
                ' The range counts both ends, so a search from the 1st to a bill date of the 8th
                ' gives 7 + 1 = 8 days and asks for the password. For these seven company codes,
                ' anything over seven days needs the supervisor password.
                If DateDiff(DateInterval.Day, DtpSRFrDate.Value, DtpBillDate.Value) + 1 > 7 Then
                    MsgMessage = "Enter the Password for Sales Return Days(" & DateDiff(DateInterval.Day, DtpSRFrDate.Value, DtpBillDate.Value) + 1 & ")"
                    MsgTitle = "R.Anand"
                    FrmMsgBox.TxtInput.PasswordChar = "*"
                    FrmMsgBox.TxtInput.Text = ""
                    MsgShow = "3"
                    ' FrmMsgBox reads MsgMessage, MsgTitle and MsgShow, and after the dialog
                    ' closes its input comes back in MsgReturn.
                    FrmMsgBox.ShowDialog()
                    ' The mask is cleared afterwards so later uses of the shared dialog show plain
                    ' text.
                    FrmMsgBox.TxtInput.PasswordChar = vbNullChar
                    ' The comparison is case-insensitive, and the expected password comes from the
                    ' SUPERVISORPASSWORD parameter.
                    If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("SUPERVISORPASSWORD", "PARAMTEXT")) Then
                        MsgBox("Invalid Password")
                        Exit Sub
                    End If
                End If
            End If
            .Visible = True
            .Width = 1215
            .Height = 225
            SRCon = New SqlConnection
            SRCon.ConnectionString = TranStr
            SQLStr = ""
            DtpSRFrDate.Enabled = True
            DtpSRToDate.Enabled = True
            ' The first thirteen columns are the visible ones, from the Sele mark through Total.
            ' The columns after them carry the keys that later handlers read by name, such as DB,
            ' Rno, TagID and ProCode. Only issued rows (RecIss 'I') with bill type SA or OD count,
            ' and rows flagged in de or Adjt are skipped. The literal DB column records which
            ' database each row came from.
            SQLStr = "Select '' Sele,convert(varchar,RDate,103) Dates,(Select Top 1 CusName from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=D.TCusCode) CusName,(Select Top 1 Cell from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=D.TCusCode) CellNo,RecIssNo BillNo,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=D.SubCode) ProductName,Pieces Qty,Weight,NetWeight,Rate,Amount,Tax,Total,BillNo BillNos,RDate,RefNo,YearControl,Branch,CashCounterCode,Rno,'" & TRANDB & "' DB,D.TagID,D.SalesMan,D.ProCode From Sales D where isnull(de,'')<>'Y' and RecIss='I' and BillType in('SA','OD') and isnull(Adjt,'')<>'Y' "
            SQLStr = SQLStr & " and RDate Between '" & Format(DtpSRFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpSRToDate.Value, "dd/MMM/yyyy") & "' "
            If Trim(CboSubProduct.Text) <> "" Then
                SQLStr = SQLStr & " and D.SubCode=(select top 1 SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubProName=@SubProName) "
            End If
            If Val(TxtSRBillNo.Text) > 0 Then
                SQLStr = SQLStr & " and D.RecIssNo=" & Val(TxtSRBillNo.Text) & " "
            End If
            If Trim(TxtCusID.Text) <> "" Then
                SQLStr = SQLStr & " and D.TCusCode in(select CusCode from " & MAINDB & ".Dbo.customer with (nolock) where isnull(Oper_SHName,'')=@CusID) "
            End If
            ' When a previous-year database is named, the same select and the same filters are
            ' repeated against it and joined with union all. This lets one search cover both
            ' years.
            If Trim(PYTranDB) <> "" Then
                SQLStr = SQLStr & " union all "
                SQLStr = SQLStr & " Select '' Sele,convert(varchar,RDate,103) Dates,(Select Top 1 CusName from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=D.TCusCode) CusName,(Select Top 1 Cell from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=D.TCusCode) CellNo,RecIssNo BillNo,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=D.SubCode) ProductName,Pieces Qty,Weight,NetWeight,Rate,Amount,Tax,Total,BillNo BillNos,RDate,RefNo,YearControl,Branch,CashCounterCode,Rno,'" & PYTranDB & "' DB,D.TagID,D.SalesMan,D.ProCode From " & PYTranDB & ".Dbo.Sales D where isnull(de,'')<>'Y' and RecIss='I' and BillType in('SA','OD') and isnull(Adjt,'')<>'Y' "
                SQLStr = SQLStr & " and RDate Between '" & Format(DtpSRFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpSRToDate.Value, "dd/MMM/yyyy") & "' "
                If Trim(CboSubProduct.Text) <> "" Then
                    SQLStr = SQLStr & " and D.SubCode=(select top 1 SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubProName=@SubProName) "
                End If
                If Val(TxtSRBillNo.Text) > 0 Then
                    SQLStr = SQLStr & " and D.RecIssNo=" & Val(TxtSRBillNo.Text) & " "
                End If
                If Trim(TxtCusID.Text) <> "" Then
                    SQLStr = SQLStr & " and D.TCusCode in(select CusCode from " & MAINDB & ".Dbo.customer with (nolock) where isnull(Oper_SHName,'')=@CusID) "
                End If
            End If
            ' The sort is applied to the combined result, newest date first and then highest bill
            ' number.
            SQLStr = SQLStr & " order by RDate Desc,RecIssNo Desc"
            SRadp = New SqlDataAdapter(SQLStr, SRCon)
            ' Both parameters are always added, because each one may be used in both halves of the
            ' union or in neither.
            SRadp.SelectCommand.Parameters.AddWithValue("@SubProName", Trim(CboSubProduct.Text))
            SRadp.SelectCommand.Parameters.AddWithValue("@CusID", Trim(TxtCusID.Text))
            SRds = New DataSet
            ' The table name includes Node_ID.
            SRadp.Fill(SRds, "SKSREst" & Node_ID)
            .DataSource = Nothing
            .DataSource = SRds.Tables("SKSREst" & Node_ID)
            .Cols(0).Width = 40
            .Cols(1).Width = 80
            .Cols(2).Width = 250
            .Cols(3).Width = 100
            .Cols(4).Width = 75
            .Cols(5).Width = 200
            .Cols(6).Width = 50
            .Cols(7).Width = 60
            .Cols(8).Width = 60
            .Cols(9).Width = 60
            .Cols(10).Width = 75
            .Cols(11).Width = 60
            .Cols(12).Width = 75
            .Refresh()
            .Focus()
            i = 0
            ' Columns 13 onward are hidden but stay in the grid, so the key handler and
            ' FillValidateSR can still read them.
            For i = 13 To .Cols.Count - 1
                .Cols(i).Visible = False
            Next
            .Refresh()
            .Focus()
        End With
    End Sub

    Private Sub MsfSRDetails_KeyDown(sender As Object, e As KeyEventArgs) Handles MsfSRDetails.KeyDown
        Dim i, j As Integer
        With MsfSRDetails
            If e.KeyCode = Keys.Space Then
                ' Space toggles the "Y" mark in column 0, which is the Sele column that Enter and
                ' FillValidateSR check.
                If UCase(Trim(.Item(.Row, 0) & "")) = "Y" Then
                    .Item(.Row, 0) = ""
                Else
                    ' For these six company codes, a row with product code 24 needs a Yes answer
                    ' and then the supervisor password before it can be marked. Declining or a
                    ' wrong password leaves the row unmarked.
                    If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                        If Val(Trim(.Item(.Row, "Procode") & "")) = 24 Then
                            If MsgBox(Trim(.Item(.Row, "ProductName") & "") & vbCrLf & "Not Allowed for Sales Return." & vbCrLf & "Are You Allow", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "R.Anand") = vbYes Then
                                MsgMessage = "Enter Password for " & Trim(.Item(.Row, "ProductName") & "") & " Sales Return"
                                MsgTitle = "R.Anand"
                                FrmMsgBox.TxtInput.PasswordChar = "*"
                                FrmMsgBox.TxtInput.Text = ""
                                MsgShow = "3"
                                FrmMsgBox.ShowDialog()
                                FrmMsgBox.TxtInput.PasswordChar = vbNullChar
                                If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("SUPERVISORPASSWORD", "PARAMTEXT")) Then
                                    MsgBox("Invalid Password")
                                    Exit Sub
                                End If
                            Else
                                Exit Sub
                            End If
                        End If
                    End If
                    .Item(.Row, 0) = "Y"
                End If
            Else
                If e.KeyCode = Keys.Enter Then
                    ' Before anything is filled, the TagID of each marked row is compared,
                    ' ignoring case, with columns 1 and 78 of every MsfSR row. The first match
                    ' stops the whole Enter action. The message reports the MsfSR row index j.
                    For i = 0 To .Rows.Count - 1
                        If UCase(Trim(.Item(i, "Sele") & "")) = "Y" Then
                            j = 0
                            For j = 0 To MsfSR.Rows.Count - 1
                                If UCase(Trim(.Item(i, "TagID") & "")) = UCase(Trim(MsfSR.Item(j, 1) & "")) Or UCase(Trim(.Item(i, "TagID") & "")) = UCase(Trim(MsfSR.Item(j, 78) & "")) Then
                                    MsgBox("This TagId Already Exist At Line " & j)
                                    Exit Sub
                                End If
                            Next

                        End If
                    Next
                    ' The details grid is hidden only after every marked row has passed the
                    ' duplicate check.
                    FillValidateSR()
                    .Visible = False
                Else
                    If e.KeyCode = Keys.Escape Then
                        .Visible = False
                    End If
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Goes through the marked rows in grid order. For each one, it checks that the row's Rno still
    ''' exists in the Sales table of the database named in the row's DB column, then calls FillSR
    ''' with that database name.
    ''' </summary>
    Private Sub FillValidateSR()
        Dim i As Integer
        Dim SRReader As SqlDataReader
        With MsfSRDetails
            For i = 0 To .Rows.Count - 1
                If UCase(Trim(.Item(i, "Sele") & "")) = "Y" Then
                    ' The grid's current row is moved to the marked row before the query and
                    ' before FillSR.
                    .Row = i
                    SRReader = SKDATA("Select * from " & Trim(.Item(.Row, "DB") & "") & ".Dbo.Sales where Rno=" & Val(.Item(.Row, "Rno") & ""), TranCon)
                    If SRReader.Read Then
                        FillSR(Trim(.Item(.Row, "DB") & ""))
                    Else
                        MsgBox("Invalid Data")
                        ' If a lookup fails, the loop stops there. Rows filled before it stay
                        ' filled, and later marked rows are not processed.
                        Exit Sub
                    End If
                End If
            Next
        End With
    End Sub
End Class
