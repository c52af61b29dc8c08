' Gathers what is needed to print one outward stock record and then starts the print job.
' RecPrint1 reads the record's keys from SupSalPrint.txt. It uses those keys to build a tax
' summary table in TaxArray and to set IGST. It then asks for a printer, a copy count and whether
' to print the ORIGINAL. Only after a Yes are the running totals and line counters reset and
' SKPrintB.Print called, so any printing starts from zero totals.
Partial Public Class FrmStockOutWardReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Slot 0 holds the column header, leaving room for up to five tax-rate rows.
    ''' </summary>
    Dim TaxArray(5) As String
    Private PrnHead As String
    Private TotAmountB As Double
    Private TotPiecesB As Double
    Private AmountB As Double
    Private TaxB As Double
    Private TotQty As Double
    Private TotWt As Double
    Private TotMc As Double
    Private TotPureWt As Double
    Private PrnLine As Integer
    Private PrintedLine As Integer
    Private PresentLine As Integer
    Private IGST As Boolean
    Private DeliveryChallon As Boolean

    Private Sub RecPrint1()
        Dim Dreader As SqlClient.SqlDataReader
        Dim SqlStr As String
        Dim Rdate As Date ' variable to get the perticular date string data from text file

        PrnHead = ""

        Dim found As Boolean = False
        Dim i As Integer

        Dim Searchrefno As Double = 0
        Dim TmpRecIssNo As String
        Dim TmpRecIss As String = ""
        Dim TmpyearCont As String = ""
        TmpRecIss = ""
        Rdate = Nothing
        FileOpen(1, conset.SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))

        i = 0
        Do While Not EOF(1)
            i += 1
            conset.ap = LineInput(1)
            ' The file's line order is fixed: 1 refno, 2 RecIssNo, 3 RecIss, 4 year control, 5
            ' date. Each value is the text after the first colon, so "Refno:125" gives "125". A
            ' line with no colon is taken whole, because InStr returns 0 and Mid then starts at 1.
            If i = 1 Then Searchrefno = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
            If i = 2 Then TmpRecIssNo = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
            If i = 3 Then TmpRecIss = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
            If i = 4 Then TmpyearCont = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
            If i = 5 Then Rdate = CDate(Mid(conset.ap, InStr(1, conset.ap, ":") + 1)).ToString("dd/MMM/yyyy")

        Loop
        FileClose(1)

        found = False
        SqlStr = ""
        Dreader = Nothing


        TaxArray(0) = ""
        TaxArray(1) = ""
        TaxArray(2) = ""
        TaxArray(3) = ""
        TaxArray(4) = ""
        TaxArray(5) = ""
        ' Sums tax and amount for each tax percentage of the record, skipping rows flagged De='Y'
        ' or adjflag 'A'. A null TaxPer is grouped as 0, and rows come in ascending rate order.
        SqlStr = "select Sum(Tax) Tax,Sum(Amount) Amount,isnull(TaxPer,0) TaxPer from OutWardTrans D where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and refno=" & Val(Searchrefno) & " and RecIssNo=" & Val(TmpRecIssNo) & " and RecIss='" & Replace(Trim(TmpRecIss), "'", "''") & "' and yearcontrol='" & Replace(Trim(TmpyearCont), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & Rdate.ToString("dd/MMM/yyyy") & "'  group by isnull(TaxPer,0) order by isnull(TaxPer,0) "
        Dreader = SKDATA(SqlStr, TranCon)

        i = 0
        TaxArray(i) = LSet("TAX  %", 6) & " " & RSet("AMOUNT", 13) & " " & RSet("TAX", 11) & " " & RSet("CGST %", 6) & " " & RSet("CGST AMT", 11) & " " & RSet("SGST %", 6) & " " & RSet("SGST AMT", 11)
        While Dreader.Read
            i += 1
            ' CGST and SGST are each half the rate and half the tax. For example, TaxPer 12,
            ' Amount 1000 and Tax 120 give 1000.00 and 120.00, then 60.00 for each half.
            TaxArray(i) = LSet(Val(CStr(Dreader.Item("TaxPer") & "")), 4) & " % " & RSet(Format(Val(CStr(Dreader.Item("Amount") & "")), "0.00"), 13) & " " & RSet(Format(Val(CStr(Dreader.Item("Tax") & "")), "0.00"), 11) & " " & RSet(Format(Val(CStr(Dreader.Item("TaxPer") & "")) / 2, "") & " %", 6) & " " & RSet(Format(Val(CStr(Dreader.Item("Tax") & "")) / 2, "0.00"), 11) & " " & RSet(Format(Val(CStr(Dreader.Item("TaxPer") & "")) / 2, "") & " %", 6) & " " & RSet(Format(Val(CStr(Dreader.Item("Tax") & "")) / 2, "0.00"), 11)
        End While
        Dreader.Close()
        SqlStr = "select * from OutWardTrans D where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and refno=" & Val(Searchrefno) & " and RecIssNo=" & Val(TmpRecIssNo) & " and RecIss='" & Replace(Trim(TmpRecIss), "'", "''") & "' and yearcontrol='" & Replace(Trim(TmpyearCont), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & Rdate.ToString("dd/MMM/yyyy") & "' and isnull(TaxType,'')='OTHERSTATE' "
        ' IGST takes GetRecord's result for the same record restricted to TaxType OTHERSTATE.
        IGST = GetRecord(SqlStr, TranCon)
        ' Cancelling the printer dialog ends here, before anything is printed.
        If SKPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        SKPrintB.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName

        i = Val(InputBox("Enter the No of Copys"))
        ' Text that is not a number, zero or a negative count all become one copy.
        If Val(i) <= 0 Then i = 1
        SKPrintB.PrinterSettings.Copies = i

        SKPrintB.DefaultPageSettings.Landscape = False
        DeliveryChallon = False
        DeliveryChallon = False
        ' Only a Yes prints. Answering No leaves the routine without printing.
        If MsgBox("Do You Want ORIGINAL Print", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "R.Example") = MsgBoxResult.Yes Then
            PrnHead = "ORIGINAL"
            TotAmountB = 0
            TotPiecesB = 0
            AmountB = 0
            TaxB = 0
            TotQty = 0
            TotWt = 0
            TotMc = 0
            TotPureWt = 0
            ' PrnLine starts at 1, while the printed and present line counters start at 0.
            PrnLine = 1
            PrintedLine = 0
            PresentLine = 0
            SKPrintB.Print()
        End If
    End Sub

End Class
