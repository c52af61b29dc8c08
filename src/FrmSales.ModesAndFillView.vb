' Handles the sales form's grid keystrokes and fills the view grid with saved bills. In the entry
' grid, Enter passes control to MsfSalEstimate_KeyDown, and F1 opens a product, tag or staff
' lookup depending on the column. FillView builds one union query over the sales tables for the
' chosen date range, branch and amount range, binds the result to MsfView and lays out its
' columns. RadioShow and RadioModify both call FillView; Modify then changes EntMode.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports OBVITO.conset
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    Private Sub MsfSalEstimate_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles MsfSA.KeyDownEdit

        With MsfSA

            ' Enter on the last column and Enter on any other column both forward to
            ' MsfSalEstimate_KeyDown with conset.E1, but only the other-column case marks the key
            ' as handled.
            If e.KeyCode = Keys.Enter And .Col = .Cols.Count - 1 Then
                MsfSA.Focus()
                MsfSalEstimate_KeyDown(MsfSA, conset.E1)
                Exit Sub
            ElseIf e.KeyCode = Keys.F1 And .Col = 88 Then
                FillProduct()
            ElseIf e.KeyCode = Keys.F1 And .Col = 78 Then
                ' FillTagIDs works from TxtTagNo, so the cell text is copied there first; the & ""
                ' turns an empty cell into an empty string.
                TxtTagNo.Text = .Item(.Row, .Col) & ""
                FillTagIDs()
            ElseIf e.KeyCode = Keys.F1 And .Col = 97 Then
                ' The "SALES" marker tells whatever handles a pick from CboFind which field the
                ' chosen staff code is for.
                SalesManCodeGrid = "SALES"
                With PanelFind
                    .Width = 380
                    .Height = 200
                    .Top = 163
                    .Left = 435
                    .Visible = True
                    .Refresh()
                    ' For the listed company codes, the staff list holds only operators with an
                    ' open department posting in the branch chosen in CboBranch. The branch number
                    ' is the text after the backtick: "MAIN`3" gives InStr 5, Mid from 6, and Val
                    ' yields 3. A text with no backtick yields 0 unless it begins with digits.
                    If UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Then
                        CboFind = FillComboBox(CboFind, "Select OperName Name,Oper_ShName code from Operator with (nolock) where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' and isnull(Oper_Code,0) in (Select distinct Oper_Code from OperDepartMent where Branch in(" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ")  and isnull(EndDate,'')='' and isnull(De,'')<>'Y') order by OperName", MainCon, "")
                    Else
                        CboFind = FillComboBox(CboFind, "Select OperName Name,Oper_ShName code from Operator with (nolock) where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' order by OperName", MainCon, "")
                    End If
                    CboFind.Focus()
                End With
            ElseIf e.KeyCode = Keys.Enter And .Col <> .Cols.Count - 1 Then
                e.Handled = True
                MsfSA.Focus()
                MsfSalEstimate_KeyDown(MsfSA, conset.E1)
                Exit Sub
            End If

        End With

    End Sub


    ''' <summary>
    ''' Minimizes every open form except those tagged "mainform" and any form whose Name matches
    ''' this one.
    ''' </summary>
    Private Sub VisibleSep()
        For Each Frm As Form In Application.OpenForms
            If Not Trim(Frm.Tag) = "mainform" And Not Trim(Frm.Name) = Me.Name Then
                Frm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub


    Private Sub RadioModify_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioModify.CheckedChanged

    End Sub

    Private Sub FillView(ByVal StrFilter As String)
        ' EntMode is set to 3 before the user check, so it changes even when the method exits
        ' early.
        EntMode = 3
        If Val(lblUserCode.Text) = 0 Then Exit Sub
        ' ViewShowTF stays False while the grid is rebound. It turns True only at the end, so a
        ' failed fill leaves it False.
        ViewShowTF = False
        MsfView.DataSource = Nothing
        MsfView.Refresh()


        Dim Cn As New SqlConnection
        Cn.ConnectionString = conset.RepTranStr
        Cn.Open()

        Dim StrSQL As String = ""

        Dim TblName As String
        ' Only the first half of the union reads TblName. The StaffName subquery and the second
        ' half read the Sales and SalesStone tables whatever the view type is.
        If Trim(CboViewType.Text) = "ORDER BOOKING" Or Trim(CboOnlineType.Text) = "REPAIR BOOKING" Then
            TblName = " JewelOrder"
        Else
            TblName = " Sales"
        End If


        StrSQL = "select RecIssNo BillNo,CONVERT(VARCHAR(10), RDATE, 103) BillDate,Node_ID," & _
        "BillNo BillNos,RefNo,YearControl,S.TCusCode,branch,CashCounterCode,Rdate," & _
        "(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=" & _
        "(Select top 1 SalesMan from " & TRANDB & ".Dbo.Sales with (nolock) where ISNULL(de,'')<>'Y' and RefNo=S.RefNo and YearControl=S.YearControl and Branch=S.Branch" & _
        " and BillNo=S.BillNo and ISNULL(SalesMan,0)<>0)) StaffName,isnull(S.SerNo,0) SerNo,(Select top 1 Branch from " & MAINDB & ".Dbo.Branch with (nolock) where BranchCode=S.Branch) BranchName,"
        StrSQL = StrSQL & "(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=S.CrSalesMan) CrStaffName,"
        StrSQL = StrSQL & "(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=S.RefSalesMan) RefStaffName,"
        ' Style 103 gives the date. Style 100 ends in a time such as "3:45PM"; Right 7 takes that
        ' part, and LTrim drops the padding before a one-digit hour.
        StrSQL = StrSQL & "CONVERT(VARCHAR(10), max(UpDated), 103) + ' ' +  + '  ' + LTrim(Right(CONVERT(VARCHAR(20), max(UpTime), 100),7)) EntryTime" & _
        " from " & TRANDB & ".Dbo." & TblName & " S with (nolock) where isnull(de,'')<>'Y' and EntryPoint='SALES' "
        StrSQL = StrSQL & " and Rdate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "' "
        If Val(Trim(Mid(CboBranchV.Text, InStr(Trim(CboBranchV.Text), "`") + 1))) > 0 Then StrSQL = StrSQL & " and isnull(S.Branch,0)=" & Val(Trim(Mid(CboBranchV.Text, InStr(Trim(CboBranchV.Text), "`") + 1)))
        ' StrFilter is pasted into the WHERE clause as it stands, so a caller's filter must begin
        ' with " and ". Both callers here pass an empty string.
        StrSQL = StrSQL & StrFilter
        StrSQL = StrSQL & " group by isnull(S.SerNo,0),S.SalesMan,S.CrSalesMan,S.RefSalesMan,CashCounterCode,branch,RecIssNo,Rdate,Node_ID,TCusCode,BillNo,RefNo,YearControl"
        If Val(TxtFrAmt.Text) <> 0 Then
            StrSQL = StrSQL & " having isnull(sum(Total),0) between @FrAmt and @ToAmt "
        End If


        StrSQL = StrSQL & " union select RecIssNo BillNo,CONVERT(VARCHAR(10), RDATE, 103) BillDate,Node_ID," & _
            "BillNo BillNos,RefNo,YearControl,S.TCusCode,branch,CashCounterCode,Rdate," & _
            "(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=" & _
            "(Select top 1 SalesMan from " & TRANDB & ".Dbo.SalesStone with (nolock) where ISNULL(de,'')<>'Y' and RefNo=S.RefNo and YearControl=S.YearControl and Branch=S.Branch" & _
            " and BillNo=S.BillNo and ISNULL(SalesMan,0)<>0)) StaffName,isnull(S.SerNo,0) SerNo,(Select top 1 Branch from " & MAINDB & ".Dbo.Branch with (nolock) where BranchCode=S.Branch) BranchName,"
        StrSQL = StrSQL & "(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=S.CrSalesMan) CrStaffName,"
        StrSQL = StrSQL & "(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=S.RefSalesMan) RefStaffName,"
        StrSQL = StrSQL & "CONVERT(VARCHAR(10), max(UpDated), 103) + ' ' +  + '  ' + LTrim(Right(CONVERT(VARCHAR(20), max(UpTime), 100),7)) EntryTime" & _
        " from " & TRANDB & ".Dbo.SalesStone S with (nolock) where isnull(de,'')<>'Y'  and EntryPoint='SALES' "
        StrSQL = StrSQL & " and Rdate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "' "
        If Val(Trim(Mid(CboBranchV.Text, InStr(Trim(CboBranchV.Text), "`") + 1))) > 0 Then StrSQL = StrSQL & " and isnull(S.Branch,0)=" & Val(Trim(Mid(CboBranchV.Text, InStr(Trim(CboBranchV.Text), "`") + 1)))
        StrSQL = StrSQL & StrFilter
        ' Bills are taken from SalesStone only when their RefNo has no live row in Sales. This
        ' keeps stone-only bills in the list without showing a bill twice.
        StrSQL = StrSQL & " and refno not in(select distinct refno from " & TRANDB & ".Dbo.Sales with (nolock) where  isnull(de,'')<>'Y')"
        StrSQL = StrSQL & " group by isnull(S.SerNo,0),S.SalesMan,S.CrSalesMan,S.RefSalesMan,CashCounterCode,branch,RecIssNo,Rdate,Node_ID,TCusCode,BillNo,RefNo,YearControl"

        ' The same HAVING follows each GROUP BY, so it filters both halves of the union. The
        ' range is inclusive. A From amount of 0 turns the filter off, and a To amount below From
        ' matches nothing.
        If Val(TxtFrAmt.Text) <> 0 Then
            StrSQL = StrSQL & " having isnull(sum(Total),0) between " & Val(TxtFrAmt.Text) & " and " & Val(TxtToAmt.Text) & " "
        End If

        ' A single ORDER BY after the union sorts the combined rows, newest date first and then by
        ' descending bill number.
        StrSQL = StrSQL & " order by RDate Desc, RecIssNo Desc"


        Dim da As New SqlDataAdapter(StrSQL, Cn)
        ' The parameters are added only when the placeholders were written into the first HAVING,
        ' since both depend on the same From-amount test.
        If Val(TxtFrAmt.Text) <> 0 Then
            da.SelectCommand.Parameters.AddWithValue("@FrAmt", Val(TxtFrAmt.Text))
            da.SelectCommand.Parameters.AddWithValue("@ToAmt", Val(TxtToAmt.Text))
        End If
        Dim ds As New DataSet
        Try
            ' The table name carries Node_ID and is read back under the same name below. Finally
            ' closes the connection even if Fill throws, and the error still reaches the caller.
            da.Fill(ds, "SKSalesView" & Node_ID)
        Finally
            Cn.Dispose()
        End Try

        With MsfView


            .Visible = True
            .DataSource = Nothing
            .DataSource = ds.Tables("SKSalesView" & Node_ID)
            .Refresh()
            .Cols(0).Width = 100 : .Cols(0).TextAlign = TextAlignEnum.LeftCenter : .Cols(1).Width = 100
            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then

            Else
                .Cols(11).Visible = False


            End If

            ' The loop hides every column from index 2 to the fourth from last, so the first two
            ' and the last three stay visible.
            For i As Integer = 2 To .Cols.Count - 4
                .Cols(i).Visible = False
            Next

            ' For these company codes, column 0 is hidden instead and column 11 is shown again,
            ' because the loop above would otherwise have hidden it.
            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                .Cols(0).Visible = False
                .Cols(11).Visible = True
            End If


            ' The previous view row is restored only while it still exists in the new result.
            If CurViewRow <= .Rows.Count - 1 Then .Row = CurViewRow
            .Col = 0
            .Focus()
        End With
        ViewShowTF = True
    End Sub

    Private Sub RadioShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioShow.Click
        FillView("")
    End Sub

    Private Sub RadioModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioModify.Click
        FillView("")
        ' EntMode is set after FillView, so Modify ends in mode 2 and overrides the 3 that
        ' FillView sets.
        EntMode = 2
    End Sub

End Class
