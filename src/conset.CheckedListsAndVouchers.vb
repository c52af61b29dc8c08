Imports System.Data.SqlClient
Partial Module conset

    ''' <summary>
    ''' The codes after the backtick of a list's checked items (an item without one, as the size
    ''' lists' "NO", gives its own text). When the item ALL is checked: with Every, all the list's
    ''' codes, as the discount and incentive masters save them; without, none, as the reports then
    ''' take no filter.
    ''' </summary>
    Public Function CheckedTexts(ByVal Lst As ListView, ByVal Every As Boolean) As List(Of String)
        Dim Codes As New List(Of String), All As Boolean = False
        For Each It As ListViewItem In Lst.Items
            If UCase(Trim(It.Text)) = "ALL" Then
                All = It.Checked
                If All And Not Every Then Return New List(Of String)
            ElseIf It.Checked Or All Then
                Codes.Add(Trim(Mid(It.Text, InStr(Trim(It.Text), "`") + 1)))
            End If
        Next
        Return Codes
    End Function

    ''' <summary>The checked codes of a list (all of them when ALL is checked) as numbers.</summary>
    Public Function CheckedCodes(ByVal Lst As ListView) As List(Of Integer)
        Return CheckedTexts(Lst, True).ConvertAll(Function(C) CInt(Val(C)))
    End Function

    ''' <summary>
    ''' The checked codes of a list (numbers, or text with Text) as an in-list of parameters
    ''' @Name0, @Name1... added to Values, between Head and Tail (" and Branch in(", ")"); ""
    ''' when none or ALL is checked.
    ''' </summary>
    Public Function CheckedIn(ByVal Values As List(Of Object), ByVal Name As String, ByVal Lst As ListView, ByVal Head As String, ByVal Tail As String, Optional ByVal Text As Boolean = False) As String
        Dim Names As String = SKInList(Values, Name, CheckedTexts(Lst, False).ConvertAll(Function(C) IIf(Text, C, Val(C))))
        Return IIf(Names = "", "", Head & Names & Tail)
    End Function

    ''' <summary>
    ''' Saves an accounts voucher of the contra and journal screens into Collection (TRANDB), in
    ''' the shape their Show list and FillDatas read back: one row per grid line (IntLine 1..n,
    ''' RecIss 'R') on the line's credit account (column 11) against the debit account, with the
    ''' customer (12), staff (13), remarks (6), amount (7), cheque no. and date (9, 10); and one
    ''' row IntLine 9999 (RecIss 'I') of the total on the debit account. Lines on the staff
    ''' (429.00004) or customer (547.00004) accounts also write an OutStanding row (RecIss 'I',
    ''' IntLines = the line) on the staff's or customer's own code with the next due date (8).
    ''' Flag is the rows' Flag ('C' for contra and journal). Reverse (the journal's first transaction type) turns the sides round: the lines are 'I'
    ''' (their OutStanding rows 'R') and the 9999 row 'R'. ModifyRow, when given, is the Show list row being modified: its voucher keeps its numbers
    ''' and its old rows are marked deleted (DelReason EDIT). Returns the voucher number, or 0
    ''' when nothing was saved.
    ''' </summary>
    Public Function SaveAccountsVoucher(ByVal EntryPoint As String, ByVal Prefix As String, ByVal Msf As C1.Win.C1FlexGrid.C1FlexGrid,
                                        ByVal DebitCode As Double, ByVal CashCounterCode As String, ByVal Branch As Integer,
                                        ByVal RDate As Date, ByVal ModifyRow As C1.Win.C1FlexGrid.C1FlexGrid,
                                        Optional ByVal Reverse As Boolean = False, Optional ByVal Flag As String = "C") As Long
        Dim Con As New SqlConnection(TranStr)
        Dim Tr As SqlTransaction = Nothing
        Try
            Con.Open()
            Tr = Con.BeginTransaction()
            Dim Cmd As New SqlCommand("select RefNo,YearControl from BControl", Con, Tr)
            Dim RefNo As Double = 0, YearControl As String = "", RecIssNo As Long, BillNo As String
            Dim Rd As SqlDataReader = Cmd.ExecuteReader()
            If Rd.Read Then RefNo = Val(Rd("RefNo") & "") : YearControl = Trim(Rd("YearControl") & "")
            Rd.Close()
            Dim Now1 As Date = Now
            Dim Stamp As String = Now1.Hour & ":" & Now1.Minute & ":" & Now1.Second
            If ModifyRow IsNot Nothing Then
                Dim r As Integer = ModifyRow.Row
                RefNo = Val(ModifyRow.Item(r, "RefNo") & "")
                RecIssNo = CLng(Val(ModifyRow.Item(r, "BillNo") & ""))
                BillNo = Trim(ModifyRow.Item(r, "BillNos") & "")
                YearControl = Trim(ModifyRow.Item(r, "YearControl") & "")
                Cmd.Parameters.AddWithValue("@RefNo", RefNo)
                Cmd.Parameters.AddWithValue("@BillNo", BillNo)
                Cmd.Parameters.AddWithValue("@YearControl", YearControl)
                Cmd.Parameters.AddWithValue("@OldBranch", CInt(Val(ModifyRow.Item(r, "Branch") & "")))
                Cmd.Parameters.AddWithValue("@RecIssNo", RecIssNo)
                Cmd.Parameters.AddWithValue("@EntryPoint", EntryPoint)
                Cmd.Parameters.AddWithValue("@DeStaff", CInt(Val(frmSKSUNMAIN.lblusercode.Text)))
                Cmd.Parameters.AddWithValue("@Today", Now1.Date)
                Cmd.Parameters.AddWithValue("@Time", Stamp)
                For Each T As String In New String() {"Collection", "OutStanding"}
                    Cmd.CommandText = "update " & T & " set de='Y',DelReason='EDIT',Transfered='',DeStaff=@DeStaff,DeDated=@Today,DeTime=@Time where isnull(de,'')<>'Y' and EntryPoint=@EntryPoint and RefNo=@RefNo and BillNo=@BillNo and isnull(YearControl,'')=@YearControl and Branch=@OldBranch and RecIssNo=@RecIssNo"
                    Cmd.ExecuteNonQuery()
                Next
            Else
                RefNo += 1
                Cmd.Parameters.AddWithValue("@RefNo", RefNo)
                Cmd.CommandText = "update BControl set RefNo=@RefNo"
                Cmd.ExecuteNonQuery()
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@EntryPoint", EntryPoint)
                Cmd.Parameters.AddWithValue("@YearControl", YearControl)
                Cmd.CommandText = "select isnull(max(RecIssNo),0)+1 from Collection where EntryPoint=@EntryPoint and isnull(YearControl,'')=@YearControl"
                RecIssNo = CLng(Cmd.ExecuteScalar())
                ' e.g. CON12-A1 for contra 12 of year control A at branch 1.
                BillNo = Prefix & RecIssNo & "-" & YearControl & Branch
            End If

            Dim Total As Double = 0, Line As Integer = 0
            For i As Integer = 1 To Msf.Rows.Count - 1
                Dim Amount As Double = Val(Msf.Item(i, 7) & "")
                If Amount <= 0 Then Continue For
                Line += 1
                Total += Amount
                Dim AcCode As Double = Val(Msf.Item(i, 11) & "")
                Cmd.Parameters.Clear()
                AddVoucherRow(Cmd, EntryPoint, BillNo, RefNo, RecIssNo, YearControl, Branch, RDate, CashCounterCode, Stamp, Now1, Flag)
                Cmd.Parameters.AddWithValue("@IntLine", Line)
                Cmd.Parameters.AddWithValue("@CusCode", AcCode)
                Cmd.Parameters.AddWithValue("@AgainstCusCode", DebitCode)
                Cmd.Parameters.AddWithValue("@TCusCode", Val(Msf.Item(i, 12) & ""))
                Cmd.Parameters.AddWithValue("@SalesMan", Val(Msf.Item(i, 13) & ""))
                Cmd.Parameters.AddWithValue("@Remarks", Trim(Msf.Item(i, 6) & ""))
                Cmd.Parameters.AddWithValue("@Amount", Math.Round(Amount, 2))
                Cmd.Parameters.AddWithValue("@RecIss", IIf(Reverse, "I", "R"))
                Cmd.Parameters.AddWithValue("@ChqNo", Trim(Msf.Item(i, 9) & ""))
                Cmd.Parameters.AddWithValue("@ChqDate", If(SKDate(Trim(Msf.Item(i, 10) & "")), CObj(VoucherDate(Msf.Item(i, 10))), DBNull.Value))
                Cmd.CommandText = "insert into Collection(EntryPoint,BillNo,RefNo,RecIssNo,YearControl,Branch,RDate,CashCounterCode,Node_Id,Flag,BillType,ProjectCode,IntLine,CusCode,AgainstCusCode,TCusCode,SalesMan,Remarks,Amount,RecIss,ChqNo,ChqDate,AuditDate,updated,uptime,upstaff,edi,de)" &
                    " values (@EntryPoint,@BillNo,@RefNo,@RecIssNo,@YearControl,@Branch,@RDate,@CashCounterCode,@Node_Id,@Flag,@EntryPoint,4,@IntLine,@CusCode,@AgainstCusCode,@TCusCode,@SalesMan,@Remarks,@Amount,@RecIss,@ChqNo,@ChqDate,@Today,@Today,@Time,@UpStaff,'N','N')"
                Cmd.ExecuteNonQuery()
                If AcCode = 429.00004 Or AcCode = 547.00004 Then
                    Cmd.Parameters("@CusCode").Value = IIf(AcCode = 429.00004, Val(Msf.Item(i, 14) & ""), Val(Msf.Item(i, 12) & ""))
                    Cmd.Parameters.AddWithValue("@DueDate", If(SKDate(Trim(Msf.Item(i, 8) & "")), CObj(VoucherDate(Msf.Item(i, 8))), DBNull.Value))
                    Cmd.Parameters("@RecIss").Value = IIf(Reverse, "R", "I")
                    Cmd.CommandText = "insert into OutStanding(EntryPoint,BillNo,RefNo,RecIssNo,YearControl,Branch,RDate,CashCounterCode,Node_Id,Flag,ProjectCode,IntLines,CusCode,AgainstCusCode,SalesMan,Remarks,Amount,RecIss,ChqNo,ChqDate,DueDate,updated,uptime,upstaff,edi,de)" &
                        " values (@EntryPoint,@BillNo,@RefNo,@RecIssNo,@YearControl,@Branch,@RDate,@CashCounterCode,@Node_Id,@Flag,4,@IntLine,@CusCode,@AgainstCusCode,@SalesMan,@Remarks,@Amount,@RecIss,@ChqNo,@ChqDate,@DueDate,@Today,@Time,@UpStaff,'N','N')"
                    Cmd.ExecuteNonQuery()
                End If
            Next
            If Line = 0 Then Tr.Rollback() : Return 0
            Cmd.Parameters.Clear()
            AddVoucherRow(Cmd, EntryPoint, BillNo, RefNo, RecIssNo, YearControl, Branch, RDate, CashCounterCode, Stamp, Now1, Flag)
            Cmd.Parameters.AddWithValue("@CusCode", DebitCode)
            Cmd.Parameters.AddWithValue("@Amount", Math.Round(Total, 2))
            Cmd.Parameters.AddWithValue("@RecIss", IIf(Reverse, "R", "I"))
            Cmd.CommandText = "insert into Collection(EntryPoint,BillNo,RefNo,RecIssNo,YearControl,Branch,RDate,CashCounterCode,Node_Id,Flag,BillType,ProjectCode,IntLine,CusCode,Amount,RecIss,AuditDate,updated,uptime,upstaff,edi,de)" &
                " values (@EntryPoint,@BillNo,@RefNo,@RecIssNo,@YearControl,@Branch,@RDate,@CashCounterCode,@Node_Id,@Flag,@EntryPoint,4,9999,@CusCode,@Amount,@RecIss,@Today,@Today,@Time,@UpStaff,'N','N')"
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

    Private Sub AddVoucherRow(ByVal Cmd As SqlCommand, ByVal EntryPoint As String, ByVal BillNo As String, ByVal RefNo As Double, ByVal RecIssNo As Long,
                              ByVal YearControl As String, ByVal Branch As Integer, ByVal RDate As Date, ByVal CashCounterCode As String,
                              ByVal Stamp As String, ByVal Now1 As Date, ByVal Flag As String)
        Cmd.Parameters.AddWithValue("@EntryPoint", EntryPoint)
        Cmd.Parameters.AddWithValue("@BillNo", BillNo)
        Cmd.Parameters.AddWithValue("@RefNo", RefNo)
        Cmd.Parameters.AddWithValue("@RecIssNo", RecIssNo)
        Cmd.Parameters.AddWithValue("@YearControl", YearControl)
        Cmd.Parameters.AddWithValue("@Branch", Branch)
        Cmd.Parameters.AddWithValue("@RDate", RDate.Date)
        Cmd.Parameters.AddWithValue("@CashCounterCode", CashCounterCode)
        Cmd.Parameters.AddWithValue("@Node_Id", Trim(Node_ID))
        Cmd.Parameters.AddWithValue("@Flag", Flag)
        Cmd.Parameters.AddWithValue("@Today", Now1.Date)
        Cmd.Parameters.AddWithValue("@Time", Stamp)
        Cmd.Parameters.AddWithValue("@UpStaff", CInt(Val(frmSKSUNMAIN.lblusercode.Text)))
    End Sub

    ''' <summary>A grid date cell (dd/MM/yyyy text or a date) as a date.</summary>
    Private Function VoucherDate(ByVal Cell As Object) As Date
        If TypeOf Cell Is Date Then Return CDate(Cell).Date
        Return Date.ParseExact(Trim(Cell & ""), New String() {"dd/MM/yyyy", "d/M/yyyy", "dd/MMM/yyyy", "dd-MM-yyyy"}, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None)
    End Function
End Module
