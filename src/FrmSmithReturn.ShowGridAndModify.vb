' Loads a saved smith-return entry so it can be viewed or modified. Clicking the Modify option
' fills the MsfShow lookup grid with one row per saved entry. Clicking or moving within that grid
' calls FillDatas, which reads the entry's item lines from DPurchase into Msf and each line's
' detail rows from SusTrans into MsfDetails, then calls CalC. ViewShowTF is shared between these
' steps: RadioModify_Click clears it while rebinding the lookup grid, so FillDatas exits early
' until the new rows are in place. Double-click or Enter hides the lookup and hands focus to Msf.
Imports System
Imports System.math
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmSmithReturn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both grids are cleared before the guard check, so a call while ViewShowTF is False leaves
    ''' them empty rather than showing the previous entry.
    ''' </summary>
    Private Sub FillDatas()
        Msf.Clear()
        MsfDetails.Clear()
        If ViewShowTF = False Then Exit Sub
        cls()
        Msf.Rows.Count = 1
        MsfDetails.Rows.Count = 1
        ' The party text is built as name, a backtick, then the numeric code, e.g. "ABC`12"; a
        ' blank code gives "ABC`0" because Val turns it into 0.
        CmbParty.Text = Trim(MsfShow.Item(MsfShow.Row, "Smith") & "") & "`" & Val(Trim(MsfShow.Item(MsfShow.Row, "CusCode") & ""))
        DtpBillDate.Value = Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy")

        ' Item lines must match every key of the selected lookup row (RefNo, BillNo, YearControl,
        ' RDate, Branch) and skip lines whose De is 'Y'. Single quotes in the text keys are
        ' doubled before being placed in the SQL.
        Dim DrPur As SqlDataReader = SKDATA("Select (Select top 1 SubShName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubShName,* from DPurchase D where isnull(De,'')<>'Y' and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and BillNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and YearControl='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "YearControl") & ""), "'", "''") & "' and RDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and Flag='D' and RecIss='I' Order by IntLineSet", TranCon)
        While DrPur.Read
            With Msf
                .Rows.Count = .Rows.Count + 1
                .Row = Msf.Rows.Count - 1
                ' Column 0 is a serial number equal to the grid row index.
                .Item(.Row, 0) = .Row
                .Item(.Row, 1) = Trim(DrPur.Item("SubShName") & "")
                .Item(.Row, 2) = Val(DrPur.Item("Pieces") & "")
                .Item(.Row, 3) = Format(Val(DrPur.Item("Weight") & ""), "0.000")
                .Item(.Row, 4) = Format(Val(DrPur.Item("LessWeight") & ""), "0.000")
                .Item(.Row, 5) = Format(Val(DrPur.Item("NetWeight") & ""), "0.000")
                .Item(.Row, 6) = Format(Val(DrPur.Item("Wastage") & ""), "0.000")
                ' Column 7 is net weight plus wastage, taken from the formatted cells, e.g. 10.000
                ' + 0.500 gives 10.500.
                .Item(.Row, 7) = Format(Val(.Item(.Row, 5) & "") + Val(.Item(.Row, 6) & ""), "0.000")
                .Item(.Row, 8) = Format(Val(DrPur.Item("Purity") & ""), "0.00")
                .Item(.Row, 9) = Format(Val(DrPur.Item("WasPer") & ""), "0.00")
                ' Column 10 is purity plus wastage percent, e.g. 91.60 + 2.00 gives 93.60.
                .Item(.Row, 10) = Format(Val(.Item(.Row, 8) & "") + Val(.Item(.Row, 9) & ""), "0.00")
                .Item(.Row, 11) = Format(Val(DrPur.Item("PureWeight") & ""), "0.000")
                .Item(.Row, 12) = Format(Val(DrPur.Item("MakCharge") & ""), "0.00")
                .Item(.Row, 13) = Format(Val(DrPur.Item("Others") & ""), "0.00")
                .Item(.Row, 14) = Format(Val(DrPur.Item("HallMark") & ""), "0.00")
                .Item(.Row, 15) = ""
                .Item(.Row, 16) = Val(DrPur.Item("Subcode") & "")
                .Item(.Row, 17) = Val(DrPur.Item("Procode") & "")
                .Item(.Row, 18) = Trim(DrPur.Item("CategoryCode") & "")
                .Item(.Row, 19) = Val(DrPur.Item("PurchaseCode") & "")
                .Item(.Row, 20) = Trim(DrPur.Item("Metal") & "")
                ' Column 21 keeps the line number that links this item to its rows in MsfDetails.
                .Item(.Row, 21) = Val(DrPur.Item("IntLineset") & "")
                ' Both values are overwritten on every row, so after the loop they hold the last
                ' line's values. Because of the ORDER BY, IntLineSet ends as the highest line
                ' number.
                TxtRemarks.Text = Trim(DrPur.Item("Remarks") & "")
                IntLineSet = Val(DrPur.Item("IntLineSet") & "")
            End With
        End While
        For I As Integer = 1 To Msf.Rows.Count - 1
            ' Runs one SusTrans query per item row, with the same header keys plus Flag 'SMIT' and
            ' that row's IntLineSet.
            Dim Dr As SqlDataReader = SKDATA("Select * from SusTrans D where isnull(De,'')<>'Y' and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and BillNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and YearControl='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "YearControl") & ""), "'", "''") & "' and RDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and Flag='SMIT' and Intlineset=" & Val(Msf.Item(I, 21) & "") & " and RecIss='I' Order by IntLineSet", TranCon)
            While Dr.Read
                With MsfDetails
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = .Row
                    ' Column 1 ties this detail row to its item line through the Msf column 21
                    ' value.
                    .Item(.Row, 1) = Val(Msf.Item(I, 21) & "")
                    .Item(.Row, 2) = ""
                    .Item(.Row, 3) = Val(Dr.Item("Stock") & "")
                    .Item(.Row, 4) = Val(Dr.Item("Pieces") & "")
                    .Item(.Row, 5) = Format(Val(Dr.Item("Weight") & ""), "0.000")
                    .Item(.Row, 6) = ""
                    .Item(.Row, 7) = Format(Val(Dr.Item("WasPer") & ""), "0.00")
                    .Item(.Row, 8) = Format(Val(Dr.Item("WasFix") & ""), "0.00")
                    .Item(.Row, 9) = Format(Val(Dr.Item("McGM") & ""), "0.00")
                    .Item(.Row, 10) = Format(Val(Dr.Item("McPcs") & ""), "0.00")
                    .Item(.Row, 11) = Format(Val(Dr.Item("WasPcs") & ""), "0.00")
                    .Item(.Row, 12) = Format(Val(Dr.Item("Purity") & ""), "0.00")
                    .Item(.Row, 13) = Format(Val(Dr.Item("Wastage") & ""), "0.000")
                    .Item(.Row, 14) = Format(Val(Dr.Item("MakCharge") & ""), "0.00")
                    .Item(.Row, 15) = Format(Val(Dr.Item("HMPcs") & ""), "0.00")
                    .Item(.Row, 16) = Format(Val(Dr.Item("HM") & ""), "0.00")
                End With
            End While
        Next
        ' Msf.Row is still the last row added in the first loop, so only that item line's detail
        ' rows are left visible.
        With MsfDetails
            For I As Integer = 1 To .Rows.Count - 1
                If Val(.Item(I, 1) & "") = Val(Msf.Item(Msf.Row, 21) & "") Then .Rows(I).Visible = True Else .Rows(I).Visible = False
            Next
        End With
        ' Runs only after both grids are filled and the visibility filter is applied.
        CalC()
    End Sub
    ''' <summary>
    ''' Clicking and entering a cell both reload the entry, so each move in the lookup grid
    ''' refreshes the form.
    ''' </summary>
    Private Sub MsfShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfShow.Click
        FillDatas()
    End Sub

    ''' <summary>
    ''' Loads the entry, then hides the lookup and puts the cursor on column 1 of the item grid.
    ''' </summary>
    Private Sub MsfShow_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfShow.DoubleClick
        FillDatas()
        MsfShow.Visible = False
        Msf.Row = Msf.Row
        Msf.Col = 1
        Msf.Focus()
    End Sub

    Private Sub MsfShow_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfShow.EnabledChanged

    End Sub

    Private Sub MsfShow_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfShow.EnterCell
        FillDatas()
    End Sub

    ''' <summary>
    ''' Escape only hides the lookup. Enter also moves focus to Msf without reloading, because
    ''' entering the cell has already loaded the entry. Marking the key handled stops the grid from
    ''' processing Enter itself.
    ''' </summary>
    Private Sub MsfShow_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfShow.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfShow.Visible = False
        ElseIf e.KeyCode = Keys.Return Then
            e.Handled = True
            MsfShow.Visible = False
            Msf.Row = Msf.Row
            Msf.Col = 1
            Msf.Focus()
        End If
    End Sub

    Private Sub RadioNew_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioNew.CheckedChanged

    End Sub

    Private Sub RadioShow_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioShow.CheckedChanged

    End Sub

    Private Sub RadioModify_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioModify.CheckedChanged

    End Sub

    Private Sub RadioModify_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioModify.Click
        With MsfShow
            ' Turns the guard off so FillDatas does nothing while the grid's data source is
            ' replaced.
            ViewShowTF = False
            .Visible = True
            Dim cn As New SqlConnection
            cn.ConnectionString = TranStr
            cn.Open()
            Dim Selstr As String = ""
            ' Groups DPurchase lines into one row per saved entry. The resulting column order is
            ' BillNo, Dates, Smith, BillNos, RDate, YearControl, Branch, RefNo, CusCode. FillDatas
            ' reads the hidden columns by name.
            Selstr = "Select RecIssNo BillNo,convert(varchar,RDate,103) Dates,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=D.CusCode) Smith,BillNo BillNos,RDate,YearControl,Branch,RefNo,CusCode From DPurchase D "
            ' The Entrypoint literal must match the stored text exactly, or no entries are listed.
            Selstr = Selstr & " where isnull(de,'')<>'Y' and  Entrypoint='SMITH RETUEN' and RecIss='I' and Flag='D' "
            ' Newest entries come first, and entries on the same date are ordered by descending
            ' RecIssNo.
            Selstr = Selstr & " Group By RecIssNo,BillNo,RDate,YearControl,Branch,RefNo,CusCode order by RDate Desc, RecIssNo Desc"
            Dim da As New SqlDataAdapter(Selstr, cn)
            Dim das As New DataSet
            ' The table name carries Node_ID, and the same name is used to read the table back
            ' below.
            da.Fill(das, "SKSMRecS" & Node_ID)
            cn.Dispose()
            .DataSource = Nothing
            .DataSource = das.Tables("SKSMRecS" & Node_ID)
            .Cols(0).Width = 100
            .Cols(0).TextAlign = TextAlignEnum.LeftCenter
            .Cols(1).Width = 80
            .Cols(2).Width = 325
            ' Columns 3 to 8 hold the keys FillDatas needs, so they are hidden rather than left
            ' out of the query.
            .Cols(3).Visible = False
            .Cols(4).Visible = False
            .Cols(5).Visible = False
            .Cols(6).Visible = False
            .Cols(7).Visible = False
            .Cols(8).Visible = False
            .Refresh()
            ' Turned back on only after binding and layout, so later moves in the grid load
            ' entries again.
            ViewShowTF = True
            ' The current row is reassigned only when it is still within the new row count.
            If .Rows.Count > .Row Then .Row = .Row
            .Focus()
        End With
    End Sub

End Class
