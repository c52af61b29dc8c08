' Loads one sales-return line into the order-delivery form. The Rno in the selected MsfSRDetails
' row picks a Sales row. That row's product, sub-product and category are checked, and the line is
' appended to the MsfSR grid. The stone lines of the same bill are then appended to LstPurStone.
' Any failed check shows a message and leaves before a grid row is added and before the stone
' section runs. The routine reads and writes form-level state shared with the rest of the class
' (IntLineSet, StoneLine, SalesCode, STaxCode, CategoryCode, cuscode, StrDueDate, OrderNo, r), and
' calls clea and calc1 only after a grid row has been appended.
Imports System.Data.SqlClient
Partial Public Class FrmOrderDelivery
    Inherits Form
#Region " Inherited "

    Private Sub FillSR()
        ' Bumped on every call, even when a check below exits early; the new value is written into
        ' grid columns 13 and 76 of the row this call appends.
        IntLineSet = IntLineSet + 1
        Dim str As String = ""
        Dim str1 As String = ""
        Dim strBillNo As String = ""
        Dim strBillDate As String = ""
        ' These four values identify the bill whose stone lines are loaded at the end. They are
        ' filled from Sales first, or from SalesStone if Sales gives no bill number.
        Dim dblSRefNo As Double = 0
        Dim iStoneLine As Integer = 0
        Dim MRd As SqlDataReader
        Dim I As Integer
        Dim ros As SqlDataReader

        ' The operator short name is fetched from the MAINDB database with a null SalesMan treated
        ' as code 0. A blank Rno cell becomes 0 through Val, and it then normally matches no Sales
        ' row.
        str = "Select (Select top 1 Oper_ShName from " & MAINDB & ".dbo.Operator with (nolock) where Oper_Code=isnull(D.SalesMan,0)) OperShName,* from Sales D where Rno=" & Val(MsfSRDetails.Item(MsfSRDetails.Row, "Rno") & "")
        MRd = SKDATA(str, TranCon)
        If MRd.Read Then
            strBillNo = MRd("BillNo") & ""
            strBillDate = Format(MRd("RDate"), "dd/MMM/yyyy")
            dblSRefNo = Val(MRd("RefNo") & "")
            iStoneLine = Val(MRd("StoneLine") & "")

            ' The product is found through the Sales row's SubCode, so a sub-product with no
            ' parent product leaves the combo empty and the load stops here.
            CboProName = FillComboBox1(CboProName, "Select ProName Name,ProCode Code from Product with (nolock) where ProCode=(select top 1 ProCode from SubProduct with (nolock) where SubCode=" & Val(MRd("SubCode") & "") & ")", MainCon, "", 1)
            If CboProName.Items.Count > 0 Then
                CboProName.Text = CboProName.Items(0)
            Else
                MsgBox("Invalid Product Name")
                Exit Sub
            End If

            CboSubProName = FillComboBox1(CboSubProName, "Select SubProName Name,SubCode Code from SubProduct with (nolock) where SubCode=" & Val(MRd("SubCode") & "") & "", MainCon, "", 1)
            If CboSubProName.Items.Count > 0 Then
                CboSubProName.Text = CboSubProName.Items(0)
            Else
                MsgBox("Invalid Product Names")
                Exit Sub
            End If

            ' StoneLine is the form-level counter, separate from the local iStoneLine read from
            ' the bill. It is incremented before the category checks, so it advances even when
            ' those checks reject the line.
            StoneLine = StoneLine + 1
            ' Reset to zero so that a Category row lacking the needed account columns leaves them
            ' at 0 and fails the checks below, instead of keeping codes from an earlier line.
            SalesCode = 0
            STaxCode = 0
            ' The product code is whatever follows the first backtick in the combo text. "RING",
            ' then 100 spaces, then "`12" gives 12. Text with no backtick makes InStr return 0, so
            ' Mid starts at position 1 and Val of a name such as "RING" yields 0.
            str = "Select * from Category with (nolock) where Categorycode=(Select Category from Product with (nolock) where Procode=" & Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)) & ")"
            ros = SKDATA(str, MainCon)
            If ros.Read Then
                ' The transaction type is set just before the chain below reads it back, so the
                ' chain picks the sales-return pair of Category columns for the account and
                ' tax-account codes.
                CboTransactionType.Text = "SALES RETURN"
                If Trim(CboTransactionType.Text) = "SALES" Then
                    If Not ros("SalesCode") Is DBNull.Value Then
                        SalesCode = Val(ros("SalesCode") & "")
                    End If
                    If Not ros("SalTaxCode") Is DBNull.Value Then
                        STaxCode = Val(ros("SalTaxCode") & "")
                    End If
                ElseIf Trim(CboTransactionType.Text) = "PURCHASE" Then
                    If Not ros("PurchaseCode") Is DBNull.Value Then
                        SalesCode = Val(ros("PurchaseCode") & "")
                    End If
                    If Not ros("PurTaxCode") Is DBNull.Value Then
                        STaxCode = Val(ros("PurTaxCode") & "")
                    End If
                ElseIf Trim(CboTransactionType.Text) = "SALES RETURN" Then
                    If Not ros("SalReturnCode") Is DBNull.Value Then
                        SalesCode = Val(ros("SalReturnCode") & "")
                    End If
                    If Not ros("SalRetTaxCode") Is DBNull.Value Then
                        STaxCode = Val(ros("SalRetTaxCode") & "")
                    End If
                ElseIf Trim(CboTransactionType.Text) = "DEALER RETURN" Then
                    If Not ros("PurReturnCode") Is DBNull.Value Then
                        SalesCode = Val(ros("PurReturnCode") & "")
                    End If
                    If Not ros("PurRetTaxCode") Is DBNull.Value Then
                        STaxCode = Val(ros("PurRetTaxCode") & "")
                    End If
                ElseIf Trim(CboTransactionType.Text) = "BRANCH ISSUE" Then
                    If Not ros("OutWardCode") Is DBNull.Value Then
                        SalesCode = Val(ros("OutWardCode") & "")
                    End If
                    If Not ros("OutWardTaxCode") Is DBNull.Value Then
                        STaxCode = Val(ros("OutWardTaxCode") & "")
                    End If
                ElseIf Trim(CboTransactionType.Text) = "MELTING" Then
                    If Not ros("PurReturnCode") Is DBNull.Value Then
                        SalesCode = Val(ros("PurReturnCode") & "")
                    End If
                    If Not ros("PurRetTaxCode") Is DBNull.Value Then
                        STaxCode = Val(ros("PurRetTaxCode") & "")
                    End If
                ElseIf Trim(CboTransactionType.Text) = "EXCHANGE" Then
                    If Not ros("PurchaseCode") Is DBNull.Value Then
                        SalesCode = Val(ros("PurchaseCode") & "")
                    End If
                    If Not ros("PurTaxCode") Is DBNull.Value Then
                        STaxCode = Val(ros("PurTaxCode") & "")
                    End If
                Else
                    If Not ros("SalesCode") Is DBNull.Value Then
                        SalesCode = Val(ros("SalesCode") & "")
                    End If
                    If Not ros("SalTaxCode") Is DBNull.Value Then
                        STaxCode = Val(ros("SalTaxCode") & "")
                    End If
                End If
                ' CategoryCode is assigned only when a Category row is found. If no row is found,
                ' the check below sees whatever value the field already held.
                CategoryCode = Trim(ros("CategoryCode") & "")
            End If
            ' Each of these three checks shows a message and leaves before any grid row or stone
            ' line is added.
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
                ' Appends one row at the end of MsfSR and makes it current, so every .Row below
                ' refers to the new row.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 1) = Trim(MRd("TagID") & "")
                .Item(.Row, 2) = Trim(MRd("Home") & "")
                ' A zero value is stored as the number 0 rather than formatted text. A weight of
                ' 12.5 becomes "12.500", while a weight of 0 stays 0.
                .Item(.Row, 3) = IIf(Val(MRd("Weight") & "") = 0, 0, Format(Val(MRd("Weight") & ""), "0.000"))
                .Item(.Row, 4) = IIf(Val(MRd("LessWeight") & "") = 0, 0, Format(Val(MRd("LessWeight") & ""), "0.000"))
                .Item(.Row, 5) = IIf(Val(MRd("NetWeight") & "") = 0, 0, Format(Val(MRd("NetWeight") & ""), "0.000"))
                .Item(.Row, 6) = IIf(Val(MRd("Pieces") & "") = 0, 0, Val(MRd("Pieces") & ""))
                .Item(.Row, 7) = IIf(Val(MRd("Wastage") & "") = 0, 0, Format(Val(MRd("Wastage") & ""), "0.000"))
                .Item(.Row, 8) = IIf(Val(MRd("makcharge") & "") = 0, 0, Format(Val(MRd("makcharge") & ""), "0.00"))
                .Item(.Row, 9) = IIf(Val(MRd("HM") & "") = 0, 0, Format(Val(MRd("HM") & ""), "0.00"))
                .Item(.Row, 10) = Trim(CboProName.Text)

                ' Columns 81 to 94 keep the unformatted Sales figures next to the formatted
                ' display columns. Amount is stored twice (90 and 92), and columns 88 and 91 are
                ' left blank.
                .Item(.Row, 81) = Val(MRd("Pieces") & "")
                .Item(.Row, 82) = Val(MRd("Weight") & "")
                .Item(.Row, 83) = Val(MRd("LessWeight") & "")
                .Item(.Row, 84) = Val(MRd("NetWeight") & "")
                .Item(.Row, 86) = Val(MRd("StoneAmt") & "")
                .Item(.Row, 87) = Val(MRd("HM") & "")
                .Item(.Row, 88) = ""
                .Item(.Row, 89) = Val(MRd("Rate") & "")
                .Item(.Row, 90) = Val(MRd("Amount") & "")
                .Item(.Row, 91) = ""
                .Item(.Row, 92) = Val(MRd("Amount") & "")
                .Item(.Row, 93) = Val(MRd("Tax") & "")
                .Item(.Row, 94) = Val(MRd("Total") & "")

                ' The remaining columns carry the Sales row's making-charge, hallmark and wastage
                ' settings, stone and diamond figures, tax and rates, so the grid row holds the
                ' complete source line.
                .Item(.Row, 11) = Trim(CboSubProName.Text)
                .Item(.Row, 12) = Val(MRd("Counter") & "")
                .Item(.Row, 13) = IntLineSet
                .Item(.Row, 14) = Format(Val(MRd("RateID") & ""), "0.00")
                .Item(.Row, 15) = Val(MRd("TagType") & "")
                .Item(.Row, 16) = Val(MRd("SalesMan") & "")
                .Item(.Row, 17) = Val(MRd("SizeCode") & "")


                .Item(.Row, 18) = Val(MRd("MCfix") & "")
                .Item(.Row, 19) = Val(MRd("MCgm") & "")
                .Item(.Row, 20) = Val(MRd("MCpcs") & "")
                .Item(.Row, 21) = Val(MRd("MCper") & "")
                .Item(.Row, 22) = Val(MRd("HMfix") & "")
                .Item(.Row, 23) = Val(MRd("HMgm") & "")
                .Item(.Row, 24) = Val(MRd("HMpcs") & "")
                .Item(.Row, 25) = Val(MRd("HMper") & "")
                .Item(.Row, 26) = Val(MRd("WasFix") & "")
                .Item(.Row, 27) = Val(MRd("Wasgm") & "")
                .Item(.Row, 28) = Val(MRd("WasPcs") & "")
                .Item(.Row, 29) = Val(MRd("WasPer") & "")

                .Item(.Row, 30) = Val(MRd("StoneWt") & "") 'STUDDED
                .Item(.Row, 31) = Val(MRd("DiamondWt") & "")
                .Item(.Row, 32) = Val(MRd("StoneAmt") & "")
                .Item(.Row, 33) = Val(MRd("DiamondAmt") & "")
                .Item(.Row, 34) = Val(MRd("Rate") & "")
                ' The category code validated above is stored with the row, next to the account
                ' codes in columns 56 and 57.
                .Item(.Row, 35) = Trim(CategoryCode)
                .Item(.Row, 36) = Val(MRd("Amount") & "")
                .Item(.Row, 37) = Val(MRd("TaxPer") & "")
                .Item(.Row, 38) = Val(MRd("Tax") & "")
                .Item(.Row, 39) = Val(MRd("Total") & "")
                .Item(.Row, 40) = Format(Val(MRd("GRate") & ""), "0.00")
                .Item(.Row, 41) = Format(Val(MRd("SRate") & ""), "0.00")

                ' Product is queried again here only for its Metal value. A null Metal becomes
                ' "T", and when no product row is found column 42 is left unset.
                str = "Select * from Product with (nolock) where Procode=" & Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)) & ""
                ros = SKDATA(str, MainCon)
                If ros.Read Then
                    If Not ros("Metal") Is DBNull.Value Then .Item(.Row, 42) = UCase(Trim(ros("Metal"))) Else .Item(.Row, 42) = "T"
                End If

                .Item(.Row, 43) = Format(Val(MRd("StoneTax") & ""), "0.00")
                .Item(.Row, 44) = Format(Val(MRd("DiamondTax") & ""), "0.00")
                ' "SR" and "R" mark this grid row as a sales-return line. The same "SR" tag is
                ' given to each stone line added below.
                .Item(.Row, 45) = "SR"
                .Item(.Row, 46) = "R"
                .Item(.Row, 47) = Val(MRd("Purity") & "")
                .Item(.Row, 48) = Val(MRd("PureWeight") & "")
                .Item(.Row, 49) = Val(MRd("DiaWt") & "")
                .Item(.Row, 50) = Val(MRd("DiaWtCt") & "")
                .Item(.Row, 51) = Val(MRd("DiaWtGm") & "")
                .Item(.Row, 52) = Val(MRd("StnWt") & "")
                .Item(.Row, 53) = Val(MRd("StnWtCt") & "")
                .Item(.Row, 54) = Val(MRd("StnWtGm") & "")

                .Item(.Row, 55) = UCase(Trim(MRd("OpenCloseSet") & ""))
                .Item(.Row, 56) = SalesCode
                .Item(.Row, 57) = STaxCode
                .Item(.Row, 58) = Trim(MRd("DealerTagID") & "")
                ' The bill label prefers SerNo and falls back to RecIssNo when SerNo is 0 or
                ' blank. SerNo 0 with RecIssNo 57 gives "BillNo : 57, Date : " followed by RDate
                ' as dd/MMM/yyyy.
                .Item(.Row, 59) = "BillNo : " & IIf(Val(MRd("SerNo") & "") = 0, Trim(MRd("RecIssNo") & ""), Trim(MRd("SerNo") & "")) & ", Date : " & Format(MRd("RDate"), "dd/MMM/yyyy")

                .Item(.Row, 70) = Val(MRd("DiamondPcs") & "")
                .Item(.Row, 71) = Val(MRd("StonePcs") & "")
                .Item(.Row, 72) = Val(MRd("Maker") & "")
                .Item(.Row, 73) = Val(MRd("TagNo") & "")
                .Item(.Row, 74) = UCase(Trim(MRd("Certificate") & ""))
                .Item(.Row, 75) = Val(MRd("PC") & "")
                ' The same IntLineSet value is stored in column 13 above and again in column 76.
                .Item(.Row, 76) = IntLineSet
                .Item(.Row, 79) = ""

                .Item(.Row, 95) = Val(MRd("SalesMan") & "")
                .Item(.Row, 97) = Trim(MRd("OperShName") & "")

                ' Columns 104 to 120 carry the Sales row's customer code and its P-prefixed
                ' purity, rate, wastage, making-charge and hallmark values.
                .Item(.Row, 104) = Val(MRd("TCusCode") & "")
                .Item(.Row, 105) = UCase(Trim(MRd("PPrg") & ""))
                .Item(.Row, 106) = Val(MRd("PurRate") & "")
                .Item(.Row, 107) = Val(MRd("PPurity") & "")
                .Item(.Row, 108) = Val(MRd("PRate") & "")
                .Item(.Row, 109) = Val(MRd("PWasPer") & "")
                .Item(.Row, 110) = Val(MRd("PWasGm") & "")
                .Item(.Row, 111) = Val(MRd("PWasFix") & "")
                .Item(.Row, 112) = Val(MRd("PWasPcs") & "")
                .Item(.Row, 113) = Val(MRd("PMCPer") & "")
                .Item(.Row, 114) = Val(MRd("PMCGm") & "")
                .Item(.Row, 115) = Val(MRd("PMCFix") & "")
                .Item(.Row, 116) = Val(MRd("PMCPcs") & "")
                .Item(.Row, 117) = Val(MRd("PHMPer") & "")
                .Item(.Row, 118) = Val(MRd("PHMGm") & "")
                .Item(.Row, 119) = Val(MRd("PHMFix") & "")
                .Item(.Row, 120) = Val(MRd("PHMPcs") & "")
            End With

            ' MRd is reused for the SubProduct lookup, so the Sales row can no longer be read
            ' after this point. The sub-code is parsed from CboSubProName the same way the product
            ' code is parsed above.
            str = "select * from SubProduct with (nolock) where SubCode=" & Val(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)) & ""
            MRd = SKDATA(str, MainCon)
            If MRd.Read Then
                MsfSR.Item(MsfSR.Row, 80) = Trim(MRd("SubShName") & "")
            End If
            ' clea and calc1 run only on the path where a grid row was appended.
            clea()
            calc1()
        End If

        ' Reached both when Sales had no matching row and when its BillNo was blank. The same Rno
        ' is then looked up in SalesStone to recover the bill key.
        If Trim(strBillNo) = "" Then
            str = "Select * from SalesStone where Rno=" & Val(MsfSRDetails.Item(MsfSRDetails.Row, "Rno") & "")
            MRd = SKDATA(str, TranCon)
            If MRd.Read Then
                strBillNo = MRd("BillNo") & ""
                strBillDate = Format(MRd("RDate"), "dd/MMM/yyyy")
                dblSRefNo = Val(MRd("RefNo") & "")
                iStoneLine = Val(MRd("StoneLine") & "")
            End If
        End If

        ' Stone lines are matched on the whole bill key. Quotes in the bill number are doubled, so
        ' O'K becomes O''K. The date is compared as dd/MMM/yyyy text, and a null RefNo or
        ' StoneLine counts as 0, so a key value of 0 also matches nulls. Only issue rows (RecIss
        ' 'I') are taken, and rows whose de flag is 'Y' are skipped, with a null de treated as
        ' blank.
        If Trim(strBillNo) <> "" Then
            str = "select P.ProName,P.Metal,(Select SubProName from " & MAINDB & ".dbo.SubProduct with (nolock) where Procode=E.StoneProcode and SubCode=E.StoneSubCode)SubProName,(Select ProName from " & MAINDB & ".dbo.Product with (nolock) where Procode=E.StoneProcode) ProName," & _
                    "E.* from SalesStone E inner join " & MAINDB & ".dbo.Product P on P.Procode=E.StoneProCode " & _
                    "where BillNo='" & Replace(strBillNo, "'", "''") & "'  and isnull(RefNo,0)=" & Val(dblSRefNo) & " and " & _
                    "RDate='" & strBillDate & "'  and RecIss='I' and isnull(StoneLine,0)=" & Val(iStoneLine) & "  and isnull(de,'')<>'Y' "
            ros = SKDATA(str, TranCon)
            ' r is a form-level count of the stone lines appended by this loop.
            r = 0
            While ros.Read
                ' Remarks, customer, due date and order number are taken from a stone row only
                ' while the form field is still empty. Values already on the form are kept, and
                ' among the stone rows the first non-empty one wins.
                If Trim(TxtRemarks.Text) = "" Then TxtRemarks.Text = Trim(ros("BillRemarks") & "")
                If Val(cuscode) = 0 Then cuscode = Val(ros("Tcuscode") & "")
                If Trim(StrDueDate) = "" Then
                    StrDueDate = Trim(ros("DueDate") & "")
                    If Trim(StrDueDate) <> "" Then
                        ' The raw text is tested first so that a null DueDate leaves StrDueDate
                        ' blank. Only a present date is reformatted as dd/MMM/yyyy.
                        StrDueDate = Format(ros("duedate"), "dd/MMM/yyyy")
                    End If
                End If
                If Trim(OrderNo) = "" Then OrderNo = Trim(ros("OrderNo") & "")
                With LstPurStone
                    ' The item's own text is a running serial, which is the list count plus one,
                    ' so the first stone line shows 1.
                    .Items.Add(.Items.Count + 1)
                    str1 = ""
                    If Not ros("TagNo") Is System.DBNull.Value Then str1 = ros("TagNo")
                    ' The number passed to SubItems.Add is only initial text that is replaced at
                    ' once; position is set by the order of the Add calls. Because SubItems(0) is
                    ' the item's own text, the sub-item added with argument k sits at index k+1.
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(str1)
                    str1 = ""
                    If Not ros("Home") Is System.DBNull.Value Then str1 = ros("Home")
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Trim(str1)
                    str1 = ""
                    If Not ros("ProName") Is System.DBNull.Value Then str1 = ros("ProName")
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = Trim(str1)

                    str1 = ""
                    If Not ros("SubProName") Is System.DBNull.Value Then str1 = ros("SubProName")
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = Trim(str1)
                    str1 = ""
                    If Not ros("Pieces") Is System.DBNull.Value Then str1 = ros("Pieces")
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Format((Val(str1)), "0")
                    str1 = ""
                    If Not ros("GrsWeight") Is System.DBNull.Value Then str1 = ros("GrsWeight")
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = Format(Val(str1), "0.000")
                    str1 = ""

                    If Not ros("Rate") Is System.DBNull.Value Then str1 = ros("Rate")
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = Format((Val(str1)), "0.00")
                    str1 = ""
                    If Not ros("Amount") Is System.DBNull.Value Then str1 = ros("Amount")
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = Format(Val(str1), "0.00")
                    str1 = ""
                    ' The display name is followed by 100 spaces, a backtick and the code. Trim
                    ' clears only the ends, so the padding stays in place and the code can later
                    ' be cut out after the backtick, as done for the combos above.
                    If Not ros("StoneProcode") Is System.DBNull.Value Then str1 = ros("ProName") & Space(100) & "`" & ros("stoneProcode")
                    .Items(.Items.Count - 1).SubItems.Add(8).Text = Trim(str1)

                    str1 = ""
                    If Not ros("StoneSubcode") Is System.DBNull.Value Then str1 = ros("SubProName") & Space(100) & "`" & ros("stoneSubcode")
                    .Items(.Items.Count - 1).SubItems.Add(9).Text = Trim(str1)
                    str1 = ""
                    If Not ros("SalesMan") Is System.DBNull.Value Then str1 = ros("SalesMan")
                    .Items(.Items.Count - 1).SubItems.Add(10).Text = Val(str1)
                    str1 = ""
                    If Not ros("StoneCalc") Is System.DBNull.Value Then str1 = ros("StoneCalc")
                    .Items(.Items.Count - 1).SubItems.Add(11).Text = Trim(str1)
                    str1 = ""
                    If Not ros("Stoneline") Is System.DBNull.Value Then str1 = ros("Stoneline")
                    .Items(.Items.Count - 1).SubItems.Add(12).Text = Val(str1)
                    str1 = ""
                    If Not ros("Metal") Is System.DBNull.Value Then str1 = ros("Metal")
                    .Items(.Items.Count - 1).SubItems.Add(13).Text = Trim(str1)
                    str1 = ""
                    If Not ros("CategoryCode") Is System.DBNull.Value Then str1 = ros("CategoryCode")
                    .Items(.Items.Count - 1).SubItems.Add(14).Text = Trim(str1)
                    str1 = ""
                    If Not ros("TaxPer") Is System.DBNull.Value Then str1 = ros("TaxPer")
                    .Items(.Items.Count - 1).SubItems.Add(15).Text = Format(Val(str1), "0.00")
                    str1 = ""
                    If Not ros("Tax") Is System.DBNull.Value Then str1 = ros("Tax")
                    .Items(.Items.Count - 1).SubItems.Add(16).Text = Format(Val(str1), "0.00")
                    str1 = ""
                    If Not ros("Total") Is System.DBNull.Value Then str1 = ros("Total")
                    .Items(.Items.Count - 1).SubItems.Add(17).Text = Format(Val(str1), "0.00")
                    str1 = ""
                    If Not ros("Procode") Is System.DBNull.Value Then str1 = ros("Procode")
                    .Items(.Items.Count - 1).SubItems.Add(18).Text = Val(str1)
                    str1 = ""
                    If Not ros("Subcode") Is System.DBNull.Value Then str1 = ros("Subcode")
                    .Items(.Items.Count - 1).SubItems.Add(19).Text = Val(str1)
                    str1 = ""
                    If Not ros("EstNo") Is System.DBNull.Value Then str1 = ros("EstNo")
                    .Items(.Items.Count - 1).SubItems.Add(20).Text = Val(str1)
                    str1 = ""
                    If Not ros("TagID") Is System.DBNull.Value Then str1 = ros("TagId")
                    .Items(.Items.Count - 1).SubItems.Add(21).Text = Trim(str1)
                    str1 = "SR"
                    .Items(.Items.Count - 1).SubItems.Add(22).Text = Trim(str1)
                    str1 = ""
                    If Not ros("OpenCloseSet") Is System.DBNull.Value Then str1 = ros("OpenCloseSet")
                    .Items(.Items.Count - 1).SubItems.Add(23).Text = Trim(str1)
                    str1 = ""
                    If Not ros("DiaStnWt") Is System.DBNull.Value Then str1 = ros("DiaStnWt")
                    .Items(.Items.Count - 1).SubItems.Add(24).Text = Val(str1)
                    str1 = ""
                    If Not ros("DiaStnWtCt") Is System.DBNull.Value Then str1 = ros("DiaStnWtCt")
                    .Items(.Items.Count - 1).SubItems.Add(25).Text = Val(str1)
                    str1 = ""
                    If Not ros("DiaStnWtGm") Is System.DBNull.Value Then str1 = ros("DiaStnWtGm")
                    .Items(.Items.Count - 1).SubItems.Add(26).Text = Val(str1)
                    str1 = ""
                    If Not ros("SalesCode") Is System.DBNull.Value Then str1 = ros("SalesCode")
                    .Items(.Items.Count - 1).SubItems.Add(27).Text = Val(str1)
                    str1 = ""
                    If Not ros("STaxCode") Is System.DBNull.Value Then str1 = ros("STaxCode")
                    .Items(.Items.Count - 1).SubItems.Add(28).Text = Val(str1)
                    str1 = ""
                    If Not ros("Counter") Is System.DBNull.Value Then str1 = ros("Counter")
                    .Items(.Items.Count - 1).SubItems.Add(29).Text = Val(str1)
                    str1 = ""
                    If Not ros("SizeCode") Is System.DBNull.Value Then str1 = ros("SizeCode")
                    .Items(.Items.Count - 1).SubItems.Add(30).Text = Val(str1)
                    str1 = ""
                    If Not ros("StSizeCode") Is System.DBNull.Value Then str1 = ros("StSizeCode")
                    .Items(.Items.Count - 1).SubItems.Add(31).Text = Val(str1)
                    str1 = ""
                    If Not ros("TagType") Is System.DBNull.Value Then str1 = ros("TagType")
                    .Items(.Items.Count - 1).SubItems.Add(32).Text = Val(str1)
                    str1 = ""
                    If Not ros("StTagType") Is System.DBNull.Value Then str1 = ros("StTagType")
                    .Items(.Items.Count - 1).SubItems.Add(33).Text = Val(str1)
                    str1 = ""
                    If Not ros("DealerTagID") Is System.DBNull.Value Then str1 = ros("DealerTagID")
                    .Items(.Items.Count - 1).SubItems.Add(34).Text = Trim(str1)
                    str1 = ""
                    ' This is the same SerNo-or-RecIssNo label that the grid stores in column 59,
                    ' built here from the stone row.
                    .Items(.Items.Count - 1).SubItems.Add(35).Text = "BillNo : " & IIf(Val(ros("SerNo") & "") = 0, Trim(ros("RecIssNo") & ""), Trim(ros("SerNo") & "")) & ", Date : " & Format((ros("RDate")), "dd/MMM/yyyy")
                    str1 = ""
                    If Not ros("Maker") Is System.DBNull.Value Then str1 = ros("Maker")
                    .Items(.Items.Count - 1).SubItems.Add(36).Text = Trim(str1)
                    str1 = ""
                    If Not ros("TagNo") Is System.DBNull.Value Then str1 = ros("TagNo")
                    .Items(.Items.Count - 1).SubItems.Add(37).Text = Trim(str1)
                    str1 = ""
                    If Not ros("Certificate") Is System.DBNull.Value Then str1 = ros("Certificate")
                    .Items(.Items.Count - 1).SubItems.Add(38).Text = Trim(str1)
                    str1 = ""
                    If Not ros("PC") Is System.DBNull.Value Then str1 = ros("PC")
                    .Items(.Items.Count - 1).SubItems.Add(39).Text = Format(Val(str1), "0.00")

                    .Items(.Items.Count - 1).SubItems.Add(40).Text = ""
                    ' By the k+1 rule, SubItems(8), (17) and (18) are Amount, Tax and Total. These
                    ' three lines therefore duplicate them at the end of the list item, as grid
                    ' columns 92 to 94 duplicate the Sales figures.
                    .Items(.Items.Count - 1).SubItems.Add(41).Text = .Items(.Items.Count - 1).SubItems(8).Text
                    .Items(.Items.Count - 1).SubItems.Add(42).Text = .Items(.Items.Count - 1).SubItems(17).Text
                    .Items(.Items.Count - 1).SubItems.Add(43).Text = .Items(.Items.Count - 1).SubItems(18).Text
                    str1 = ""

                    If Not ros("SEstNo") Is System.DBNull.Value Then str1 = ros("SEstNo")
                    .Items(.Items.Count - 1).SubItems.Add(44).Text = Val(str1)
                    str1 = ""
                End With
                r = r + 1
            End While
        Else
            ' Shown when neither Sales nor SalesStone gave a bill number for the Rno. This happens
            ' even when a grid row was appended above from a Sales row whose BillNo was blank.
            MsgBox("Invalid Data in Stone")
        End If

    End Sub
#End Region
End Class
