' Reloads a saved smith receipt into the form's edit controls and grids when a row of the MsfShow
' list is clicked, double-clicked or entered. FillDatas copies header fields from the selected
' MsfShow row. It then queries DPurchase for the receipt's item lines into Msf, and for each line
' queries SusTrans for its detail rows into MsfDetails, linked by the line's IntLineSet. Only the
' details of the current Msf row stay visible. The handlers differ only in where focus goes
' afterward: double-click also hides the list and moves to the item grid.
Partial Public Class FrmSmithReceipt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads nothing unless MsfShow has a data row below its header and ViewShowTF is True. The
    ''' grids are cleared before those checks, so a click on an empty list still blanks them.
    ''' </summary>
    Private Sub FillDatas()
        With Msf
            .Clear()
        End With
        With MsfDetails
            .Clear()
        End With
        Dim SR As SqlClient.SqlDataReader
        If MsfShow.Rows.Count <= 1 Then
            Exit Sub
        End If
        If ViewShowTF = False Then
            Exit Sub
        End If
        Call cls()
        ' Keeps only header row 0 in each grid, so the loops below append data from row 1.
        Msf.Rows.Count = 1
        MsfDetails.Rows.Count = 1
        CboMetal.Text = Trim(MsfShow.Item(MsfShow.Row, "MetalName") & "")
        ' Party text is the smith name, a backtick, then the numeric customer code, e.g.
        ' "Name`42".
        CmbParty.Text = Trim(MsfShow.Item(MsfShow.Row, "Smith") & "") & "`" & Val(Trim(MsfShow.Item(MsfShow.Row, "CusCode") & ""))
        TxtRecIssNo.Text = Val(MsfShow.Item(MsfShow.Row, "BillNo"))
        TxtSearchParty.Text = Trim(MsfShow.Item(MsfShow.Row, "Smith") & "")
        MsfFilters.Visible = False
        ' Passing the date through dd/MMM/yyyy text drops any time part.
        DtpBillDate.Value = CDate(Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy"))
        ' Matches the receipt on RefNo, BillNos, YearControl, date, branch, Flag 'D' and RecIss
        ' 'R', and skips rows whose De is 'Y'. Single quotes in the text keys are doubled so they
        ' stay inside the SQL literals. Ordering by IntLineSet keeps the grid in line order.
        SR = SKDATA("Select (Select top 1 SubShName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubShName,* from DPurchase D where isnull(De,'')<>'Y' and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and BillNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and YearControl='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "YearControl") & ""), "'", "''") & "' and RDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and Flag='D' and RecIss='R' Order by IntLineSet", TranCon)
        Do While SR.Read
            With Msf
                .Rows.Count = .Rows.Count + 1
                .Row = Msf.Rows.Count - 1
                .Item(.Row, 0) = .Row
                .Item(.Row, 1) = Trim(SR.Item("SubShName") & "")

                .Item(.Row, 2) = Val(SR.Item("Pieces") & "")

                .Item(.Row, 3) = Format(Val(SR.Item("Weight") & ""), "0.000")
                .Item(.Row, 4) = Format(Val(SR.Item("LessWeight") & ""), "0.000")
                .Item(.Row, 5) = Format(Val(SR.Item("NetWeight") & ""), "0.000")
                .Item(.Row, 6) = Format(Val(SR.Item("Wastage") & ""), "0.000")
                ' Column 7 is net weight plus wastage, e.g. 10.250 + 0.500 = 10.750.
                .Item(.Row, 7) = Format(Val(.Item(.Row, 5) & "") + Val(.Item(.Row, 6) & ""), "0.000")

                .Item(.Row, 8) = Format(Val(SR.Item("Purity") & ""), "0.00")
                .Item(.Row, 9) = Format(Val(SR.Item("WasPer") & ""), "0.00")
                ' Column 10 is purity plus wastage percent, e.g. 91.60 + 2.00 = 93.60.
                .Item(.Row, 10) = Format(Val(.Item(.Row, 8) & "") + Val(.Item(.Row, 9) & ""), "0.00")
                .Item(.Row, 11) = Format(Val(SR.Item("PureWeight") & ""), "0.000")
                .Item(.Row, 12) = Format(Val(SR.Item("MakCharge") & ""), "0.00")
                .Item(.Row, 13) = Format(Val(SR.Item("Others") & ""), "0.00")
                .Item(.Row, 14) = Format(Val(SR.Item("HallMark") & ""), "0.00")
                .Item(.Row, 15) = ""
                .Item(.Row, 16) = Val(SR.Item("Subcode") & "")
                .Item(.Row, 17) = Val(SR.Item("Procode") & "")
                .Item(.Row, 18) = Trim(SR.Item("CategoryCode") & "")
                .Item(.Row, 19) = Val(SR.Item("PurchaseCode") & "")
                .Item(.Row, 20) = Trim(SR.Item("Metal") & "")
                ' Column 21 holds the line's IntLineSet. The detail query and the visibility
                ' filter below both key on it.
                .Item(.Row, 21) = Val(SR.Item("IntLineset") & "")
                .Item(.Row, 22) = Trim(SR.Item("OrderNo") & "")
                .Item(.Row, 23) = Val(SR.Item("StoneLine") & "")

                ' Remarks and IntLineSet are overwritten on each row, so after the loop they hold
                ' the last line's values.
                TxtRemarks.Text = Trim(SR.Item("Remarks") & "")
                IntLineSet = Val(SR.Item("IntLineSet") & "")
            End With
        Loop
        For ROws As Integer = 1 To Msf.Rows.Count - 1
            ' Runs one query per item line, using the same receipt keys plus Flag 'SMIT' and that
            ' line's IntLineSet. Each query's reader replaces SR.
            SR = SKDATA("Select * from SusTrans D where isnull(De,'')<>'Y' and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and BillNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and YearControl='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "YearControl") & ""), "'", "''") & "' and RDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and Flag='SMIT' and Intlineset=" & Val(Msf.Item(ROws, 21) & "") & " and RecIss='R' Order by IntLineSet", TranCon)
            Do While SR.Read
                With MsfDetails
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = .Row
                    ' Column 1 links the detail row back to its parent line's IntLineSet.
                    .Item(.Row, 1) = Val(Msf.Item(ROws, 21) & "")
                    .Item(.Row, 2) = ""
                    .Item(.Row, 3) = Val(SR.Item("Stock") & "")
                    .Item(.Row, 4) = Val(SR.Item("Pieces") & "")
                    .Item(.Row, 5) = Format(Val(SR.Item("Weight") & ""), "0.000")
                    .Item(.Row, 6) = Trim(SR.Item("MethodDetails") & "")

                    .Item(.Row, 7) = Format(Val(SR.Item("WasPer") & ""), "0.00")
                    .Item(.Row, 8) = Format(Val(SR.Item("WasFix") & ""), "0.00")
                    .Item(.Row, 9) = Format(Val(SR.Item("McGM") & ""), "0.00")
                    .Item(.Row, 10) = Format(Val(SR.Item("McPcs") & ""), "0.00")
                    .Item(.Row, 11) = Format(Val(SR.Item("WasPcs") & ""), "0.00")

                    .Item(.Row, 12) = Format(Val(SR.Item("Purity") & ""), "0.00")
                    .Item(.Row, 13) = Format(Val(SR.Item("Wastage") & ""), "0.000")
                    .Item(.Row, 14) = Format(Val(SR.Item("MakCharge") & ""), "0.00")
                    .Item(.Row, 15) = Format(Val(SR.Item("HMPcs") & ""), "0.00")
                    .Item(.Row, 16) = Format(Val(SR.Item("HM") & ""), "0.00")
                End With
            Loop
        Next
        ' Shows only the detail rows whose link equals the IntLineSet of the current Msf row.
        ' After the fill loop, that row is the last line added.
        With MsfDetails
            For Row As Integer = 1 To .Rows.Count - 1
                If Val(.Item(Row, 1) & "") = Val(Msf.Item(Msf.Row, 21) & "") Then
                    .Rows(Row).Visible = True
                Else
                    .Rows(Row).Visible = False
                End If
            Next
        End With
        CalC()
        CmbParty_KeyDown(CmbParty, E1)
        ' Repeats the earlier hide after the CmbParty_KeyDown call, so the filter grid ends hidden
        ' whatever that handler did.
        MsfFilters.Visible = False
    End Sub

    Private Sub MsfShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfShow.Click
        FillDatas()
        MsfShow.Focus()
    End Sub

    ''' <summary>
    ''' Loads the same receipt, then hides the list and puts focus on column 1 of the item grid.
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

    ''' <summary>
    ''' EnterCell fires on each cell move, so keyboard navigation through the list reloads the
    ''' receipt every time the current cell changes.
    ''' </summary>
    Private Sub MsfShow_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfShow.EnterCell
        FillDatas()
        MsfShow.Focus()
    End Sub

End Class
