' Copies the sales and stone rows of an order-delivery bill from the form's two list views into
' the temporary tables EstSalesTmp and EstSalesStoneTmp. One INSERT is built per list row by
' adding column names to Fields and matching values to Values in lockstep. Text values go in as
' command parameters, and numbers are read with Val and written as literals. Both inserts run on
' TranCmd under the transaction on TranCon. A second transaction is opened and committed on
' MainCon in step with it. Any runtime error jumps to ErrHand, which rolls back both transactions
' and closes both connections.
Imports System.Data.SqlClient
Imports System.Management
Imports System.Drawing.Imaging
Imports CRAXDRT
Imports System.Drawing.Drawing2D
Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' DiscReason fills DiscRemarks, StrBillNo fills BillNo, and YearNo fills YearControl on every
    ''' row. DiscPer fills CDiscPer on every row. A blank bill number stops the save before any
    ''' connection is opened. AuthenticationTF becomes True only when both commits complete.
    ''' </summary>
    Private Sub TmpSave(ByVal DiscReason As String, ByVal StrBillNo As String, ByVal YearNo As String, ByVal DiscPer As Double)
        Dim i As Long
        Dim j As Double
        Dim k As Long
        Dim M As Integer
        ' Each save creates two connections of its own, one from each connection string. They are
        ' opened below and closed on both the success path and the error path.
        Dim MainCon As New SqlConnection(ConSet.MainStr)
        Dim TranCon As New SqlConnection(ConSet.TranStr)
        Dim Mtran As SqlTransaction
        Dim FnYear As Double
        Dim MainRd As SqlDataReader
        Dim TranRd As SqlDataReader
        Dim Fields As String = ""
        Dim Values As String = ""
        ' From here on, any runtime error, including a failed INSERT, jumps to ErrHand instead of
        ' propagating to the caller.
        On Error GoTo ErrHand
        FnYear = 0.0#

        ' This reader runs on ConSet.MainCon, not on the local connections. It is closed on both
        ' branches below, so that connection is not left with an open reader.
        MainRd = ConSet.SKDATA("Select GetDate() ServerDates from Code", ConSet.MainCon)
        ' Trim makes an all-space bill number count as blank. The save ends here with nothing
        ' written and no connection opened.
        If Trim(StrBillNo) = "" Then
            MsgBox("BillNo Generate Error. Kindly ReTry")
            MainRd.Close()
            Exit Sub
        End If
        MainRd.Close()

        M = 0
        ' Both connections must be open before the readers and transactions below. A failure here
        ' goes to ErrHand while TTran and Mtran are still Nothing.
        MainCon.Open()
        TranCon.Open()

        ' Each connection runs one query, and its reader is closed straight away. A SqlConnection
        ' allows only one open reader by default, so a reader left open would make the later
        ' commands on that connection fail.
        Dim MainCmd As New SqlCommand("Select * from sysobjects", MainCon)
        MainRd = MainCmd.ExecuteReader
        If Not MainRd.IsClosed Then MainRd.Close()
        Dim TranCmd As New SqlCommand("select * from sysobjects", TranCon)
        TranRd = TranCmd.ExecuteReader()
        If Not TranRd.IsClosed Then TranRd.Close()

        ' Transactions can only begin once the connection has no open reader. TTran covers every
        ' INSERT below, because all of them go through TranCmd.
        Mtran = MainCon.BeginTransaction
        Dim TTran As SqlTransaction
        TTran = TranCon.BeginTransaction
        M = 1
        ' A SqlCommand on a connection with a pending transaction must have that transaction
        ' assigned before it executes, or ExecuteNonQuery throws.
        MainCmd.Transaction = Mtran
        TranCmd.Transaction = TTran

        'SALES DETAILS
        Dim I1 As Integer

        ' Each row of LstSales becomes one EstSalesTmp row. The sub-item indexes are fixed column
        ' positions in that list view and do not follow the order of the table's columns.
        With LstSales
            For I1 = 0 To .Items.Count - 1
                ' TranCmd is reused for every row. Clearing its parameters stops the previous
                ' row's @BillNo, @TagId and other parameters from being added a second time under
                ' the same names.
                TranCmd.Parameters.Clear()

                ' Fields and Values are restarted for each row. CusCode is always the literal 0;
                ' the customer is carried in TCusCode further down.
                Fields = "CusCode,"
                Values = "0,"

                Fields = Fields & "RDate,"
                ' The bill date is embedded as quoted text with a two-digit day, an abbreviated
                ' month name and a four-digit year. The same value fills RDate, BillDate and
                ' EstDate.
                Values = Values & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                Fields = Fields & "BillDate,"
                Values = Values & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                Fields = Fields & "EstDate,"
                Values = Values & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                Fields = Fields & "BillNo,"
                Values = Values & "@BillNo,"
                ' The bill number is passed as a parameter with surrounding spaces trimmed. Every
                ' sales and stone row of this bill carries the same value.
                TranCmd.Parameters.AddWithValue("@BillNo", Trim(StrBillNo))

                Fields = Fields & "TagNo,"
                ' Val reads the leading numeric part of the cell and gives 0 for empty or
                ' non-numeric text. For example, "12.5g" becomes 12.5, and "" becomes 0.
                Values = Values & Val(.Items(I1).SubItems(1).Text) & ","

                Fields = Fields & "Home,"
                ' Home is numeric in the list but is written as a quoted string. A cell "3"
                ' becomes '3', and an empty cell becomes '0'.
                Values = Values & "'" & Val(.Items(I1).SubItems(2).Text) & "',"

                Fields = Fields & "Weight,"
                ' Format fixes the number of decimals in the literal. A weight cell "12.3" is
                ' written as 12.30, and an empty cell as 0.00.
                Values = Values & Format(Val(.Items(I1).SubItems(3).Text), "0.00") & ","

                Fields = Fields & "LessWeight,"
                Values = Values & Format(Val(.Items(I1).SubItems(4).Text), "0.00") & ","

                Fields = Fields & "NetWeight,"
                Values = Values & Format(Val(.Items(I1).SubItems(5).Text), "0.00") & ","

                Fields = Fields & "Pieces,"
                ' Pieces keeps one decimal, so a cell "2" is written as 2.0.
                Values = Values & Format(Val(.Items(I1).SubItems(6).Text), "0.0") & ","

                Fields = Fields & "Wastage,"
                ' Wastage keeps three decimals, unlike the two-decimal making and hallmark charges
                ' that follow.
                Values = Values & Format(Val(.Items(I1).SubItems(7).Text), "0.000") & ","

                Fields = Fields & "Makcharge,"
                Values = Values & Format(Val(.Items(I1).SubItems(8).Text), "0.00") & ","

                Fields = Fields & "HM,"
                Values = Values & Format(Val(.Items(I1).SubItems(9).Text), "0.00") & ","

                Fields = Fields & "ProCode,"
                ' ProCode and SubCode come from sub-items 45 and 46. StoneTax and DiamondTax come
                ' from 47 and 48, so the source columns are not in order here.
                Values = Values & Val(.Items(I1).SubItems(45).Text) & ","

                Fields = Fields & "SubCode,"
                Values = Values & Val(.Items(I1).SubItems(46).Text) & ","

                Fields = Fields & "StoneTax,"
                Values = Values & Format(Val(.Items(I1).SubItems(47).Text), "0.00") & ","

                Fields = Fields & "DiamondTax,"
                Values = Values & Format(Val(.Items(I1).SubItems(48).Text), "0.00") & ","

                Fields = Fields & "Counter,"
                Values = Values & Val(.Items(I1).SubItems(12).Text) & ","

                Fields = Fields & "StoneLine,"
                Values = Values & Val(.Items(I1).SubItems(13).Text) & ","
                'stoneline
                Fields = Fields & "RateId,"
                ' RateId is written with two decimals, the same as the charge amounts.
                Values = Values & Format(Val(.Items(I1).SubItems(14).Text), "0.00") & ","

                Fields = Fields & "TagType,"
                Values = Values & Val(.Items(I1).SubItems(15).Text) & ","

                Fields = Fields & "SalesMan,"
                Values = Values & Val(.Items(I1).SubItems(16).Text) & ","

                Fields = Fields & "SizeCode,"
                Values = Values & Val(.Items(I1).SubItems(17).Text) & ","

                Fields = Fields & "MCfix,"
                Values = Values & Format(Val(.Items(I1).SubItems(18).Text), "0.00") & ","

                Fields = Fields & "MCgm,"
                Values = Values & Format(Val(.Items(I1).SubItems(19).Text), "0.00") & ","

                Fields = Fields & "MCpcs,"
                Values = Values & Format(Val(.Items(I1).SubItems(20).Text), "0.00") & ","

                Fields = Fields & "MCper,"
                Values = Values & Format(Val(.Items(I1).SubItems(21).Text), "0.00") & ","

                Fields = Fields & "HMfix,"
                Values = Values & Format(Val(.Items(I1).SubItems(22).Text), "0.00") & ","

                Fields = Fields & "HMgm,"
                Values = Values & Format(Val(.Items(I1).SubItems(23).Text), "0.00") & ","

                Fields = Fields & "HMpcs,"
                Values = Values & Format(Val(.Items(I1).SubItems(24).Text), "0.00") & ","

                Fields = Fields & "HMper,"
                Values = Values & Format(Val(.Items(I1).SubItems(25).Text), "0.00") & ","

                Fields = Fields & "Wasfix,"
                Values = Values & Format(Val(.Items(I1).SubItems(26).Text), "0.00") & ","

                Fields = Fields & "Wasgm,"
                Values = Values & Format(Val(.Items(I1).SubItems(27).Text), "0.00") & ","

                Fields = Fields & "Waspcs,"
                Values = Values & Format(Val(.Items(I1).SubItems(28).Text), "0.00") & ","

                Fields = Fields & "Wasper,"
                Values = Values & Format(Val(.Items(I1).SubItems(29).Text), "0.00") & ","

                Fields = Fields & "StoneWt,"
                Values = Values & Format(Val(.Items(I1).SubItems(30).Text), "0.000") & ","

                Fields = Fields & "DiamondWt,"
                Values = Values & Format(Val(.Items(I1).SubItems(31).Text), "0.00") & ","

                Fields = Fields & "StoneAmt,"
                Values = Values & Format(Val(.Items(I1).SubItems(32).Text), "0.00") & ","

                Fields = Fields & "DiamondAmt,"
                Values = Values & Format(Val(.Items(I1).SubItems(33).Text), "0.00") & ","

                Fields = Fields & "TagId,"
                Values = Values & "@TagId,"
                ' TagId, BillType and OpenCloseSet are text columns, so they pass as trimmed
                ' parameters rather than as literals.
                TranCmd.Parameters.AddWithValue("@TagId", Trim(.Items(I1).SubItems(49).Text))

                Fields = Fields & "BillType,"
                Values = Values & "@BillType,"
                TranCmd.Parameters.AddWithValue("@BillType", Trim(.Items(I1).SubItems(50).Text))

                Fields = Fields & "OpenCloseSet,"
                Values = Values & "@OpenCloseSet,"
                TranCmd.Parameters.AddWithValue("@OpenCloseSet", Trim(.Items(I1).SubItems(51).Text))

                Fields = Fields & "DiaWt,"
                Values = Values & Format(Val(.Items(I1).SubItems(52).Text), "0.000") & ","

                Fields = Fields & "StnWt,"
                Values = Values & Format(Val(.Items(I1).SubItems(53).Text), "0.000") & ","

                Fields = Fields & "DiaWtCt,"
                Values = Values & Format(Val(.Items(I1).SubItems(54).Text), "0.000") & ","

                Fields = Fields & "StnWtCt,"
                Values = Values & Format(Val(.Items(I1).SubItems(55).Text), "0.000") & ","

                Fields = Fields & "DiaWtGm,"
                Values = Values & Format(Val(.Items(I1).SubItems(56).Text), "0.000") & ","

                Fields = Fields & "StnWtGm,"
                Values = Values & Format(Val(.Items(I1).SubItems(57).Text), "0.000") & ","

                Fields = Fields & "Purity,"
                Values = Values & Format(Val(.Items(I1).SubItems(58).Text), "0.00") & ","

                Fields = Fields & "PureWeight,"
                Values = Values & Format(Val(.Items(I1).SubItems(59).Text), "0.000") & ","


                Fields = Fields & "SalesCode,"
                Values = Values & Val(.Items(I1).SubItems(60).Text) & ","

                Fields = Fields & "STaxCode,"
                Values = Values & Val(.Items(I1).SubItems(61).Text) & ","

                Fields = Fields & "DealerTagID,"
                Values = Values & "@DealerTagID,"
                TranCmd.Parameters.AddWithValue("@DealerTagID", Trim(.Items(I1).SubItems(62).Text))

                Fields = Fields & "Remarks,"
                Values = Values & "@Remarks,"
                TranCmd.Parameters.AddWithValue("@Remarks", Trim(.Items(I1).SubItems(63).Text))

                Fields = Fields & "TagPieces,"
                ' The "0" format rounds to a whole number, so a cell "2.6" becomes 3. The tag
                ' values that follow come from sub-items 64 to 75.
                Values = Values & Format(Val(Trim(.Items(I1).SubItems(64).Text)), "0") & ","

                Fields = Fields & "TagGrsweight,"
                Values = Values & Format(Val(Trim(.Items(I1).SubItems(65).Text)), "0.00") & ","

                Fields = Fields & "Tagnetweight,"
                Values = Values & Format(Val(Trim(.Items(I1).SubItems(66).Text)), "0.00") & ","

                Fields = Fields & "TagRateid,"
                Values = Values & Format(Val(Trim(.Items(I1).SubItems(67).Text)), "0.00") & ","

                Fields = Fields & "TagDiaWt,"
                Values = Values & Format(Val(Trim(.Items(I1).SubItems(68).Text)), "0.00") & ","

                Fields = Fields & "TagDiamondAmt,"
                Values = Values & Format(Val(Trim(.Items(I1).SubItems(69).Text)), "0.00") & ","

                Fields = Fields & "TagStnWt,"
                Values = Values & Format(Val(Trim(.Items(I1).SubItems(70).Text)), "0.00") & ","

                Fields = Fields & "TagStoneAmt,"
                Values = Values & Format(Val(Trim(.Items(I1).SubItems(71).Text)), "0.00") & ","

                Fields = Fields & "TagDiamondPcs,"
                Values = Values & Format(Val(Trim(.Items(I1).SubItems(72).Text)), "0") & ","

                Fields = Fields & "TagStonePcs,"
                Values = Values & Format(Val(Trim(.Items(I1).SubItems(73).Text)), "0") & ","

                Fields = Fields & "DiamondPcs,"
                Values = Values & Format(Val(Trim(.Items(I1).SubItems(74).Text)), "0") & ","

                Fields = Fields & "StonePcs,"
                Values = Values & Format(Val(Trim(.Items(I1).SubItems(75).Text)), "0") & ","

                Fields = Fields & "Maker,"
                Values = Values & Val(Trim(.Items(I1).SubItems(76).Text)) & ","

                Fields = Fields & "Certificate,"
                Values = Values & "@Certificate,"
                ' Certificate is stored trimmed and in upper case, so "ab12 " is stored as AB12.
                TranCmd.Parameters.AddWithValue("@Certificate", UCase(Trim(.Items(I1).SubItems(78).Text)))

                Fields = Fields & "PC,"
                Values = Values & Format(Val(.Items(I1).SubItems(79).Text), "0.00") & ","

                Fields = Fields & "Discount,"
                ' Discount and the three before-discount amounts are written through Val with no
                ' Format, so their decimals are kept as the cell holds them.
                Values = Values & Val(.Items(I1).SubItems(86).Text) & ","

                Fields = Fields & "CDiscPer,"
                ' The same bill-level discount percentage from the caller is written on every row.
                Values = Values & Val(DiscPer) & ","

                Fields = Fields & "AmtBeforeDisc,"
                Values = Values & Val(.Items(I1).SubItems(87).Text) & ","

                Fields = Fields & "TaxBeforeDisc,"
                Values = Values & Val(.Items(I1).SubItems(88).Text) & ","

                Fields = Fields & "TotalBeforeDisc,"
                Values = Values & Val(.Items(I1).SubItems(89).Text) & ","


                Fields = Fields & "Rate,"
                ' Rate, Amount, TaxPer, Tax and Total come from sub-items 34 to 39, and
                ' Categorycode comes from sub-item 35.
                Values = Values & Format(Val(.Items(I1).SubItems(34).Text), "0.00") & ","

                Fields = Fields & "Categorycode,"
                Values = Values & "@Categorycode,"
                TranCmd.Parameters.AddWithValue("@Categorycode", Trim(.Items(I1).SubItems(35).Text))

                Fields = Fields & "Others,"
                Values = Values & "0" & ","

                Fields = Fields & "Amount,"
                Values = Values & Format(Val(.Items(I1).SubItems(36).Text), "0.00") & ","

                Fields = Fields & "TaxPer,"
                Values = Values & Format(Val(.Items(I1).SubItems(37).Text), "0.00") & ","

                Fields = Fields & "Tax,"
                Values = Values & Format(Val(.Items(I1).SubItems(38).Text), "0.00") & ","

                Fields = Fields & "Total,"
                Values = Values & Format(Val(.Items(I1).SubItems(39).Text), "0.00") & ","

                Fields = Fields & "Grate,"
                Values = Values & Format(Val(.Items(I1).SubItems(40).Text), "0.00") & ","

                Fields = Fields & "Srate,"
                Values = Values & Format(Val(.Items(I1).SubItems(41).Text), "0.00") & ","

                Fields = Fields & "Metal,"
                Values = Values & "@Metal,"
                ' Only the first character of the metal cell is stored. An empty cell gives an
                ' empty string.
                TranCmd.Parameters.AddWithValue("@Metal", Mid(Trim(.Items(I1).SubItems(42).Text), 1, 1))

                Fields = Fields & "SEstNo,"
                Values = Values & Val(.Items(I1).SubItems(43).Text) & ","

                Fields = Fields & "RefNo,"
                Values = Values & j & ","

                Fields = Fields & "TCusCode,"
                ' TCusCode takes the form-level CusCode, while the CusCode column above is always
                ' 0.
                Values = Values & CusCode & ","

                Fields = Fields & "RecIssNo,"
                Values = Values & k & ","
                'RectNo

                Fields = Fields & "SerNo,"
                Values = Values & i & ","

                Fields = Fields & "YearControl,"
                Values = Values & "@YearControl,"
                ' Concatenating with "" turns a Nothing string into an empty one, so the parameter
                ' never receives Nothing. The same applies to Node_Id below.
                TranCmd.Parameters.AddWithValue("@YearControl", YearNo & "")

                Fields = Fields & "Node_Id,"
                Values = Values & "@Node_Id,"
                TranCmd.Parameters.AddWithValue("@Node_Id", ConSet.Node_ID & "")

                Fields = Fields & "CashCounterCode,"
                Values = Values & "@CashCounterCode,"
                ' The cash counter combo text holds a label and a code separated by a backtick,
                ' and only the part after the backtick is stored. "MAIN`3" gives "3". With no
                ' backtick, InStr returns 0, so Mid starts at 1 and the whole text is kept.
                TranCmd.Parameters.AddWithValue("@CashCounterCode", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)))

                Fields = Fields & "Branch,"
                ' The branch code is split at the backtick in the same way, then read with Val.
                ' "HEAD`12" gives 12, and text with no backtick and no leading digits gives 0.
                Values = Values & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                Fields = Fields & "ProjectCode,"
                ' ProjectCode is always 4, and EntryPoint below is always 'ORDER DELIVERY' for
                ' rows saved here.
                Values = Values & "4" & ","

                Fields = Fields & "upStaff,"
                Values = Values & Val(lblUserCode.Text) & ","

                Fields = Fields & "updated,"
                ' The update date uses the local clock of this machine, while the dates above come
                ' from DtpBillDate.
                Values = Values & "'" & Now.ToString("dd/MMM/yyyy") & "',"

                Fields = Fields & "uptime,"
                ' The time parts are not zero-padded, so nine hours, five minutes and seven
                ' seconds gives '9:5:7'.
                Values = Values & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                Fields = Fields & "TaxType,"
                Values = Values & "@TaxType,"
                TranCmd.Parameters.AddWithValue("@TaxType", Trim(CboTaxType.Text))

                Fields = Fields & "edi,"
                Values = Values & "'N',"

                Fields = Fields & "de,"
                Values = Values & "'N',"


                Fields = Fields & "Release,"
                Values = Values & "@Release,"
                TranCmd.Parameters.AddWithValue("@Release", Trim(ConSet.TimeCaption))

                ' DueDate is included only when a due date is set and the online type is ORDER
                ' BOOKING or REPAIR BOOKING. Otherwise the column is left out of the list, and the
                ' row gets whatever the table gives an omitted column.
                If Trim(StrDueDate) <> "" And (Trim(CboOnlineType.Text) = "ORDER BOOKING" Or Trim(CboOnlineType.Text) = "REPAIR BOOKING") Then
                    Fields = Fields & "DueDate,"
                    Values = Values & "@DueDate,"
                    TranCmd.Parameters.AddWithValue("@DueDate", Trim(StrDueDate))
                End If

                Fields = Fields & "EntryPoint,"
                Values = Values & "'ORDER DELIVERY',"

                Fields = Fields & "BillRemarks,"
                Values = Values & "@BillRemarks,"
                TranCmd.Parameters.AddWithValue("@BillRemarks", Trim(TxtRemarks.Text))

                Fields = Fields & "DiscRemarks,"
                Values = Values & "@DiscRemarks,"
                TranCmd.Parameters.AddWithValue("@DiscRemarks", Trim(DiscReason))

                ' RecIss is the last column, so it has no trailing comma and its value closes the
                ' list. APPROVAL RECEIPT, ORDER BOOKING and REPAIR BOOKING give 'R'. APPROVAL
                ' ISSUE and any other text give 'I'.
                Fields = Fields & "RecIss"
                If CboOnlineType.Text = "APPROVAL ISSUE" Then
                    Values = Values & "'I'"
                ElseIf CboOnlineType.Text = "APPROVAL RECEIPT" Then
                    Values = Values & "'R'"
                ElseIf CboOnlineType.Text = "ORDER BOOKING" Or CboOnlineType.Text = "REPAIR BOOKING" Then
                    Values = Values & "'R'"
                Else
                    Values = Values & "'I'"
                End If

                ' The statement is built from the two lists, which always have the same number of
                ' entries because each column name is added together with its value. It runs
                ' inside TTran, so an error jumps to ErrHand before any commit.
                TranCmd.CommandText = "insert into EstSalesTmp(" & Fields & ") values (" & Values & ")"
                TranCmd.ExecuteNonQuery()

            Next
        End With
        'StoneTransactions
        Dim I2 As Integer

        ' Each row of LstStone becomes one EstSalesStoneTmp row. It reuses the bill-level columns
        ' of the sales rows but takes its values from a different set of sub-item positions.
        With LstStone
            For I2 = 0 To .Items.Count - 1
                TranCmd.Parameters.Clear()

                ' Fields and Values start again from empty for each stone row. Parameters were
                ' cleared above, so the names used in the sales loop can be added again.
                Fields = "CusCode,"
                Values = "0,"

                Fields = Fields & "RDate,"
                Values = Values & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                Fields = Fields & "BillDate,"
                Values = Values & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                Fields = Fields & "EstDate,"
                Values = Values & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                Fields = Fields & "BillNo,"
                Values = Values & "@BillNo,"
                TranCmd.Parameters.AddWithValue("@BillNo", Trim(StrBillNo))

                Fields = Fields & "TagID,"
                Values = Values & "@TagID,"
                ' For stone rows, the tag ID comes from sub-item 1, and the numeric TagNo comes
                ' later from sub-item 35.
                TranCmd.Parameters.AddWithValue("@TagID", Trim(.Items(I2).SubItems(1).Text))

                Fields = Fields & "Home,"
                Values = Values & "'" & Val(.Items(I2).SubItems(2).Text) & "',"

                Fields = Fields & "Weight,"
                ' Weight, LessWeight and NetWeight are always 0 for stone rows. The stone's own
                ' weight goes into GrsWeight and the DiaStnWt columns.
                Values = Values & "0,"

                Fields = Fields & "LessWeight,"
                Values = Values & "0,"

                Fields = Fields & "NetWeight,"
                Values = Values & "0,"

                Fields = Fields & "Pieces,"
                Values = Values & Format(Val(.Items(I2).SubItems(5).Text), "0.0") & ","

                'Grs Weightfield n r writing stonetransql only
                Fields = Fields & "GrsWeight,"
                ' GrsWeight appears only in the stone insert and is written with three decimals.
                Values = Values & Format(Val(.Items(I2).SubItems(6).Text), "0.000") & ","

                Fields = Fields & "Wastage,"
                Values = Values & "0" & ","

                Fields = Fields & "Makcharge,"
                Values = Values & "0" & ","

                Fields = Fields & "HM,"
                Values = Values & "0" & ","

                Fields = Fields & "ProCode,"
                ' The parent item's ProCode and SubCode come from sub-items 3 and 4.
                Values = Values & Val(.Items(I2).SubItems(3).Text) & ","

                Fields = Fields & "SubCode,"
                Values = Values & Val(.Items(I2).SubItems(4).Text) & ","

                Fields = Fields & "StoneProCode,"
                ' The stone product and sub codes are stored as "label`code" in sub-items 9 and
                ' 10. Only the number after the backtick is kept, so "RUBY`7" gives 7.
                Values = Values & Val(Trim(Mid(.Items(I2).SubItems(9).Text, InStr(Trim(.Items(I2).SubItems(9).Text), "`") + 1))) & ","

                Fields = Fields & "StoneSubCode,"
                Values = Values & Val(Trim(Mid(.Items(I2).SubItems(10).Text, InStr(Trim(.Items(I2).SubItems(10).Text), "`") + 1))) & ","

                Fields = Fields & "StoneTax,"
                Values = Values & "0" & ","

                Fields = Fields & "DiamondTax,"
                Values = Values & "0" & ","

                Fields = Fields & "Counter,"
                ' Counter, SizeCode and TagType come from sub-items 27, 28 and 30. StTagType and
                ' StSizeCode come from 31 and 29.
                Values = Values & Val(.Items(I2).SubItems(27).Text) & ","

                Fields = Fields & "StoneLine,"
                Values = Values & Val(.Items(I2).SubItems(13).Text) & ","
                'stoneline
                Fields = Fields & "RateId,"
                Values = Values & "0" & ","

                Fields = Fields & "TagType,"
                Values = Values & Val(.Items(I2).SubItems(30).Text) & ","

                Fields = Fields & "SizeCode,"
                Values = Values & Val(.Items(I2).SubItems(28).Text) & ","

                Fields = Fields & "StTagType,"
                Values = Values & Val(.Items(I2).SubItems(31).Text) & ","

                Fields = Fields & "StSizeCode,"
                Values = Values & Val(.Items(I2).SubItems(29).Text) & ","  'stonesizecode

                Fields = Fields & "DealerTagID,"
                Values = Values & "@DealerTagID,"
                TranCmd.Parameters.AddWithValue("@DealerTagID", Trim(.Items(I2).SubItems(32).Text))

                Fields = Fields & "Remarks,"
                Values = Values & "@Remarks,"
                TranCmd.Parameters.AddWithValue("@Remarks", Trim(.Items(I2).SubItems(33).Text))

                Fields = Fields & "Maker,"
                Values = Values & Val(Trim(.Items(I2).SubItems(34).Text)) & ","

                Fields = Fields & "TagNo,"
                Values = Values & Val(Trim(.Items(I2).SubItems(35).Text)) & ","

                Fields = Fields & "Certificate,"
                Values = Values & "@Certificate,"
                TranCmd.Parameters.AddWithValue("@Certificate", UCase(Trim(.Items(I2).SubItems(36).Text)))

                Fields = Fields & "PC,"
                Values = Values & Format(Val(.Items(I2).SubItems(37).Text), "0.00") & ","

                Fields = Fields & "Discount,"
                Values = Values & Val(.Items(I2).SubItems(41).Text) & ","

                Fields = Fields & "CDiscPer,"
                Values = Values & Val(DiscPer) & ","

                Fields = Fields & "AmtBeforeDisc,"
                Values = Values & Val(.Items(I2).SubItems(42).Text) & ","

                Fields = Fields & "TaxBeforeDisc,"
                Values = Values & Val(.Items(I2).SubItems(43).Text) & ","

                Fields = Fields & "TotalBeforeDisc,"
                Values = Values & Val(.Items(I2).SubItems(44).Text) & ","

                Fields = Fields & "SalesMan,"
                Values = Values & Val(.Items(I2).SubItems(11).Text) & ","

                Fields = Fields & "MCfix,"
                ' The making, hallmark and wastage charges and the metal weight and amount columns
                ' are always written as 0 for stone rows. Only the stone's own Rate, Amount, tax
                ' and Total carry values.
                Values = Values & "0" & ","

                Fields = Fields & "MCgm,"
                Values = Values & "0" & ","

                Fields = Fields & "MCpcs,"
                Values = Values & "0" & ","

                Fields = Fields & "MCper,"
                Values = Values & "0" & ","

                Fields = Fields & "HMfix,"
                Values = Values & "0" & ","

                Fields = Fields & "HMgm,"
                Values = Values & "0" & ","

                Fields = Fields & "HMpcs,"
                Values = Values & "0" & ","

                Fields = Fields & "HMper,"
                Values = Values & "0" & ","

                Fields = Fields & "Wasfix,"
                Values = Values & "0" & ","

                Fields = Fields & "Wasgm,"
                Values = Values & "0" & ","

                Fields = Fields & "Waspcs,"
                Values = Values & "0" & ","

                Fields = Fields & "Wasper,"
                Values = Values & "0" & ","

                Fields = Fields & "StoneWt,"
                Values = Values & "0" & ","

                Fields = Fields & "DiamondWt,"
                Values = Values & "0" & ","

                Fields = Fields & "StoneAmt,"
                Values = Values & "0" & ","

                Fields = Fields & "DiamondAmt,"
                Values = Values & "0" & ","

                Fields = Fields & "Purity,"
                Values = Values & "0" & ","

                Fields = Fields & "PureWeight,"
                Values = Values & "0" & ","

                Fields = Fields & "Rate,"
                ' Rate and Amount come from sub-items 7 and 8. TaxPer, Tax and Total come from 16
                ' to 18.
                Values = Values & Format(Val(.Items(I2).SubItems(7).Text), "0.00") & ","

                Fields = Fields & "Categorycode,"
                Values = Values & "@Categorycode,"
                TranCmd.Parameters.AddWithValue("@Categorycode", Trim(.Items(I2).SubItems(15).Text))

                Fields = Fields & "Others,"
                Values = Values & "0" & ","

                Fields = Fields & "Amount,"
                Values = Values & Format(Val(.Items(I2).SubItems(8).Text), "0.00") & ","

                Fields = Fields & "TaxPer,"
                Values = Values & Format(Val(.Items(I2).SubItems(16).Text), "0.00") & ","

                Fields = Fields & "Tax,"
                Values = Values & Format(Val(.Items(I2).SubItems(17).Text), "0.00") & ","

                Fields = Fields & "Total,"
                Values = Values & Format(Val(.Items(I2).SubItems(18).Text), "0.00") & ","

                Fields = Fields & "Grate,"
                Values = Values & "0" & ","

                Fields = Fields & "Srate,"
                Values = Values & "0" & ","

                Fields = Fields & "Metal,"
                Values = Values & "@Metal,"
                ' Metal and DiaStone both store the first character of sub-item 14.
                TranCmd.Parameters.AddWithValue("@Metal", Mid(Trim(.Items(I2).SubItems(14).Text), 1, 1))

                Fields = Fields & "DiaStone,"
                Values = Values & "@DiaStone,"
                TranCmd.Parameters.AddWithValue("@DiaStone", Mid(Trim(.Items(I2).SubItems(14).Text), 1, 1))

                Fields = Fields & "StoneCalc,"
                Values = Values & "@StoneCalc,"
                ' StoneCalc keeps the whole trimmed text of sub-item 12.
                TranCmd.Parameters.AddWithValue("@StoneCalc", Trim(.Items(I2).SubItems(12).Text))
                'stonecalc

                Fields = Fields & "BillType,"
                Values = Values & "@BillType,"
                TranCmd.Parameters.AddWithValue("@BillType", Trim(.Items(I2).SubItems(19).Text))

                Fields = Fields & "OpenCloseSet,"
                Values = Values & "@OpenCloseSet,"
                TranCmd.Parameters.AddWithValue("@OpenCloseSet", Trim(.Items(I2).SubItems(24).Text))

                Fields = Fields & "DiaStnWt,"
                ' The diamond or stone weight is written in three forms, from sub-items 21, 22 and
                ' 23, each with three decimals.
                Values = Values & Format(Val(.Items(I2).SubItems(21).Text), "0.000") & ","

                Fields = Fields & "DiaStnWtCt,"
                Values = Values & Format(Val(.Items(I2).SubItems(22).Text), "0.000") & ","

                Fields = Fields & "DiaStnWtGm,"
                Values = Values & Format(Val(.Items(I2).SubItems(23).Text), "0.000") & ","

                Fields = Fields & "SalesCode,"
                Values = Values & Val(.Items(I2).SubItems(25).Text) & ","

                Fields = Fields & "STaxCode,"
                Values = Values & Val(.Items(I2).SubItems(26).Text) & ","

                Fields = Fields & "RefNo,"
                Values = Values & j & ","

                Fields = Fields & "TCusCode,"
                Values = Values & CusCode & ","

                Fields = Fields & "RecIssNo,"
                Values = Values & k & ","
                'RectNo

                Fields = Fields & "SerNo,"
                Values = Values & i & ","


                Fields = Fields & "YearControl,"
                Values = Values & "@YearControl,"
                TranCmd.Parameters.AddWithValue("@YearControl", YearNo & "")

                Fields = Fields & "Node_Id,"
                Values = Values & "@Node_Id,"
                TranCmd.Parameters.AddWithValue("@Node_Id", ConSet.Node_ID & "")

                Fields = Fields & "CashCounterCode,"
                Values = Values & "@CashCounterCode,"
                TranCmd.Parameters.AddWithValue("@CashCounterCode", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)))

                Fields = Fields & "Branch,"
                Values = Values & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                Fields = Fields & "ProjectCode,"
                Values = Values & "4" & ","

                Fields = Fields & "upStaff,"
                Values = Values & Val(lblUserCode.Text) & ","

                Fields = Fields & "updated,"
                Values = Values & "'" & Now.ToString("dd/MMM/yyyy") & "',"

                Fields = Fields & "uptime,"
                Values = Values & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                Fields = Fields & "TaxType,"
                Values = Values & "@TaxType,"
                TranCmd.Parameters.AddWithValue("@TaxType", Trim(CboTaxType.Text))

                Fields = Fields & "edi,"
                Values = Values & "'N',"

                Fields = Fields & "de,"
                Values = Values & "'N',"

                'Expected Release Date Update
                If Trim(StrDueDate) <> "" And (Trim(CboOnlineType.Text) = "ORDER BOOKING" Or Trim(CboOnlineType.Text) = "REPAIR BOOKING") Then
                    Fields = Fields & "DueDate,"
                    Values = Values & "@DueDate,"
                    TranCmd.Parameters.AddWithValue("@DueDate", Trim(StrDueDate))
                End If
                Fields = Fields & "Release,"
                Values = Values & "@Release,"
                TranCmd.Parameters.AddWithValue("@Release", Trim(ConSet.TimeCaption))


                Fields = Fields & "EntryPoint,"
                Values = Values & "'ORDER DELIVERY',"

                Fields = Fields & "BillRemarks,"
                Values = Values & "@BillRemarks,"
                TranCmd.Parameters.AddWithValue("@BillRemarks", Trim(TxtRemarks.Text))

                Fields = Fields & "DiscRemarks,"
                Values = Values & "@DiscRemarks,"
                TranCmd.Parameters.AddWithValue("@DiscRemarks", Trim(DiscReason))

                Fields = Fields & "RecIss"
                ' RecIss uses the same online-type mapping as the sales rows, so a bill's sales
                ' and stone rows always share one RecIss value.
                If CboOnlineType.Text = "APPROVAL ISSUE" Then
                    Values = Values & "'I'"
                ElseIf CboOnlineType.Text = "APPROVAL RECEIPT" Then
                    Values = Values & "'R'"
                ElseIf CboOnlineType.Text = "ORDER BOOKING" Or CboOnlineType.Text = "REPAIR BOOKING" Then
                    Values = Values & "'R'"
                Else
                    Values = Values & "'I'"
                End If

                ' Each stone row is inserted inside the same TTran as the sales rows, so the
                ' bill's rows in both tables are committed or rolled back together.
                TranCmd.CommandText = "insert into EstSalesStoneTmp(" & Fields & ") values (" & Values & ")"
                TranCmd.ExecuteNonQuery()

            Next
        End With

        ' Commits happen only after every row of both lists has been inserted. TTran is committed
        ' before Mtran.
        TTran.Commit()
        Mtran.Commit()
        ' The flag is raised only on this path, so after an error it keeps whatever value it held
        ' before the call.
        AuthenticationTF = True
        ' The connections are closed here on success. The error path closes them in ErrHand.
        MainCon.Close()
        TranCon.Close()

        Exit Sub

' Every error raised after On Error arrives here. That includes a blank-bill reader failure, a
' failed Open, and any failed INSERT or commit.
ErrHand:
        If Trim(Err.Description) <> "" Then
            ' The Nothing checks cover errors raised before BeginTransaction ran. In that case
            ' there is nothing to roll back, and the save ends with no rows written.
            If Not TTran Is Nothing Then TTran.Rollback()
            If Not Mtran Is Nothing Then Mtran.Rollback()
        End If
        ' Close is called even if a connection never opened, because calling Close on a closed
        ' SqlConnection does not throw.
        MainCon.Close()
        TranCon.Close()
        ' Clearing the error text stops the error from reaching the caller. The only sign of
        ' failure is that AuthenticationTF was not set here.
        Err.Description = ""
    End Sub
End Class
