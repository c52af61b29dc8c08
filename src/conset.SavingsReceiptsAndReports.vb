Imports System.Data.SqlClient
Partial Module conset

    ''' <summary>
    ''' Saves the savings receipts queued in a screen's list (new savings, savings transaction)
    ''' into SavTran (TRANDB), in the shape their ledgers, prints and reports read back. Sub-items
    ''' 1-19 are the same in both lists: SavNo, Amount, Weight, InsNo, Remarks, SchemeCode, Rate,
    ''' Counter, Branch, PayType (the Flag), ChDDDate, ChDDNo, AcctCode (the savings code),
    ''' Contra (cash or bank), TCuscode, MobileNo, CusName, BankCharges, CreditCardAcCode; the
    ''' columns after them differ and are named by the caller. Each item gets its own RefNo and
    ''' receipt number (RecIssNo; the one given in RecNoCol when it is not 0) and posts a receipt
    ''' row (RecIss 'R') on the savings code and the issue row (RecIss 'I') on the contra code, less
    ''' the card's bank charges, which go on the charges account. Returns the last receipt number,
    ''' or 0 when nothing was saved.
    ''' </summary>
    Public Function SaveSavingsReceipts(ByVal Lst As ListView, ByVal RecDateCol As Integer, ByVal GRateCol As Integer, ByVal SRateCol As Integer,
                                        ByVal BonusCol As Integer, ByVal RecNoCol As Integer, ByVal AgentCode As Double, ByVal UpStaff As Integer) As Long
        If Lst.Items.Count = 0 Then Return 0
        Dim Con As New SqlConnection(TranStr)
        Dim Tr As SqlTransaction = Nothing
        Try
            Con.Open()
            Tr = Con.BeginTransaction()
            Dim Cmd As New SqlCommand("update BControl set Lok='Y'", Con, Tr)
            Cmd.ExecuteNonQuery()
            Cmd.CommandText = "select RefNo,YearControl from BControl"
            Dim RefNo As Double = 0, YearControl As String = "", RecIssNo As Long = 0
            Dim Rd As SqlDataReader = Cmd.ExecuteReader()
            If Rd.Read Then RefNo = Val(Rd("RefNo") & "") : YearControl = Trim(Rd("YearControl") & "")
            Rd.Close()
            Dim Now1 As Date = Now
            For Each Item As ListViewItem In Lst.Items
                Dim S As ListViewItem.ListViewSubItemCollection = Item.SubItems
                RefNo += 1
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@YearControl", YearControl)
                If RecNoCol < S.Count AndAlso Val(S(RecNoCol).Text) > 0 Then
                    RecIssNo = CLng(Val(S(RecNoCol).Text))
                Else
                    Cmd.CommandText = "select isnull(max(RecIssNo),0)+1 from SavTran where RecIss='R' and isnull(YearControl,'')=@YearControl"
                    RecIssNo = CLng(Cmd.ExecuteScalar())
                End If
                Dim Amount As Double = Val(S(2).Text), Charges As Double = Val(S(18).Text)
                Dim Flag As String = UCase(Trim(S(10).Text))
                Cmd.Parameters.AddWithValue("@SavNo", UCase(Trim(S(1).Text)))
                Cmd.Parameters.AddWithValue("@RecDate", CDate(S(RecDateCol).Text).Date)
                Cmd.Parameters.AddWithValue("@Amount", Math.Round(Amount, 2))
                Cmd.Parameters.AddWithValue("@Weight", Math.Round(Val(S(3).Text), 3))
                Cmd.Parameters.AddWithValue("@No_Ins", CInt(Val(S(4).Text)))
                Cmd.Parameters.AddWithValue("@Remarks", Trim(S(5).Text))
                Cmd.Parameters.AddWithValue("@SchemeCode", CInt(Val(S(6).Text)))
                Cmd.Parameters.AddWithValue("@Rate", Val(S(7).Text))
                Cmd.Parameters.AddWithValue("@GRate", Val(S(GRateCol).Text))
                Cmd.Parameters.AddWithValue("@SRate", Val(S(SRateCol).Text))
                Cmd.Parameters.AddWithValue("@CashCounterCode", Trim(S(8).Text))
                Cmd.Parameters.AddWithValue("@Branch", CInt(Val(S(9).Text)))
                Cmd.Parameters.AddWithValue("@Flag", Flag)
                Cmd.Parameters.AddWithValue("@Chqdate", If(Flag <> "C" AndAlso IsDate(S(11).Text), CObj(CDate(S(11).Text).Date), DBNull.Value))
                Cmd.Parameters.AddWithValue("@ChqNo", Trim(S(12).Text))
                Cmd.Parameters.AddWithValue("@CusCode", Val(S(13).Text))
                Cmd.Parameters.AddWithValue("@TCusCode", Val(S(15).Text))
                Cmd.Parameters.AddWithValue("@RecIss", "R")
                Cmd.Parameters.AddWithValue("@RecIssNo", RecIssNo)
                Cmd.Parameters.AddWithValue("@RefNo", RefNo)
                Cmd.Parameters.AddWithValue("@Node_Id", Trim(Node_ID))
                Cmd.Parameters.AddWithValue("@UpStaff", UpStaff)
                Cmd.Parameters.AddWithValue("@Today", Now1.Date)
                Cmd.Parameters.AddWithValue("@Time", Now1.Hour & ":" & Now1.Minute & ":" & Now1.Second)
                Cmd.Parameters.AddWithValue("@AgentCode", AgentCode)
                Cmd.Parameters.AddWithValue("@BonusAmt", If(BonusCol < S.Count, Val(S(BonusCol).Text), 0))
                Cmd.CommandText = "insert into SavTran(SavNo,RecDate,Amount,Weight,No_Ins,Remarks,Schemecode,Projectcode,Rate,GRate,SRate,CashCounterCode,Branch,Flag,Chqdate,ChqNo,CusCode,TCusCode,RecIss,RecIssNo,RefNo,YearControl,Node_Id,upstaff,updated,uptime,edi,de,AgentCode,BonusAmt)" &
                    " values (@SavNo,@RecDate,@Amount,@Weight,@No_Ins,@Remarks,@SchemeCode,1,@Rate,@GRate,@SRate,@CashCounterCode,@Branch,@Flag,@Chqdate,@ChqNo,@CusCode,@TCusCode,@RecIss,@RecIssNo,@RefNo,@YearControl,@Node_Id,@UpStaff,@Today,@Time,'N','N',@AgentCode,@BonusAmt)"
                Cmd.ExecuteNonQuery()
                Cmd.Parameters("@RecIss").Value = "I"
                Cmd.Parameters("@BonusAmt").Value = 0
                Cmd.Parameters("@CusCode").Value = Val(S(14).Text)
                Cmd.Parameters("@Amount").Value = Math.Round(Amount - Charges, 2)
                Cmd.ExecuteNonQuery()
                If Charges <> 0 Then
                    Cmd.Parameters("@CusCode").Value = Val(S(19).Text)
                    Cmd.Parameters("@Amount").Value = Math.Round(Charges, 2)
                    Cmd.Parameters("@Weight").Value = 0
                    Cmd.ExecuteNonQuery()
                End If
            Next
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@RefNo", RefNo)
            Cmd.CommandText = "update BControl set Lok='N',RefNo=@RefNo"
            Cmd.ExecuteNonQuery()
            Tr.Commit()
            Return RecIssNo
        Catch ex As Exception
            If Tr IsNot Nothing Then Tr.Rollback()
            MsgBox(ex.Message & " Kindly ReTry")
            Return 0
        Finally
            Con.Close()
        End Try
    End Function

    ''' <summary>
    ''' The rows a query returns, its values given as name and value pairs ("@Code", 5, ...); the
    ''' savings masters and reports show them in their grids.
    ''' </summary>
    Public Function SKTable(ByVal Sql As String, ByVal ConStr As String, ByVal ParamArray NameValues() As Object) As DataTable
        Dim Da As New SqlDataAdapter(Sql, ConStr)
        For i As Integer = 0 To NameValues.Length - 2 Step 2
            Da.SelectCommand.Parameters.AddWithValue(CStr(NameValues(i)), NameValues(i + 1))
        Next
        Dim Dt As New DataTable
        Da.Fill(Dt)
        Return Dt
    End Function

    ''' <summary>Runs a statement with its values given as name and value pairs.</summary>
    Public Sub SKExecute(ByVal Sql As String, ByVal ConStr As String, ByVal ParamArray NameValues() As Object)
        Using Con As New SqlConnection(ConStr)
            Dim Cmd As New SqlCommand(Sql, Con)
            For i As Integer = 0 To NameValues.Length - 2 Step 2
                Cmd.Parameters.AddWithValue(CStr(NameValues(i)), NameValues(i + 1))
            Next
            Con.Open()
            Cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' The start of the savings reports: the schemes (ALL first, code 0) and the business day of
    ''' the savings (project 1) in both dates.
    ''' </summary>
    Public Sub SavingsReportStart(ByVal Scheme As ComboBox, ByVal FrDate As DateTimePicker, ByVal ToDate As DateTimePicker)
        FillComboBox(Scheme, "select SchemeName Name,SchemeCode Code from Scheme where isnull(de,'')<>'Y' order by isnull(SchemeOrder,0),SchemeName", MainCon, "ALL")
        Scheme.Text = Scheme.Items(0)
        Dim Day As DataTable = SKTable("select max(CurDate) from DateSession where ProjectCode=1", TranStr)
        If Not IsDBNull(Day.Rows(0)(0)) Then FrDate.Value = CDate(Day.Rows(0)(0)) : ToDate.Value = CDate(Day.Rows(0)(0))
    End Sub

    ''' <summary>
    ''' The front page of a savings passbook: the account, its customer and scheme, joining and
    ''' maturity; with Undertaking, the customer's undertaking to the scheme's terms and a place to sign.
    ''' </summary>
    Public Sub SavingsPassbookPage(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal SavNo As String, ByVal Undertaking As Boolean)
        Dim Dt As DataTable = SKTable("select M.SavNo,M.JDate,M.Amount,M.MaturityDate,C.CusName,C.DoorNo,C.Add1,C.Add2,C.Area,C.City,C.Pincode,C.Cell,S.SchemeName from SavMaster M" &
            " inner join " & MAINDB & ".dbo.Customer C on C.CusCode=M.Cuscode left outer join " & MAINDB & ".dbo.Scheme S on S.SchemeCode=M.SchemeCode where M.SavNo=@SavNo and isnull(M.de,'')<>'Y'", TranStr, "@SavNo", Trim(SavNo))
        If Dt.Rows.Count = 0 Then Exit Sub
        Dim R As DataRow = Dt.Rows(0)
        Dim Lines As New List(Of String) From {"Savings No  : " & R("SavNo"), "Name        : " & R("CusName")}
        For Each Field As String In New String() {"DoorNo", "Add1", "Add2", "Area"}
            If Trim(R(Field) & "") <> "" Then Lines.Add(Space(14) & Trim(R(Field) & ""))
        Next
        Lines.Add(Space(14) & Trim(R("City") & " " & R("Pincode") & ""))
        Lines.AddRange(New String() {"Cell        : " & R("Cell"), "Scheme      : " & R("SchemeName"), "Amount      : " & Format(Val(R("Amount") & ""), "0.00"),
                                     "Joined On   : " & Format(R("JDate"), "dd/MMM/yyyy"), "Maturity On : " & IIf(IsDBNull(R("MaturityDate")), "", Format(R("MaturityDate"), "dd/MMM/yyyy"))})
        If Undertaking Then Lines.AddRange(New String() {"", "I agree to pay the instalments and to the terms of the scheme.", "", "Signature of the Customer"})
        Dim F As New Font("Courier New", 10)
        Dim Y As Single = e.MarginBounds.Top
        For Each L As String In Lines
            e.Graphics.DrawString(L, F, Brushes.Black, e.MarginBounds.Left, Y)
            Y += F.GetHeight(e.Graphics)
        Next
    End Sub

    ''' <summary>
    ''' The inside of a savings passbook: the instalments of the grid (No, RDate, Amount, Weight,
    ''' RecIssNo) from FromRow on, with running totals; returns the row the next page starts at, or 0.
    ''' </summary>
    Public Function SavingsPassbookLines(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal Grid As DataGridView, ByVal FromRow As Integer, ByRef TotAmt As Double, ByRef TotWt As Double) As Integer
        Dim F As New Font("Courier New", 10)
        Dim Y As Single = e.MarginBounds.Top
        For i As Integer = FromRow To Grid.Rows.Count - 1
            If Grid.Rows(i).IsNewRow Then Continue For
            If Y + F.GetHeight(e.Graphics) > e.MarginBounds.Bottom Then e.HasMorePages = True : Return i
            TotAmt += Val(Grid.Item("Amount", i).Value & "") : TotWt += Val(Grid.Item("Weight", i).Value & "")
            e.Graphics.DrawString(LSet(Grid.Item("No", i).Value & "", 4) & LSet(Grid.Item("RDate", i).Value & "", 12) & RSet(Format(Val(Grid.Item("Amount", i).Value & ""), "0.00"), 11) &
                                  RSet(Format(Val(Grid.Item("Weight", i).Value & ""), "0.000"), 10) & RSet(Format(TotAmt, "0.00"), 12) & RSet(Format(TotWt, "0.000"), 10) & "  " & Grid.Item("RecIssNo", i).Value, F, Brushes.Black, e.MarginBounds.Left, Y)
            Y += F.GetHeight(e.Graphics)
        Next
        Return 0
    End Function

End Module
