' Drives the testing-entry form's two modes: New prepares a fresh entry, and Show lists saved
' entries for recall. In New mode the next testing number is taken from the BControl counter, the
' bill date comes from the latest date session, and the entry grid is rebuilt empty. While the
' user fills a grid row, Enter recalculates the row's assay weight, loss and purity and moves the
' cursor on. In Show mode a read-only grid of saved entries is bound, and clicking a row, entering
' a cell or double-clicking loads that entry through FillDatas.
Partial Public Class FrmTesting
    Inherits System.Windows.Forms.Form

    Private Sub RadioNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioNew.Click
        ' The server date is only a fallback: it stays in place if the date-session lookup below
        ' finds no date.
        DtpBillDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        CboMetal = FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal Order by Name", MainCon, "")

        TxtRecIssNo.Text = ""
        Dim Rs As SqlClient.SqlDataReader = SKDATA("Select * from BControl", TranCon)
        If Rs.Read = True Then
            ' Only the first BControl row is read; a missing row or an empty TestingNo leaves the
            ' number at 0, so the next number becomes 1, and a stored 41 gives 42.
            TxtRecIssNo.Text = Val(Rs!TestingNo & "")
        End If
        TxtRecIssNo.Text = Val(TxtRecIssNo.Text) + 1

        MsfShow.Visible = False
        ' The latest session date for project 4 overrides the server date; MAX returns a NULL row
        ' when no session exists, and the blank check catches that.
        Rs = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        If Rs.Read Then
            If Trim(Rs!Dates & "") = "" Then
                MsgBox("Date Session Failed")
            Else
                DtpBillDate.Value = Format(Rs!Dates, "dd/MMM/yyyy")
            End If
        Else
            MsgBox("Date Session Failed")
        End If
        Rs.Close()

        ' The grid is reset only after the number and date are set.
        cls()
        CboMetal.Focus()
    End Sub
    Private Sub cls()
        Dim RecTemp As String = ""
        MsfMeltNo.Visible = False
        With Msf
            .Clear()
            ' Keeping only the header row removes every earlier entry line before the titles are
            ' rewritten.
            .Rows.Count = 1
            .Cols.Count = 15
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "S.No" : .Cols(0).Width = 50
            .Item(.Row, 1) = "Lab" : .Cols(1).Width = 100 : .Cols(1).Editor = CboLab
            .Item(.Row, 2) = "TestingWt" : .Cols(2).Width = 100
            .Item(.Row, 3) = "RtOldItem" : .Cols(3).Width = 100
            .Cols(3).Editor = CboSASubName
            .Item(.Row, 4) = "ReturnWt" : .Cols(4).Width = 100
            .Item(.Row, 5) = "AssayWt" : .Cols(5).Width = 100
            .Item(.Row, 6) = "PureOldItem" : .Cols(6).Width = 100 : .Cols(6).Editor = CboPureOld
            .Item(.Row, 7) = "PureWt" : .Cols(7).Width = 100
            .Item(.Row, 8) = "TestingLoss" : .Cols(8).Width = 100
            .Item(.Row, 9) = "Purity" : .Cols(9).Width = 75
            .Item(.Row, 10) = "CertificateNo" : .Cols(10).Width = 150
            .Item(.Row, 11) = "Amount" : .Cols(11).Width = 100
            ' Columns 12 to 14 are hidden and hold codes rather than user-visible values.
            .Item(.Row, 12) = "Procode" : .Cols(12).Visible = False
            .Item(.Row, 13) = "SubCode" : .Cols(13).Visible = False
            .Item(.Row, 14) = "LabCode" : .Cols(14).Visible = False

            .Rows(0).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        End With
        Calc()
    End Sub

    Private Sub MsfPu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Msf.Click
    End Sub
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        Dim KeyAscii As Integer = 0
        With Msf
            If e.KeyCode = Keys.Enter Then
                ' With 15 columns this is column 11 (Amount), where Enter leaves the cursor in
                ' place.
                If .Cols.Count - 4 = .Col Then
                ElseIf .Col = 2 Then
                    .Item(.Row, 2) = Format(Val(.Item(.Row, 2) & ""), "0.000")
                    .Item(.Row, 4) = Format(Val(.Item(.Row, 4) & ""), "0.000")
                    ' Assay weight is testing weight minus return weight, e.g. 10.000 - 2.000 =
                    ' 8.000.
                    .Item(.Row, 5) = Format(Val(.Item(.Row, 2) & "") - Val(.Item(.Row, 4) & ""), "0.000")

                    .Item(.Row, 8) = Format(Val(.Item(.Row, 5) & "") - Val(.Item(.Row, 7) & ""), "0.000")
                    ' Loss is assay minus pure weight and purity is pure over assay as a
                    ' percentage: pure 7.500 on assay 8.000 gives loss 0.500 and purity 93.75.
                    .Item(.Row, 9) = Format(Val(.Item(.Row, 7) & "") / Val(.Item(.Row, 5) & "") * 100, "0.00")
                    ' The purity box always shows row 1's purity, whatever row is being edited.
                    TxtPurity.Text = .Item(1, 9)
                    .Col = .Col + 1
                ElseIf .Col = 4 Then
                    .Item(.Row, 2) = Format(Val(.Item(.Row, 2) & ""), "0.000")
                    .Item(.Row, 4) = Format(Val(.Item(.Row, 4) & ""), "0.000")
                    .Item(.Row, 5) = Format(Val(.Item(.Row, 2) & "") - Val(.Item(.Row, 4) & ""), "0.000")

                    .Item(.Row, 8) = Format(Val(.Item(.Row, 5) & "") - Val(.Item(.Row, 7) & ""), "0.000")
                    .Item(.Row, 9) = Format(Val(.Item(.Row, 7) & "") / Val(.Item(.Row, 5) & "") * 100, "0.00")
                    TxtPurity.Text = .Item(1, 9)
                    ' After the return weight, the cursor skips assay weight (5), which is
                    ' calculated, and goes to the pure-item column.
                    .Col = 6
                ElseIf .Col = 7 Then
                    .Item(.Row, 2) = Format(Val(.Item(.Row, 2) & ""), "0.000")
                    .Item(.Row, 4) = Format(Val(.Item(.Row, 4) & ""), "0.000")
                    .Item(.Row, 5) = Format(Val(.Item(.Row, 2) & "") - Val(.Item(.Row, 4) & ""), "0.000")
                    .Item(.Row, 8) = Format(Val(.Item(.Row, 5) & "") - Val(.Item(.Row, 7) & ""), "0.000")
                    .Item(.Row, 9) = Format(Val(.Item(.Row, 7) & "") / Val(.Item(.Row, 5) & "") * 100, "0.00")
                    TxtPurity.Text = .Item(1, 9)
                    ' After the pure weight, the cursor skips the calculated loss column and lands
                    ' on purity.
                    .Col = 9
                Else
                    .Col = .Col + 1
                End If
                TxtPurity.Text = .Item(1, 9)
                .Focus()
            End If
        End With

    End Sub
    Private Sub RadioShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioShow.Click
        With MsfShow
            ' The flag is false for the whole time the grid is unbound and rebound, and set true
            ' only once its columns are arranged.
            ViewShowTF = False
            .Visible = True
            Dim Cn As New SqlClient.SqlConnection
            Cn.ConnectionString = TranStr

            Dim Str As String = ""

            ' Grouping collapses an entry's detail lines into one row per saved entry, and the
            ' ordering puts the newest date and number first.
            Str = "Select SettRecIssNo BillNo,convert(varchar,RDate,103) Dates,SettBillNo BillNos,RDate,SettYearControl YearControl,Branch,SettRefNo RefNo,Metal From Testing D "
            ' Rows marked deleted with de = 'Y' and rows from other entry points are left out; a
            ' NULL de counts as not deleted.
            Str += " where isnull(de,'')<>'Y' and  Entrypoint='TESTING' "
            Str += " Group By Metal,SettRecIssNo,SettBillNo,RDate,SettYearControl,Branch,SettRefNo order by RDate Desc, SettRecIssNo Desc"
            Dim DaShow As New SqlClient.SqlDataAdapter(Str, Cn)
            Dim DsShow As New DataSet
            ' Fill opens and closes the connection by itself, so Cn is never opened here.
            DaShow.Fill(DsShow, "SKMeltS" & Node_ID)
            .DataSource = Nothing
            .DataSource = DsShow.Tables("SKMeltS" & Node_ID)
            .Cols(0).Width = 100 : .Cols(0).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            .Cols(1).Width = 100
            .Cols(2).Visible = False
            .Cols(3).Visible = False
            .Cols(4).Visible = False
            .Cols(5).Visible = False
            .Cols(6).Visible = False
            .Refresh()
            ViewShowTF = True
            .Focus()
        End With
    End Sub
    ''' <summary>
    ''' A click, an EnterCell or a double-click each reload the chosen entry, so moving through the
    ''' list previews each row in turn.
    ''' </summary>
    Private Sub MsfShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfShow.Click
        FillDatas()
    End Sub
    Private Sub MsfShow_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfShow.DoubleClick
        FillDatas()
        MsfShow.Visible = False
    End Sub
    Private Sub MsfShow_EnterCell(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfShow.EnterCell
        FillDatas()
    End Sub
    Private Sub MsfShow_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfShow.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfShow.Visible = False
        ElseIf e.KeyCode = Keys.Enter Then
            ' Enter is marked handled so the grid does not act on the key itself; the loaded entry
            ' stays and the list is hidden.
            e.Handled = True

            MsfShow.Visible = False
        End If
    End Sub

End Class
