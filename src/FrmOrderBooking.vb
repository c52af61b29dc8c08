' Enters a customer's jewellery order line by line and saves it as JewelOrder rows, plus
' JewelOrderStone rows for lines with stones, together with any advance, in one transaction.
' RadioNew_Click resets the grid, the dates and a previewed order number. The grid's Enter handler
' derives net weight and amount per line, and Calc totals the gross weight, which cmdSave_Click
' checks before calling save. save recomputes the order number inside the transaction, builds the
' JO... order code and writes every weighed line through one shared command, while RadioShow_Click
' swaps in a list of booked orders instead.
Imports System.Data.SqlClient
''' <summary>
''' Order booking (MnuOrderBooking): a customer's order of items (product, pieces, weight, stone
''' weight, rate, work), its due date and the advance paid, into JewelOrder and JewelOrderStone
''' (OrderNo JO...), which the order issue, receipt, delivery and reports read.
''' </summary>
Public Class FrmOrderBooking
    ''' <summary>
    ''' EntMode is 1 for a new entry and 3 for the list view.
    ''' </summary>
    Dim EntMode As Integer, DateValid As Boolean

    Private Sub FrmOrderBooking_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        CboBranch = SKFillCombo(CboBranch, "select Branch Name,BranchCode Code from Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter with (nolock) where node_id=@Node_ID and isnull(active,'')<>'N')", MainCon, "", "@Node_ID", Trim(Node_ID))
        CboCashCounter = SKFillCombo(CboCashCounter, "select CashCounter Name,CashcounterCode Code from cashcounter with (nolock) where isnull(Active,'')<>'N' and node_id=@Node_ID", MainCon, "", "@Node_ID", Trim(Node_ID))
        ' This is the editor for grid column 1; the chosen text carries the SubCode after a
        ' backquote, which the product check and the save parse.
        CboSASubName = FillComboBox(CboSASubName, "select SubProName Name,SubCode Code from SubProduct with (nolock) where isnull(Active,'')<>'N' order by SubProName", MainCon, "")
        If CboBranch.Items.Count = 1 Then CboBranch.Text = CboBranch.Items(0)
        If CboCashCounter.Items.Count = 1 Then CboCashCounter.Text = CboCashCounter.Items(0)
        ' Setting Checked raises no Click, so PerformClick runs the reset explicitly.
        RadioNew.Checked = True
        RadioNew.PerformClick()
    End Sub

    ''' <summary>A new booking: the item grid, the session date as booking and due date, the next order number.</summary>
    Private Sub RadioNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioNew.Click
        EntMode = 1
        MsfView.Visible = False
        TxtCusID.Text = "" : TxtCusCode.Text = "" : LblCusName.Text = "" : TxtStaffName.Text = "" : TxtAdvance.Text = ""
        With MsfSA
            .Clear()
            ' Column order is fixed: other methods read product through remarks by index 1 to 8,
            ' so moving a heading breaks them.
            .Cols.Count = 9 : .Rows.Count = 2
            Dim Heads() As String = {"Rno", "Product", "Pieces", "Weight", "StoneWt", "NetWt", "Rate", "Amount", "Remarks"}
            For I As Integer = 0 To Heads.Length - 1
                .Item(0, I) = Heads(I)
            Next
            .Cols(1).Width = 200 : .Cols(8).Width = 200 : .Cols(1).Editor = CboSASubName
            .Item(1, 0) = 1 : .Row = 1 : .Col = 1
        End With
        Dim Rs As SqlDataReader = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        If Rs.Read AndAlso Trim(Rs("Dates") & "") <> "" Then
            DtpBillDate.Value = Format(Rs("Dates"), "dd/MMM/yyyy") : DtpDueDate.Value = DtpBillDate.Value : DateValid = True
        Else
            MsgBox("Date Session Failed") : DateValid = False
        End If
        Rs.Close()
        ' This number is only a preview: save recalculates it inside its transaction and shows the
        ' one actually used.
        Rs = SKDATA("Select isnull(Max(RecIssNo),0)+1 No from JewelOrder where isnull(OrderNo,'') like 'JO%'", TranCon)
        If Rs.Read Then TxtRecIssNo.Text = Val(Rs("No") & "")
        Rs.Close()
        Calc()
    End Sub

    ''' <summary>The booked orders, one row each, newest first.</summary>
    Private Sub RadioShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioShow.Click
        EntMode = 3
        ' Grouping collapses an order's line rows into one row with their summed weight; for
        ' example, lines of 10.000 and 5.500 show as 15.500.
        Dim Da As New SqlDataAdapter("select RecIssNo OrderNo,convert(varchar,RDate,103) OrderDate,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=S.TCusCode) CusName,sum(Weight) Weight,OrderNo OrderNos,RDate from JewelOrder S where isnull(de,'')<>'Y' and isnull(OrderNo,'') like 'JO%' group by RecIssNo,RDate,TCusCode,OrderNo order by RDate desc,RecIssNo desc", TranStr)
        Dim Dt As New DataTable
        Da.Fill(Dt)
        With MsfView
            .DataSource = Dt
            .Visible = True
            .BringToFront()
        End With
    End Sub

    ''' <summary>Enter: the customer by ID, cell number or code.</summary>
    Private Sub TxtCusID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCusID.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        ' The text is matched as a short name or cell number, and its numeric value as the
        ' customer code; the first row read wins.
        Dim Cmd As New SqlCommand("select CusCode,CusName from Customer where isnull(de,'')<>'Y' and (Oper_ShName=@Id or Cell=@Id or CusCode=@Code)", New SqlConnection(MainStr))
        Cmd.Connection.Open()
        Cmd.Parameters.AddWithValue("@Id", Trim(TxtCusID.Text))
        Cmd.Parameters.AddWithValue("@Code", Val(TxtCusID.Text))
        Dim Rs As SqlDataReader = Cmd.ExecuteReader
        If Rs.Read Then
            TxtCusCode.Text = Val(Rs("CusCode") & "") : LblCusName.Text = Trim(Rs("CusName") & "")
            DtpDueDate.Focus()
        Else
            ' Clearing the code makes the save stop with Invalid Customer.
            TxtCusCode.Text = "" : LblCusName.Text = ""
            MsgBox("Invalid Customer")
        End If
        Cmd.Connection.Close()
    End Sub

    ''' <summary>Enter moves along the line (net weight = weight less stone, amount = net x rate) and opens the next line after the last column.</summary>
    Private Sub MsfSA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSA.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        With MsfSA
            ' Row 0 is the heading row.
            If .Row < 1 Then Exit Sub
            ' Both values are recomputed on every Enter in any column: weight 12.500 less stone
            ' 1.200 gives net 11.300, and at rate 5000 the amount is 56500.00.
            .Item(.Row, 5) = Format(Val(.Item(.Row, 3) & "") - Val(.Item(.Row, 4) & ""), "0.000")
            .Item(.Row, 7) = Format(Val(.Item(.Row, 5) & "") * Val(.Item(.Row, 6) & ""), "0.00")
            ' Enter on the last column adds a numbered row only from the last row; on earlier rows
            ' the cursor stays put.
            If .Col < .Cols.Count - 1 Then
                .Col += 1
            ElseIf .Row = .Rows.Count - 1 Then
                .Rows.Count += 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = .Row : .Col = 1
            End If
        End With
        Calc()
    End Sub

    ''' <summary>
    ''' Calc totals gross weight (column 3), not net, over every entry row; save treats a zero total
    ''' as no lines entered.
    ''' </summary>
    Private Sub Calc()
        TxtWeight.Text = ""
        For I As Integer = 1 To MsfSA.Rows.Count - 1
            TxtWeight.Text = Format(Val(TxtWeight.Text) + Val(MsfSA.Item(I, 3) & ""), "0.000")
        Next
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        If RadioShow.Checked Then MsgBox("You Are Select Show Option") : Exit Sub
        If Val(TxtCusCode.Text) <= 0 Then MsgBox("Invalid Customer") : TxtCusID.Focus() : Exit Sub
        Calc()
        If Val(TxtWeight.Text) = 0 Then MsgBox("Invalid Details") : Exit Sub
        For I As Integer = 1 To MsfSA.Rows.Count - 1
            ' A product is required only on lines that have a weight, since lines without one are
            ' never saved.
            If Val(MsfSA.Item(I, 3) & "") <> 0 And Val(Mid(Trim(MsfSA.Item(I, 1) & ""), InStr(Trim(MsfSA.Item(I, 1) & ""), "`") + 1)) = 0 Then MsgBox("Invalid Product") : Exit Sub
        Next
        save()
    End Sub

    ''' <summary>
    ''' Saves the order: the next order number and RefNo; per line with a weight a JewelOrder row
    ''' (RecIss 'R', bill and order number JO..., item, metal, weights, rate, amount, work, due
    ''' date, customer, branch, counter, staff) and, where it has a stone weight, a JewelOrderStone
    ''' row; the advance as SaveOrderAdvance writes it, on the booking's numbers. All in one
    ''' transaction.
    ''' </summary>
    Private Sub save()
        Dim Branch As Double = Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
        If Branch <= 0 Then MsgBox("Invalid Branch") : Exit Sub
        If Val(frmSKSUNMAIN.lblusercode.Text) = 0 Then MsgBox("Invalid User") : Exit Sub
        Dim CashCode As Double = Val(SKPARAMCONTROL("CASHCODE", "ParamLong"))
        ' The cash code is needed only when an advance is entered.
        If Val(TxtAdvance.Text) > 0 And CashCode = 0 Then MsgBox("Please Set CASHCODE in ParamControl") : Exit Sub
        Dim SalManCod As Double = 0
        If Trim(TxtStaffName.Text) <> "" Then
            ' Staff is optional; if it is left blank, the order is saved with salesman 0.
            Dim Rs As SqlDataReader = SKReader("Select * from Operator where Oper_ShName=@ShName and isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y'", MainCon, "@ShName", Trim(TxtStaffName.Text))
            If Rs.Read Then SalManCod = Val(Rs("Oper_Code") & "") Else Rs.Close() : MsgBox("Invalid Staff Name Kindly Check") : Exit Sub
            Rs.Close()
        End If
        If MsgBox("Do You Want Save", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "R.ADMIN") <> MsgBoxResult.Yes Then Exit Sub
        Dim Counter As String = Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))
        Dim Con As New SqlConnection(TranStr)
        Dim Trans As SqlTransaction = Nothing
        Try
            Con.Open()
            Dim Cmd As New SqlCommand("select RefNo,YearControl from BControl", Con)
            Dim RefNo As Double = 1, YearCode As String = ""
            Dim Rd As SqlDataReader = Cmd.ExecuteReader
            ' With no BControl row, RefNo stays 1 and the year code stays empty.
            If Rd.Read Then RefNo = Val(Rd("RefNo") & "") + 1 : YearCode = Trim(Rd("YearControl") & "")
            Rd.Close()
            Trans = Con.BeginTransaction
            Cmd.Transaction = Trans
            Cmd.Parameters.AddWithValue("@RefNo", RefNo)
            Cmd.CommandText = "update BControl set RefNo=@RefNo"
            Cmd.ExecuteNonQuery()
            ' The number is recomputed inside the transaction, replacing the one previewed by
            ' RadioNew_Click.
            Cmd.CommandText = "Select isnull(Max(RecIssNo),0)+1 from JewelOrder where isnull(OrderNo,'') like 'JO%'"
            TxtRecIssNo.Text = Val(Cmd.ExecuteScalar() & "")
            ' Example: counter 2, order number 15, year code A and branch 1 give JO215-A1; the
            ' same code is written as both OrderNo and BillNo.
            Dim OrderNo As String = "JO" & Counter & Val(TxtRecIssNo.Text) & "-" & YearCode & Branch
            ' Every parameter is added once, with placeholders of the intended types, so each line
            ' only changes values; @RefNo, added earlier for the BControl update, is also used by
            ' the inserts.
            For Each P As Object() In {New Object() {"@OrderNo", OrderNo}, New Object() {"@RDate", DtpBillDate.Value.Date}, New Object() {"@DueDate", DtpDueDate.Value.Date}, New Object() {"@YearControl", YearCode},
                                       New Object() {"@Node_Id", Trim(Node_ID)}, New Object() {"@CashCounterCode", Counter}, New Object() {"@UpTime", Now.Hour & ":" & Now.Minute & ":" & Now.Second}, New Object() {"@Remarks", ""},
                                       New Object() {"@RecIssNo", Val(TxtRecIssNo.Text)}, New Object() {"@TCusCode", Val(TxtCusCode.Text)}, New Object() {"@Branch", Branch}, New Object() {"@SalesMan", SalManCod},
                                       New Object() {"@Oper_Code", Val(frmSKSUNMAIN.lblusercode.Text)}, New Object() {"@Line", 0}, New Object() {"@SubCode", 0.0}, New Object() {"@Pieces", 0D},
                                       New Object() {"@Weight", 0D}, New Object() {"@StnWt", 0D}, New Object() {"@NetWeight", 0D}, New Object() {"@Rate", 0D}, New Object() {"@Amount", 0D}}
                Cmd.Parameters.AddWithValue(CStr(P(0)), P(1))
            Next
            Dim Line As Integer = 0
            For I As Integer = 1 To MsfSA.Rows.Count - 1
                If Val(MsfSA.Item(I, 3) & "") = 0 Then Continue For
                Line += 1
                Dim SubCode As Double = Val(Mid(Trim(MsfSA.Item(I, 1) & ""), InStr(Trim(MsfSA.Item(I, 1) & ""), "`") + 1))
                ' ProCode and Metal are resolved in SQL from the SubCode through the product
                ' tables in MAINDB.
                Dim Item As String = "(select top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=@SubCode)"
                Dim Metal As String = "(select top 1 Metal from " & MAINDB & ".Dbo.Product where ProCode=" & Item & ")"
                Dim Common As String = "@OrderNo,@OrderNo,@RecIssNo,@Line,@RDate,@RDate,@DueDate,@SubCode," & Item & "," & Metal & ",@Pieces," &
                                       "@TCusCode,@Branch,@CashCounterCode,@Node_Id,@RefNo,@YearControl,'OB',@SalesMan,@Remarks"
                Dim Cols As String = "OrderNo,BillNo,RecIssNo,StoneLine,RDate,BillDate,DueDate,SubCode,ProCode,Metal,Pieces,TCusCode,Branch,CashCounterCode,Node_ID,refno,YearControl,BillType,SalesMan,Remarks"
                Cmd.Parameters("@Remarks").Value = Trim(MsfSA.Item(I, 8) & "")
                Cmd.Parameters("@Line").Value = Line
                Cmd.Parameters("@SubCode").Value = SubCode
                ' Format rounds before the conversion, so a weight of 12.3456 is stored as 12.346,
                ' while rate and amount round to two places.
                Cmd.Parameters("@Pieces").Value = CDec(Format(Val(MsfSA.Item(I, 2) & ""), "0.000"))
                Cmd.Parameters("@Weight").Value = CDec(Format(Val(MsfSA.Item(I, 3) & ""), "0.000"))
                Cmd.Parameters("@StnWt").Value = CDec(Format(Val(MsfSA.Item(I, 4) & ""), "0.000"))
                Cmd.Parameters("@NetWeight").Value = CDec(Format(Val(MsfSA.Item(I, 5) & ""), "0.000"))
                Cmd.Parameters("@Rate").Value = CDec(Format(Val(MsfSA.Item(I, 6) & ""), "0.00"))
                Cmd.Parameters("@Amount").Value = CDec(Format(Val(MsfSA.Item(I, 7) & ""), "0.00"))
                ' LessWeight repeats the stone weight and Total repeats the amount, and every line
                ' is a receipt (RecIss 'R') of bill type 'OB'.
                Cmd.CommandText = "insert into JewelOrder(" & Cols & ",RecIss,Weight,StnWt,LessWeight,NetWeight,Rate,Amount,Total,Oper_Code,UpTime) values (" & Common & ",'R'," &
                                  "@Weight,@StnWt,@StnWt,@NetWeight,@Rate,@Amount,@Amount,@Oper_Code,@UpTime)"
                Cmd.ExecuteNonQuery()
                If Val(MsfSA.Item(I, 4) & "") <> 0 Then
                    ' The stone row shares the line's identifying columns and line number, adding
                    ' only the stone weight as DiaStnWt.
                    Cmd.CommandText = "insert into JewelOrderStone(" & Cols & ",DiaStnWt) values (" & Common & ",@StnWt)"
                    Cmd.ExecuteNonQuery()
                End If
            Next
            ' The advance takes the order's number and RefNo and is written in the same
            ' transaction, so a failure rolls back the order too.
            If Val(TxtAdvance.Text) > 0 Then SaveOrderAdvance(Cmd, OrderNo, Val(TxtCusCode.Text), Val(TxtAdvance.Text), Val(TxtRecIssNo.Text), RefNo, Branch, CashCode, "ORDER BOOKING")
            Trans.Commit()
        Catch ex As Exception
            ' Trans is Nothing if the connection or the first read fails before BeginTransaction.
            If Trans IsNot Nothing Then Trans.Rollback()
            MsgBox(ex.Message) : Exit Sub
        Finally
            Con.Close()
        End Try
        MsgBox("Saved Order No  " & TxtRecIssNo.Text, MsgBoxStyle.Information, "R.Admin")
        ' This resets the form and previews the next number for another booking.
        RadioNew.PerformClick()
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Close()
    End Sub

End Class
