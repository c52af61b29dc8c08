' Closes out an order delivery at the counter: key handlers walk focus from the cash counter
' through item entry to the tenders, where the unpaid balance is worked out, and save writes the
' whole bill. Save reads the item, stone and payment list views and maps each list column to a
' table column by its position. One SqlCommand and one parameter set serve every insert and
' update, so the fields common to the bill are bound once. Every write after the Bcontrol read
' runs in one transaction, which is committed only after the order is marked delivered.
Imports System.Data.SqlClient
Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Leaving the item grids (Escape) or Enter here closes the item entry: the bill's lists and
    ''' totals are rebuilt (calc1, Fills, which also takes the order's advance and proposes the
    ''' cash) and the payment fields take over.
    ''' </summary>
    Private Sub TxtEstNos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtEstNos.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Escape Then
            calc1()
            Fills()
            TxtCash.Focus()
        End If
    End Sub

    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        ' A Nothing argument skips the key test, so other code can call this handler directly just
        ' to check that a cash counter is chosen before moving on to the order number.
        If e Is Nothing OrElse e.KeyCode = Keys.Enter Then
            If Trim(CboCashCounter.Text) <> "" Then
                TxtOrderNo.Focus()
            Else
                MsgBox("Please Fill CashCounter")
                CboCashCounter.Focus()
            End If
        End If
    End Sub

    Private Sub CboSASubName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSASubName.Click
        FillProduct()
    End Sub

    ''' <summary>Enter: what is still to pay after every tender; at nil the collection is built and Save takes over.</summary>
    Private Sub TxtCash_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCash.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Bill total plus round-off, minus every tender and discount. For example, a total of
            ' 10000 with round-off 0.40, an advance of 2000 and cash of 8000.40 gives 0.00. Val
            ' turns blank boxes into 0, so untouched tenders count as nothing.
            TxtBalance.Text = Format(Val(Val(TxtTotal.Text) + Val(TxtRoundOff.Text)) - (Val(TxtPurTotal.Text) + Val(TxtAdvance.Text) + Val(TxtCreditCard.Text) + Val(TxtToBeBalance.Text) + Val(TxtChitCard.Text) + Val(TxtChitDiscount.Text) + Val(TxtCheque.Text) + Val(TxtCreditBalance.Text) + Val(TxtDiscount.Text) + Val(TxtCash.Text)), "0.00")
            ' Only an exact zero after formatting to two decimals counts as settled; any other
            ' balance, positive or negative, sends the user back to TxtBalance.
            If Val(TxtBalance.Text) = 0 Then
                TxtBalance_KeyDown(TxtBalance, E1)
                cmdSave.Focus()
            Else
                TxtBalance.Focus()
            End If
        End If
    End Sub

    ''' <summary>The schemes of the savings chits taken against the bill, with their closing amounts.</summary>
    Private Sub FillChitScheme()
        Dim Con As New SqlConnection(TranStr)
        Dim Da As New SqlDataAdapter("", Con)
        ' The list starts with an empty-string literal so the IN clause is never empty. With no
        ' chits the query still runs and matches only a SavNo of ''.
        Dim SavNos As String = "''"
        For I As Integer = 0 To LstChit.Items.Count - 1
            SavNos &= ",@S" & I
            ' Each chit number, taken from the second column of LstChit, becomes its own parameter
            ' @S0, @S1 and so on, so the numbers never enter the SQL text.
            Da.SelectCommand.Parameters.AddWithValue("@S" & I, Trim(LstChit.Items(I).SubItems(1).Text))
        Next
        ' Rows flagged deleted (de = 'Y') are left out, and the scheme name comes from the Scheme
        ' table in MAINDB through a correlated subquery.
        Da.SelectCommand.CommandText = "Select SavNo,(select top 1 SchemeName from " & MAINDB & ".Dbo.Scheme where SchemeCode=D.SchemeCode) SchemeName,CTotAmount Amount from SavMaster D where isnull(de,'')<>'Y' and SavNo in (" & SavNos & ")"
        Dim Dt As New DataTable
        ' SqlDataAdapter.Fill opens and closes the connection itself, so the connection is never
        ' opened explicitly here.
        Da.Fill(Dt)
        With MsfChitWas
            .DataSource = Nothing
            .DataSource = Dt
            ' The grid is shown only when at least one chit was found.
            .Visible = Dt.Rows.Count > 0
        End With
    End Sub

    ''' <summary>
    ''' Saves the delivery bill as its Show list, view, print and delete read it back: the next
    ''' bill number (Category.SaleBillNo) and RefNo; one Sales row per line of LstSales ('I',
    ''' sales returns 'R') and LstPurchase ('R'), and one SalesStone row per stone of LstStone
    ''' ('I') and LstPurStone ('R'), with the columns the estimate staging writes;
    ''' the sold tags marked issued (Taged IDate, IRefNo, RecIssNo, IYearControl); the payments
    ''' of LstCollection, LstCreditCard, LstBank and LstChit (with the chits' SavMaster marked
    ''' adjusted) and the order's advance taken (Collection 'OR' and an OutStanding issue of the
    ''' order's bill); the order marked delivered. All in one transaction.
    ''' </summary>
    Private Sub save()
        Dim BillCon As SqlConnection = Nothing
        Dim Trans As SqlTransaction = Nothing
        Dim Cmd As SqlCommand
        Dim Rd As SqlDataReader
        ' If Bcontrol has no row, YearCode stays empty and RefNo stays 1. A null RefNo column also
        ' gives 1.
        Dim YearCode As String = "", RefNo As Double = 1, RecIssNo As Double = 0, Begun As Boolean = False
        If Val(lblUserCode.Text) = 0 Then MsgBox("Kindly Valid Login") : Exit Sub
        ' The branch code is the text after the backtick, so "Main`3" gives 3. Without a backtick,
        ' InStr returns 0 and the whole text goes to Val, which gives 0 for a name and triggers
        ' the message below.
        Dim Branch As Double = Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
        If Branch <= 0 Then MsgBox("Invalid Branch") : Exit Sub
        If Trim(TxtOrderNo.Text) = "" Then MsgBox("Invalid Order No") : Exit Sub
        If LstSales.Items.Count = 0 And LstPurchase.Items.Count = 0 Then MsgBox("Invalid Details") : Exit Sub
        If MsgBox("Do You Want Save", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "R.ADMIN") <> MsgBoxResult.Yes Then Exit Sub
        ' Passes the date through a day/month/year string so that any time of day is dropped
        ' before the date is bound as @RDate.
        DtpBillDate.Value = Format(DtpBillDate.Value, "dd/MMM/yyyy")
        Dim Counter As String = Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))
        ' Position K in SalesCols pairs with position K in SalesItems, which gives the sub-item of
        ' a sales or purchase line read into that column. Home comes from sub-item 2, ProCode from
        ' 45 and SEstNo from 43. Both arrays hold 64 entries and must stay the same length and
        ' order.
        Dim SalesCols() As String = {"Home", "Weight", "LessWeight", "NetWeight", "Pieces", "Wastage", "Makcharge", "HM", "ProCode", "SubCode", "StoneTax", "DiamondTax", "Counter", "StoneLine", "RateId", "TagType", "SalesMan", "SizeCode",
                                     "MCfix", "MCgm", "MCpcs", "MCper", "HMfix", "HMgm", "HMpcs", "HMper", "Wasfix", "Wasgm", "Waspcs", "Wasper", "StoneWt", "DiamondWt", "StoneAmt", "DiamondAmt", "StnWt", "DiaWtCt", "Purity", "PureWeight",
                                     "TagPieces", "TagGrsweight", "Tagnetweight", "TagRateid", "TagDiaWt", "TagDiamondAmt", "TagStnWt", "TagStoneAmt", "TagDiamondPcs", "TagStonePcs", "DiamondPcs", "StonePcs", "Maker", "PC",
                                     "Discount", "AmtBeforeDisc", "TaxBeforeDisc", "TotalBeforeDisc", "Rate", "Amount", "TaxPer", "Tax", "Total", "Grate", "Srate", "SEstNo"}
        Dim SalesItems() As Integer = {2, 3, 4, 5, 6, 7, 8, 9, 45, 46, 47, 48, 12, 13, 14, 15, 16, 17,
                                       18, 19, 20, 21, 22, 23, 24, 25, 26, 27, 28, 29, 30, 31, 32, 33, 53, 54, 58, 59,
                                       64, 65, 66, 67, 68, 69, 70, 71, 72, 73, 74, 75, 76, 79,
                                       86, 87, 88, 89, 34, 36, 37, 38, 39, 40, 41, 43}
        Try
            BillCon = New SqlConnection(TranStr)
            BillCon.Open()
            Cmd = New SqlCommand("select * from Bcontrol", BillCon)
            Rd = Cmd.ExecuteReader
            ' Bcontrol is read before the transaction begins, so only its first row's year code
            ' and reference number are used, and the new RefNo is one more than the stored value.
            If Rd.Read Then
                YearCode = Rd("YearControl") & ""
                If Not IsDBNull(Rd("RefNo")) Then RefNo = Val(Rd("RefNo")) + 1
            End If
            Rd.Close()
            ' From here on every command joins Trans, and Begun tells the Catch block whether a
            ' rollback is possible.
            Trans = BillCon.BeginTransaction
            Begun = True
            Cmd.Transaction = Trans
            ' The bill number is one more than the highest SaleBillNo in MAINDB's Category. The
            ' number moves on only because sales lines with a category code write this number back
            ' further down.
            Cmd.CommandText = "select isnull(max(SaleBillNo),0)+1 from " & MAINDB & ".Dbo.Category"
            RecIssNo = Val(Cmd.ExecuteScalar() & "")
            TxtRecIssNo.Text = RecIssNo
            ' These parameters stay on Cmd for the rest of the save; later statements use only the
            ' ones they name.
            Cmd.Parameters.AddWithValue("@RefNo", RefNo)
            Cmd.Parameters.AddWithValue("@RecIssNo", RecIssNo)
            Cmd.Parameters.AddWithValue("@Branch", Branch)
            Cmd.Parameters.AddWithValue("@TCusCode", Val(TxtCusCode.Text))
            Cmd.Parameters.AddWithValue("@UpStaff", Val(lblUserCode.Text))
            Cmd.Parameters.AddWithValue("@SerNo", 0)
            ' A line's numbers, @L0 on, as many as the sales lines have.
            For K As Integer = 0 To SalesItems.Length - 1
                Cmd.Parameters.AddWithValue("@L" & K, 0.0)
            Next
            ' Writes the incremented RefNo back inside the transaction, so a rollback also undoes
            ' it.
            Cmd.CommandText = "update Bcontrol set RefNo=@RefNo"
            Cmd.ExecuteNonQuery()

            ' Common (the values) and CommonCols (the columns) must stay aligned one to one.
            ' @RDate fills both RDate and BillDate, and edi, de and EntryPoint are literals.
            Dim Common As String = ",@BillNo,@YearControl,@Node_Id,@CashCounterCode,@RDate,@RDate,@RefNo,@RecIssNo,@Branch,@TCusCode,@UpStaff,@Updated,@UpTime,'N','N','ORDER DELIVERY',@OrderNo"
            Dim CommonCols As String = ",BillNo,YearControl,Node_Id,CashCounterCode,RDate,BillDate,RefNo,RecIssNo,Branch,TCusCode,upStaff,updated,uptime,edi,de,EntryPoint,OrderNo"
            ' With counter "2", bill 15, year code "Y1" and branch 3 this gives "OD215-Y13".
            Cmd.Parameters.AddWithValue("@BillNo", "OD" & Counter & RecIssNo & "-" & YearCode & Branch)
            Cmd.Parameters.AddWithValue("@YearControl", YearCode)
            Cmd.Parameters.AddWithValue("@Node_Id", Trim(Node_ID))
            Cmd.Parameters.AddWithValue("@CashCounterCode", Counter)
            Cmd.Parameters.AddWithValue("@RDate", DtpBillDate.Value.Date)
            Cmd.Parameters.AddWithValue("@Updated", Now.Date)
            ' The parts are not zero-padded, so 9:05:03 is stored as "9:5:3".
            Cmd.Parameters.AddWithValue("@UpTime", Now.Hour & ":" & Now.Minute & ":" & Now.Second)
            Cmd.Parameters.AddWithValue("@OrderNo", Trim(TxtOrderNo.Text))
            ' These text parameters start empty and are overwritten per line. TaxType and
            ' BillRemarks are set once for the whole bill just below.
            For Each P As String In {"@TagId", "@BillType", "@OpenCloseSet", "@DealerTagID", "@Remarks", "@Categorycode", "@Metal", "@TaxType", "@BillRemarks", "@RecIss"}
                Cmd.Parameters.AddWithValue(P, "")
            Next
            Cmd.Parameters("@TaxType").Value = Trim(CboTaxType.Text)
            Cmd.Parameters("@BillRemarks").Value = Trim(TxtRemarks.Text)

            ' SerNo runs on through sales, purchase and then stone rows, so every row of the bill
            ' gets its own number. Two sales lines and one purchase line take 1 to 3, and the
            ' first stone takes 4.
            Dim SerNo As Integer = 0
            For Each Lst As ListView In {LstSales, LstPurchase}
                For Each It As ListViewItem In Lst.Items
                    SerNo += 1
                    Dim Values As String = ""
                    For K As Integer = 0 To SalesItems.Length - 1
                        Values &= "@L" & K & ","
                        ' Val turns blank or non-numeric sub-items into 0, so a missing value is
                        ' stored as zero, not as an error.
                        Cmd.Parameters("@L" & K).Value = Val(It.SubItems(SalesItems(K)).Text)
                    Next
                    Cmd.Parameters("@SerNo").Value = SerNo
                    Cmd.Parameters("@TagId").Value = Trim(It.SubItems(49).Text)
                    Cmd.Parameters("@BillType").Value = Trim(It.SubItems(50).Text)
                    Cmd.Parameters("@OpenCloseSet").Value = Trim(It.SubItems(51).Text)
                    Cmd.Parameters("@DealerTagID").Value = Trim(It.SubItems(62).Text)
                    Cmd.Parameters("@Remarks").Value = Trim(It.SubItems(63).Text)
                    Cmd.Parameters("@Categorycode").Value = Trim(It.SubItems(35).Text)
                    Cmd.Parameters("@Metal").Value = Mid(Trim(It.SubItems(42).Text), 1, 1)
                    ' Purchase lines, and sales lines whose bill type (sub-item 50) is "SR", are
                    ' saved as receipts 'R'; all other lines are issues 'I'.
                    Cmd.Parameters("@RecIss").Value = IIf(Lst Is LstPurchase Or UCase(Trim(It.SubItems(50).Text)) = "SR", "R", "I")
                    Cmd.CommandText = "insert into Sales(" & Join(SalesCols, ",") & ",TagId,BillType,OpenCloseSet,DealerTagID,Remarks,Categorycode,Metal,TaxType,BillRemarks,RecIss,SerNo" & CommonCols & ") values (" &
                                      Values & "@TagId,@BillType,@OpenCloseSet,@DealerTagID,@Remarks,@Categorycode,@Metal,@TaxType,@BillRemarks,@RecIss,@SerNo" & Common & ")"
                    Cmd.ExecuteNonQuery()
                    ' Only sold lines carrying a tag mark that tag as issued. The IDate test
                    ' leaves a tag that was already issued untouched.
                    If Lst Is LstSales And Trim(It.SubItems(49).Text) <> "" Then
                        Cmd.CommandText = "update " & StrEstimate & "Taged set Transfered='',IDate=@RDate,IRefNo=@RefNo,RecIssNo=@RecIssNo,IYearControl=@YearControl where TagId=@TagId and isnull(IDate,'')=''"
                        Cmd.ExecuteNonQuery()
                    End If
                    ' Records this bill number against the line's category, so the max-plus-one at
                    ' the start of the next save moves past it.
                    If Lst Is LstSales And Trim(It.SubItems(35).Text) <> "" Then
                        Cmd.CommandText = "update " & MAINDB & ".Dbo.Category set SaleBillNo=@RecIssNo where CategoryCode=@Categorycode"
                        Cmd.ExecuteNonQuery()
                    End If
                Next
            Next

            ' The stones of the lines (LstStone, and the old gold's LstPurStone as receipts), as the estimate staging maps them.
            Dim StoneCols() As String = {"Pieces", "GrsWeight", "ProCode", "SubCode", "Counter", "StoneLine", "TagType", "SizeCode", "StTagType", "StSizeCode", "Maker", "PC", "Discount", "AmtBeforeDisc", "TaxBeforeDisc", "TotalBeforeDisc",
                                         "SalesMan", "Rate", "Amount", "TaxPer", "Tax", "Total", "DiaStnWt", "DiaStnWtCt", "DiaStnWtGm"}
            ' StoneCols and StoneItems pair by position, 25 each, the same way the sales arrays
            ' do.
            Dim StoneItems() As Integer = {5, 6, 3, 4, 27, 13, 30, 28, 31, 29, 34, 37, 41, 42, 43, 44, 11, 7, 8, 16, 17, 18, 21, 22, 23}
            For Each Lst As ListView In {LstStone, LstPurStone}
                For Each It As ListViewItem In Lst.Items
                    SerNo += 1
                    Dim Values As String = ""
                    For K As Integer = 0 To StoneItems.Length - 1
                        Values &= "@L" & K & ","
                        Cmd.Parameters("@L" & K).Value = Val(It.SubItems(StoneItems(K)).Text)
                    Next
                    ' Two more values follow the 25 mapped ones: @L25 and @L26 take the stone's
                    ' product and sub code from sub-items 9 and 10. These reuse parameters created
                    ' for the 64 sales columns, so the stone column count must stay below that.
                    Values &= "@L" & StoneItems.Length & ",@L" & StoneItems.Length + 1 & ","
                    ' The code is the part after the backtick, so "Ruby`12" gives 12.
                    Cmd.Parameters("@L" & StoneItems.Length).Value = Val(Mid(It.SubItems(9).Text, InStr(Trim(It.SubItems(9).Text), "`") + 1))
                    Cmd.Parameters("@L" & StoneItems.Length + 1).Value = Val(Mid(It.SubItems(10).Text, InStr(Trim(It.SubItems(10).Text), "`") + 1))
                    Cmd.Parameters("@SerNo").Value = SerNo
                    Cmd.Parameters("@TagId").Value = Trim(It.SubItems(1).Text)
                    Cmd.Parameters("@DealerTagID").Value = Trim(It.SubItems(32).Text)
                    Cmd.Parameters("@Remarks").Value = Trim(It.SubItems(33).Text)
                    Cmd.Parameters("@Categorycode").Value = Trim(It.SubItems(15).Text)
                    Cmd.Parameters("@Metal").Value = Mid(Trim(It.SubItems(14).Text), 1, 1)
                    Cmd.Parameters("@BillType").Value = Trim(It.SubItems(19).Text)
                    Cmd.Parameters("@OpenCloseSet").Value = Trim(It.SubItems(24).Text)
                    ' Stones of the purchase list are receipts 'R'; those of LstStone are issues
                    ' 'I'.
                    Cmd.Parameters("@RecIss").Value = IIf(Lst Is LstPurStone, "R", "I")
                    ' @Metal fills both Metal and DiaStone. BillRemarks is not among the stone
                    ' columns, while TaxType is.
                    Cmd.CommandText = "insert into SalesStone(" & Join(StoneCols, ",") & ",StoneProCode,StoneSubCode,TagID,DealerTagID,Remarks,Categorycode,Metal,DiaStone,BillType,OpenCloseSet,TaxType,RecIss,SerNo" & CommonCols & ") values (" &
                                      Values & "@TagId,@DealerTagID,@Remarks,@Categorycode,@Metal,@Metal,@BillType,@OpenCloseSet,@TaxType,@RecIss,@SerNo" & Common & ")"
                    Cmd.ExecuteNonQuery()
                Next
            Next

            Dim Advance As Double = Val(TxtAdvance.Text)
            Dim Extra As New List(Of Object())
            If Advance > 0 Then
                ' The order's advance is passed on as an extra payment row, with the amount from
                ' the CASHCODE parameter in ParamLong, type "OR" and direction "I".
                Extra.Add({Val(SKPARAMCONTROL("CASHCODE", "ParamLong")), Advance, "OR", "I"})
                Cmd.Parameters.AddWithValue("@Advance", CDec(Format(Advance, "0.00")))
                ' The outstanding issue carries the original order's bill number, looked up from
                ' JewelOrder by order number, and is rounded to two decimals.
                Cmd.CommandText = "insert into OutStanding(Amount,Weight,CusCode,RecIss,BillNo,YearControl,Node_Id,CashCounterCode,RDate,RefNo,RecIssNo,Branch,upStaff,updated,uptime,edi,de,EntryPoint,OrderNo) select @Advance,0,@TCusCode,'I'," &
                                  "(select top 1 BillNo from JewelOrder where OrderNo=@OrderNo),@YearControl,@Node_Id,@CashCounterCode,@RDate,@RefNo,@RecIssNo,@Branch,@UpStaff,@Updated,@UpTime,'N','N','ORDER DELIVERY',@OrderNo"
                Cmd.ExecuteNonQuery()
            End If
            ' The payment rows take the same common columns plus ProjectCode, with 4 put in front
            ' of the common values.
            SaveBillPayments(Cmd, LstCollection, LstCreditCard, LstBank, LstChit, Extra, "OD", ",ProjectCode" & CommonCols, ",4" & Common, Branch, RecIssNo, RefNo)

            ' Only an undeleted order with no delivery date yet is updated; an order already
            ' delivered is matched by no row and left as it was.
            Cmd.CommandText = "Update JewelOrder set Transfered='',Delivered='Y',DeliveryDate=@RDate,DeliveryNo=@RecIssNo,DeliveryBillNo=@BillNo,DeliveryRefNo=@RefNo,DeliveryYearControl=@YearControl," &
                              "DeliveryBranch=@Branch,DeliveryCashCounterCode=@CashCounterCode,DeliveryNode_ID=@Node_Id,DeliveryUpStaff=@UpStaff where OrderNo=@OrderNo and isnull(de,'')<>'Y' and isnull(DeliveryDate,'')=''"
            Cmd.ExecuteNonQuery()
            Trans.Commit()
        Catch ex As Exception
            ' A failure before BeginTransaction (opening, reading Bcontrol) only shows the
            ' message. Exit Sub skips printing and the form reset, so the entries stay on screen
            ' for another try.
            If Begun Then Trans.Rollback()
            MsgBox(ex.Message) : Exit Sub
        Finally
            ' Runs even on the error path, so the connection is always closed.
            If BillCon IsNot Nothing Then BillCon.Close()
        End Try
        If MsgBox("Saved Order Delivery No  " & RecIssNo & "  Print", MsgBoxStyle.YesNo + MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "R.Admin") = MsgBoxResult.Yes Then
            ' Writes the key values of the new bill to SupSalPrint.txt in SKCurDir, one "label
            ' :value" line each, with labels padded so the colons line up in column 13, for
            ' RecPrint to use.
            FileOpen(1, SKCurDir & "\" & "SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            PrintLine(1, "RefNo" & Space(7) & ":" & Val(RefNo))
            PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(RecIssNo))
            PrintLine(1, "BillType" & Space(4) & ":I")
            PrintLine(1, "YearControl" & Space(1) & ":" & Trim(YearCode))
            PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpBillDate.Value, "dd/MMM/yyyy"))
            FileClose(1)
            ' ViewShowTF is set only around RecPrint and cleared right after it.
            ViewShowTF = True
            RecPrint()
            ViewShowTF = False
        End If
        ' Reached after every successful save, whether or not the bill was printed.
        RadioNew.Focus()
        RadioNew_Click(RadioNew, SKClick)
    End Sub

End Class
