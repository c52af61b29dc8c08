' Lists the issued purchase-detail bills in the MsfView grid and lets the user print the selected
' one. The Show button calls FillView, which queries the Dpurchase table one row per bill, binds
' the result, sizes the grid to MsfReport and hides most columns. ViewShowTF is False while the
' grid is loading and True once it is ready. In the grid, Escape hides it, and D writes the
' current row's keys to Print.txt before calling RecPrint1.
Imports System.Data.SqlClient
Partial Public Class FrmPurchaseDetail
    Inherits System.Windows.Forms.Form

    Private Sub cmdShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdShow.Click
        FillView()
    End Sub

    Private Sub FillView()
        ' Val turns an empty or non-numeric user code into 0, so no query runs until a user code
        ' is shown on the main form.
        If Val(frmSKSUNMAIN.lblusercode.Text) = 0 Then
            Exit Sub
        End If

        ViewShowTF = False

        MsfView.DataSource = Nothing
        MsfView.Refresh()

        Dim cn As SqlConnection

        cn = New SqlConnection

        cn.ConnectionString = TranStr

        cn.Open()
        Dim codeqry As String
        codeqry = ""

        Dim TblName As String
        TblName = " Dpurchase"

        ' Only rows not flagged deleted, issued (RecIss 'I') and entered as purchase details are
        ' kept. Grouping on the bill fields collapses item lines into one row per bill. EntryTime
        ' joins the latest update date (dd/mm/yyyy) with the latest time from style 100, such as
        ' "10:15AM".
        codeqry = "select RecIssNo BillNo,CONVERT(VARCHAR(10), RDATE, 103) BillDate,null Node_ID,BillNo BillNos,RefNo,YearControl,S.CusCode,branch,CashCounterCode,Rdate," _
        & "(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=S.UpStaff) StaffName,isnull(S.SerNo,0) SerNo," _
        & "(Select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=S.Branch) BranchName,"
        codeqry = codeqry & "(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=S.UpStaff) CrStaffName,"
        codeqry = codeqry & "(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=S.UpStaff) RefStaffName,"
        codeqry = codeqry & "CONVERT(VARCHAR(10), max(UpDated), 103) + ' ' +  + '  ' + LTrim(Right(CONVERT(VARCHAR(20), max(UpTime), 100),7)) EntryTime,TransBranch from " & TblName & " S where isnull(de,'')<>'Y' and EntryPoint='PURCHASE DETAILS' and RecIss='I' "
        codeqry = codeqry & " group by isnull(S.SerNo,0),S.UpStaff,CashCounterCode,branch,RecIssNo,Rdate,CusCode,BillNo,RefNo,YearControl,TransBranch"
        codeqry = codeqry & " order by RDate Desc, RecIssNo Desc"



        Dim da As SqlDataAdapter

        da = New SqlDataAdapter(codeqry, cn)

        Dim ds As DataSet

        ds = New DataSet

        ' The connection closes even if Fill throws; the exception then propagates, so ViewShowTF
        ' stays False.
        Try
            da.Fill(ds, "SKWOIssView" & Node_ID)
        Finally
            cn.Close()
        End Try

        With MsfView
            .Visible = True
            .Height = MsfReport.Height
            .Width = MsfReport.Width
            .DataSource = Nothing
            .DataSource = ds.Tables("SKWOIssView" & Node_ID)
            .Refresh()
            .Cols(0).Width = 100
            .Cols(0).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            .Cols(1).Width = 100
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
            Else
                .Cols(11).Visible = False

            End If
            Dim i As Integer = 0

            ' Columns from index 2 up to Count-4 are hidden, so only columns 0, 1 and the last
            ' three stay visible.
            For i = 2 To .Cols.Count - 4
                .Cols(i).Visible = False
            Next

            ' For these four company codes, column 0 is hidden and column 11 is shown again after
            ' the loop hid it.
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                .Cols(0).Visible = False
                .Cols(11).Visible = True
            End If

            ' The previous row is restored only if it still exists; for example, CurViewRow 5 is
            ' skipped when the grid has only 4 rows.
            If CurViewRow <= .Rows.Count - 1 Then
                .Row = CurViewRow
            End If
            .Col = 0
            .Focus()
        End With
        ViewShowTF = True


    End Sub

    Private Sub MsfView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfView.KeyDown
        If e.KeyCode = Keys.Escape Then
            PrintProductSummary = False

            MsfView.Visible = False
            ViewShowTF = False
        ElseIf e.KeyCode = Keys.D Then
            PrintProductSummary = False
            With MsfView
                FileOpen(1, SKCurDir & "\Print.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                Try

                    ' Padding puts every colon at column 12. Val turns a blank RefNo or BillNo
                    ' into 0.
                    PrintLine(1, "RefNo" & Space(7) & ":" & Val(.Item(.Row, "RefNo") & ""))
                    PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(.Item(.Row, "BillNo") & ""))
                    PrintLine(1, "BillType" & Space(4) & ":" & "I")

                    PrintLine(1, "YearControl" & Space(1) & ":" & Trim(.Item(.Row, "YearControl") & ""))
                    PrintLine(1, "BillDate" & Space(4) & ":" & Format(.Item(.Row, "RDate"), "dd/MMM/yyyy"))

                Finally
                    ' File number 1 is released even if writing a line fails, so it can be opened
                    ' again for the next print.
                    FileClose(1)
                End Try
                RecPrint1()

                PrintProductSummary = False

            End With
        End If
    End Sub
End Class
