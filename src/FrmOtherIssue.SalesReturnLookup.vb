' Looks up earlier sales bills so they can be picked for a return. cmdSR_Click loads issued SA
' bills for the chosen dates into MsfSRDetails, optionally narrowed by sub-product, bill number
' and customer. In that grid Space toggles a "Y" mark, Enter runs FillValidateSR and hides the
' grid, and Escape only hides it. FillValidateSR re-reads each marked bill by Rno and calls FillSR
' for it. Entering a DataView row separately writes that row's keys to SupSalPrint.txt and then
' calls ViewShow.
Imports System.Data.SqlClient

Partial Public Class FrmOtherIssue
    Inherits System.Windows.Forms.Form

    Private Sub DataView_RowEnter(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataView.RowEnter
        With DataView
            ' Nothing is written for the grid's last row, or for any row while ViewShowTF is
            ' False.
            If e.RowIndex = .Rows.Count - 1 Then Exit Sub
            If ViewShowTF = False Then Exit Sub
            ' Output mode recreates the file on every row change. Each label is padded to 12
            ' characters, e.g. "RefNo" plus 7 spaces, so all colons line up.
            FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            ' Val turns an empty or non-numeric cell into 0.
            PrintLine(1, "RefNo" & Space(7) & ":" & Val(.Item("RefNo", e.RowIndex).Value))
            PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(.Item("BillNo", e.RowIndex).Value))
            PrintLine(1, "BillType" & Space(4) & ":I")
            PrintLine(1, "YearControl" & Space(1) & ":" & Trim(.Item("YearControl", e.RowIndex).Value))
            PrintLine(1, "BillDate" & Space(4) & ":" & Format((.Item("RDate", e.RowIndex).Value), "dd/MMM/yyyy"))
            ' The file is closed before ViewShow runs, so its contents are complete by then.
            FileClose(1)

            ViewShow()
        End With
    End Sub

    Private Sub cmdSR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSR.Click
        Dim TrafcedSr As SqlClient.SqlConnection
        Dim DaTraSr As SqlClient.SqlDataAdapter
        Dim DsTraSr As DataSet
        Dim SSrSQls As String
        With MsfSRDetails
            .Visible = True
            .Width = 1215
            .Height = 225
            TrafcedSr = New SqlClient.SqlConnection
            TrafcedSr.ConnectionString = TranStr
            TrafcedSr.Open()
            SSrSQls = ""
            DtpSRFrDate.Enabled = True
            DtpSRToDate.Enabled = True
            ' Sele starts empty and becomes the mark column. Each Top 1 subquery yields at most
            ' one name per code. Style 103 shows RDate as dd/mm/yyyy, while the raw RDate is also
            ' returned. Rows marked deleted (de) or adjusted (Adjt) are excluded.
            SSrSQls = "Select '' Sele,convert(varchar,RDate,103) Dates,(Select Top 1 CusName from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=D.TCusCode) CusName,(Select Top 1 Cell from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=D.TCusCode) CellNo,RecIssNo BillNo,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=D.SubCode) ProductName,Pieces Qty,Weight,NetWeight,Rate,Amount,Tax,Total,BillNo BillNos,RDate,RefNo,YearControl,Branch,CashCounterCode,Rno From Sales D where isnull(de,'')<>'Y' and RecIss='I' and BillType ='SA' and isnull(Adjt,'')<>'Y' "
            ' Between includes both the from and to dates.
            SSrSQls = SSrSQls & " and RDate Between '" & Format(DtpSRFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpSRToDate.Value, "dd/MMM/yyyy") & "' "
            If Not Trim(CboSubProduct.Text) = "" Then
                SSrSQls = SSrSQls & " and D.SubCode=(select top 1 SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubProName=@SubProName) "
            End If
            ' A blank or zero bill number adds no filter. Val keeps the concatenated value
            ' numeric.
            If Val(TxtSRBillNo.Text) > 0 Then SSrSQls = SSrSQls & " and D.RecIssNo=" & Val(TxtSRBillNo.Text) & " "
            If Not Trim(TxtCusID.Text) = "" Then
                SSrSQls = SSrSQls & " and D.TCusCode in(select CusCode from " & MAINDB & ".Dbo.customer with (nolock) where isnull(Oper_SHName,'')=@CusID) "
            End If
            SSrSQls = SSrSQls & " order by RDate Desc,RecIssNo Desc"
            DaTraSr = New SqlClient.SqlDataAdapter(SSrSQls, TrafcedSr)
            ' Each parameter is added under the same test as its clause, so @SubProName and @CusID
            ' exist exactly when the SQL references them.
            If Not Trim(CboSubProduct.Text) = "" Then
                DaTraSr.SelectCommand.Parameters.AddWithValue("@SubProName", Trim(CboSubProduct.Text))
            End If
            If Not Trim(TxtCusID.Text) = "" Then
                DaTraSr.SelectCommand.Parameters.AddWithValue("@CusID", Trim(TxtCusID.Text))
            End If
            DsTraSr = New DataSet
            DaTraSr.Fill(DsTraSr, "SKSREst" & Node_ID)
            TrafcedSr.Close()
            .DataSource = Nothing
            .DataSource = DsTraSr.Tables("SKSREst" & Node_ID)
            ' Widths cover the visible columns 0 to 12, Sele through Total.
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
            Dim kk As Integer
            ' Columns 13 onward, BillNos through Rno, are hidden but stay in the data, so
            ' FillValidateSR can still read Rno.
            For kk = 13 To .Cols.Count - 1
                .Cols(kk).Visible = False
            Next
            .Refresh()
            .Focus()
        End With
    End Sub

    Private Sub MsfSRDetails_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSRDetails.KeyDown
        With MsfSRDetails
            If e.KeyCode = Keys.Space Then
                ' Appending "" turns a null cell into an empty string, and UCase accepts "y" as
                ' well as "Y".
                If UCase(Trim(.Item(.Row, 0) & "")) = "Y" Then
                    .Item(.Row, 0) = ""
                Else
                    .Item(.Row, 0) = "Y"
                End If
            ElseIf e.KeyCode = Keys.Enter Then
                FillValidateSR()
                .Visible = False
            ElseIf e.KeyCode = Keys.Escape Then
                .Visible = False
            End If
        End With
    End Sub

    Private Sub FillValidateSR()
        Dim K As Integer
        Dim RsTraSr As SqlClient.SqlDataReader
        With MsfSRDetails
            For K = 0 To .Rows.Count - 1
                If UCase(Trim(.Item(K, "Sele") & "")) = "Y" Then
                    ' The grid's current row is moved to the marked bill before FillSR is called.
                    .Row = K
                    RsTraSr = SKDATA("Select * from Sales where Rno=" & Val(.Item(.Row, "Rno") & "") & "", TranCon)
                    If RsTraSr.Read Then
                        FillSR()
                    Else
                        MsgBox("Invalid Data")
                        ' Processing stops at the first marked bill not found. Bills already
                        ' passed to FillSR are not undone.
                        Exit Sub
                    End If
                End If
            Next
        End With
    End Sub
End Class
