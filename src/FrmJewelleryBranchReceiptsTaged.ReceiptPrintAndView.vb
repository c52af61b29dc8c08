' Lists stock-outward receipts for a date range in a grid and prints the receipt the user picks.
' FillView unions InWardTrans with InWardTransStone, binds the result to MsfView and hides most
' columns, with a different layout for some company codes. Pressing D on a grid row writes that
' row's keys as five "label:value" lines to SupSalPrint.txt and then calls RecPrint. RecPrint1
' reads a file in that same five-line layout by line position, builds the tax summary lines in
' TaxArray, sets IGST, and then starts SKPrintB after the printer, copies and ORIGINAL prompts.
' The text file is the hand-off between grid and printing, so the write order in MsfView_KeyDown
' must match the read order in RecPrint1.
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Partial Public Class FrmJewelleryBranchReceiptsTaged
    Inherits System.Windows.Forms.Form


#Region "Declaration"

    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents SKPrintB As System.Drawing.Printing.PrintDocument
    Friend WithEvents MsfView As C1.Win.C1FlexGrid.C1FlexGrid

    ''' <summary>
    ''' False while FillView reloads the grid and after Escape hides it; set True once the grid is
    ''' bound.
    ''' </summary>
    Dim ViewShowTF As Boolean
    Dim PrintProductSummary As Boolean
    ''' <summary>
    ''' Row to select again after a reload; it is only applied when it is still within the grid's
    ''' row count.
    ''' </summary>
    Dim CurViewRow As Integer
    Dim IGST As Boolean
    Dim DeliveryChallon As Boolean
    ''' <summary>
    ''' Slots 0 to 5 are blanked by RecPrint1, so the array must already hold at least six entries
    ''' before it runs.
    ''' </summary>
    Dim TaxArray() As String
    Dim PrnHead As String
    ''' <summary>
    ''' Running totals and line counters; RecPrint1 zeroes them just before each Print so a run
    ''' never carries values from the previous one.
    ''' </summary>
    Dim TotAmountB, TotPiecesB, AmountB, TaxB, TotQty, TotWt, TotMc, TotPureWt As Double
    Dim PrnLine, PrintedLine, PresentLine As Integer


#End Region

