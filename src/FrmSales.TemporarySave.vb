' Saves the current bill into two holding tables, EstSalesTmp and EstSalesStoneTmp, writing one
' row for each line of LstSales and then one for each line of LstStone. TmpSave builds every
' INSERT as two strings kept in step: a column list and a matching value list. Text values go
' through TmpParam, which adds a numbered VarChar parameter to the shared command and returns its
' placeholder. Rows are written under a transaction on a connection built from conset.MainStr,
' while a second transaction on a conset.TranStr connection is opened and committed alongside it.
' Success sets AuthenticationTF; a runtime error rolls back any transaction still open, closes
' both connections and clears the error text.
Imports System.Data.SqlClient

Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' DiscReason and DiscPer are bill-level values copied onto every row written, and StrBillNo
    ''' must not be blank. Form state is read directly: the two list views, the date picker, the
    ''' combo boxes, TxtRemarks, lblUserCode, StrDueDate, TimeCaption, cuscode, Node_ID and the
    ''' salesman codes.
    ''' </summary>
    Private Sub TmpSave(ByVal DiscReason As String, ByVal StrBillNo As String, ByVal YearNo As String, ByVal DiscPer As Double)
        Dim TMaxID As Long
        Dim TMaxRNo As Long
        Dim MaxReportNo As Integer
        Dim TStkCon As SqlConnection
        Dim tsStkTrans As SqlTransaction
        Dim TaValue As Double
        Dim TFields, TValues As String
        TFields = ""
        TValues = ""
        ' From here on, any runtime error jumps to ErrHand, including failures to open either
        ' connection or to run an insert, so nothing below raises an exception to the caller.
        On Error GoTo ErrHand
        Dim TRs As SqlDataReader
        TaValue = 0
        TRs = conset.SKDATA("Select GetDate() ServerDates from Code", conset.MainCon)
        ' A blank bill number stops the save before any connection is opened or any transaction
        ' started, so nothing is written; the reader is closed on this path and on the normal path
        ' alike.
        If Trim(StrBillNo) = "" Then
            MsgBox("BillNo Generate Error. Kindly ReTry")
            TRs.Close()
            Exit Sub
        End If
        TRs.Close()
        MaxReportNo = 0
        ' Two separate connections are opened, each with its own transaction, so the two commits
        ' below are independent of each other.
        TStkCon = New SqlConnection(conset.MainStr)
        Dim TStkCommon As SqlConnection = New SqlConnection(conset.TranStr)
        TStkCon.Open()
        TStkCommon.Open()
        Dim TRsTstk As SqlDataReader
        Dim TCmdTstk As SqlCommand
        TCmdTstk = New SqlCommand("Select * from sysobjects", TStkCon)
        TRsTstk = TCmdTstk.ExecuteReader
        If TRsTstk.IsClosed = False Then
            TRsTstk.Close()
        End If
        Dim TCmdValidate As SqlCommand
        TCmdValidate = New SqlCommand("select * from sysobjects", TStkCommon)
        Dim TRsValidate As SqlDataReader
        TRsValidate = TCmdValidate.ExecuteReader
        If TRsValidate.IsClosed = False Then
            TRsValidate.Close()
        End If

        ' Both transactions start only after both connections are open and have answered a query,
        ' so an error up to this point reaches ErrHand with no transaction to roll back.
        tsStkTrans = TStkCon.BeginTransaction
        Dim tsStkCommon As SqlTransaction = TStkCommon.BeginTransaction
        MaxReportNo = 1
        ' Every insert below runs through TCmdTstk, so all EstSalesTmp and EstSalesStoneTmp rows
        ' share tsStkTrans and are kept or discarded together.
        TCmdTstk.Transaction = tsStkTrans
        TCmdValidate.Transaction = tsStkCommon 'common transaction
        Dim k As Integer
        Dim l As Integer
        With LstSales
            ' Each ListView item becomes one EstSalesTmp row; with an empty list no row is
            ' written, yet both transactions still commit and AuthenticationTF is still set.
            For k = 0 To LstSales.Items.Count - 1
                ' Clearing the parameters restarts TmpParam's numbering at @p0 for each row, so
                ' placeholders never collide with values left over from the previous insert.
                TCmdTstk.Parameters.Clear()
                TFields = "CusCode,"
                TValues = "0,"
                TFields += "RDate,"
                ' The bill date is written as a quoted literal of day, abbreviated month name and
                ' four-digit year, and the same value fills RDate, BillDate and EstDate.
                TValues += "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                TFields += "BillDate,"
                TValues += "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                TFields += "EstDate,"
                TValues += "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                TFields += "BillNo,"
                ' TmpParam returns only the placeholder text, such as @p0 for the first call in a
                ' row, and the bill number itself travels as a parameter value.
                TValues += TmpParam(TCmdTstk, Trim(StrBillNo)) & ","
                TFields += "TagNo,"
                ' Val reads the leading number of the cell text and gives 0 for empty or
                ' non-numeric text, so "12.5 g" yields 12.5 and "" yields 0.
                TValues += Val(.Items(k).SubItems(1).Text) & ","
                TFields += "Home,"
                ' Home is passed through Val, which makes it numeric, and is then wrapped in
                ' quotes, so the database receives it as a text literal.
                TValues += "'" & Val(.Items(k).SubItems(2).Text) & "',"
                TFields += "Weight,"
                ' Format rounds the parsed value to the stated number of decimals, so a cell
                ' holding 12.3 is written as 12.30; each column uses its own pattern.
                TValues += Format(Val(.Items(k).SubItems(3).Text), "0.00") & ","
                TFields += "LessWeight,"
                TValues += Format(Val(.Items(k).SubItems(4).Text), "0.00") & ","
                TFields += "NetWeight,"
                TValues += Format(Val(.Items(k).SubItems(5).Text), "0.00") & ","
                TFields += "Pieces,"
                TValues += Format(Val(.Items(k).SubItems(6).Text), "0.0") & ","
                TFields += "Wastage,"
                TValues += Format(Val(.Items(k).SubItems(7).Text), "0.000") & ","
                TFields += "Makcharge,"
                TValues += Format(Val(.Items(k).SubItems(8).Text), "0.00") & ","
                TFields += "HM,"
                TValues += Format(Val(.Items(k).SubItems(9).Text), "0.00") & ","
                TFields += "ProCode,"
                ' Subitem indexes do not follow column order: ProCode, SubCode and the two tax
                ' amounts come from subitems 45 to 48, while Counter continues from 12. Any change
                ' to the list's columns must be matched here.
                TValues += Val(.Items(k).SubItems(45).Text) & ","
                TFields += "SubCode,"
                TValues += Val(.Items(k).SubItems(46).Text) & ","
                TFields += "StoneTax,"
                TValues += Format(Val(.Items(k).SubItems(47).Text), "0.00") & ","
                TFields += "DiamondTax,"
                TValues += Format(Val(.Items(k).SubItems(48).Text), "0.00") & ","
                TFields += "Counter,"
                TValues += Val(.Items(k).SubItems(12).Text) & ","
                TFields += "StoneLine,"
                TValues += Val(.Items(k).SubItems(13).Text) & ","
                TFields += "RateId,"
                TValues += Format(Val(.Items(k).SubItems(14).Text), "0.00") & ","
                TFields += "TagType,"
                TValues += Val(.Items(k).SubItems(15).Text) & ","
                TFields += "SalesMan,"
                TValues += Val(.Items(k).SubItems(16).Text) & ","
                TFields += "CrSalesMan,"
                TValues += CRSalManCod & ","
                TFields += "RefSalesMan,"
                TValues += RefSalManCod & ","
                TFields += "SizeCode,"
                TValues += Val(.Items(k).SubItems(17).Text) & ","
                TFields += "MCfix,"
                TValues += Format(Val(.Items(k).SubItems(18).Text), "0.00") & ","
                TFields += "MCgm,"
                TValues += Format(Val(.Items(k).SubItems(19).Text), "0.00") & ","
                TFields += "MCpcs,"
                TValues += Format(Val(.Items(k).SubItems(20).Text), "0.00") & ","
                TFields += "MCper,"
                TValues += Format(Val(.Items(k).SubItems(21).Text), "0.00") & ","
                TFields += "HMfix,"
                TValues += Format(Val(.Items(k).SubItems(22).Text), "0.00") & ","
                TFields += "HMgm,"
                TValues += Format(Val(.Items(k).SubItems(23).Text), "0.00") & ","
                TFields += "HMpcs,"
                TValues += Format(Val(.Items(k).SubItems(24).Text), "0.00") & ","
                TFields += "HMper,"
                TValues += Format(Val(.Items(k).SubItems(25).Text), "0.00") & ","
                TFields += "Wasfix,"
                TValues += Format(Val(.Items(k).SubItems(26).Text), "0.00") & ","
                TFields += "Wasgm,"
                TValues += Format(Val(.Items(k).SubItems(27).Text), "0.00") & ","
                TFields += "Waspcs,"
                TValues += Format(Val(.Items(k).SubItems(28).Text), "0.00") & ","
                TFields += "Wasper,"
                TValues += Format(Val(.Items(k).SubItems(29).Text), "0.00") & ","
                TFields += "StoneWt,"
                TValues += Format(Val(.Items(k).SubItems(30).Text), "0.000") & ","
                TFields += "DiamondWt,"
                TValues += Format(Val(.Items(k).SubItems(31).Text), "0.00") & ","
                TFields += "StoneAmt,"
                TValues += Format(Val(.Items(k).SubItems(32).Text), "0.00") & ","
                TFields += "DiamondAmt,"
                TValues += Format(Val(.Items(k).SubItems(33).Text), "0.00") & ","
                TFields += "TagId,"
                ' Each TmpParam call adds one more parameter, so here the placeholder is @p1 after
                ' the bill number took @p0.
                TValues += TmpParam(TCmdTstk, Trim(.Items(k).SubItems(49).Text)) & ","
                TFields += "BillType,"
                TValues += TmpParam(TCmdTstk, Trim(.Items(k).SubItems(50).Text)) & ","
                TFields += "OpenCloseSet,"
                TValues += TmpParam(TCmdTstk, Trim(.Items(k).SubItems(51).Text)) & ","
                TFields += "DiaWt,"
                TValues += Format(Val(.Items(k).SubItems(52).Text), "0.000") & ","
                TFields += "StnWt,"
                TValues += Format(Val(.Items(k).SubItems(53).Text), "0.000") & ","
                TFields += "DiaWtCt,"
                TValues += Format(Val(.Items(k).SubItems(54).Text), "0.000") & ","
                TFields += "StnWtCt,"
                TValues += Format(Val(.Items(k).SubItems(55).Text), "0.000") & ","
                TFields += "DiaWtGm,"
                TValues += Format(Val(.Items(k).SubItems(56).Text), "0.000") & ","
                TFields += "StnWtGm,"
                TValues += Format(Val(.Items(k).SubItems(57).Text), "0.000") & ","
                TFields += "Purity,"
                TValues += Format(Val(.Items(k).SubItems(58).Text), "0.00") & ","
                TFields += "PureWeight,"
                TValues += Format(Val(.Items(k).SubItems(59).Text), "0.000") & ","
                TFields += "SalesCode,"
                TValues += Val(.Items(k).SubItems(60).Text) & ","

                TFields += "STaxCode,"
                TValues += Val(.Items(k).SubItems(61).Text) & ","
                TFields += "DealerTagID,"
                ' Free-text cells are inlined as quoted literals with each single quote doubled,
                ' so O'Neil becomes 'O''Neil' and the literal stays intact.
                TValues += "'" & Replace(Trim(.Items(k).SubItems(62).Text), "'", "''") & "',"
                TFields += "Remarks,"
                TValues += "'" & Replace(Trim(.Items(k).SubItems(63).Text), "'", "''") & "',"
                TFields += "TagPieces,"
                ' Piece counts use the "0" pattern, which rounds to a whole number, so 2.6 is
                ' written as 3.
                TValues += Format((Val(Trim(.Items(k).SubItems(64).Text))), "0") & ","
                TFields += "TagGrsweight,"
                TValues += Format((Val(Trim(.Items(k).SubItems(65).Text))), "0.00") & ","
                TFields += "Tagnetweight,"
                TValues += Format((Val(Trim(.Items(k).SubItems(66).Text))), "0.00") & ","
                TFields += "TagRateid,"
                TValues += Format((Val(Trim(.Items(k).SubItems(67).Text))), "0.00") & ","
                TFields += "TagDiaWt,"
                TValues += Format((Val(Trim(.Items(k).SubItems(68).Text))), "0.00") & ","
                TFields += "TagDiamondAmt,"
                TValues += Format((Val(Trim(.Items(k).SubItems(69).Text))), "0.00") & ","
                TFields += "TagStnWt,"
                TValues += Format((Val(Trim(.Items(k).SubItems(70).Text))), "0.00") & ","
                TFields += "TagStoneAmt,"
                TValues += Format((Val(Trim(.Items(k).SubItems(71).Text))), "0.00") & ","
                TFields += "TagDiamondPcs,"
                TValues += Format((Val(Trim(.Items(k).SubItems(72).Text))), "0") & ","
                TFields += "TagStonePcs,"
                TValues += Format((Val(Trim(.Items(k).SubItems(73).Text))), "0") & ","
                TFields += "DiamondPcs,"
                TValues += Format((Val(Trim(.Items(k).SubItems(74).Text))), "0") & ","
                TFields += "StonePcs,"
                TValues += Format((Val(Trim(.Items(k).SubItems(75).Text))), "0") & ","
                TFields += "Maker,"
                TValues += Val(Trim(.Items(k).SubItems(76).Text)) & ","
                TFields += "Certificate,"
                ' The certificate text is upper-cased before its quotes are doubled.
                TValues += "'" & Replace(UCase(Trim(.Items(k).SubItems(78).Text)), "'", "''") & "',"
                TFields += "PC,"
                TValues += Format(Val(.Items(k).SubItems(79).Text), "0.00") & ","
                TFields += "Discount,"
                TValues += Val(.Items(k).SubItems(86).Text) & ","
                TFields += "CDiscPer,"
                ' The bill-level discount percentage is repeated on every row, beside each line's
                ' own Discount and before-discount figures from subitems 86 to 89.
                TValues += Val(DiscPer) & ","
                TFields += "AmtBeforeDisc,"
                TValues += Val(.Items(k).SubItems(87).Text) & ","
                TFields += "TaxBeforeDisc,"
                TValues += Val(.Items(k).SubItems(88).Text) & ","
                TFields += "TotalBeforeDisc,"
                TValues += Val(.Items(k).SubItems(89).Text) & ","
                TFields += "DiscFlag,"
                ' The discount flag is upper-cased and then passed as a parameter.
                TValues += TmpParam(TCmdTstk, UCase(Trim(.Items(k).SubItems(90).Text))) & ","
                TFields += "DiscVal,"
                TValues += Val(.Items(k).SubItems(91).Text) & ","
                TFields += "Rate,"
                TValues += Format(Val(.Items(k).SubItems(34).Text), "0.00") & ","
                TFields += "Categorycode,"
                TValues += TmpParam(TCmdTstk, Trim(.Items(k).SubItems(35).Text)) & ","
                TFields += "Others,"
                TValues += "0,"
                TFields += "Amount,"
                TValues += Format(Val(.Items(k).SubItems(36).Text), "0.00") & ","
                TFields += "TaxPer,"
                TValues += Format(Val(.Items(k).SubItems(37).Text), "0.00") & ","
                TFields += "Tax,"
                TValues += Format(Val(.Items(k).SubItems(38).Text), "0.00") & ","
                TFields += "Total,"
                TValues += Format(Val(.Items(k).SubItems(39).Text), "0.00") & ","
                TFields += "Grate,"
                TValues += Format(Val(.Items(k).SubItems(40).Text), "0.00") & ","
                TFields += "Srate,"
                TValues += Format(Val(.Items(k).SubItems(41).Text), "0.00") & ","
                TFields += "Metal,"
                ' Only the first character of the trimmed metal cell is stored, so "GOLD" is
                ' written as G and an empty cell gives an empty string.
                TValues += TmpParam(TCmdTstk, Mid(Trim(.Items(k).SubItems(42).Text), 1, 1)) & ","
                TFields += "SEstNo,"
                TValues += Val(.Items(k).SubItems(43).Text) & ","
                TFields += "RefNo,"
                TValues += TaValue & ","
                TFields += "TCusCode,"
                TValues += cuscode & ","
                TFields += "RecIssNo,"
                TValues += TMaxID & ","
                TFields += "SerNo,"
                TValues += TMaxRNo & ","
                TFields += "YearControl,"
                TValues += TmpParam(TCmdTstk, YearNo) & ","
                TFields += "Node_Id,"
                TValues += TmpParam(TCmdTstk, CStr(Node_ID)) & ","
                TFields += "CashCounterCode,"
                ' The code is the text after the first backtick in the combo text, so "Main`3"
                ' gives 3. When there is no backtick, InStr returns 0 and Mid starts at 1, so the
                ' whole text is used.
                TValues += TmpParam(TCmdTstk, Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))) & ","
                TFields += "Branch,"
                ' Branch uses the same backtick split as the cash counter but is passed through
                ' Val, so non-numeric text after the backtick becomes 0.
                TValues += Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                TFields += "ProjectCode,"
                TValues += "4,"

                TFields += "upStaff,"
                TValues += Val(lblUserCode.Text) & ","

                TFields += "updated,"
                ' The update date uses the same day, abbreviated month and year pattern as the
                ' bill date, but taken from the local clock rather than the date picker.
                TValues += "'" & Now.ToString("dd/MMM/yyyy") & "',"

                TFields += "uptime,"
                ' Hour, minute and second are joined without zero padding, so five past nine and
                ' seven seconds is written as 9:5:7.
                TValues += "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                TFields += "TaxType,"
                TValues += TmpParam(TCmdTstk, Trim(CboTaxType.Text)) & ","

                TFields += "edi,"
                TValues += "'N',"

                TFields += "de,"
                TValues += "'N',"


                TFields += "Release,"
                TValues += TmpParam(TCmdTstk, Trim(TimeCaption)) & ","


                ' DueDate is included only for order or repair bookings that have a due date; the
                ' column and its value are added together, so the two lists stay aligned whether
                ' or not it is present.
                If Trim(StrDueDate) <> "" And (Trim(CboOnlineType.Text) = "ORDER BOOKING" Or Trim(CboOnlineType.Text) = "REPAIR BOOKING") Then
                    TFields += "DueDate,"
                    TValues += TmpParam(TCmdTstk, Trim(StrDueDate)) & ","
                End If


                TFields += "EntryPoint,"
                TValues += "'SALES',"

                TFields += "BillRemarks,"
                TValues += "'" & Replace(Trim(TxtRemarks.Text), "'", "''") & "',"

                TFields += "DiscRemarks,"
                TValues += "'" & Replace(Trim(DiscReason), "'", "''") & "',"

                ' RecIss comes last and takes no trailing comma, which is why every earlier column
                ' and value ends with one. Adding a column after it would mean moving the comma.
                TFields += "RecIss"
                ' Approval receipts and order or repair bookings are marked R and every other type
                ' is marked I; this comparison uses the untrimmed combo text, unlike the DueDate
                ' test.
                If CboOnlineType.Text = "APPROVAL ISSUE" Then
                    TValues += "'I'"
                ElseIf CboOnlineType.Text = "APPROVAL RECEIPT" Then
                    TValues += "'R'"
                ElseIf CboOnlineType.Text = "ORDER BOOKING" Or CboOnlineType.Text = "REPAIR BOOKING" Then
                    TValues += "'R'"
                Else
                    TValues += "'I'"
                End If
                ' The statement lists the columns in the order they were appended, so any new
                ' column must be added to TFields and TValues at the same point.
                TCmdTstk.CommandText = "insert into EstSalesTmp(" & TFields & ") values (" & TValues & ")"
                TCmdTstk.ExecuteNonQuery()

            Next
        End With
        ' Stone lines follow the same pattern on the same command and transaction, and each
        ' LstStone item becomes one EstSalesStoneTmp row.
        With LstStone
            For l = 0 To LstStone.Items.Count - 1
                ' Numbering restarts at @p0 for each stone row, the same as for the sales rows.
                TCmdTstk.Parameters.Clear()
                TFields = "CusCode,"
                TValues = "0,"
                TFields += "RDate,"
                TValues += "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                TFields += "BillDate,"
                TValues += "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                TFields += "EstDate,"
                TValues += "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                TFields += "BillNo,"
                TValues += TmpParam(TCmdTstk, Trim(StrBillNo)) & ","
                TFields += "TagID,"
                TValues += TmpParam(TCmdTstk, Trim(LstStone.Items(l).SubItems(1).Text)) & ","
                TFields += "Home,"
                ' LstStone has its own column layout: TagID comes from subitem 1 here, while the
                ' sales list takes TagId from subitem 49.
                TValues += "'" & Val(LstStone.Items(l).SubItems(2).Text) & "',"
                TFields += "Weight,"
                ' The gold weight, wastage, making, hallmark and rate fields are written as fixed
                ' zeros for stone rows; the stone's own weight goes into GrsWeight from subitem 6.
                TValues += "0,"
                TFields += "LessWeight,"
                TValues += "0,"
                TFields += "NetWeight,"
                TValues += "0,"
                TFields += "Pieces,"
                TValues += Format(Val(LstStone.Items(l).SubItems(5).Text), "0.0") & ","
                TFields += "GrsWeight,"
                TValues += Format(Val(LstStone.Items(l).SubItems(6).Text), "0.000") & ","
                TFields += "Wastage,"
                TValues += "0,"
                TFields += "Makcharge,"
                TValues += "0,"
                TFields += "HM,"
                TValues += "0,"
                TFields += "ProCode,"
                TValues += Val(LstStone.Items(l).SubItems(3).Text) & ","
                TFields += "SubCode,"
                TValues += Val(LstStone.Items(l).SubItems(4).Text) & ","
                TFields += "StoneProCode,"
                ' The stone product and sub codes use the same after-backtick split as the branch
                ' and are then read with Val, so "Ruby`12" gives 12.
                TValues += Val(Trim(Mid(LstStone.Items(l).SubItems(9).Text, InStr(Trim(LstStone.Items(l).SubItems(9).Text), "`") + 1))) & ","

                TFields += "StoneSubCode,"
                TValues += Val(Trim(Mid(LstStone.Items(l).SubItems(10).Text, InStr(Trim(LstStone.Items(l).SubItems(10).Text), "`") + 1))) & ","

                TFields += "StoneTax,"
                TValues += "0,"

                TFields += "DiamondTax,"
                TValues += "0,"

                TFields += "Counter,"
                TValues += Val(LstStone.Items(l).SubItems(27).Text) & ","
                TFields += "StoneLine,"
                TValues += Val(LstStone.Items(l).SubItems(13).Text) & ","
                TFields += "RateId,"
                TValues += "0,"

                TFields += "TagType,"
                TValues += Val(LstStone.Items(l).SubItems(30).Text) & ","

                TFields += "SizeCode,"
                TValues += Val(LstStone.Items(l).SubItems(28).Text) & ","

                TFields += "StTagType,"
                TValues += Val(LstStone.Items(l).SubItems(31).Text) & ","
                TFields += "StSizeCode,"
                TValues += Val(LstStone.Items(l).SubItems(29).Text) & ","

                TFields += "DealerTagID,"
                TValues += "'" & Replace(Trim(LstStone.Items(l).SubItems(32).Text), "'", "''") & "',"

                TFields += "Remarks,"
                TValues += "'" & Replace(Trim(LstStone.Items(l).SubItems(33).Text), "'", "''") & "',"

                TFields += "Maker,"
                TValues += Val(Trim(LstStone.Items(l).SubItems(34).Text)) & ","
                TFields += "TagNo,"
                TValues += Val(Trim(LstStone.Items(l).SubItems(35).Text)) & ","
                TFields += "Certificate,"
                TValues += "'" & Replace(UCase(Trim(LstStone.Items(l).SubItems(36).Text)), "'", "''") & "',"
                TFields += "PC,"
                TValues += Format(Val(LstStone.Items(l).SubItems(37).Text), "0.00") & ","
                TFields += "Discount,"
                TValues += Val(LstStone.Items(l).SubItems(41).Text) & ","
                TFields += "CDiscPer,"
                TValues += Val(DiscPer) & ","
                TFields += "AmtBeforeDisc,"
                TValues += Val(LstStone.Items(l).SubItems(42).Text) & ","
                TFields += "TaxBeforeDisc,"
                TValues += Val(LstStone.Items(l).SubItems(43).Text) & ","
                TFields += "TotalBeforeDisc,"
                TValues += Val(LstStone.Items(l).SubItems(44).Text) & ","
                TFields += "SalesMan,"
                TValues += Val(LstStone.Items(l).SubItems(11).Text) & ","
                TFields += "CrSalesMan,"
                TValues += CRSalManCod & ","
                TFields += "RefSalesMan,"
                TValues += RefSalManCod & ","
                TFields += "MCfix,"
                TValues += "0,"
                TFields += "MCgm,"
                TValues += "0,"
                TFields += "MCpcs,"
                TValues += "0,"
                TFields += "MCper,"
                TValues += "0,"
                TFields += "HMfix,"
                TValues += "0,"
                TFields += "HMgm,"
                TValues += "0,"
                TFields += "HMpcs,"
                TValues += "0,"
                TFields += "HMper,"
                TValues += "0,"
                TFields += "Wasfix,"
                TValues += "0,"
                TFields += "Wasgm,"
                TValues += "0,"
                TFields += "Waspcs,"
                TValues += "0,"
                TFields += "Wasper,"
                TValues += "0,"

                TFields += "StoneWt,"
                TValues += "0,"
                TFields += "DiamondWt,"
                TValues += "0,"
                TFields += "StoneAmt,"
                TValues += "0,"
                TFields += "DiamondAmt,"
                TValues += "0,"
                TFields += "Purity,"
                TValues += "0,"
                TFields += "PureWeight,"
                TValues += "0,"
                TFields += "Rate,"
                TValues += Format(Val(LstStone.Items(l).SubItems(7).Text), "0.00") & ","
                TFields += "Categorycode,"
                TValues += TmpParam(TCmdTstk, Trim(LstStone.Items(l).SubItems(15).Text)) & ","
                TFields += "Others,"
                TValues += "0,"
                TFields += "Amount,"
                TValues += Format(Val(LstStone.Items(l).SubItems(8).Text), "0.00") & ","
                TFields += "TaxPer,"
                TValues += Format(Val(LstStone.Items(l).SubItems(16).Text), "0.00") & ","
                TFields += "Tax,"
                TValues += Format(Val(LstStone.Items(l).SubItems(17).Text), "0.00") & ","
                TFields += "Total,"
                TValues += Format(Val(LstStone.Items(l).SubItems(18).Text), "0.00") & ","
                TFields += "Grate,"
                TValues += "0,"
                TFields += "Srate,"
                TValues += "0,"
                TFields += "Metal,"
                ' Metal and DiaStone both receive the first character of subitem 14, each as its
                ' own parameter.
                TValues += TmpParam(TCmdTstk, Mid(Trim(LstStone.Items(l).SubItems(14).Text), 1, 1)) & ","
                TFields += "DiaStone,"
                TValues += TmpParam(TCmdTstk, Mid(Trim(LstStone.Items(l).SubItems(14).Text), 1, 1)) & ","
                TFields += "StoneCalc,"
                TValues += TmpParam(TCmdTstk, Trim(LstStone.Items(l).SubItems(12).Text)) & ","
                TFields += "BillType,"
                TValues += TmpParam(TCmdTstk, Trim(LstStone.Items(l).SubItems(19).Text)) & ","
                TFields += "OpenCloseSet,"
                TValues += TmpParam(TCmdTstk, Trim(LstStone.Items(l).SubItems(24).Text)) & ","
                TFields += "DiaStnWt,"
                TValues += Format(Val(LstStone.Items(l).SubItems(21).Text), "0.000") & ","
                TFields += "DiaStnWtCt,"
                TValues += Format(Val(LstStone.Items(l).SubItems(22).Text), "0.000") & ","
                TFields += "DiaStnWtGm,"
                TValues += Format(Val(LstStone.Items(l).SubItems(23).Text), "0.000") & ","

                TFields += "SalesCode,"
                TValues += Val(LstStone.Items(l).SubItems(25).Text) & ","

                TFields += "STaxCode,"
                TValues += Val(LstStone.Items(l).SubItems(26).Text) & ","


                TFields += "RefNo,"
                TValues += TaValue & ","
                TFields += "TCusCode,"
                TValues += cuscode & ","
                TFields += "RecIssNo,"
                TValues += TMaxID & ","
                TFields += "SerNo,"
                TValues += TMaxRNo & ","
                TFields += "YearControl,"
                TValues += TmpParam(TCmdTstk, YearNo) & ","
                TFields += "Node_Id,"
                TValues += TmpParam(TCmdTstk, CStr(Node_ID)) & ","

                TFields += "CashCounterCode,"
                TValues += TmpParam(TCmdTstk, Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))) & ","
                TFields += "Branch,"
                TValues += Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                TFields += "ProjectCode,"
                TValues += "4,"

                TFields += "upStaff,"
                TValues += Val(lblUserCode.Text) & ","

                TFields += "updated,"
                TValues += "'" & Now.ToString("dd/MMM/yyyy") & "',"

                TFields += "uptime,"
                TValues += "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                TFields += "TaxType,"
                TValues += TmpParam(TCmdTstk, Trim(CboTaxType.Text)) & ","

                TFields += "edi,"
                TValues += "'N',"

                TFields += "de,"
                TValues += "'N',"

                ' Stone rows take the same optional DueDate rule as sales rows.
                If Trim(StrDueDate) <> "" And (Trim(CboOnlineType.Text) = "ORDER BOOKING" Or Trim(CboOnlineType.Text) = "REPAIR BOOKING") Then
                    TFields += "DueDate,"
                    TValues += TmpParam(TCmdTstk, Trim(StrDueDate)) & ","
                End If

                TFields += "Release,"
                TValues += TmpParam(TCmdTstk, Trim(TimeCaption)) & ","

                TFields += "EntryPoint,"
                TValues += "'SALES',"

                TFields += "BillRemarks,"
                TValues += "'" & Replace(Trim(TxtRemarks.Text), "'", "''") & "',"

                TFields += "DiscRemarks,"
                TValues += "'" & Replace(Trim(DiscReason), "'", "''") & "',"

                TFields += "RecIss"
                If CboOnlineType.Text = "APPROVAL ISSUE" Then
                    TValues += "'I'"
                ElseIf CboOnlineType.Text = "APPROVAL RECEIPT" Then
                    TValues += "'R'"
                ElseIf CboOnlineType.Text = "ORDER BOOKING" Or CboOnlineType.Text = "REPAIR BOOKING" Then
                    TValues += "'R'"
                Else
                    TValues += "'I'"
                End If
                ' The stone insert repeats the bill-level fields of the sales rows, such as bill
                ' number, dates, cash counter, branch and remarks, so each stone row also carries
                ' its bill's details.
                TCmdTstk.CommandText = "insert into EstSalesStoneTmp(" & TFields & ") values (" & TValues & ")"
                TCmdTstk.ExecuteNonQuery()
            Next
        End With
        ' The TranStr transaction commits first and the row transaction second; each is committed
        ' on its own connection.
        tsStkCommon.Commit() 'common field commit
        tsStkTrans.Commit() 'grid values commit
        ' AuthenticationTF is set only on this path, after both commits.
        AuthenticationTF = True
        TStkCon.Close()
        TStkCommon.Close()
        Exit Sub
