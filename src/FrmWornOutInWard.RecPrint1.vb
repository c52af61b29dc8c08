' Reads a receipt key from Print.txt in the application folder, then queries the matching,
' non-deleted DPurchase rows three times: once for a per-rate tax summary, once to detect
' inter-state tax, and once to fill the MsfSales grid with grouped or line-level rows. After the
' user chooses a printer and a copy count and confirms an original print, it resets the form-level
' totals and line counters and calls SKPrintB.Print. TaxArray, IGST, PrnHead and the counters are
' left set in form fields.
Imports System.Data.SqlClient
Imports ADODB
Imports System.IO.StringWriter
Partial Public Class FrmWornOutInWard
    Inherits System.Windows.Forms.Form

    Private IntLineSet As Integer
    Dim IGST As Boolean
    Dim DeliveryChallon As Boolean
    ''' <summary>
    ''' Index 0 holds the column header and each later index holds one tax rate. Six slots are
    ''' cleared, so the array must already have at least six elements.
    ''' </summary>
    Dim TaxArray() As String
    Dim PrnHead As String
    Dim TotAmountB As Double
    Dim TotPiecesB As Double
    Dim AmountB As Double
    Dim TaxB As Double
    Dim TotQty, TotWt, TotMc, TotPureWt As Double

    ''' <summary>
    ''' These three counters are reset to 0, 0 and 1 just before each print starts.
    ''' </summary>
    Dim PresentLine As Integer
    Dim PrintedLine As Integer
    Dim PrnLine As Integer

    Private Sub RecPrint1()
        PrnHead = ""
        Dim rno As Double = 0
        Dim RecIssNo As String
        Dim RecIss As String
        Dim yearcontrol As String = ""
        Dim rdate As Date
        RecIss = ""
        rdate = Nothing
        FileOpen(1, SKCurDir & "\Print.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
        Dim i As Integer = 0
        Do While Not EOF(1)
            i = i + 1
            ap = LineInput(1)
            If i = 1 Then
                ' Each value is the text after the first colon. For "No:125", InStr gives 3 and
                ' Mid from 4 gives "125". A line without a colon yields the whole line, because
                ' InStr returns 0.
                rno = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf i = 2 Then
                RecIssNo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf i = 3 Then
                RecIss = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf i = 4 Then
                yearcontrol = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf i = 5 Then
                Dim Dt As Date = Mid(ap, InStr(1, ap, ":") + 1)
                ' Rebuilding the date from its dd/MMM/yyyy text drops any time part, so the
                ' equality test on rdate in the queries compares whole days.
                rdate = Dt.ToString("dd/MMM/yyyy")
            End If
        Loop
        FileClose(1)
        Dim TaxP As Boolean = False
        Dim SqlStr As String = ""
        Dim Dr As SqlDataReader = Nothing
        TaxArray(0) = "" : TaxArray(1) = "" : TaxArray(2) = "" : TaxArray(3) = "" : TaxArray(4) = "" : TaxArray(5) = ""
        ' Null rates are grouped as 0, and rows come out in ascending rate order, so TaxArray
        ' lists rates from lowest to highest.
        SqlStr = "select Sum(Tax) Tax,Sum(Amount) Amount,isnull(TaxPer,0) TaxPer from DPurchase D with (nolock) where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and refno=" & Val(rno) & " and RecIssNo=" & Val(RecIssNo) & " and RecIss='" & Replace(Trim(RecIss), "'", "''") & "' and yearcontrol='" & Replace(Trim(yearcontrol), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & rdate.ToString("dd/MMM/yyyy") & "'  group by isnull(TaxPer,0) order by isnull(TaxPer,0) "
        Dr = SKDATA(SqlStr, TranCon)
        Dim K As Integer = 0
        ' The header widths of 6, 13, 11, 6, 11, 6 and 11 match the field widths used for each
        ' rate row below.
        TaxArray(K) = LSet("TAX  %", 6) & " " & RSet("AMOUNT", 13) & " " & RSet("TAX", 11) & " " & RSet("CGST %", 6) & " " & RSet("CGST AMT", 11) & " " & RSet("SGST %", 6) & " " & RSet("SGST AMT", 11)
        Do While Dr.Read
            K = K + 1
            ' Tax is split evenly into CGST and SGST. For TaxPer 18, Amount 200 and Tax 36, the
            ' row shows 18 %, 200.00, 36.00, then 9 % and 18.00 twice.
            TaxArray(K) = LSet(Val(Dr("TaxPer") & ""), 4) & " % " & RSet(Format(Val(Dr("Amount") & ""), "0.00"), 13) & " " & RSet(Format(Val(Dr("Tax") & ""), "0.00"), 11) & " " & RSet(Format(Val(Dr("TaxPer") & "") / 2, "") & " %", 6) & " " & RSet(Format((Val(Dr("Tax") & "") / 2), "0.00"), 11) & " " & RSet(Format(Val(Dr("TaxPer") & "") / 2, "") & " %", 6) & " " & RSet(Format((Val(Dr("Tax") & "") / 2), "0.00"), 11)
        Loop

        IGST = False
        ' IGST becomes True if at least one matching row has TaxType OTHERSTATE.
        SqlStr = "select * from DPurchase D with (nolock) where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and refno=" & Val(rno) & " and RecIssNo=" & Val(RecIssNo) & " and RecIss='" & Replace(Trim(RecIss), "'", "''") & "' and yearcontrol='" & Replace(Trim(yearcontrol), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & rdate.ToString("dd/MMM/yyyy") & "' and isnull(TaxType,'')='OTHERSTATE' "
        Dr = SKDATA(SqlStr, TranCon)
        If Dr.Read Then
            IGST = True
        End If

        ' The default button is No. Yes sums rows per SubCode, Remarks and Metal. No lists every
        ' row ordered by IntLineSet, StGri and Rno.
        If MsgBox("Summary", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "M.Anand") = vbYes Then
            SqlStr = "select (select top 1 ShName from " & MAINDB & ".Dbo.Product with (nolock) where Procode=(select top 1 Procode from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=D.SubCode)) HSNCode,D.SubCode,D.Metal,Null PCG,Null StGri,0 IntLineSet,isnull((select Top 1 SubProName from " & MAINDB & ".dbo.SubProduct with (nolock) where subcode=d.subcode),'') PName,(select SubShName from " & Trim(MAINDB) & ".dbo.SubProduct with (nolock) where subcode=d.subcode) Proname,"
            SqlStr = SqlStr & "Remarks,sum(Pieces) Pieces,sum(Weight) Weights,sum(LessWeight) LessWeight,Sum(Alloy) Alloy,0 WasPer,sum(Wastage) Wastage,Sum(Case when isnull(Metal,'') in('T','D') and isnull(StGri,'')='Y' then 0 when isnull(EntryPoint,'') in('STOCK INWARD') then NetWeight else PureWeight end) PureWeights,Sum(Case when isnull(Metal,'') in('T','D') and isnull(StGri,'')='Y' then 0 else NetWeight end) NetWeight,Avg(Rate) Rate,sum(MakCharge) MakCharge,Sum(TotalAmt) TotalAmt,Sum(Tax) Tax from DPurchase D with (nolock) where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and refno=" & Val(rno) & " and RecIssNo=" & Val(RecIssNo) & " and RecIss='" & Replace(Trim(RecIss), "'", "''") & "' and yearcontrol='" & Replace(Trim(yearcontrol), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & rdate.ToString("dd/MMM/yyyy") & "' Group By D.SubCode,D.Remarks,D.Metal "
        Else
            SqlStr = "select (select top 1 ShName from " & MAINDB & ".Dbo.Product with (nolock) where Procode=(select top 1 Procode from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=D.SubCode)) HSNCode,D.SubCode,D.LessWeight,D.NetWeight,D.Metal,D.PCG,D.StGri,D.IntLineSet,isnull((select Top 1 SubProName from " & MAINDB & ".dbo.SubProduct with (nolock) where subcode=d.subcode),'') PName,(select SubShName from " & Trim(MAINDB) & ".dbo.SubProduct with (nolock) where subcode=d.subcode) Proname,"
            SqlStr = SqlStr & "(Case when isnull(Metal,'') in('T','D') and isnull(StGri,'')='Y' then 0 when isnull(EntryPoint,'') in('STOCK INWARD') then NetWeight  else PureWeight end) PureWeights,Weight Weights,* from DPurchase D with (nolock) where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and refno=" & Val(rno) & " and RecIssNo=" & Val(RecIssNo) & " and RecIss='" & Replace(Trim(RecIss), "'", "''") & "' and yearcontrol='" & Replace(Trim(yearcontrol), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & rdate.ToString("dd/MMM/yyyy") & "' Order By D.IntLineSet,D.StGri,Rno"
        End If
        Dim SqlCon As New SqlConnection
        SqlCon.ConnectionString = TranStr
        With MsfSales
            Dim FlaggridAdapter As New SqlClient.SqlDataAdapter(SqlStr, SqlCon)
            Dim FlaggridDataSet As New DataSet
            ' The table name carries Node_ID, and the same name is used to pick the table for the
            ' grid.
            FlaggridAdapter.Fill(FlaggridDataSet, "SKSalP" & Node_ID)
            ' Clearing DataSource first makes the grid rebind even when the new source has the
            ' same shape.
            .DataSource = Nothing
            .DataSource = FlaggridDataSet.Tables("SKSalP" & Node_ID)
            .Refresh()
        End With

        ' Cancelling here leaves the grid loaded but prints nothing and resets no totals.
        If SKPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        SKPrintB.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
        ' Empty or non-numeric input makes Val return 0, which falls back to one copy.
        Dim PrintCopy As Integer = Val(InputBox("Enter the No of Copys", , ))
        If Val(PrintCopy) <= 0 Then PrintCopy = 1
        SKPrintB.PrinterSettings.Copies = PrintCopy
        SKPrintB.DefaultPageSettings.Landscape = False


        DeliveryChallon = False
        ' Answering No skips printing entirely. DeliveryChallon stays False on both paths.
        If MsgBox("Do You Want ORIGINAL Print", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "M.Anand") = vbYes Then
            PrnHead = "ORIGINAL"
            TotAmountB = 0
            TotPiecesB = 0
            AmountB = 0
            TaxB = 0
            TotQty = 0 : TotWt = 0 : TotMc = 0 : TotPureWt = 0
            PrnLine = 1
            PrintedLine = 0
            PresentLine = 0
            SKPrintB.Print()
        End If

    End Sub
End Class
