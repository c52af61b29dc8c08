' Runs the repair delivery screen, from a fresh entry to a saved and optionally printed bill. Load
' fills the branch and cash-counter lists for this workstation, starts the timer and clicks
' RadioNew. RadioNew_Click clears the customer fields, rebuilds the 29-column item grid, and reads
' the session date and a provisional delivery number. save reads that grid by column position and
' writes every row, the advance and the tenders in one transaction. On success it offers a print
' and then calls RadioNew_Click again, so the screen always returns to a new entry.
Imports System.Data.SqlClient
Partial Public Class FrmRepairDelivery
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the screen as the repair screens open: this workstation's branch and cash counter,
    ''' the clock, then a new delivery.
    ''' </summary>
    Private Sub FrmRepairDelivery_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Width = 1250 : Me.Height = 600
        ' The branch list is narrowed to the branch of the active cash counter whose node_id
        ' matches this workstation, and rows marked Active = 'N' are excluded in both tables.
        CboBranch = SKFillCombo(CboBranch, "select Branch Name,BranchCode Code from Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter with (nolock) where node_id=@Node_ID and isnull(active,'')<>'N')", MainCon, "", "@Node_ID", Trim(Node_ID))
        CboCashCounter = SKFillCombo(CboCashCounter, "select CashCounter Name,CashcounterCode Code from cashcounter with (nolock) where isnull(Active,'')<>'N' and node_id=@Node_ID", MainCon, "", "@Node_ID", Trim(Node_ID))
        ' A branch is picked automatically only when exactly one came back; with none or several
        ' the user must choose before save accepts the branch.
        If CboBranch.Items.Count = 1 Then CboBranch.Text = CboBranch.Items.Item(0)
        SkTimer.Enabled = True
        ' PerformClick runs RadioNew_Click, so the form opens with the grid built and a delivery
        ' number shown.
        RadioNew.PerformClick()
    End Sub

    ''' <summary>The clock, and the gold and silver rates of the bill date, as the order delivery reads them.</summary>
    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        TxtEstTime.Text = Date.Now.ToLongTimeString
        ' Formatting the bill date to dd/MMM/yyyy and back drops its time of day. The rate code
        ' comes from the parameter table, and both rates are read again on every tick.
        ServerGRate = Format(Val(bullionJewel(CDate(Format(DtpBillDate.Value, "dd/MMM/yyyy")), Val(SKPARAMCONTROL("SAVINGGOLDRATECODE", "ParamDouble")), "SRate")), "0.00")
        ServerSRate = Format(Val(bullionJewel(CDate(Format(DtpBillDate.Value, "dd/MMM/yyyy")), Val(SKPARAMCONTROL("SAVINGSILVERRATECODE", "ParamDouble")), "SRate")), "0.00")
    End Sub

    ''' <summary>
    ''' A new delivery: the item grid with the columns the pick list, Calc and save use (as the
    ''' repair estimate has them), the session date and the next delivery number.
    ''' </summary>
    Private Sub RadioNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioNew.Click
        Dim Rs As SqlDataReader
        EntMode = 1
        TxtStaffName.Text = "" : TxtRepairNo.Text = "" : TxtAdvance.Text = "" : TxtCash.Text = ""
        TxtCusID.Text = "" : TxtCusCode.Text = "" : TxtNames.Text = "" : TxtCell.Text = "" : LstAddress.Items.Clear()
        MsfView.Visible = False : MsfSaProduct.Visible = False
        With MsfSA
            .Clear()
            .Cols.Count = 29 : .Rows.Count = 1 : .Row = 0
            ' save reads cells by these positions (3 Pieces, 4 Weight, 7 Remarks, 14 OrderNo, 15
            ' StoneLine, 27 Amount, 28 Discount and others), so inserting or reordering a heading
            ' shifts every one of those reads.
            Dim Heads() As String = {"Rno", "ProductName", "Description", "Pieces", "Weight", "DustWt", "Recweight", "Remarks", "RepairNo", "DueDate", "Procode", "Subcode", "Metal", "CategoryCode", "OrderNo", "StoneLine", "RecIssNo", "RefNo", "YearControl", "Branch", "RDate", "Wastage", "AddWt", "TotWt", "Making", "Cus_Charge", "Rate", "Amount", "Discount"}
            For I As Integer = 0 To Heads.Length - 1
                .Item(0, I) = Heads(I)
                ' Columns 9 to 20 (DueDate through RDate) are hidden but still carry values that
                ' save writes back, such as Metal, OrderNo and StoneLine.
                .Cols(I).Visible = Not (I >= 9 And I <= 20)
            Next
            .Cols(1).Editor = CboSASubName
            .Cols(2).Width = 200 : .Cols(7).Width = 200
        End With
        If Trim(CboCashCounter.Text) = "" And CboCashCounter.Items.Count = 1 Then CboCashCounter.Text = CboCashCounter.Items.Item(0)
        ' The bill date is the latest CurDate for project 4, the same ProjectCode that save
        ' writes. With no session row, DateValid is set to False and the date is left as it was.
        Rs = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        If Rs.Read AndAlso Trim(Rs("Dates") & "") <> "" Then
            DtpBillDate.Value = Format(Rs("Dates"), "dd/MMM/yyyy") : DateValid = True
        Else
            MsgBox("Date Session Failed") : DateValid = False
        End If
        If Not Rs.IsClosed Then Rs.Close()
        ' This number is only a preview: it takes the highest DeliveryNo over all JR bills in
        ' every year, plus 1. save recomputes it per year inside its transaction, so the saved
        ' number can differ.
        Rs = SKDATA("Select isnull(Max(DeliveryNo),0) No from JewelOrder where isnull(BillNo,'') like 'JR%'", TranCon)
        TxtRecIssNo.Text = 1
        ' For example, a highest DeliveryNo of 41 shows 42, and an empty table shows 1.
        If Rs.Read Then TxtRecIssNo.Text = Val(Rs("No") & "") + 1
        If Not Rs.IsClosed Then Rs.Close()
        Calc()
    End Sub

    Private Sub TxtCusCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCusCode.KeyDown
        Dim contxt As SqlDataReader
        ' Enter with a positive code loads that customer into the address fields. Escape is
        ' forwarded with the same key arguments to TxtPanNo_KeyDown.
        If e.KeyCode = Keys.Enter Then
            If Val(TxtCusCode.Text) > 0 Then
                contxt = SKReader("select * from Customer where cuscode=@CusCode", MainCon, "@CusCode", Val(TxtCusCode.Text))
                If contxt.Read Then
                    TxtCo.Text = contxt("cof") & ""
                    TxtDoorNo.Text = contxt("doorno") & ""
                    TxtAddress1.Text = contxt("add1") & ""
                    TxtAddress2.Text = contxt("add2") & ""
                    TxtAddress3.Text = contxt("add3") & ""
                    CboArea.Text = contxt("area") & ""
                    CboCity.Text = contxt("city") & ""
                    TxtPincode.Text = contxt("pincode") & ""
                    TxtPhone.Text = contxt("phone") & ""
                    TxtCellNo.Text = contxt("cell") & ""
                    TxtPanNo.Text = contxt("PanNo") & ""
                    ' Val normalises the code, so "007" is shown back as 7.
                    TxtCusCode.Text = Val(contxt("cuscode"))
                    TxtName.Text = contxt("cusname") & ""
                    TxtCusID.Text = contxt("Oper_SHName") & ""
                    ' Loading the customer then runs the customer-ID handler with E1 as its key
                    ' arguments.
                    TxtCusID_KeyDown(TxtCusID, E1)
                    TxtPanNo.Focus()
                    contxt.Close()
                End If
            End If
            ' EntMode returns to 1 whenever the code is positive, whether or not a customer row
            ' was found.
            If Val(TxtCusCode.Text) > 0 Then EntMode = 1
            TxtCo.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            TxtPanNo_KeyDown(TxtPanNo, e)
        End If
    End Sub

    ''' <summary>
    ''' Delivers the picked repairs as one bill, as the repair estimate saves its estimate and as
    ''' the delivery's view, print and delete read it back: the next delivery number and RefNo;
    ''' for each row with a weight a JewelRepairSmith line ('REPAIR DELIVERY', bill RD...) and the
    ''' repair's JewelOrder line marked delivered (DeliveryNo, DeliveryBillNo, DeliveryRefNo,
    ''' DeliveryDate, DeliveryYearControl, DeliveryBranch, counter, node and staff; the charge
    ''' and discount); the advance taken against the repair (an OutStanding issue of the repair's
    ''' bill, and a Collection row 'OR') and the tenders as SaveBillPayments writes them (the
    ''' balance in cash where none were entered); all in one transaction.
    ''' </summary>
    Private Sub save()
        Dim BillCon As SqlConnection = Nothing
        Dim Trans As SqlTransaction = Nothing
        Dim Cmd As SqlCommand
        Dim Rd As SqlDataReader
        Dim YearCode As String = "", RefNo As Double = 1, Begun As Boolean = False
        If Val(MainForm.lblUserCode.Text) = 0 Then MsgBox("Invalid User Please Login In Estimate Menu") : Exit Sub
        ' The branch code is the text after the first backtick. For example, "Main`3" gives InStr
        ' 5 and Mid from 6 gives "3". Without a backtick the whole text goes to Val, which usually
        ' gives 0 and stops the save.
        Dim Branch As Double = Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
        If Branch <= 0 Then MsgBox("Invalid Branch") : Exit Sub
        If Val(TxtCusCode.Text) <= 0 Then MsgBox("Invalid Customer") : Exit Sub
        ' CASHCODE is the tender code used below for both the advance line and the cash balance
        ' line.
        Dim CashCode As Double = Val(SKPARAMCONTROL("CASHCODE", "ParamLong"))
        If CashCode = 0 Then
            MsgMessage = "Please Set CASHCODE in ParamControl" : MsgTitle = "R.Admin" : MsgShow = "1"
            FrmMsgBox.ShowDialog()
            Exit Sub
        End If
        If MsgBox("Do You Want Save", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "R.ADMIN") <> MsgBoxResult.Yes Then Exit Sub
        ' Strips the time of day, so RDate and the printed bill date carry only the date.
        DtpBillDate.Value = Format(DtpBillDate.Value, "dd/MMM/yyyy")
        Dim Counter As String = Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))
        Try
            BillCon = New SqlConnection(TranStr)
            BillCon.Open()
            ' Bcontrol is read before the transaction begins. A null RefNo leaves RefNo at 1;
            ' otherwise the stored value plus 1 is used.
            Cmd = New SqlCommand("select * from Bcontrol", BillCon)
            Rd = Cmd.ExecuteReader
            If Rd.Read Then
                YearCode = Rd("YearControl") & ""
                If Not IsDBNull(Rd("RefNo")) Then RefNo = Val(Rd("RefNo")) + 1
            End If
            Rd.Close()
            ' From here every statement runs on Cmd inside Trans. Begun tells the Catch block
            ' whether there is a transaction to roll back.
            Trans = BillCon.BeginTransaction
            Begun = True
            Cmd.Transaction = Trans
            ' The number is recomputed under the transaction for this YearControl only. For
            ' example, a highest of 41 for the year gives 42, which then replaces the preview in
            ' TxtRecIssNo.
            Cmd.CommandText = "select isnull(Max(DeliveryNo),0)+1 from JewelOrder where isnull(BillNo,'') like 'JR%' and isnull(DeliveryYearControl,'')=@YearControl"
            Cmd.Parameters.AddWithValue("@YearControl", YearCode)
            TxtRecIssNo.Text = Val(Cmd.ExecuteScalar() & "")
            Cmd.Parameters.AddWithValue("@RefNo", RefNo)
            ' The incremented RefNo is written back to Bcontrol, and the same @RefNo parameter
            ' feeds every insert below.
            Cmd.CommandText = "update Bcontrol set RefNo=@RefNo"
            Cmd.ExecuteNonQuery()

            ' Common is the values tail that matches CommonCols column by column: ProjectCode 4,
            ' edi 'N', de 'N' and EntryPoint 'REPAIR DELIVERY'.
            Dim Common As String = ",@BillNo,@YearControl,@Node_Id,@CashCounterCode,@RDate,@RefNo,@RecIssNo,@Branch,4,@UpStaff,@Updated,@UpTime,'N','N','REPAIR DELIVERY'"
            Cmd.Parameters.AddWithValue("@RecIssNo", Val(TxtRecIssNo.Text))
            Cmd.Parameters.AddWithValue("@Branch", Branch)
            Cmd.Parameters.AddWithValue("@UpStaff", Val(MainForm.lblUserCode.Text))
            Cmd.Parameters.AddWithValue("@TCusCode", Val(TxtCusCode.Text))
            Cmd.Parameters.AddWithValue("@SalesMan", Val(SalManCod))
            ' A line's numbers, set for each line.
            For Each P As String In {"@StoneLine", "@Line", "@ProCode", "@SubCode", "@Pieces", "@Weight", "@LessWeight", "@NetWeight", "@Wastage", "@TagGrsWeight", "@PC", "@MakCharge", "@Rate", "@Amount", "@Discount"}
                Cmd.Parameters.AddWithValue(P, 0.0)
            Next
            Dim CommonCols As String = ",BillNo,YearControl,Node_Id,CashCounterCode,RDate,RefNo,RecIssNo,Branch,ProjectCode,upStaff,updated,uptime,edi,de,EntryPoint"
            ' For example, counter "2", delivery 42, year "Y1" and branch 3 give the bill number
            ' "RD242-Y13".
            Cmd.Parameters.AddWithValue("@BillNo", "RD" & Counter & Val(TxtRecIssNo.Text) & "-" & YearCode & Branch)
            Cmd.Parameters.AddWithValue("@Node_Id", Trim(Node_ID))
            Cmd.Parameters.AddWithValue("@CashCounterCode", Counter)
            Cmd.Parameters.AddWithValue("@RDate", DtpBillDate.Value.Date)
            Cmd.Parameters.AddWithValue("@Updated", Now.Date)
            ' The time is not zero-padded, so 9:05:07 is stored as "9:5:7".
            Cmd.Parameters.AddWithValue("@UpTime", Now.Hour & ":" & Now.Minute & ":" & Now.Second)
            Cmd.Parameters.AddWithValue("@OrderNo", "")
            Cmd.Parameters.AddWithValue("@Remarks", "")
            Cmd.Parameters.AddWithValue("@Metal", "")
            Dim Total As Double = 0
            With MsfSA
                For J As Integer = 1 To .Rows.Count - 1
                    ' Rows with zero weight are skipped entirely and add nothing to Total.
                    If Val(.Item(J, 4) & "") = 0 Then Continue For
                    Cmd.Parameters("@OrderNo").Value = Trim(.Item(J, 14) & "")
                    Cmd.Parameters("@Remarks").Value = Trim(.Item(J, 7) & "")
                    Cmd.Parameters("@Metal").Value = Trim(.Item(J, 12) & "")
                    Dim Amount As Double = Val(.Item(J, 27) & ""), Discount As Double = Val(.Item(J, 28) & "")
                    ' Total is net of discount; for example, an amount of 500 with a discount of
                    ' 50 adds 450.
                    Total += Amount - Discount
                    Cmd.Parameters("@StoneLine").Value = Val(.Item(J, 15) & "")
                    ' The line number is the grid row, so skipped rows leave gaps in IntlineSet.
                    Cmd.Parameters("@Line").Value = J
                    Cmd.Parameters("@ProCode").Value = Val(.Item(J, 10) & "")
                    Cmd.Parameters("@SubCode").Value = Val(.Item(J, 11) & "")
                    Cmd.Parameters("@Pieces").Value = CDec(Format(Val(.Item(J, 3) & ""), "0.000"))
                    Cmd.Parameters("@Weight").Value = CDec(Format(Val(.Item(J, 4) & ""), "0.000"))
                    Cmd.Parameters("@LessWeight").Value = CDec(Format(Val(.Item(J, 5) & ""), "0.000"))
                    Cmd.Parameters("@NetWeight").Value = CDec(Format(Val(.Item(J, 6) & ""), "0.000"))
                    Cmd.Parameters("@Wastage").Value = CDec(Format(Val(.Item(J, 21) & ""), "0.000"))
                    Cmd.Parameters("@TagGrsWeight").Value = CDec(Format(Val(.Item(J, 22) & ""), "0.000"))
                    Cmd.Parameters("@PC").Value = CDec(Format(Val(.Item(J, 24) & ""), "0.00"))
                    Cmd.Parameters("@MakCharge").Value = CDec(Format(Val(.Item(J, 25) & ""), "0.00"))
                    Cmd.Parameters("@Rate").Value = CDec(Format(Val(.Item(J, 26) & ""), "0.00"))
                    ' @Amount holds the net figure, which is written to both Amount and Total of
                    ' the smith line and to Total of the order line.
                    Cmd.Parameters("@Amount").Value = CDec(Format(Amount - Discount, "0.00"))
                    Cmd.Parameters("@Discount").Value = CDec(Format(Discount, "0.00"))
                    Cmd.CommandText = "insert into JewelRepairSmith(OrderNo,StoneLine,IntlineSet,ProCode,SubCode,Metal,Remarks,Pieces,Weight,LessWeight,NetWeight,Wastage,TagGrsWeight,PC,MakCharge,Rate,Amount,Discount,Total,CusCode,TCusCode,SalesMan,BillType,BillDate,RecIss" & CommonCols & ") values (" &
                                      "@OrderNo,@StoneLine,@Line,@ProCode,@SubCode,@Metal,@Remarks,@Pieces,@Weight,@LessWeight,@NetWeight," &
                                      "@Wastage,@TagGrsWeight,@PC,@MakCharge,@Rate,@Amount,@Discount,@Amount," &
                                      "@TCusCode,@TCusCode,@SalesMan,'RE',@RDate,'I'" & Common & ")"
                    Cmd.ExecuteNonQuery()
                    ' The update touches only the matching OrderNo and StoneLine row that is not
                    ' deleted and has no DeliveryDate yet. If nothing matches, no row changes and
                    ' no error is raised.
                    Cmd.CommandText = "Update JewelOrder set Transfered='',Delivered='Y',DeliveryDate=@RDate,DeliveryNo=@RecIssNo,DeliveryBillNo=@BillNo,DeliveryRefNo=@RefNo," &
                                      "DeliveryYearControl=@YearControl,DeliveryBranch=@Branch,DeliveryCashCounterCode=@CashCounterCode,DeliveryNode_ID=@Node_Id,DeliveryUpStaff=@UpStaff," &
                                      "Discount=@Discount,Total=@Amount" &
                                      " where OrderNo=@OrderNo and isnull(de,'')<>'Y' and Stoneline=@StoneLine and isnull(DeliveryDate,'')=''"
                    Cmd.ExecuteNonQuery()
                Next
            End With

            Dim Advance As Double = Val(TxtAdvance.Text)
            ' The advance is capped at the bill; for example, an advance of 1000 against a Total
            ' of 450 uses 450.
            If Advance > Total Then Advance = Total
            ' The advance and tender rows use TmpOrderNo when it is set, otherwise the first grid
            ' row's order number.
            Cmd.Parameters("@OrderNo").Value = IIf(Trim(TmpOrderNo) = "", Trim(MsfSA.Item(1, 14) & ""), Trim(TmpOrderNo & ""))
            If Advance > 0 Then
                Cmd.Parameters.AddWithValue("@Advance", CDec(Format(Advance, "0.00")))
                ' Replace swaps @BillNo for the repair order's own BillNo, so this OutStanding
                ' issue is booked against that bill rather than the RD bill.
                Cmd.CommandText = "insert into OutStanding(OrderNo,Amount,Weight,CusCode,RecIss" & CommonCols & ") select @OrderNo,@Advance,0,@TCusCode,'I'" &
                                  Replace(Common, ",@BillNo,", ",(select top 1 BillNo from JewelOrder where OrderNo=@OrderNo),")
                Cmd.ExecuteNonQuery()
            End If
            ' The tenders entered (cash, cards, cheques, chits) or, where none were, the balance in cash.
            Dim Extra As New List(Of Object())
            If Advance > 0 Then Extra.Add({CashCode, Advance, "OR", "I"})
            ' Only when no tender lists have entries is the balance booked as cash; for example, a
            ' Total of 450 and an advance of 200 give 250.
            If LstCollection.Items.Count + LstCreditCard.Items.Count + LstBank.Items.Count + LstChit.Items.Count = 0 Then Extra.Add({CashCode, Total - Advance, "C", "I"})
            ' SaveBillPayments receives the same Cmd, so its rows join the transaction, and its
            ' column list is extended with TCusCode and OrderNo.
            SaveBillPayments(Cmd, LstCollection, LstCreditCard, LstBank, LstChit, Extra, "RE", CommonCols & ",TCusCode,OrderNo", Common & ",@TCusCode,@OrderNo", Branch, Val(TxtRecIssNo.Text), RefNo)
            Trans.Commit()
        Catch ex As Exception
            ' On any failure the whole delivery is rolled back and the method exits before
            ' printing or resetting, so the entries stay on screen.
            If Begun Then Trans.Rollback()
            MsgBox(ex.Message) : Exit Sub
        Finally
            If BillCon IsNot Nothing Then BillCon.Close()
        End Try
        If MsgBox("Saved Repair Delivery No  " & TxtRecIssNo.Text & "  Print", MsgBoxStyle.YesNo + MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "R.Admin") = MsgBoxResult.Yes Then
            ' The print keys (RefNo, RecIssNo, BillType, YearControl, BillDate) are written to
            ' SupSalPrint.txt before RecPrint runs, with ViewShowTF set to True around that call.
            FileOpen(1, SKCurDir & "\" & "SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            PrintLine(1, "RefNo" & Space(7) & ":" & Val(RefNo))
            PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(TxtRecIssNo.Text))
            PrintLine(1, "BillType" & Space(4) & ":I")
            PrintLine(1, "YearControl" & Space(1) & ":" & Trim(YearCode))
            PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpBillDate.Value, "dd/MMM/yyyy"))
            FileClose(1)
            ViewShowTF = True
            RecPrint()
            ViewShowTF = False
        End If
        RadioNew.Focus()
        ' Resets the screen for the next delivery; this runs whether or not the print was chosen.
        RadioNew_Click(RadioNew, SKClick)
    End Sub

End Class
