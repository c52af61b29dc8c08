' Loads estimate sales from EstSales into the MsfSRDetails grid for a date range and an optional
' sub product. The user marks rows with Y using Space. On Enter, each marked row is checked by its
' Rno before FillSR is called for it. Separately, entering a DataView row writes that row's
' reference fields to SupSalPrint.txt under SKCurDir and then calls ViewShow. Column 0, aliased
' Sele, holds the selection mark that the key handler and FillValidateSR share.
Imports System.Data.SqlClient
Partial Public Class FrmOrderEstimate
    Inherits System.Windows.Forms.Form

    Private Sub DataView_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataView.RowEnter
        With DataView
            ' The grid's final row is skipped, and nothing is written unless ViewShowTF is True.
            If e.RowIndex = .Rows.Count - 1 Then Exit Sub
            If ViewShowTF = False Then Exit Sub
            ' Output mode replaces any earlier content of file number 1, and FileClose runs before
            ' ViewShow, so the file is complete by then.
            FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "RefNo" & Space(7) & ":" & Val(.Item("RefNo", e.RowIndex).Value))
            PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(.Item("BillNo", e.RowIndex).Value))
            PrintLine(1, "BillType" & Space(4) & ":I")
            PrintLine(1, "YearControl" & Space(1) & ":" & Trim(.Item("YearControl", e.RowIndex).Value))
            ' The pattern dd/MMM/yyyy gives a two-digit day, an abbreviated month name and a
            ' four-digit year.
            PrintLine(1, "BillDate" & Space(4) & ":" & Format((.Item("RDate", e.RowIndex).Value), "dd/MMM/yyyy"))
            FileClose(1)
            ViewShow()
        End With
    End Sub

    Private Sub cmdSR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSR.Click
        With MsfSRDetails
            .Visible = True
            .Width = 1215 ' estimate sales return
            .Height = 225
            Dim CONS As New SqlConnection
            CONS.ConnectionString = TranStr
            CONS.Open()
            Dim STRSSQL As String = ""
            DtpSRFrDate.Enabled = True
            DtpSRToDate.Enabled = True
            ' Customer name, cell number and product name come from Top 1 subqueries against
            ' MAINDB, so an unmatched code yields NULL instead of dropping the row. Rows with de
            ' or Adjt equal to Y are excluded, and isnull makes NULL count as not Y.
            STRSSQL = "Select '' Sele,convert(varchar,RDate,103) Dates,(Select Top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) CusName,(Select Top 1 Cell from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) CellNo,RecIssNo BillNo,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) ProductName,Pieces Qty,Weight,NetWeight,Rate,Amount,Tax,Total,BillNo BillNos,RDate,RefNo,YearControl,Branch,CashCounterCode,Rno,D.SalesMan From EstSales D where isnull(de,'')<>'Y' and RecIss='I' and BillType in('SA','OD') and isnull(Adjt,'')<>'Y' "
            STRSSQL = STRSSQL & " and RDate Between '" & Format(DtpSRFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpSRToDate.Value, "dd/MMM/yyyy") & "' "
            ' The sub product name is passed as @SubProName, which is added once the adapter's
            ' command exists.
            If Trim(CboSubProduct.Text) <> "" Then STRSSQL = STRSSQL & " and D.SubCode=(select top 1 SubCode from " & MAINDB & ".Dbo.SubProduct where SubProName=@SubProName) "
            STRSSQL = STRSSQL & " order by RDate Desc,RecIssNo Desc"
            Dim DAcc As New SqlDataAdapter(STRSSQL, CONS)
            If Trim(CboSubProduct.Text) <> "" Then DAcc.SelectCommand.Parameters.AddWithValue("@SubProName", Trim(CboSubProduct.Text))
            Dim DSacc As New DataSet
            ' The table name includes Node_ID, and the grid binds to that same name below.
            DAcc.Fill(DSacc, "SKSREst" & Node_ID)
            CONS.Close()
            .DataSource = Nothing
            .DataSource = DSacc.Tables("SKSREst" & Node_ID)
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
            Dim GI As Integer = 0
            ' Columns after Total, including Rno, are hidden but still readable by FillValidateSR.
            For GI = 13 To .Cols.Count - 1
                .Cols(GI).Visible = False
            Next
            .Refresh()
            .Focus()
        End With
    End Sub

    Private Sub MsfSRDetails_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSRDetails.KeyDown
        With MsfSRDetails
            If e.KeyCode = Keys.Space Then
                ' Space toggles the mark, and any value other than Y, including empty, becomes Y.
                If UCase(Trim(.Item(.Row, 0) & "")) = "Y" Then
                    .Item(.Row, 0) = ""
                Else
                    .Item(.Row, 0) = "Y"
                End If
            ElseIf e.KeyCode = Keys.Enter Then
                ' Enter processes the marked rows and then hides the grid, while Escape only hides
                ' it.
                FillValidateSR()
                .Visible = False
            ElseIf e.KeyCode = Keys.Escape Then
                .Visible = False
            End If
        End With
    End Sub

    Private Sub FillValidateSR()
        With MsfSRDetails
            Dim GRow As Integer
            For GRow = 0 To .Rows.Count - 1
                If UCase(Trim(.Item(GRow, "Sele") & "")) = "Y" Then
                    ' Setting .Row makes the marked row current before FillSR is called.
                    .Row = GRow
                    Dim REC As SqlDataReader
                    ' Val turns a missing or non-numeric Rno into 0. The reader is closed in both
                    ' branches.
                    REC = SKDATA("Select * from EstSales where Rno=" & Val(.Item(.Row, "Rno") & ""), TranCon)
                    If REC.Read Then
                        REC.Close()
                        FillSR()
                    Else
                        REC.Close()
                        MsgBox("Invalid Data")
                        ' Processing stops at the first unmatched row, and rows already passed to
                        ' FillSR are not undone.
                        Exit Sub
                    End If
                End If
            Next
        End With
    End Sub
End Class