' Execution reaches ErrHand only through the On Error jump, because the success path leaves with
' Exit Sub just above.
ErrHand:
        If Trim(Err.Description) <> "" Then
            ' A SqlTransaction's Connection becomes Nothing once it has been committed or rolled
            ' back, so this check rolls back only a transaction still open. If the error came
            ' after the first commit, only the row transaction is undone.
            If tsStkCommon IsNot Nothing AndAlso tsStkCommon.Connection IsNot Nothing Then tsStkCommon.Rollback()
            If tsStkTrans IsNot Nothing AndAlso tsStkTrans.Connection IsNot Nothing Then tsStkTrans.Rollback()
        End If
        ' Both connections are closed on the error path whether or not the transactions were ever
        ' started; a connection that was never opened is skipped because it is still Nothing.
        If TStkCon IsNot Nothing Then TStkCon.Close()
        If TStkCommon IsNot Nothing Then TStkCommon.Close()
        ' Clearing the description leaves the error unreported: the caller gets neither an
        ' exception nor a set AuthenticationTF from this path.
        Err.Description = ""
    End Sub

    ''' <summary>
    ''' Adds a VarChar parameter to Cmd and returns its name, so callers inline the placeholder into
    ''' SQL text while the value travels separately.
    ''' </summary>
    Private Function TmpParam(ByVal Cmd As SqlCommand, ByVal Value As String) As String
        ' The name is built from the current parameter count, so after Parameters.Clear the calls
        ' in one row yield @p0, @p1, @p2 and so on. A parameter added to Cmd by any other means
        ' would shift this numbering.
        Dim ParamName As String = "@p" & Cmd.Parameters.Count
        ' A Nothing value is stored as an empty string.
        Cmd.Parameters.Add(ParamName, System.Data.SqlDbType.VarChar).Value = If(Value, "")
        Return ParamName
    End Function
End Class
