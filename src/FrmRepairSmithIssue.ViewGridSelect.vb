' Loads a saved repair smith issue back into the entry form when the user moves to a row of the
' MsfView list. That row's bill number, reference number and date select the matching
' JewelRepairSmith records, along with product and sub-product names and the first linked
' JewelOrder entry not flagged as deleted. Each record becomes one line of the MsfSA grid. The
' party, bill date, number and staff name are then set, and Calc runs on the filled grid.
Partial Public Class FrmRepairSmithIssue
    Inherits System.Windows.Forms.Form

    Private Sub MsfView_RowColChange(sender As Object, e As System.EventArgs) Handles MsfView.RowColChange
        If ViewShowTF = False Then Exit Sub
        RadioNew_Click(RadioNew, SKClick)
        Dim Mrs As SqlClient.SqlDataReader
        cuscode = 0
        Dim strsql As String = ""
        strsql = "select (Select SubShName from " & MAINDB & ".dbo.SubProduct where Procode=E.Procode and SubCode=E.SubCode) SubShName,P.ProName,(Select SubProName from " & MAINDB & ".dbo.SubProduct where Procode=E.Procode and SubCode=E.SubCode)SubProName,"
        ' Each subquery takes the first JewelOrder line with the same issue date, smith code,
        ' order number and stone line, skipping rows whose de flag is Y.
        strsql += "(select top 1 RecIssNo from JewelOrder where SIDate=E.RDate and SmithCode=E.Cuscode and OrderNo=E.OrderNo and isnull(de,'')<>'Y' and Stoneline=E.StoneLine) SRecIssNo,"
        strsql += "(select top 1 YearControl from JewelOrder where SIDate=E.RDate and SmithCode=E.Cuscode and OrderNo=E.OrderNo and isnull(de,'')<>'Y' and Stoneline=E.StoneLine) SYearControl,"
        strsql += "(select top 1 RefNo from JewelOrder where SIDate=E.RDate and SmithCode=E.Cuscode and OrderNo=E.OrderNo and isnull(de,'')<>'Y' and Stoneline=E.StoneLine) SRefNo,"
        strsql += "(select top 1 Branch from JewelOrder where SIDate=E.RDate and SmithCode=E.Cuscode and OrderNo=E.OrderNo and isnull(de,'')<>'Y' and Stoneline=E.StoneLine) SBranch,"
        ' Apostrophes in the bill number are doubled so it stays inside the SQL literal. An empty
        ' list RefNo gives Val 0, which matches records whose RefNo is null.
        strsql += "E.* from " & StrEstimate & "JewelRepairSmith E inner join " & MAINDB & ".dbo.Product P on P.Procode=E.ProCode where BillNo='" & Replace(MsfView.Item(MsfView.Row, "BillNos") & "", "'", "''") & "'  and isnull(RefNo,0)=" & Val(MsfView.Item(MsfView.Row, "RefNo") & "") & " and RDate='" & Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' "
        Mrs = SKDATA(strsql, TranCon)
        r = 0
        With MsfSA
            ' Keeps only the header row, so lines from a previously viewed issue are cleared.
            .Rows.Count = 1
            Do While Mrs.Read()
                cuscode = Val(Mrs!Tcuscode & "")
                .Rows.Count = .Rows.Count + 1
                .Row = (.Rows.Count - 1)

                ' Column 0 numbers lines from 1 because row 0 is the header.
                .Item(.Row, 0) = .Row
                .Item(.Row, 1) = Trim(Mrs!SubShName & "")
                .Item(.Row, 2) = Trim(Mrs!SubProName & "")
                .Item(.Row, 3) = Val(Mrs!Pieces & "")
                .Item(.Row, 4) = Format(Val(Mrs!Weight & ""), "0.000")
                .Item(.Row, 5) = Format(Val(Mrs!LessWeight & ""), "0.000")
                .Item(.Row, 6) = Format(Val(Mrs!NetWeight & ""), "0.000")
                .Item(.Row, 7) = Trim(Mrs!Remarks & "")
                .Item(.Row, 8) = Trim(Mrs!OrderNo & "")
                .Item(.Row, 9) = Format(Mrs!DueDate, "dd/MMM/yyyy")

                ' Columns 10 to 20 carry each line's product, sub-product and linked order keys.
                .Item(.Row, 10) = Val(Mrs!Procode & "")
                .Item(.Row, 11) = Val(Mrs!Subcode & "")
                .Item(.Row, 12) = Trim(Mrs!Metal & "")
                .Item(.Row, 13) = Trim(Mrs!CategoryCode & "")
                .Item(.Row, 14) = Trim(Mrs!OrderNo & "")
                .Item(.Row, 15) = Val(Mrs!StoneLine & "")
                .Item(.Row, 16) = Val(Mrs!SRecIssNo & "")
                .Item(.Row, 17) = Val(Mrs!SRefNo & "")
                .Item(.Row, 18) = Trim(Mrs!SYearControl & "")
                .Item(.Row, 19) = Val(Mrs!SBranch & "")
                .Item(.Row, 20) = Format(Mrs!RDate, "dd/MMM/yyyy")

                ' After the loop, cuscode holds the last record's CusCode, or 0 when no record
                ' matched. That value picks the party below.
                cuscode = Val(Mrs!CusCode & "")
            Loop
        End With
        CmbParty = FillComboBox1(CmbParty, "Select CusName Name,CusCode Code from Customer where CusCode=" & cuscode, MainCon, "", 1)
        ' The query filters on a single code, so the first item, if any, is the party.
        If CmbParty.Items.Count > 0 Then CmbParty.Text = CmbParty.Items(0)
        DtpBillDate.Value = Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy")
        TxtRecIssNo.Text = Val(MsfView.Item(MsfView.Row, "BillNo") & "")
        TxtStaffName.Text = Trim(MsfView.Item(MsfView.Row, "StaffName") & "")
        ' Calc runs only after every line is in MsfSA.
        Calc()
        MsfView.Row = MsfView.Row
        MsfView.Col = MsfView.Col
        MsfView.Focus()
    End Sub

    Private Sub MsfView_Click(sender As Object, e As System.EventArgs) Handles MsfView.Click

    End Sub
End Class
