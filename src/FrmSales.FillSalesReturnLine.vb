' Loads one saved sales line, picked by the Rno in the current row of MsfSRDetails, back into the
' form as a sales-return line. FillSR reads the Sales row from the database named by StrDB and
' resolves its product, sub-product and category from the main tables. When any of these, or the
' category's account codes, is missing, it shows a message and stops. A valid line is added to the
' MsfSR grid at fixed column numbers, then clea and calc1 run. Stone lines saved under the same
' bill keys are then added to LstPurStone, and blank header fields such as remarks, customer and
' due date are filled from them.
Imports System.Data.SqlClient
Partial Public Class FrmSales
    Inherits Form

    ''' <summary>
    ''' StrDB is the database that holds Sales and SalesStone, and it is joined into each query as a
    ''' prefix. Product, SubProduct and Category are read through MainCon, and the saved lines
    ''' through TranCon. The early Exit Sub paths leave before any stone lines are loaded and before
    ''' TxtSRBillNo is cleared.
    ''' </summary>
    Private Sub FillSR(ByVal StrDB As String)
        ' The line-set counter is raised before any check. A line rejected later still uses up a
        ' number. The value is written to grid columns 13 and 76, so the new row can be matched to
        ' its line set.
        IntLineSet = IntLineSet + 1
        Dim i As Integer, RDr As SqlDataReader, MRDr As SqlDataReader

        Dim StrQry As String = ""
        Dim BillNo As String, RDate As String, Srate As Double, StoneLine1 As Integer
        Dim BrNo As String

        ' BillNo, RDate, Srate and StoneLine1 are the keys used later to find the stone lines.
        ' They start empty so the blank BillNo test can tell whether any saved row supplied them.
        BillNo = "" : RDate = "" : Srate = 0 : StoneLine1 = 0
        ' Reads the sales row whose Rno sits in the current MsfSRDetails row. The subquery adds
        ' the operator's short name as OperShName, and a null SalesMan is matched as operator code
        ' 0.
        RDr = SKDATA("Select (Select top 1 Oper_ShName from " & MAINDB & ".dbo.Operator with (nolock) where Oper_Code=isnull(D.SalesMan,0)) OperShName,* from " & StrDB & ".Dbo.Sales D where Rno=" & Val(MsfSRDetails.Item(MsfSRDetails.Row, "Rno") & ""), TranCon)
        If RDr.Read = True Then
            BillNo = RDr.Item("BillNo") & ""
            RDate = Format(RDr.Item("RDate"), "dd/MMM/yyyy")
            ' The RefNo column is kept in Srate. It is used only as a key when matching stone
            ' rows, not as a rate.
            Srate = Val(RDr.Item("RefNo") & "")
            StoneLine1 = Val(RDr.Item("StoneLine") & "")

            ' Finds the product through the sub-product's ProCode, so the product name always
            ' follows the sub-product saved on the sales line.
            CboProName = FillComboBox1(CboProName, "Select ProName Name,ProCode Code from Product with (nolock) where ProCode=(select top 1 ProCode from SubProduct with (nolock) where SubCode=" & Val(RDr.Item("SubCode") & "") & ")", MainCon, "", 1)
            ' The combo is expected to hold one match. Its first item becomes the selected text,
            ' and if there is no match the line is abandoned.
            If CboProName.Items.Count > 0 Then
                CboProName.Text = CboProName.Items(0)
            Else
                MsgBox("Invalid Product Name")
                Exit Sub
            End If

            CboSubProName = FillComboBox1(CboSubProName, "Select SubProName Name,SubCode Code from SubProduct with (nolock) where SubCode=" & Val(RDr.Item("SubCode") & "") & "", MainCon, "", 1)
            If CboSubProName.Items.Count > 0 Then
                CboSubProName.Text = CboSubProName.Items(0)
            Else
                MsgBox("Invalid Product Names")
                Exit Sub
            End If

            ' StoneLine is a form-level counter. It is raised only once both product lookups
            ' succeed, before the category checks run.
            StoneLine = StoneLine + 1
            ' Both account codes are cleared so that a category row with null codes fails the zero
            ' checks below. Without this, the codes from the previous line would carry over.
            SalesCode = 0 : STaxCode = 0

            ' Takes the product code from the combo text after the backtick. The text is expected
            ' to look like a name, padding, a backtick, then the code, the same layout built for
            ' stone products further down. For example, "RING" followed by spaces and "`15" gives
            ' 15. With no backtick, InStr returns 0 and Val reads the whole name, usually as 0.
            StrQry = "Select * from Category with (nolock) where Categorycode=" _
                    & "(Select Category from Product with (nolock) where Procode=" & Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)) & ")"
            MRDr = SKDATA(StrQry, MainCon)
            If MRDr.Read = True Then
                ' The transaction type is set just before the comparisons, so whenever the combo
                ' accepts this text the SALES RETURN branch picks the accounts. The other branches
                ' map the remaining transaction types to their category columns.
                CboTransactionType.Text = "SALES RETURN"
                If Trim(CboTransactionType.Text) = "SALES" Then
                    If MRDr.Item("SalesCode") IsNot DBNull.Value Then SalesCode = Val(MRDr.Item("SalesCode") & "")
                    If MRDr.Item("SalTaxCode") IsNot DBNull.Value Then STaxCode = Val(MRDr.Item("SalTaxCode") & "")
                ElseIf Trim(CboTransactionType.Text) = "PURCHASE" Then
                    If MRDr.Item("PurchaseCode") IsNot DBNull.Value Then SalesCode = Val(MRDr.Item("PurchaseCode") & "")
                    If MRDr.Item("PurTaxCode") IsNot DBNull.Value Then STaxCode = Val(MRDr.Item("PurTaxCode") & "")
                ElseIf Trim(CboTransactionType.Text) = "SALES RETURN" Then
                    ' For these four company codes, a sales return is booked to the category's
                    ' purchase accounts instead of its sales-return accounts. The same codes also
                    ' fold tax into the amount when the grid row is filled.
                    If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                        If MRDr.Item("PurchaseCode") IsNot DBNull.Value Then SalesCode = Val(MRDr.Item("PurchaseCode") & "")
                        If MRDr.Item("PurTaxCode") IsNot DBNull.Value Then STaxCode = Val(MRDr.Item("PurTaxCode") & "")
                    Else
                        If MRDr.Item("SalReturnCode") IsNot DBNull.Value Then SalesCode = Val(MRDr.Item("SalReturnCode") & "")
                        If MRDr.Item("SalRetTaxCode") IsNot DBNull.Value Then STaxCode = Val(MRDr.Item("SalRetTaxCode") & "")
                    End If
                ElseIf Trim(CboTransactionType.Text) = "DEALER RETURN" Then
                    If MRDr.Item("PurReturnCode") IsNot DBNull.Value Then SalesCode = Val(MRDr.Item("PurReturnCode") & "")
                    If MRDr.Item("PurRetTaxCode") IsNot DBNull.Value Then STaxCode = Val(MRDr.Item("PurRetTaxCode") & "")
                ElseIf Trim(CboTransactionType.Text) = "BRANCH ISSUE" Then
                    If MRDr.Item("OutWardCode") IsNot DBNull.Value Then SalesCode = Val(MRDr.Item("OutWardCode") & "")
                    If MRDr.Item("OutWardTaxCode") IsNot DBNull.Value Then STaxCode = Val(MRDr.Item("OutWardTaxCode") & "")
                ElseIf Trim(CboTransactionType.Text) = "MELTING" Then
                    If MRDr.Item("PurReturnCode") IsNot DBNull.Value Then SalesCode = Val(MRDr.Item("PurReturnCode") & "")
                    If MRDr.Item("PurRetTaxCode") IsNot DBNull.Value Then STaxCode = Val(MRDr.Item("PurRetTaxCode") & "")
                ElseIf Trim(CboTransactionType.Text) = "EXCHANGE" Then
                    If MRDr.Item("PurchaseCode") IsNot DBNull.Value Then SalesCode = Val(MRDr.Item("PurchaseCode") & "")
                    If MRDr.Item("PurTaxCode") IsNot DBNull.Value Then STaxCode = Val(MRDr.Item("PurTaxCode") & "")
                Else
                    If MRDr.Item("SalesCode") IsNot DBNull.Value Then SalesCode = Val(MRDr.Item("SalesCode") & "")
                    If MRDr.Item("SalTaxCode") IsNot DBNull.Value Then STaxCode = Val(MRDr.Item("SalTaxCode") & "")
                End If
                ' CategoryCode is a form-level field and is only assigned when a category row is
                ' read.
                CategoryCode = Trim(MRDr.Item("CategoryCode") & "")
            End If
            ' Three checks run in order: category, sales account, then tax account. Each shows its
            ' own message and leaves before anything is added to the grid.
            If Trim(CategoryCode) = "" Then
                MsgBox("Invalid Category")
                Exit Sub
            End If
            If Val(SalesCode) = 0 Then
                MsgBox("Invalid Sales Ac in Category")
                Exit Sub
            End If
            If Val(STaxCode) = 0 Then
                MsgBox("Invalid SalesTax Ac in Category")
                Exit Sub
            End If
            With MsfSR
                ' Adds one row and makes it the current row. Every .Item(.Row, n) below writes to
                ' this new last row.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 1) = Trim(RDr.Item("TagID") & "")
                .Item(.Row, 78) = Trim(RDr.Item("TagID") & "")
                .Item(.Row, 2) = Trim(RDr.Item("Home") & "")
                ' A zero weight is stored as the number 0, and any other weight as a three-decimal
                ' string. For example, 12.5 becomes "12.500". Columns 3 to 9 follow this pattern
                ' with their own decimals, while columns 81 to 84 keep the raw numbers.
                .Item(.Row, 3) = IIf(Val(RDr.Item("Weight") & "") = 0, 0, Format(Val(RDr.Item("Weight") & ""), "0.000"))
                .Item(.Row, 4) = IIf(Val(RDr.Item("LessWeight") & "") = 0, 0, Format(Val(RDr.Item("LessWeight") & ""), "0.000"))
                .Item(.Row, 5) = IIf(Val(RDr.Item("NetWeight") & "") = 0, 0, Format(Val(RDr.Item("NetWeight") & ""), "0.000"))
                .Item(.Row, 6) = IIf(Val(RDr.Item("Pieces") & "") = 0, 0, Val(RDr.Item("Pieces") & ""))
                .Item(.Row, 7) = IIf(Val(RDr.Item("Wastage") & "") = 0, 0, Format(Val(RDr.Item("Wastage") & ""), "0.000"))
                .Item(.Row, 8) = IIf(Val(RDr.Item("makcharge") & "") = 0, 0, Format(Val(RDr.Item("makcharge") & ""), "0.00"))
                .Item(.Row, 9) = IIf(Val(RDr.Item("HM") & "") = 0, 0, Format(Val(RDr.Item("HM") & ""), "0.00"))
                .Item(.Row, 10) = Trim(CboProName.Text)
                .Item(.Row, 81) = Val(RDr.Item("Pieces") & "")
                .Item(.Row, 82) = Val(RDr.Item("Weight") & "")
                .Item(.Row, 83) = Val(RDr.Item("LessWeight") & "")
                .Item(.Row, 84) = Val(RDr.Item("NetWeight") & "")

                .Item(.Row, 86) = Val(RDr.Item("StoneAmt") & "")
                .Item(.Row, 87) = Val(RDr.Item("HM") & "")
                .Item(.Row, 88) = ""
                .Item(.Row, 89) = Val(RDr.Item("Rate") & "")

                ' For the four listed company codes, tax is folded into the amount and the tax
                ' columns are set to 0. For example, Amount 1000 and Tax 30 put "1030.00" in
                ' columns 90, 92 and 99 and 0 in 93 and 100. For other codes, 90 holds "1000.00"
                ' and 93 holds "30.00". Total is copied as stored in both cases.
                If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                    .Item(.Row, 90) = Format(Val(RDr.Item("Amount") & "") + Val(RDr.Item("Tax") & ""), "0.00")
                    .Item(.Row, 91) = ""
                    .Item(.Row, 92) = Format(Val(RDr.Item("Amount") & "") + Val(RDr.Item("Tax") & ""), "0.00")
                    .Item(.Row, 93) = 0
                    .Item(.Row, 94) = Format(Val(RDr.Item("Total") & ""), "0.00")
                    .Item(.Row, 98) = ""
                    .Item(.Row, 99) = Format(Val(RDr.Item("Amount") & "") + Val(RDr.Item("Tax") & ""), "0.00")
                    .Item(.Row, 100) = 0
                    .Item(.Row, 101) = Format(Val(RDr.Item("Total") & ""), "0.00")
                Else
                    .Item(.Row, 90) = Format(Val(RDr.Item("Amount") & ""), "0.00")
                    .Item(.Row, 91) = ""
                    .Item(.Row, 92) = Format(Val(RDr.Item("Amount") & ""), "0.00")
                    .Item(.Row, 93) = Format(Val(RDr.Item("Tax") & ""), "0.00")
                    .Item(.Row, 94) = Format(Val(RDr.Item("Total") & ""), "0.00")
                    .Item(.Row, 98) = ""
                    .Item(.Row, 99) = Format(Val(RDr.Item("Amount") & ""), "0.00")
                    .Item(.Row, 100) = Format(Val(RDr.Item("Tax") & ""), "0.00")
                    .Item(.Row, 101) = Format(Val(RDr.Item("Total") & ""), "0.00")
                End If

                .Item(.Row, 11) = Trim(CboSubProName.Text)
                .Item(.Row, 12) = Val(RDr.Item("Counter") & "")
                .Item(.Row, 13) = IntLineSet
                .Item(.Row, 14) = Format(Val(RDr.Item("RateID") & ""), "0.00")
                .Item(.Row, 15) = Val(RDr.Item("TagType") & "")
                .Item(.Row, 16) = Val(RDr.Item("SalesMan") & "")
                .Item(.Row, 17) = Val(RDr.Item("SizeCode") & "")
                .Item(.Row, 18) = Val(RDr.Item("MCfix") & "")
                .Item(.Row, 19) = Val(RDr.Item("MCgm") & "")
                .Item(.Row, 20) = Val(RDr.Item("MCpcs") & "")
                .Item(.Row, 21) = Val(RDr.Item("MCper") & "")
                .Item(.Row, 22) = Val(RDr.Item("HMfix") & "")
                .Item(.Row, 23) = Val(RDr.Item("HMgm") & "")
                .Item(.Row, 24) = Val(RDr.Item("HMpcs") & "")
                .Item(.Row, 25) = Val(RDr.Item("HMper") & "")
                .Item(.Row, 26) = Val(RDr.Item("WasFix") & "")
                .Item(.Row, 27) = Val(RDr.Item("Wasgm") & "")
                .Item(.Row, 28) = Val(RDr.Item("WasPcs") & "")
                .Item(.Row, 29) = Val(RDr.Item("WasPer") & "")
                .Item(.Row, 30) = Val(RDr.Item("StoneWt") & "")
                .Item(.Row, 31) = Val(RDr.Item("DiamondWt") & "")
                .Item(.Row, 32) = Val(RDr.Item("StoneAmt") & "")
                .Item(.Row, 33) = Val(RDr.Item("DiamondAmt") & "")
                .Item(.Row, 34) = Val(RDr.Item("Rate") & "")
                .Item(.Row, 35) = Trim(CategoryCode)
                ' Columns 36 to 38 follow the same split, holding amount with tax, or amount, tax
                ' percent and tax separately.
                If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                    .Item(.Row, 36) = Val(RDr.Item("Amount") & "") + Val(RDr.Item("Tax") & "")
                    .Item(.Row, 37) = 0
                    .Item(.Row, 38) = 0
                Else
                    .Item(.Row, 36) = Val(RDr.Item("Amount") & "")
                    .Item(.Row, 37) = Val(RDr.Item("TaxPer") & "")
                    .Item(.Row, 38) = Val(RDr.Item("Tax") & "")
                End If
                .Item(.Row, 39) = Val(RDr.Item("Total") & "")
                .Item(.Row, 40) = Format(Val(RDr.Item("GRate") & ""), "0.00")
                .Item(.Row, 41) = Format(Val(RDr.Item("SRate") & ""), "0.00")
                ' Reads the product again to get its metal. A null metal is stored as "T". If no
                ' product row is found, column 42 is left unset.
                StrQry = "Select * from Product with (nolock) where Procode=" & Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))
                MRDr = SKDATA(StrQry, MainCon)
                If MRDr.Read = True Then
                    If MRDr.Item("Metal") IsNot DBNull.Value Then
                        .Item(.Row, 42) = UCase(Trim(MRDr.Item("Metal")))
                    Else
                        .Item(.Row, 42) = "T"
                    End If
                End If
                ' Stone and diamond tax are zeroed for the same four company codes, matching the
                ' folded-tax amounts above.
                If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                    .Item(.Row, 43) = 0
                    .Item(.Row, 44) = 0
                Else
                    .Item(.Row, 43) = Format(Val(RDr.Item("StoneTax") & ""), "0.00")
                    .Item(.Row, 44) = Format(Val(RDr.Item("DiamondTax") & ""), "0.00")
                End If
                ' Columns 45 and 46 mark the row with fixed codes, "SR" and "R". Column 45 matches
                ' the "SR" given to each stone line below.
                .Item(.Row, 45) = "SR"
                .Item(.Row, 46) = "R"
                .Item(.Row, 47) = Val(RDr.Item("Purity") & "")
                .Item(.Row, 48) = Val(RDr.Item("PureWeight") & "")
                .Item(.Row, 49) = Val(RDr.Item("DiaWt") & "")
                .Item(.Row, 50) = Val(RDr.Item("DiaWtCt") & "")
                .Item(.Row, 51) = Val(RDr.Item("DiaWtGm") & "")
                .Item(.Row, 52) = Val(RDr.Item("StnWt") & "")
                .Item(.Row, 53) = Val(RDr.Item("StnWtCt") & "")
                .Item(.Row, 54) = Val(RDr.Item("StnWtGm") & "")
                .Item(.Row, 55) = UCase(Trim(RDr.Item("OpenCloseSet") & ""))
                ' The account codes chosen from the category are stored on the row, so later steps
                ' do not need to look them up again.
                .Item(.Row, 56) = SalesCode
                .Item(.Row, 57) = STaxCode
                .Item(.Row, 58) = Trim(RDr.Item("DealerTagID") & "")
                ' Builds the bill reference from SerNo when it is nonzero, otherwise from
                ' RecIssNo. The date is shown in dd/MMM/yyyy form. For example, SerNo 0 with
                ' RecIssNo 45 gives "BillNo : 45, Date : ...".
                .Item(.Row, 59) = "BillNo : " & IIf(Val(RDr.Item("SerNo") & "") = 0, Trim(RDr.Item("RecIssNo") & ""), Trim(RDr.Item("SerNo") & "")) & ", Date : " & Format(RDr.Item("RDate"), "dd/MMM/yyyy")
                .Item(.Row, 70) = Val(RDr.Item("DiamondPcs") & "")
                .Item(.Row, 71) = Val(RDr.Item("StonePcs") & "")
                .Item(.Row, 72) = Val(RDr.Item("Maker") & "")
                .Item(.Row, 73) = Val(RDr.Item("TagNo") & "")
                .Item(.Row, 74) = UCase(Trim(RDr.Item("Certificate") & ""))
                .Item(.Row, 75) = Val(RDr.Item("PC") & "")
                .Item(.Row, 76) = IntLineSet
                .Item(.Row, 79) = ""

                .Item(.Row, 95) = Val(RDr.Item("SalesMan") & "")
                .Item(.Row, 97) = Trim(RDr.Item("OperShName") & "")

                .Item(.Row, 104) = Val(RDr.Item("TCusCode") & "")
                .Item(.Row, 105) = UCase(Trim(RDr.Item("PPrg") & ""))
                .Item(.Row, 106) = Val(RDr.Item("PurRate") & "")
                .Item(.Row, 107) = Val(RDr.Item("PPurity") & "")
                .Item(.Row, 108) = Val(RDr.Item("PRate") & "")
                .Item(.Row, 109) = Val(RDr.Item("PWasPer") & "")
                .Item(.Row, 110) = Val(RDr.Item("PWasGm") & "")
                .Item(.Row, 111) = Val(RDr.Item("PWasFix") & "")
                .Item(.Row, 112) = Val(RDr.Item("PWasPcs") & "")
                .Item(.Row, 113) = Val(RDr.Item("PMCPer") & "")
                .Item(.Row, 114) = Val(RDr.Item("PMCGm") & "")
                .Item(.Row, 115) = Val(RDr.Item("PMCFix") & "")
                .Item(.Row, 116) = Val(RDr.Item("PMCPcs") & "")
                .Item(.Row, 117) = Val(RDr.Item("PHMPer") & "")
                .Item(.Row, 118) = Val(RDr.Item("PHMGm") & "")
                .Item(.Row, 119) = Val(RDr.Item("PHMFix") & "")
                .Item(.Row, 120) = Val(RDr.Item("PHMPcs") & "")
                ' Every read from the sales row must come before the next line. That line reuses
                ' RDr for the SubProduct query, so any later RDr.Item call reads from the
                ' sub-product row instead.
                .Item(.Row, 124) = Val(RDr.Item("WholeSale3") & "")
                ' Looks up the sub-product's short name using the code after the backtick in
                ' CboSubProName. Column 80 is left unset when no row is found.
                RDr = SKDATA("select * from SubProduct with (nolock) where SubCode=" & Val(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)), MainCon)
                If RDr.Read = True Then
                    .Item(.Row, 80) = Trim(RDr.Item("SubShName") & "")
                End If
            End With
            ' clea and calc1 run only after the whole grid row, including column 80, has been
            ' written.
            Call clea()
            Call calc1()
        Else
            ' When no sales row exists, this message is shown and the method still goes on to try
            ' the stone table with the same Rno.
            MsgBox("Invalid Data in Sales")
        End If

        ' If the sales row gave no bill number, the bill keys are taken from the SalesStone row
        ' with the same Rno. This lets a return start from a stone-only line.
        If Trim(BillNo) = "" Then
            RDr = SKDATA("Select * from " & StrDB & ".Dbo.SalesStone where Rno=" & Val(MsfSRDetails.Item(MsfSRDetails.Row, "Rno") & ""), TranCon)
            If RDr.Read = True Then
                BillNo = RDr.Item("BillNo") & ""
                RDate = Format(RDr.Item("RDate"), "dd/MMM/yyyy")
                Srate = Val(RDr.Item("RefNo") & "")
                StoneLine1 = Val(RDr.Item("StoneLine") & "")
            End If
        End If
        If Trim(BillNo) <> "" Then
            ' Picks the issued stone lines ('I') of the same bill that match RefNo, date and stone
            ' line and are not marked with de = 'Y'. The bill number has its quotes doubled before
            ' it goes into the string. Null RefNo and StoneLine compare as 0, matching Val on the
            ' read values.
            MRDr = SKDATA("select P.ProName,P.Metal,(Select SubProName from " & MAINDB & ".dbo.SubProduct with (nolock) where Procode=E.StoneProcode and SubCode=E.StoneSubCode)SubProName,(Select ProName from " & MAINDB & ".dbo.Product with (nolock) where Procode=E.StoneProcode) ProName,E.* from " & StrDB & ".Dbo.SalesStone E inner join " & MAINDB & ".dbo.Product P on P.Procode=E.StoneProCode where BillNo='" & Replace(BillNo, "'", "''") & "' " _
                             & " and isnull(RefNo,0)=" & Val(Srate) & " and RDate='" & RDate & "' " _
                             & " and RecIss='I' and isnull(StoneLine,0)=" & Val(StoneLine1) & " " _
                             & " and isnull(de,'')<>'Y' ", TranCon)

            i = 0
            Do While MRDr.Read = True
                ' Header fields are filled only while blank. In practice the first stone row that
                ' has a value sets remarks, customer, due date and order number, and values
                ' already on the form are kept.
                If Trim(TxtRemarks.Text) = "" Then TxtRemarks.Text = Trim(MRDr.Item("BillRemarks") & "")
                If Val(cuscode) = 0 Then cuscode = Val(MRDr.Item("Tcuscode") & "")
                If Trim(StrDueDate) = "" Then
                    StrDueDate = Trim(MRDr.Item("DueDate") & "")
                    ' The due date is reformatted only when the column held something. A null
                    ' stays an empty string instead of being formatted.
                    If Trim(StrDueDate) <> "" Then StrDueDate = Format(MRDr.Item("duedate"), "dd/MMM/yyyy")
                End If
                If Trim(OrderNo) = "" Then OrderNo = Trim(MRDr.Item("OrderNo") & "")
                With LstPurStone
                    ' Each stone line becomes one ListView item, and its text is a 1-based serial
                    ' number.
                    .Items.Add(.Items.Count + 1)

                    ' BrNo is reused as scratch text for each column. It is reset to "" first so a
                    ' null column gives an empty cell rather than the previous value.
                    BrNo = ""
                    If MRDr.Item("TagNo") IsNot DBNull.Value Then BrNo = MRDr.Item("TagNo")
                    ' The number passed to SubItems.Add is only temporary text and is replaced at
                    ' once. Because SubItems(0) is the item's own text, Add(n) lands at index n +
                    ' 1. For example, Add(7), the amount, ends up at SubItems(8).
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(BrNo)

                    BrNo = "" : If MRDr.Item("Home") IsNot DBNull.Value Then BrNo = MRDr.Item("Home")
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Trim(BrNo)

                    BrNo = "" : If MRDr.Item("ProName") IsNot DBNull.Value Then BrNo = MRDr.Item("ProName")
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = Trim(BrNo)

                    BrNo = "" : If MRDr.Item("SubProName") IsNot DBNull.Value Then BrNo = MRDr.Item("SubProName")
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = Trim(BrNo)

                    BrNo = "" : If MRDr.Item("Pieces") IsNot DBNull.Value Then BrNo = MRDr.Item("Pieces")
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Format(Val(BrNo), "0")

                    BrNo = "" : If MRDr.Item("GrsWeight") IsNot DBNull.Value Then BrNo = MRDr.Item("GrsWeight")
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = Format(Val(BrNo), "0.000")

                    BrNo = "" : If MRDr.Item("Rate") IsNot DBNull.Value Then BrNo = MRDr.Item("Rate")
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = Format(Val(BrNo), "0.00")

                    BrNo = "" : If MRDr.Item("Amount") IsNot DBNull.Value Then BrNo = MRDr.Item("Amount")
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = Format(Val(BrNo), "0.00")

                    ' The product and sub-product cells use the name, 100 spaces, a backtick, then
                    ' the code. This is the same layout the product combos are parsed with above,
                    ' so the code can be read back from the text after the backtick.
                    BrNo = "" : If MRDr.Item("StoneProcode") IsNot DBNull.Value Then BrNo = MRDr.Item("ProName") & Space(100) & "`" & MRDr.Item("stoneProcode")
                    .Items(.Items.Count - 1).SubItems.Add(8).Text = Trim(BrNo)

                    BrNo = "" : If MRDr.Item("StoneSubcode") IsNot DBNull.Value Then BrNo = MRDr.Item("SubProName") & Space(100) & "`" & MRDr.Item("stoneSubcode")
                    .Items(.Items.Count - 1).SubItems.Add(9).Text = Trim(BrNo)

                    BrNo = "" : If MRDr.Item("SalesMan") IsNot DBNull.Value Then BrNo = MRDr.Item("SalesMan")
                    .Items(.Items.Count - 1).SubItems.Add(10).Text = Val(BrNo)

                    BrNo = "" : If MRDr.Item("StoneCalc") IsNot DBNull.Value Then BrNo = MRDr.Item("StoneCalc")
                    .Items(.Items.Count - 1).SubItems.Add(11).Text = Trim(BrNo)

                    BrNo = "" : If MRDr.Item("Stoneline") IsNot DBNull.Value Then BrNo = MRDr.Item("Stoneline")
                    .Items(.Items.Count - 1).SubItems.Add(12).Text = Val(BrNo)

                    BrNo = "" : If MRDr.Item("Metal") IsNot DBNull.Value Then BrNo = MRDr.Item("Metal")
                    .Items(.Items.Count - 1).SubItems.Add(13).Text = Trim(BrNo)

                    BrNo = "" : If MRDr.Item("CategoryCode") IsNot DBNull.Value Then BrNo = MRDr.Item("CategoryCode")
                    .Items(.Items.Count - 1).SubItems.Add(14).Text = Trim(BrNo)

                    BrNo = "" : If MRDr.Item("TaxPer") IsNot DBNull.Value Then BrNo = MRDr.Item("TaxPer")
                    .Items(.Items.Count - 1).SubItems.Add(15).Text = Format(Val(BrNo), "0.00")

                    BrNo = "" : If MRDr.Item("Tax") IsNot DBNull.Value Then BrNo = MRDr.Item("Tax")
                    .Items(.Items.Count - 1).SubItems.Add(16).Text = Format(Val(BrNo), "0.00")

                    BrNo = "" : If MRDr.Item("Total") IsNot DBNull.Value Then BrNo = MRDr.Item("Total")
                    .Items(.Items.Count - 1).SubItems.Add(17).Text = Format(Val(BrNo), "0.00")

                    BrNo = "" : If MRDr.Item("Procode") IsNot DBNull.Value Then BrNo = MRDr.Item("Procode")
                    .Items(.Items.Count - 1).SubItems.Add(18).Text = Val(BrNo)

                    BrNo = "" : If MRDr.Item("Subcode") IsNot DBNull.Value Then BrNo = MRDr.Item("Subcode")
                    .Items(.Items.Count - 1).SubItems.Add(19).Text = Val(BrNo)

                    BrNo = "" : If MRDr.Item("EstNo") IsNot DBNull.Value Then BrNo = MRDr.Item("EstNo")
                    .Items(.Items.Count - 1).SubItems.Add(20).Text = Val(BrNo)

                    BrNo = "" : If MRDr.Item("TagID") IsNot DBNull.Value Then BrNo = MRDr.Item("TagId")
                    .Items(.Items.Count - 1).SubItems.Add(21).Text = Trim(BrNo)

                    ' Every stone line is tagged "SR" to match the grid row's column 45.
                    BrNo = "SR"
                    .Items(.Items.Count - 1).SubItems.Add(22).Text = Trim(BrNo)

                    BrNo = "" : If MRDr.Item("OpenCloseSet") IsNot DBNull.Value Then BrNo = MRDr.Item("OpenCloseSet")
                    .Items(.Items.Count - 1).SubItems.Add(23).Text = Trim(BrNo)

                    BrNo = "" : If MRDr.Item("DiaStnWt") IsNot DBNull.Value Then BrNo = MRDr.Item("DiaStnWt")
                    .Items(.Items.Count - 1).SubItems.Add(24).Text = Val(BrNo)

                    BrNo = "" : If MRDr.Item("DiaStnWtCt") IsNot DBNull.Value Then BrNo = MRDr.Item("DiaStnWtCt")
                    .Items(.Items.Count - 1).SubItems.Add(25).Text = Val(BrNo)

                    BrNo = "" : If MRDr.Item("DiaStnWtGm") IsNot DBNull.Value Then BrNo = MRDr.Item("DiaStnWtGm")
                    .Items(.Items.Count - 1).SubItems.Add(26).Text = Val(BrNo)

                    BrNo = "" : If MRDr.Item("SalesCode") IsNot DBNull.Value Then BrNo = MRDr.Item("SalesCode")
                    .Items(.Items.Count - 1).SubItems.Add(27).Text = Val(BrNo)

                    BrNo = "" : If MRDr.Item("STaxCode") IsNot DBNull.Value Then BrNo = MRDr.Item("STaxCode")
                    .Items(.Items.Count - 1).SubItems.Add(28).Text = Val(BrNo)

                    BrNo = "" : If MRDr.Item("Counter") IsNot DBNull.Value Then BrNo = MRDr.Item("Counter")
                    .Items(.Items.Count - 1).SubItems.Add(29).Text = Val(BrNo)

                    BrNo = "" : If MRDr.Item("SizeCode") IsNot DBNull.Value Then BrNo = MRDr.Item("SizeCode")
                    .Items(.Items.Count - 1).SubItems.Add(30).Text = Val(BrNo)

                    BrNo = "" : If MRDr.Item("StSizeCode") IsNot DBNull.Value Then BrNo = MRDr.Item("StSizeCode")
                    .Items(.Items.Count - 1).SubItems.Add(31).Text = Val(BrNo)

                    BrNo = "" : If MRDr.Item("TagType") IsNot DBNull.Value Then BrNo = MRDr.Item("TagType")
                    .Items(.Items.Count - 1).SubItems.Add(32).Text = Val(BrNo)

                    BrNo = "" : If MRDr.Item("StTagType") IsNot DBNull.Value Then BrNo = MRDr.Item("StTagType")
                    .Items(.Items.Count - 1).SubItems.Add(33).Text = Val(BrNo)

                    BrNo = "" : If MRDr.Item("DealerTagID") IsNot DBNull.Value Then BrNo = MRDr.Item("DealerTagID")
                    .Items(.Items.Count - 1).SubItems.Add(34).Text = Trim(BrNo)

                    BrNo = ""
                    ' Built in the same way as grid column 59, using SerNo when it is nonzero and
                    ' RecIssNo otherwise.
                    .Items(.Items.Count - 1).SubItems.Add(35).Text = "BillNo : " & IIf(Val(MRDr.Item("SerNo") & "") = 0, Trim(MRDr.Item("RecIssNo") & ""), Trim(MRDr.Item("SerNo") & "")) & ", Date : " & Format(MRDr.Item("RDate"), "dd/MMM/yyyy")

                    BrNo = "" : If MRDr.Item("Maker") IsNot DBNull.Value Then BrNo = MRDr.Item("Maker")
                    .Items(.Items.Count - 1).SubItems.Add(36).Text = Trim(BrNo)

                    BrNo = "" : If MRDr.Item("TagNo") IsNot DBNull.Value Then BrNo = MRDr.Item("TagNo")
                    .Items(.Items.Count - 1).SubItems.Add(37).Text = Trim(BrNo)

                    BrNo = "" : If MRDr.Item("Certificate") IsNot DBNull.Value Then BrNo = MRDr.Item("Certificate")
                    .Items(.Items.Count - 1).SubItems.Add(38).Text = Trim(BrNo)

                    BrNo = "" : If MRDr.Item("PC") IsNot DBNull.Value Then BrNo = MRDr.Item("PC")
                    .Items(.Items.Count - 1).SubItems.Add(39).Text = Format(Val(BrNo), "0.00")

                    ' The discount percent always starts blank.
                    .Items(.Items.Count - 1).SubItems.Add(40).Text = "" 'Discount Per

                    BrNo = "" : If MRDr.Item("AmtBeforeDisc") IsNot DBNull.Value Then BrNo = MRDr.Item("AmtBeforeDisc")
                    ' A missing or zero AmtBeforeDisc falls back to SubItems(8), the formatted
                    ' amount. For example, a null value with an amount of 250.00 stores 250.
                    If Val(BrNo) = 0 Then BrNo = Val(.Items(.Items.Count - 1).SubItems(8).Text)
                    .Items(.Items.Count - 1).SubItems.Add(41).Text = Val(BrNo) 'AmtBeforeDisc
                    ' Columns 42 and 43 copy the texts already at SubItems(17) and SubItems(18).
                    ' These are the tax and total cells, given the index shift described above.
                    .Items(.Items.Count - 1).SubItems.Add(42).Text = .Items(.Items.Count - 1).SubItems(17).Text
                    .Items(.Items.Count - 1).SubItems.Add(43).Text = .Items(.Items.Count - 1).SubItems(18).Text

                    BrNo = "" : If MRDr.Item("SEstNo") IsNot DBNull.Value Then BrNo = MRDr.Item("SEstNo")
                    .Items(.Items.Count - 1).SubItems.Add(44).Text = Val(BrNo) ' Stone EstNo

                    BrNo = ""
                End With
                i = i + 1
            Loop
        Else
            ' Reached when neither the sales row nor the SalesStone row supplied a bill number.
            MsgBox("Invalid Data in Stone")
        End If

        ' The bill-number box is cleared on every path that does not leave early through one of
        ' the Exit Sub checks.
        TxtSRBillNo.Text = ""

    End Sub

End Class
