' Prints one repair-smith bill chosen by the contents of SupSalPrint.txt. RecPrint first decides
' whether to print to a laser printer, then reads the bill keys from that file. It loads the
' collection rows and item rows for those keys into the DataColl and DataSalView grids, and
' derives discount and round-off from the collection table. Finally it either prints through the
' SKPrint dialog or writes SKBill.txt via CompanyHead and DetailsPrint. The Prn* fields, SALES,
' PURCHASE and StartLine are set here before either print path runs, so they must be reset and
' filled in this order.
Imports MANTRA.MFS100
Imports System.Drawing.Image
Imports System.Drawing.Imaging
Imports C1.Win.C1BarCode
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Drawing.Text
Imports System.Management
Imports System.Random
Partial Public Class FrmRepairSmithIssueMulty
    Inherits System.Windows.Forms.Form

    Private Sub RecPrint()
        LazerPrint = False
        ' Codes in the first two groups leave LazerPrint False without asking, SRRC7 and SRRD4
        ' force it True, and every other code prompts the user.
        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then

        ElseIf UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then
        ElseIf UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Then
            LazerPrint = True
        Else
            If MsgBox("Do You Want Lazer Print", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "R.Anand") = MsgBoxResult.Yes Then
                LazerPrint = True
            End If
        End If
        Dim MyBillDate As Date
        Dim sSql As String = ""
        Dim M As Integer
        Dim RefNo As Double
        Dim BillNo As Double
        Dim YearControl As String
        ' The file is read as "label:value" lines, taking the text after the first colon. Only the
        ' first five lines are used and later ones are ignored. For "RefNo:125", InStr finds the
        ' colon at 6, so Mid from 7 gives "125" and RefNo becomes 125. A line with no colon makes
        ' InStr return 0, so the whole line is converted, and CDbl or CDate throws on non-numeric
        ' or non-date text.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
        ' SALES and PURCHASE are cleared for each call; the branches below set them again.
        M = 0 : YearControl = "" : SALES = False : PURCHASE = False
        Do While Not EOF(1)
            M = M + 1
            ap = LineInput(1)
            If M = 1 Then
                RefNo = CDbl(Mid(ap, InStr(1, ap, ":") + 1)) : PrnRefNo = RefNo
            ElseIf M = 2 Then
                BillNo = CDbl(Mid(ap, InStr(1, ap, ":") + 1)) : PrnBillNo = CStr(BillNo)
            ElseIf M = 3 Then
                PrnBillType = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf M = 4 Then
                YearControl = Mid(ap, InStr(1, ap, ":") + 1) : PrnYearControl = YearControl
            ElseIf M = 5 Then
                ' Formatting to dd/MMM/yyyy and parsing back drops any time part, so the rdate
                ' comparisons in the queries match on the day alone.
                MyBillDate = CDate(CDate(Mid(ap, InStr(1, ap, ":") + 1)).ToString("dd/MMM/yyyy"))
                PrnBillDate = CDate(Mid(ap, InStr(1, ap, ":") + 1)).ToString("dd/MMM/yyyy")
            End If
        Loop
        FileClose(1)
        Dim MainTab As String = " JewelRepairSmith"
        ' The query sums payments per RecIss and flag. LS and RO are excluded here because they
        ' are read separately below as discount and round-off, and S and T are excluded as well.
        sSql = "select sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag where flag=c.flag COLLATE Latin1_General_CI_AI) Details from collection C where refno=" & Val(RefNo) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & MyBillDate.ToString("dd/MMM/yyyy") & "' and flag not in('RO','LS','S','T') group By RecIss,Flag Order by Details "
        Dim conColl As New SqlConnection
        conColl.ConnectionString = TranStr
        conColl.Open()
        Dim adapColl As SqlDataAdapter
        adapColl = New SqlDataAdapter(sSql, conColl)
        ' The table name carries Node_ID, so it differs between nodes.
        Dim dsColl As New DataSet : adapColl.Fill(dsColl, "SKOnlColView" & Node_ID)
        conColl.Close()
        With DataColl.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            .Font = New System.Drawing.Font(.Font.FontFamily, 10, .Font.Style Or System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        End With
        With DataColl.DefaultCellStyle
            .Font = New System.Drawing.Font(.Font.FontFamily, 10, .Font.Style Or System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        End With
        With DataColl
            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = dsColl.Tables("SKOnlColView" & Node_ID)
            .Refresh()
            ' Column indexes follow the select order: Amounts, RecIss, Flags (hidden), Details.
            .Columns(0).Width = 100
            .Columns(1).Width = 35
            .Columns(2).Visible = False
            .Columns(3).Width = 200
            .FirstDisplayedScrollingRowIndex = .RowCount - 1
        End With

        ' RecIss is flipped in the output, so a stored 'R' shows as 'I' and the reverse. ItemName
        ' comes from Category for stored 'R' rows and from SubProduct otherwise. The rows are
        ' ordered by stored RecIss, then StoneLine.
        sSql = "select DueDate,(case when reciss='R' then (select Top 1 CategoryName from " & MAINDB & ".Dbo.Category where categorycode=C.categorycode COLLATE Latin1_General_CI_AI) else (select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=C.SubCode) end) ItemName,TagId,Pieces,Weight,NetWeight,Rate,Amount,Tax,Total,DiaWtCt,StnWt,DiamondAmt,StoneAmt,BillType,(case when RecIss='R' then 'I' else 'R' end) RecIss,Purity,Wastage,LessWeight,MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,HMFix,HMGm,HMPcs,HMPer,GRate,SRate,OpenCloseSet,CusCode TCusCode,Remarks,Discount,Metal,(select top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator where Oper_Code=C.SalesMan) SalesMans from " & MainTab & " C where refno=" & Val(RefNo) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & MyBillDate.ToString("dd/MMM/yyyy") & "' Order by RecIss,StoneLine "
        Dim ConSalView As New SqlConnection
        ConSalView.ConnectionString = TranStr
        ConSalView.Open()
        Dim AdapSalView As SqlDataAdapter
        AdapSalView = New SqlDataAdapter(sSql, ConSalView)
        Dim DsOnlPrint As New DataSet : AdapSalView.Fill(DsOnlPrint, "SKOnlSalView" & Node_ID)
        ConSalView.Close()
        With DataSalView.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            .Font = New System.Drawing.Font(.Font.FontFamily, 10, .Font.Style Or System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        End With
        With DataSalView.DefaultCellStyle
            .Font = New System.Drawing.Font(.Font.FontFamily, 10, .Font.Style Or System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        End With
        With DataSalView
            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = Nothing
            .DataSource = DsOnlPrint.Tables("SKOnlSalView" & Node_ID)
            .Refresh()
            .Columns(0).Width = 250
            .FirstDisplayedScrollingRowIndex = .RowCount - 1
        End With
        ' The print totals are zeroed before the discount and round-off are read and before any
        ' print routine runs.
        PrnAmount = 0.0 : PrnTax = 0.0 : PrnTotal = 0.0 : PrnDiscount = 0 : PrnRndOff = 0 : PrnSGrsWt = 0.0 : PrnSNetWt = 0.0 : PrnSLessWt = 0.0 : PrnSQty = 0.0
        PrnPGrsWt = 0.0 : PrnPNetWt = 0.0 : PrnPLessWt = 0.0 : PrnPQty = 0.0
        sSql = "select sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag where flag=c.flag COLLATE Latin1_General_CI_AI) Details from collection C where refno=" & Val(RefNo) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & MyBillDate.ToString("dd/MMM/yyyy") & "' and flag in('LS','RO') group By RecIss,Flag Order by Details "
        Dim RsCollect As SqlDataReader
        RsCollect = SKDATA(sSql, TranCon)
        ' LS becomes PrnDiscount and RO becomes PrnRndOff. The value is positive when RecIss is R
        ' and negated otherwise, so an issued LS of 50 gives -50. Each flag's value is assigned,
        ' not added, so a later row for the same flag overwrites an earlier one.
        Do While RsCollect.Read
            If UCase(Trim(RsCollect!flags & "")) = "LS" Then
                If UCase(Trim(RsCollect!RecIss & "")) = "R" Then
                    PrnDiscount = Val(RsCollect!amounts & "")
                Else
                    PrnDiscount = Val(RsCollect!amounts & "") * -1
                End If
            ElseIf UCase(Trim(RsCollect!flags & "")) = "RO" Then
                If UCase(Trim(RsCollect!RecIss & "")) = "R" Then
                    PrnRndOff = Val(RsCollect!amounts & "")
                Else
                    PrnRndOff = Val(RsCollect!amounts & "") * -1
                End If
            End If
        Loop
        ' This query only tests whether the bill has item rows; it is used in the non-laser
        ' branch.
        sSql = "select refno from " & MainTab & " C where refno=" & Val(RefNo) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & MyBillDate.ToString("dd/MMM/yyyy") & "' "
        TotSalesAmount = 0.0 : TotPurchaseAmount = 0.0
        If LazerPrint = True Then
            StartLine = 0
            With DataSalView
                ' The loop stops at RowCount - 2, so the last grid row is not examined. The RecIss
                ' column here holds the flipped value, so a displayed "R" marks a row stored as
                ' issued.
                For RowCount As Integer = StartLine To .RowCount - 2
                    If UCase(Trim(.Item("RecIss", RowCount).Value & "")) = "R" Then
                        SALES = True : SalesP = True
                    Else
                        PURCHASE = True : PurchaseP = True
                    End If
                Next
            End With
            StartLine = 0
            ' Cancelling the dialog leaves the method without printing.
            If SKPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
            SKPrint.PrinterSettings.Copies = 1
            ' The print job goes to the printer picked in the dialog, with one copy.
            SKPrint.Print()
        Else
            ' A readable first row means the bill has item rows, and it is then written as the
            ' sales part.
            RsCollect = SKDATA(sSql, TranCon)
            If RsCollect.Read = True Then
                SALES = True
                StartLine = 0
                If LazerPrint = False Then
                    ' File number 1 is free again after the earlier FileClose. Output mode
                    ' overwrites SKBill.txt, which CompanyHead and DetailsPrint then fill.
                    FileOpen(1, SKCurDir & "\SKBill.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                    CompanyHead()
                    DetailsPrint()
                Else
                    StartLine = 0
                    SKPrintDialog.ShowDialog()
                    SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
                    SKPrint.PrinterSettings.Copies = 1
                    SKPrint.Print()
                End If
            Else
                SALES = False
            End If
            ' This second check looks in the sales table for received rows of the same bill. If
            ' one exists, the purchase part is written.
            sSql = "select refno from sales C where refno=" & Val(RefNo) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & MyBillDate.ToString("dd/MMM/yyyy") & "'  and reciss='R' "
            RsCollect = SKDATA(sSql, TranCon)
            If RsCollect.Read = True Then
                ' In a single-line If, every colon-separated statement after Then belongs to it.
                ' So both PrnDiscount and PrnRndOff are zeroed only when SALES was set, which
                ' keeps the discount and round-off from being printed twice.
                PrnAmount = 0.0 : PrnTax = 0.0 : PrnTotal = 0.0 : PURCHASE = True : PrnTax = 0.0 : If SALES = True Then PrnDiscount = 0 : PrnRndOff = 0
                StartLine = 0
                If LazerPrint = False Then
                    ' The message pauses before SKBill.txt is reopened for output and rewritten
                    ' with the purchase part.
                    MsgBox("Purchase Print Wait")
                    FileOpen(1, SKCurDir & "\SKBill.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                    CompanyHead()
                    DetailsPrint()
                Else
                    Exit Sub
                End If
            End If
        End If
    End Sub
End Class