#Region "Form Function"
    Private Sub RecPrint1()


        PrnHead = ""
        Dim ReadCont As Integer
        Dim SBillSr As String
        Dim BillReader As SqlClient.SqlDataReader
        Dim SBDate As Date
        Dim BCchar As String
        Dim ReadBillNo As Double = 0
        BCchar = ""
        Dim ReadCounterCode As String
        Dim ReadBranch As String = ""
        SBDate = Nothing


        ' Reads the hand-off file on file number 1; the value on line N of the file goes to one
        ' variable, chosen by ReadCont.
        FileOpen(1, (conset.SKCurDir & "\SupSalPrint.txt"), OpenMode.Input, OpenAccess.Read, , Len(1))
        ReadCont = 0
        Do While Not EOF(1)
            ReadCont = ReadCont + 1
            conset.ap = LineInput(1)
            If ReadCont = 1 Then
                ' Takes the text after the first colon, e.g. "RefNo       :1234" gives "1234".
                ' With no colon InStr returns 0, so the whole line is taken.
                ReadBillNo = Mid(conset.ap, (InStr(1, conset.ap, ":") + 1))
            ElseIf ReadCont = 2 Then
                SBillSr = Mid(conset.ap, (InStr(1, conset.ap, ":") + 1))
            ElseIf ReadCont = 3 Then
                BCchar = Mid(conset.ap, (InStr(1, conset.ap, ":") + 1))

            ElseIf ReadCont = 4 Then
                ReadBranch = Mid(conset.ap, (InStr(1, conset.ap, ":") + 1))

            ElseIf ReadCont = 5 Then
                ' The date text is converted implicitly to Date here; it is passed to the queries
                ' below as a dd/MMM/yyyy string.
                SBDate = Mid(conset.ap, (InStr(1, conset.ap, ":") + 1))
                SBDate = SBDate.ToString("dd/MMM/yyyy")
            End If
        Loop
        FileClose(1)

        Dim ChkTaxgrp As Boolean = False
        Dim selcmd, Procnam As String
        Dim TaxReader As SqlClient.SqlDataReader
        TaxReader = Nothing
        TaxArray(0) = "" : TaxArray(1) = "" : TaxArray(2) = "" : TaxArray(3) = ""
        TaxArray(4) = "" : TaxArray(5) = ""
        ' Gives one row per tax rate for this receipt, with Amount and Tax summed; a null rate is
        ' grouped as 0, and deleted (De='Y') or adjusted (adjflag='A') rows are left out.
        selcmd = "select Sum(Tax) Tax,Sum(Amount) Amount,isnull(TaxPer,0) TaxPer from InWardTrans D where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and refno=@RefNo and RecIssNo=@RecIssNo and RecIss=@RecIss and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate  group by isnull(TaxPer,0) order by isnull(TaxPer,0) "
        TaxReader = ReceiptTaxReader(selcmd, Val(ReadBillNo), Val(SBillSr), Trim(BCchar), Trim(ReadBranch), SBDate.ToString("dd/MMM/yyyy"))

        Dim TaxArrayCont As Integer = 0
        ' Slot 0 holds the column header; rate rows fill slots 1 onward, in rate order.
        TaxArray(TaxArrayCont) = LSet("TAX  %", 6) & " " & RSet("AMOUNT", 13) & " " & RSet("TAX", 11) & " " & RSet("CGST %", 6) & " " & RSet("CGST AMT", 11) & " " & RSet("SGST %", 6) & " " & RSet("SGST AMT", 11)
        Do While TaxReader.Read
            TaxArrayCont = TaxArrayCont + 1
            ' Splits the rate and the tax equally between CGST and SGST. For example, rate 3,
            ' amount 10000 and tax 300 give 10000.00, 300.00, then 1.5 % with 150.00 twice.
            TaxArray(TaxArrayCont) = LSet(Val(TaxReader("TaxPer") & ""), 4) & " % " & RSet(Format(Val(TaxReader("Amount") & ""), "0.00"), 13) & " " & RSet(Format(Val(TaxReader("Tax") & ""), "0.00"), 11) & " " & _
                                     RSet(Format((Val(TaxReader("TaxPer") & "") / 2), "") & " %", 6) & " " & RSet(Format((Val(TaxReader("Tax") & "") / 2), "0.00"), 11) & " " & _
                                     RSet(Format((Val(TaxReader("TaxPer") & "") / 2), "") & " %", 6) & " " & RSet(Format((Val(TaxReader("Tax") & "") / 2), "0.00"), 11)


        Loop
        TaxReader.Close()
        IGST = False
        ' IGST depends only on whether any matching row has TaxType OTHERSTATE; the row's values
        ' are not read.
        selcmd = "select * from InWardTrans D where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and refno=@RefNo and RecIssNo=@RecIssNo and RecIss=@RecIss and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate and isnull(TaxType,'')='OTHERSTATE' "
        TaxReader = ReceiptTaxReader(selcmd, Val(ReadBillNo), Val(SBillSr), Trim(BCchar), Trim(ReadBranch), SBDate.ToString("dd/MMM/yyyy"))
        If TaxReader.Read = True Then
            IGST = True
        End If
        TaxReader.Close()
        ' Cancelling the dialog ends here, with TaxArray and IGST already filled for this receipt.
        If SKPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        SKPrintB.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
        ' A blank, non-numeric, zero or negative answer falls back to one copy.
        Dim NoofCopys As Integer = Val(InputBox("Enter the No of Copys"))
        If Val(NoofCopys) <= 0 Then NoofCopys = 1
        SKPrintB.PrinterSettings.Copies = NoofCopys
        SKPrintB.DefaultPageSettings.Landscape = False


        DeliveryChallon = False
        DeliveryChallon = False

        ' Printing happens only on Yes; answering No ends without printing.
        If MsgBox("Do You Want ORIGINAL Print", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "A.Developer") = MsgBoxResult.Yes Then

            PrnHead = "ORIGINAL"
            TotAmountB = 0
            TotPiecesB = 0
            AmountB = 0
            TaxB = 0
            TotQty = 0
            TotWt = 0
            TotMc = 0
            TotPureWt = 0
            PrnLine = 1
            PrintedLine = 0
            PresentLine = 0
            SKPrintB.Print()

        End If

    End Sub
    ''' <summary>
    ''' Opens a new connection on each call and binds the five values by name. CloseConnection ties
    ''' the connection to the reader, so the caller must close the reader to free it, as RecPrint1
    ''' does after each read.
    ''' </summary>
    Private Function ReceiptTaxReader(ByVal selcmd As String, ByVal RefNo As Double, ByVal RecIssNo As Double, ByVal RecIss As String, ByVal YearControl As String, ByVal RDate As String) As SqlClient.SqlDataReader
        Dim Con As New SqlClient.SqlConnection(conset.TranStr)
        Dim Cmd As New SqlClient.SqlCommand(selcmd, Con)
        Cmd.Parameters.AddWithValue("@RefNo", RefNo)
        Cmd.Parameters.AddWithValue("@RecIssNo", RecIssNo)
        Cmd.Parameters.AddWithValue("@RecIss", RecIss)
        Cmd.Parameters.AddWithValue("@YearControl", YearControl)
        Cmd.Parameters.AddWithValue("@RDate", RDate)
        Con.Open()
        Return Cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    Private Sub cmdShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShow.Click
        FillView()
    End Sub

    Private Sub FillView()

        ' Nothing is loaded when the main form's user code is zero or not numeric.
        If Val(frmSKSUNMAIN.lblusercode.Text) = 0 Then Exit Sub

        ViewShowTF = False
        ' The grid is unbound and ViewShowTF cleared before the query runs, so a failed load
        ' leaves the view marked as not shown.
        MsfView.DataSource = Nothing
        MsfView.Refresh()
        Dim ADOCONNECTION As SqlClient.SqlConnection
        Dim ADOCOMMAND As SqlClient.SqlDataAdapter
        Dim ADODATASET As DataSet
        Dim SQLSTR, VFilter As String
        Dim cnt, SQLSTR1 As String
        Dim i As Integer
        ADOCONNECTION = New SqlClient.SqlConnection
        ADOCONNECTION.ConnectionString = conset.TranStr
        ADOCONNECTION.Open()


        SQLSTR = ""
        cnt = " InWardTrans"

        ' First half of the union: InWardTrans stock-outward rows grouped into one row per
        ' receipt. Subqueries fetch staff short names and the branch name from the MAINDB
        ' database.
        SQLSTR = "select RecIssNo BillNo,CONVERT(VARCHAR(10), RDATE, 103) BillDate,null Node_ID,BillNo BillNos,RefNo,YearControl,S.TCusCode,branch,CashCounterCode,Rdate,(Select Top 1 Oper_SHName from " & conset.MAINDB & ".Dbo.Operator with (nolock) where Oper_code=(Select top 1 SalesMan from InWardTrans where ISNULL(de,'')<>'Y' and RefNo=S.RefNo and YearControl=S.YearControl and Branch=S.Branch and BillNo=S.BillNo and ISNULL(SalesMan,0)<>0)) StaffName,isnull(S.SerNo,0) SerNo,(Select top 1 Branch from " & conset.MAINDB & ".Dbo.Branch where BranchCode=S.Branch) BranchName,"
        SQLSTR = SQLSTR & "(Select Top 1 Oper_SHName from " & conset.MAINDB & ".Dbo.Operator with (nolock) where Oper_code=S.CrSalesMan) CrStaffName,"
        SQLSTR = SQLSTR & "(Select Top 1 Oper_SHName from " & conset.MAINDB & ".Dbo.Operator with (nolock) where Oper_code=S.RefSalesMan) RefStaffName,"
        SQLSTR = SQLSTR & "CONVERT(VARCHAR(10), max(UpDated), 103) + ' ' +  + '  ' + LTrim(Right(CONVERT(VARCHAR(20), max(UpTime), 100),7)) EntryTime,TransBranch from " & cnt & " S where isnull(de,'')<>'Y' and EntryPoint='STOCK OUTWARD' "

        ' The date range is written into the SQL as dd/MMM/yyyy literals, and BETWEEN includes
        ' both end dates.
        SQLSTR = SQLSTR & " and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "

        SQLSTR = SQLSTR & " group by isnull(S.SerNo,0),S.SalesMan,S.CrSalesMan,S.RefSalesMan,CashCounterCode,branch,RecIssNo,Rdate,TCusCode,BillNo,RefNo,YearControl,TransBranch"
        SQLSTR = SQLSTR & " union select RecIssNo BillNo,CONVERT(VARCHAR(10), RDATE, 103) BillDate,null Node_ID,BillNo BillNos,RefNo,YearControl,S.TCusCode,branch,CashCounterCode,Rdate,(Select Top 1 Oper_SHName from " & conset.MAINDB & ".Dbo.Operator with (nolock) where Oper_code=(Select top 1 SalesMan from InWardTransStone where ISNULL(de,'')<>'Y' and RefNo=S.RefNo and YearControl=S.YearControl and Branch=S.Branch and BillNo=S.BillNo and ISNULL(SalesMan,0)<>0)) StaffName,isnull(S.SerNo,0) SerNo,(Select top 1 Branch from " & conset.MAINDB & ".Dbo.Branch where BranchCode=S.Branch) BranchName,"
        SQLSTR = SQLSTR & "(Select Top 1 Oper_SHName from " & conset.MAINDB & ".Dbo.Operator with (nolock) where Oper_code=S.CrSalesMan) CrStaffName,"
        SQLSTR = SQLSTR & "(Select Top 1 Oper_SHName from " & conset.MAINDB & ".Dbo.Operator with (nolock) where Oper_code=S.RefSalesMan) RefStaffName,"
        SQLSTR = SQLSTR & "CONVERT(VARCHAR(10), max(UpDated), 103) + ' ' +  + '  ' + LTrim(Right(CONVERT(VARCHAR(20), max(UpTime), 100),7)) EntryTime,TransBranch from InWardTransStone S where isnull(de,'')<>'Y'  and EntryPoint='STOCK OUTWARD' "
        SQLSTR = SQLSTR & " and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
        ' A stone receipt is listed only when its refno has no live InWardTrans row, so such
        ' receipts come from the first half.
        SQLSTR = SQLSTR & " and refno not in(select distinct refno from InWardTrans where  isnull(de,'')<>'Y')"
        SQLSTR = SQLSTR & " group by isnull(S.SerNo,0),S.SalesMan,S.CrSalesMan,S.RefSalesMan,CashCounterCode,branch,RecIssNo,Rdate,TCusCode,BillNo,RefNo,YearControl,TransBranch"

        ' Newest date first; within one date, the highest RecIssNo first.
        SQLSTR = SQLSTR & " order by RDate Desc, RecIssNo Desc"

        ADOCOMMAND = New SqlClient.SqlDataAdapter(SQLSTR, ADOCONNECTION)
        ADODATASET = New DataSet
        ADOCOMMAND.Fill(ADODATASET, "SKInWardView" & conset.Node_ID)

        With MsfView
            .Visible = True
            .Height = 288
            .Width = 423

            .DataSource = Nothing
            .DataSource = ADODATASET.Tables("SKInWardView" & conset.Node_ID)
            .Refresh()

            ' Column indexes here depend on the order of the SELECT list; adding or moving a
            ' selected column shifts which columns these lines size and hide.
            .Cols(0).Width = 100
            .Cols(0).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter

            .Cols(1).Width = 100

            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
            Else
                .Cols(11).Visible = False

            End If

            ' Hides every column from index 2 up to the fourth from the end, which leaves the last
            ' three columns visible.
            For i = 2 To .Cols.Count - 4
                .Cols(i).Visible = False
            Next i

            ' For these four company codes, column 0 is hidden and column 11 is shown; for every
            ' other code, column 11 stays hidden.
            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                .Cols(0).Visible = False
                .Cols(11).Visible = True

            End If


            If CurViewRow <= MsfView.Rows.Count - 1 Then
                MsfView.Row = CurViewRow
            End If


            MsfView.Col = 0
            MsfView.Focus()
        End With
        ADOCONNECTION.Close()
        ViewShowTF = True

    End Sub

    Private Sub MsfView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfView.Click
    End Sub

    Private Sub MsfView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfView.KeyDown
        ' Escape only hides the grid; the bound data stays until the next FillView.
        If e.KeyCode = Keys.Escape Then
            PrintProductSummary = False
            MsfView.Visible = False
            ViewShowTF = False
        ElseIf e.KeyCode = Keys.D Then

            PrintProductSummary = False
            With MsfView
                ' Overwrites the hand-off file. Each label is padded so the colon sits in column
                ' 13, and RecPrint1 reads only the text after that colon.
                FileOpen(1, (conset.SKCurDir & "\SupSalPrint.txt"), OpenMode.Output, OpenAccess.Write, , Len(1))
                Try
                PrintLine(1, ("RefNo" & Space(7) & ":" & Val(.Item(.Row, "RefNo") & "")))
                PrintLine(1, ("RecIssNo" & Space(4) & ":" & Val(.Item(.Row, "BillNo") & "")))
                ' The bill type is always written as R, which RecPrint1 passes to the queries as
                ' RecIss.
                PrintLine(1, ("BillType" & Space(4) & ":R"))
                PrintLine(1, ("YearControl" & Space(1) & ":" & Trim(.Item(.Row, "YearControl") & "")))
                PrintLine(1, ("BillDate" & Space(4) & ":" & Format(.Item(.Row, "RDate"), "dd/MMM/yyyy")))
                Finally
                    FileClose(1)
                End Try
                ' Called only after the file is closed, so the print step reads a complete file.
                RecPrint()

                PrintProductSummary = False
            End With

        End If
    End Sub
#End Region

End Class
