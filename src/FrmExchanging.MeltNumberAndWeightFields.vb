' Lets the user pick a melting entry for an exchange and fills the weight, purity, pure weight and
' amount boxes from it. FillMeltNo loads the eligible melting rows for the chosen metal, up to the
' bill date, into the MsfMeltNo picker. Pressing Enter there copies the melting number, rechecks
' the row with ChkDatas, then runs a narrower query on that row to read its summed weight and a
' purity from Testing. All three queries share the same filters; when RadioModify is checked each
' adds a union branch for meltings already settled against the current MsfShow row.
Imports System.Data.SqlClient
Partial Public Class FrmExchanging
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the melting list and binds it to MsfMeltNo, making the grid visible so the user can
    ''' choose a row with the keyboard.
    ''' </summary>
    Private Sub FillMeltNo()
        Dim SSQL As String = ""
        SSQL = ""
        MsfMeltNo.Visible = True
        SSQL = "select RecIssNo MeltingNo,convert(varchar,RDate,103) Dates,RDate,Sum(Weight) Weight,RefNo,BillNo,YearControl,Branch from Melting "
        ' Keeps only melting rows that are not marked deleted, have no settlement yet (SettRefNo
        ' null or 0) and are dated on or before the bill date. The date is written with a month
        ' abbreviation so day and month cannot be swapped when the server reads it.
        SSQL = SSQL & " where entrypoint in('MELTING') and flag='MT' and BType='MT' and ISNULL(de,'')<>'Y' and RDate <='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' and isnull(SettRefNo,0)=0 "
        ' The metal code is looked up in the main database by the combo's name, with single quotes
        ' doubled so a name holding an apostrophe stays a valid literal. Rows must also have a
        ' BillNo present in a non-deleted Testing row.
        SSQL = SSQL & " and Metal=(select top 1 MetalCode from " & MAINDB & ".dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') and BillNo in(select billno from Testing where isnull(de,'')<>'Y') "
        ' Grouping by the melting's key columns collapses its detail lines into one row whose
        ' Weight is their sum.
        SSQL = SSQL & " group by RefNo,BillNo,YearControl,metal,RDate,RecIssNo,Branch "

        ' In modify mode, also list meltings already settled against the exchange selected in
        ' MsfShow, matched on every Sett* column. Without this branch those rows would drop out,
        ' because the first branch demands SettRefNo be 0. Note that SettBillNo takes MsfShow's
        ' BillNos column and SettRecIssNo takes its BillNo column.
        If RadioModify.Checked = True Then
            SSQL = SSQL & " union all select RecIssNo MeltingNo,convert(varchar,RDate,103) Dates,RDate,Sum(Weight) Weight,RefNo,BillNo,YearControl,Branch from Melting "
            SSQL = SSQL & " where entrypoint in('MELTING') and flag='MT' and BType='MT' and ISNULL(de,'')<>'Y' and RDate <='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' "
            SSQL = SSQL & " and SettBillNo='" & Replace(Trim(MsfShow(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and SettRefNo=" & Val(MsfShow(MsfShow.Row, "RefNo") & "") & " and SettRecIssNo=" & Val(MsfShow(MsfShow.Row, "BillNo") & "") & " and SettYearControl='" & Replace(Trim(MsfShow(MsfShow.Row, "YearControl") & ""), "'", "''") & "' and SettDate='" & Format(MsfShow(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "'  and SettBranch=" & Val(MsfShow(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' "
            SSQL = SSQL & " and Metal=(select top 1 MetalCode from " & MAINDB & ".dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') and BillNo in(select billno from Testing where isnull(de,'')<>'Y') "
            SSQL = SSQL & " group by RefNo,BillNo,YearControl,metal,RDate,RecIssNo,Branch "
        End If
        ' Sorting is applied once, after the union, so rows from both branches interleave by date
        ' and then melting number.
        SSQL = SSQL & " order by RDate,MeltingNo"
        Dim Con As New SqlConnection
        Con.ConnectionString = TranStr
        Con.Open()
        Dim DA As New SqlDataAdapter(SSQL, Con)
        Dim DS As New DataSet
        ' The table name joins "SKSeper" with Node_ID, and the grid binds to that same name.
        ' Clearing DataSource first makes the grid rebind fully on each call.
        DA.Fill(DS, "SKSeper" & Node_ID)
        ' Column order follows the SELECT: MeltingNo, Dates and Weight are shown. RDate, RefNo,
        ' BillNo, YearControl and Branch are hidden but stay in the bound table, where the Enter
        ' handler and ChkDatas read them by name.
        With MsfMeltNo
            .DataSource = Nothing
            .DataSource = DS.Tables("SKSeper" & Node_ID)
            .Cols(0).Width = 75
            .Cols(1).Width = 80
            .Cols(2).Visible = False
            .Cols(3).Width = 75
            .Cols(4).Visible = False
            .Cols(5).Visible = False
            .Cols(6).Visible = False
            .Cols(7).Visible = False
        End With

        Con.Close()
    End Sub
    Private Sub MsfMeltNo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfMeltNo.KeyDown
        ' Enter takes the current picker row as the chosen melting. Escape closes the picker
        ' without choosing.
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            TxtMeltingNo.Text = Val(MsfMeltNo.Item(MsfMeltNo.Row, "MeltingNo"))
            ' The row is rechecked against the database with the same filters before the picker is
            ' hidden. On failure the grid stays open and focus moves to TxtMeltingNo.
            If ChkDatas() = False Then
                MsgBox("Invalid Melting No")
                TxtMeltingNo.Focus()
                Exit Sub
            End If
            MsfMeltNo.Visible = False
            Dim SSQL As String = ""
            SSQL = ""
            TxtMeltingNo.Text = Val(MsfMeltNo.Item(MsfMeltNo.Row, "MeltingNo"))
            With MsfMeltNo
                ' Same filters as the list, narrowed to the selected row's RecIssNo, BillNo,
                ' RefNo, YearControl and Branch. The correlated subquery adds the first matching
                ' non-deleted Testing purity as Puritys.
                SSQL = "select (select top 1 Purity from Testing where isnull(de,'')<>'Y' and RefNo=D.RefNo and RecIssNo=RecIssNo and BillNo=D.BillNo and YearControl=D.YearControl) Puritys,RecIssNo MeltingNo,convert(varchar,RDate,103) Dates,RDate,RefNo,BillNo,YearControl,Branch,sum(Weight) Weight from Melting D "
                SSQL = SSQL & " where entrypoint in('MELTING') and flag='MT' and BType='MT'  and BillNo in(select billno from Testing where isnull(de,'')<>'Y') and ISNULL(de,'')<>'Y' and RDate <='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' and isnull(SettRefNo,0)=0 "
                SSQL = SSQL & " and Metal=(select top 1 MetalCode from " & MAINDB & ".dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') and RecIssNo=" & Val(TxtMeltingNo.Text) & " and BillNo='" & Replace(Trim(MsfMeltNo.Item(MsfMeltNo.Row, "BillNo") & ""), "'", "''") & "' and RefNo=" & Val(MsfMeltNo.Item(MsfMeltNo.Row, "RefNo") & "") & " and YearControl='" & Replace(Trim(MsfMeltNo.Item(MsfMeltNo.Row, "YearControl") & ""), "'", "''") & "' and Branch=" & Val(MsfMeltNo.Item(MsfMeltNo.Row, "Branch")) & ""
                SSQL = SSQL & " group by RefNo,BillNo,YearControl,metal,RDate,RecIssNo,Branch "

                ' As in FillMeltNo, modify mode adds the already-settled row for the current
                ' MsfShow exchange, so an edited exchange can reselect its own melting.
                If RadioModify.Checked = True Then
                    SSQL = SSQL & " union all select (select top 1 Purity from Testing where isnull(de,'')<>'Y' and RefNo=D.RefNo and RecIssNo=RecIssNo and BillNo=D.BillNo and YearControl=D.YearControl) Puritys,RecIssNo MeltingNo,convert(varchar,RDate,103) Dates,RDate,RefNo,BillNo,YearControl,Branch,sum(Weight) Weight from Melting D "
                    SSQL = SSQL & " where entrypoint in('MELTING') and flag='MT' and BType='MT'  and BillNo in(select billno from Testing where isnull(de,'')<>'Y') and ISNULL(de,'')<>'Y' and RDate <='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' "
                    SSQL = SSQL & " and SettBillNo='" & Replace(Trim(MsfShow(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and SettRefNo=" & Val(MsfShow(MsfShow.Row, "RefNo") & "") & " and SettRecIssNo=" & Val(MsfShow(MsfShow.Row, "BillNo") & "") & " and SettYearControl='" & Replace(Trim(MsfShow(MsfShow.Row, "YearControl") & ""), "'", "''") & "' and SettDate='" & Format(MsfShow(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "'  and SettBranch=" & Val(MsfShow(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' "
                    SSQL = SSQL & " and Metal=(select top 1 MetalCode from " & MAINDB & ".dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') and RecIssNo=" & Val(TxtMeltingNo.Text) & " and BillNo='" & Replace(Trim(MsfMeltNo.Item(MsfMeltNo.Row, "BillNo") & ""), "'", "''") & "' and RefNo=" & Val(MsfMeltNo.Item(MsfMeltNo.Row, "RefNo") & "") & " and YearControl='" & Replace(Trim(MsfMeltNo.Item(MsfMeltNo.Row, "YearControl") & ""), "'", "''") & "' and Branch=" & Val(MsfMeltNo.Item(MsfMeltNo.Row, "Branch")) & ""
                    SSQL = SSQL & " group by RefNo,BillNo,YearControl,metal,RDate,RecIssNo,Branch "
                End If
            End With
            SSQL = SSQL & " order by RDate,RecIssNo"

            Dim Data_SoftReader As SqlDataReader
            Data_SoftReader = SKDATA(SSQL, TranCon)
            ' Only the first row is read. Melted and issue weight both take the summed weight,
            ' shown to three decimals.
            If Data_SoftReader.Read = True Then
                TxtMeltedWt.Text = Format(Val(Data_SoftReader("Weight") & ""), "0.000")
                TxtIssueWt.Text = Format(Val(Data_SoftReader("Weight") & ""), "0.000")
                TxtPurity.Text = Format(Val(Data_SoftReader("Puritys") & ""), "0.00")
                ' Pure weight is (purity − commission percent) × issue weight / 100. For example,
                ' purity 91.60, commission 0.50 and issue weight 10.000 give 91.10 × 10 / 100 =
                ' 9.110.
                TxtPureWt.Text = Format(((Val(TxtPurity.Text) - Val(TxtCommPer.Text)) * Val(TxtIssueWt.Text)) / 100, "0.000")
                ' Amount is commission amount × issue weight / 1000, rounded to a whole number and
                ' then shown with two decimals. For example, 250 × 12.345 / 1000 = 3.08625, which
                ' becomes "3" and then "3.00".
                TxtAmount.Text = Format(Val(Format(((Val(Val(TxtCommAmt.Text) * Val(TxtIssueWt.Text)) / 1000)), "0")), "0.00")
                TxtDiff.Focus()

            Else
                MsgBox("Invalid Melting No")
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            ' Closes the picker and returns focus to the Msf grid.
            MsfMeltNo.Visible = False
            Msf.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Returns True when the melting number in TxtMeltingNo, together with the key columns of the
    ''' current MsfMeltNo row, still matches a row under the same filters as the list. This includes
    ''' the modify-mode union branch. It reads only the existence of a row, not its values.
    ''' </summary>
    Private Function ChkDatas() As Boolean
        ChkDatas = False
        Dim SSQL As String = ""
        With MsfMeltNo
            SSQL = ""
            SSQL = "select RecIssNo MeltingNo,convert(varchar,RDate,103) Dates,RDate,RefNo,BillNo,YearControl,Branch from Melting "
            SSQL = SSQL & " where entrypoint in('MELTING') and flag='MT' and BType='MT'  and BillNo in(select billno from Testing where isnull(de,'')<>'Y') and ISNULL(de,'')<>'Y' and RDate <='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' and isnull(SettRefNo,0)=0 "
            SSQL = SSQL & " and Metal=(select top 1 MetalCode from " & MAINDB & ".dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') and RecIssNo=" & Val(TxtMeltingNo.Text) & " and BillNo='" & Replace(Trim(MsfMeltNo.Item(MsfMeltNo.Row, "BillNo") & ""), "'", "''") & "' and RefNo=" & Val(MsfMeltNo.Item(MsfMeltNo.Row, "RefNo") & "") & " and YearControl='" & Replace(Trim(MsfMeltNo.Item(MsfMeltNo.Row, "YearControl") & ""), "'", "''") & "' and Branch=" & Val(MsfMeltNo.Item(MsfMeltNo.Row, "Branch")) & ""
            SSQL = SSQL & " group by RefNo,BillNo,YearControl,metal,RDate,RecIssNo,Branch "

            If RadioModify.Checked = True Then
                SSQL = SSQL & " union all select RecIssNo MeltingNo,convert(varchar,RDate,103) Dates,RDate,RefNo,BillNo,YearControl,Branch from Melting "
                SSQL = SSQL & " where entrypoint in('MELTING') and flag='MT' and BType='MT'  and BillNo in(select billno from Testing where isnull(de,'')<>'Y') and ISNULL(de,'')<>'Y' and RDate <='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' "
                SSQL = SSQL & " and SettBillNo='" & Replace(Trim(MsfShow(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and SettRefNo=" & Val(MsfShow(MsfShow.Row, "RefNo") & "") & " and SettRecIssNo=" & Val(MsfShow(MsfShow.Row, "BillNo") & "") & " and SettYearControl='" & Replace(Trim(MsfShow(MsfShow.Row, "YearControl") & ""), "'", "''") & "' and SettDate='" & Format(MsfShow(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "'  and SettBranch=" & Val(MsfShow(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' "
                SSQL = SSQL & " and Metal=(select top 1 MetalCode from " & MAINDB & ".dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') and RecIssNo=" & Val(TxtMeltingNo.Text) & " and BillNo='" & Replace(Trim(MsfMeltNo.Item(MsfMeltNo.Row, "BillNo") & ""), "'", "''") & "' and RefNo=" & Val(MsfMeltNo.Item(MsfMeltNo.Row, "RefNo") & "") & " and YearControl='" & Replace(Trim(MsfMeltNo.Item(MsfMeltNo.Row, "YearControl") & ""), "'", "''") & "' and Branch=" & Val(MsfMeltNo.Item(MsfMeltNo.Row, "Branch")) & ""
                SSQL = SSQL & " group by RefNo,BillNo,YearControl,metal,RDate,RecIssNo,Branch "
            End If
        End With
        SSQL = SSQL & " order by RDate,MeltingNo"
        Dim Data_SoftReader As SqlDataReader
        Data_SoftReader = SKDATA(SSQL, TranCon)
        ' The result stays False when the query returns no rows.
        If Data_SoftReader.Read = True Then ChkDatas = True
    End Function

    ''' <summary>
    ''' Marking both KeyDown and KeyPress handled stops typing in the weight, purity, pure weight
    ''' and amount boxes. Their values come only from the melting lookup above.
    ''' </summary>
    Private Sub TxtMeltedWt_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMeltedWt.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtMeltedWt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMeltedWt.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtMeltedWt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMeltedWt.TextChanged

    End Sub

    Private Sub TxtIssueWt_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtIssueWt.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtIssueWt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtIssueWt.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtIssueWt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIssueWt.TextChanged

    End Sub

    Private Sub TxtPureWt_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPureWt.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtPureWt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPureWt.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtPureWt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPureWt.TextChanged

    End Sub

    Private Sub TxtPurity_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPurity.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtPurity_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPurity.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtPurity_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPurity.TextChanged

    End Sub

    Private Sub TxtAmount_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAmount.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAmount.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtAmount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.TextChanged

    End Sub

    Private Sub TxtExchangedAmount_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtExchangedAmount.KeyDown
        ' Enter in the exchanged amount box runs the same save routine as the cmdSave button.
        If e.KeyCode = Keys.Enter Then cmdSave_Click(cmdSave, E1)
    End Sub

    Private Sub TxtExchangedAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExchangedAmount.KeyPress

    End Sub

    Private Sub TxtExchangedAmount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtExchangedAmount.TextChanged

    End Sub

    ''' <summary>
    ''' Only KeyDown is handled for the exchanged weight box in this part of the class.
    ''' </summary>
    Private Sub TxtExChangedWt_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtExChangedWt.KeyDown
        e.Handled = True
    End Sub

End Class
