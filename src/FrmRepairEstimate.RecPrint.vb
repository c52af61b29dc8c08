' Reprints a repair-estimate bill from a five-line header file, SupSalPrint.txt, whose lines give
' the reference number, receipt/issue number, bill type, year control and date, each taken from
' after the line's first colon. RecPrint uses these values to load two grids. DataColl gets
' payment totals from the collection table, and DataSalView gets delivered items from
' JewelOrderEst. It then turns the LS and RO collection rows into discount and round-off. In laser
' mode it marks sales or purchase from the grid rows and sends SKPrint to a chosen printer.
' Otherwise it writes a text bill to SKBill.txt through CompanyHead and a details routine chosen
' by company code. Print values stay in form-level fields such as PrnRefNo, PrnBillNo,
' PrnDiscount, SALES and StartLine, because those print calls take no arguments.
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Partial Public Class FrmRepairEstimate
    Inherits System.Windows.Forms.Form

#Region "Printing Records"

    ''' <summary>
    ''' The steps run in a fixed order: choose the print mode, read the header file, fill the two
    ''' grids, compute discount and round-off, then print. The grids must be filled before printing
    ''' because the laser branch reads DataSalView rows.
    ''' </summary>
    Private Sub RecPrint()
        Dim SelectStr As String = ""
        Dim CmAd As SqlDataAdapter
        Dim ConPrint As SqlConnection
        Dim Ds As DataSet
        Dim RDR As SqlDataReader
        ' LazerPrint is set to False on every call. Four company codes force laser mode. The long
        ' list in the next ElseIf keeps text mode without asking, and any other code gets a Yes/No
        ' prompt.
        LazerPrint = False
        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
            LazerPrint = True
        ElseIf UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then
        ElseIf MsgBox("Do You Want Lazer Print", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "R.Anand") = MsgBoxResult.Yes Then
            ' Only a Yes answer at the prompt turns on laser mode; No leaves the False set above.
            LazerPrint = True
        End If

        Dim PrnDate As Date
        Dim ddate As Date
        Dim PrnRefNumber, PrnRecIssNo, PrnAmt, TPurAmount, TRepAmount, PrnDis, PrnRnd, PrnTaxAmt As Double
        Dim RecIssArr(5) As String

        ' PrnAmt, PrnTaxAmt, PrnRnd and PrnDis are zeroed on both lines, so the only extra work on
        ' the second line is clearing TRepAmount.
        PrnAmt = 0 : PrnTaxAmt = 0 : PrnRnd = 0 : PrnDis = 0 : TPurAmount = 0
        PrnAmt = 0 : PrnTaxAmt = 0 : PrnRnd = 0 : PrnDis = 0 : TRepAmount = 0

        ' Channel 1 is opened read-only. If the file is missing, the call raises an error before
        ' anything is queried.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
        Dim Indx As Integer = 0
        Dim YrCon As String = ""
        SALES = False : PURCHASE = False
        Do While Not EOF(1)
            Indx = Indx + 1
            ap = LineInput(1)
            If Indx = 1 Then
                ' The text after the colon is converted to Double here, and PrnRefNo keeps a copy
                ' for the print routines.
                PrnRefNumber = Mid(ap, InStr(1, ap, ":") + 1)
                PrnRefNo = PrnRefNumber
            ElseIf Indx = 2 Then
                PrnRecIssNo = Mid(ap, InStr(1, ap, ":") + 1)
                PrnBillNo = PrnRecIssNo
            ElseIf Indx = 3 Then
                PrnBillType = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf Indx = 4 Then
                YrCon = Mid(ap, InStr(1, ap, ":") + 1) : PrnYearControl = YrCon
            ElseIf Indx = 5 Then
                ' The date text is parsed with the current culture. ddate is re-parsed from its
                ' dd/MMM/yyyy form, and the same form is used in every query's date filter.
                PrnDate = Mid(ap, InStr(1, ap, ":") + 1) : ddate = PrnDate.ToString("dd/MMM/yyyy") : PrnBillDate = CDate(Mid(ap, InStr(1, ap, ":") + 1)).ToString("dd/MMM/yyyy")
            End If
        Loop : FileClose(1)

        ' One table name is shared by the item query and by the sales existence check built later.
        Dim RepTableUrd As String = " JewelOrderEst"

        ' Sums collection amounts per RecIss and flag, and labels each group with its Flag
        ' description from MAINDB. RO and LS are left out here because they are read separately
        ' below as round-off and discount. The year control has its quotes doubled before it goes
        ' into the SQL text.
        SelectStr = "select sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag where flag=c.flag COLLATE Latin1_General_CI_AI) Details from collection C where refno=" & Val(PrnRefNumber) & " and RecIssNo=" & Val(PrnRecIssNo) & " and yearcontrol='" & Replace(Trim(YrCon), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & ddate.ToString("dd/MMM/yyyy") & "' and flag not in('RO','LS','S','T') group By RecIss,Flag Order by Details "

        ' Each query opens its own connection from TranStr and closes it right after Fill, so the
        ' DataSet holds the rows offline.
        ConPrint = New SqlConnection : ConPrint.ConnectionString = TranStr : ConPrint.Open()
        CmAd = New SqlDataAdapter(SelectStr, ConPrint)
        Ds = New DataSet
        ' The table name is suffixed with Node_ID, and the binding below looks it up by the same
        ' name.
        CmAd.Fill(Ds, "SKOnlColView" & Node_ID)
        ConPrint.Close()

        Dim styCol As DataGridViewCellStyle
        ' The style object belongs to the grid, so the changes apply directly; setting styCol to
        ' Nothing only drops the local reference.
        styCol = Me.DataColl.ColumnHeadersDefaultCellStyle
        styCol.Alignment = DataGridViewContentAlignment.TopLeft
        styCol.Font = New Font(styCol.Font.FontFamily, 10, styCol.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        styCol = Nothing
        Dim stycel2 = Me.DataColl.DefaultCellStyle
        stycel2.Font = New Font(stycel2.Font.FontFamily, 10, stycel2.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        stycel2 = Nothing

        ' DataSource is cleared before rebinding so the columns regenerate from the new table.
        ' Columns 0 to 3 follow the query's order: Amounts, RecIss, Flags (hidden) and Details.
        With Me.DataColl
            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = Ds.Tables("SKOnlColView" & Node_ID)
            .Refresh()
            .Columns(0).Width = 100
            .Columns(1).Width = 35
            .Columns(2).Visible = False
            .Columns(3).Width = 200
            .FirstDisplayedScrollingRowIndex = .RowCount - 1
        End With

        ' Each correlated subquery takes one value from the first matching JewelRepairSmithEst
        ' row, matched on the delivery bill, ref and date plus StoneLine. RecIss is flipped in the
        ' output: a stored 'R' shows as 'I' and anything else as 'R'. ItemName comes from Category
        ' when the stored RecIss is 'I', and from SubProduct otherwise.
        SelectStr = "select C.TagGrsWeight," & _
                    "(Select top 1 TagGrsWeight from JewelRepairSmithEst where BillNo=C.DeliveryBillNo and RefNo=C.DeliveryRefNo and RDate=C.DeliveryDate and isnull(de,'')<>'Y' and StoneLine=C.StoneLine) TagGrsWeight1," & _
                    "(Select top 1 MakCharge from JewelRepairSmithEst where BillNo=C.DeliveryBillNo and RefNo=C.DeliveryRefNo and RDate=C.DeliveryDate and isnull(de,'')<>'Y' and StoneLine=C.StoneLine) MakCharge1," & _
                    "(Select top 1 Discount from JewelRepairSmithEst where BillNo=C.DeliveryBillNo and RefNo=C.DeliveryRefNo and RDate=C.DeliveryDate and isnull(de,'')<>'Y' and StoneLine=C.StoneLine) Discount1," & _
                    "(Select top 1 Wastage from JewelRepairSmithEst where BillNo=C.DeliveryBillNo and RefNo=C.DeliveryRefNo and RDate=C.DeliveryDate and isnull(de,'')<>'Y' and StoneLine=C.StoneLine) Wastage1," & _
                    "(Select top 1 Rate from JewelRepairSmithEst where BillNo=C.DeliveryBillNo and RefNo=C.DeliveryRefNo and RDate=C.DeliveryDate and isnull(de,'')<>'Y' and StoneLine=C.StoneLine) Rate1," & _
                    "(Select top 1 LessWeight from JewelRepairSmithEst where BillNo=C.DeliveryBillNo and RefNo=C.DeliveryRefNo and RDate=C.DeliveryDate and isnull(de,'')<>'Y' and StoneLine=C.StoneLine) LessWeight1," & _
                    "(Select top 1 Total from JewelRepairSmithEst where BillNo=C.DeliveryBillNo and RefNo=C.DeliveryRefNo and RDate=C.DeliveryDate and isnull(de,'')<>'Y' and StoneLine=C.StoneLine) Amt," & _
                    "(Select top 1 PC from JewelRepairSmithEst where BillNo=C.DeliveryBillNo and RefNo=C.DeliveryRefNo and RDate=C.DeliveryDate and isnull(de,'')<>'Y' and StoneLine=C.StoneLine) Pc1," & _
                    "(Select top 1 NetWeight from JewelRepairSmithEst where BillNo=C.DeliveryBillNo and RefNo=C.DeliveryRefNo and RDate=C.DeliveryDate and isnull(de,'')<>'Y' and StoneLine=C.StoneLine) NetWeights," & _
                    "(Select SubShName from " & MAINDB & ".dbo.SubProduct where SubCode=C.SubCode)SubShName,Null ProName," & _
                    "(Select SubProName from " & MAINDB & ".dbo.SubProduct where SubCode=C.SubCode)SubProName," & _
                    "(case when reciss='I' then " & _
                    "(select Top 1 CategoryName from " & MAINDB & ".Dbo.Category where categorycode=C.categorycode COLLATE Latin1_General_CI_AI) " & _
                    "else (select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=C.SubCode) end) ItemName,TagId,C.Pieces,Weight,NetWeight,Rate,Amount," & _
                    "C.Tax,Total,DiaWtCt,StnWt,DiamondAmt,StoneAmt,BillType,(case when RecIss='R' then 'I' else 'R' end) RecIss,C.Purity,Wastage,LessWeight,MakCharge,HM,Others,WasFix,WasGm," & _
                    "WasPcs,WasPer,McFix,McGm,McPcs,McPer,HMFix,HMGm,HMPcs,HMPer,GRate,SRate,OpenCloseSet," & _
                    "TCusCode,Remarks,Discount,C.Metal," & _
                    "(select top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator where Oper_Code=C.SalesMan) SalesMans from " & RepTableUrd & " C " & _
                    "where Deliveryrefno=" & Val(PrnRefNumber) & " and DeliveryNo=" & Val(PrnRecIssNo) & " and Deliveryyearcontrol='" & Replace(Trim(YrCon), "'", "''") & "' and " & _
                    "isnull(de,'')<>'Y' and Deliverydate='" & ddate.ToString("dd/MMM/yyyy") & "' Order by RecIss,StoneLine "

        Dim CmAd1 As SqlDataAdapter
        Dim ConPrint1 As SqlConnection
        Dim Ds1 As DataSet

        ConPrint1 = New SqlConnection : ConPrint1.ConnectionString = TranStr : ConPrint1.Open()
        CmAd1 = New SqlDataAdapter(SelectStr, ConPrint1)
        Ds1 = New DataSet
        CmAd1.Fill(Ds1, "SKOnlSalView" & Node_ID)
        ConPrint1.Close()

        styCol = Me.DataSalView.ColumnHeadersDefaultCellStyle
        styCol.Alignment = DataGridViewContentAlignment.TopLeft
        styCol.Font = New Font(styCol.Font.FontFamily, 10, styCol.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        styCol = Nothing
        Dim styCel3 = Me.DataSalView.DefaultCellStyle
        styCel3.Font = New Font(styCel3.Font.FontFamily, 10, styCel3.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        styCel3 = Nothing

        With Me.DataSalView
            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = Nothing
            .DataSource = Ds1.Tables("SKOnlSalView" & Node_ID)
            .Refresh()
            ' Column 0 is TagGrsWeight, the first column of the item query.
            .Columns(0).Width = 250
            .FirstDisplayedScrollingRowIndex = .RowCount - 1
        End With

        ' Totals are reset here so values from an earlier print of another bill are not carried
        ' into this one.
        PrnAmount = 0 : PrnTax = 0 : PrnTotal = 0 : PrnDiscount = 0 : PrnRndOff = 0
        PrnSGrsWt = 0 : PrnSNetWt = 0 : PrnSLessWt = 0 : PrnSQty = 0
        PrnPGrsWt = 0 : PrnPNetWt = 0 : PrnPLessWt = 0 : PrnPQty = 0

        ' Uses the same grouping as the grid query but keeps only LS and RO. A receipt ('R') keeps
        ' its sign and an issue is negated; for example, an LS issue of 50 gives PrnDiscount =
        ' -50. Each row assigns rather than adds, so the last row read for a flag sets the value.
        SelectStr = "select sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag where flag=c.flag COLLATE Latin1_General_CI_AI) Details from collection C where refno=" & Val(PrnRefNumber) & " and RecIssNo=" & Val(PrnRecIssNo) & " and yearcontrol='" & Replace(Trim(YrCon), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & ddate.ToString("dd/MMM/yyyy") & "' and flag in('LS','RO') group By RecIss,Flag Order by Details "
        RDR = SKDATA(SelectStr, TranCon)
        Do While RDR.Read
            If UCase(Trim(RDR("flags") & "")) = "LS" Then
                If UCase(Trim(RDR("RecIss") & "")) = "R" Then
                    PrnDiscount = Val(RDR("amounts") & "")
                Else
                    PrnDiscount = Val(RDR("amounts") & "") * -1
                End If
            ElseIf UCase(Trim(RDR("flags") & "")) = "RO" Then
                If UCase(Trim(RDR("RecIss") & "")) = "R" Then
                    PrnRndOff = Val(RDR("amounts") & "")
                Else
                    PrnRndOff = Val(RDR("amounts") & "") * -1
                End If
            End If
        Loop

        ' This query is only a row-exists test. In text mode, any delivered row means a sales bill
        ' is printed.
        SelectStr = "select refno from " & RepTableUrd & " C where Deliveryrefno=" & Val(PrnRefNumber) & " and DeliveryNo=" & Val(PrnRecIssNo) & " and Deliveryyearcontrol='" & Replace(Trim(YrCon), "'", "''") & "' and isnull(de,'')<>'Y' and Deliverydate='" & ddate.ToString("dd/MMM/yyyy") & "' "


        TotSalesAmount = 0 : TotPurchaseAmount = 0
        If LazerPrint = True Then
            StartLine = 0
            With DataSalView
                ' The loop stops at RowCount - 2, so the grid's last row is left out; with 4 rows,
                ' indexes 0 to 2 are read. RecIss was flipped by the query, so a stored 'R'
                ' appears as 'I' here and counts as sales.
                For I As Integer = StartLine To .RowCount - 2
                    If UCase(Trim(.Item("RecIss", I).Value & "")) <> "R" Then
                        SALES = True : SalesP = True
                    Else
                        PURCHASE = True : PurchaseP = True
                    End If
                Next
            End With
            StartLine = 0
            ' Cancelling the dialog ends the method with nothing printed, though SALES and
            ' PURCHASE are already set.
            If SKPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
            ' Copies is forced to 1 whatever the dialog returned.
            SKPrint.PrinterSettings.Copies = 1
            SKPrint.Print()
        Else
            '==================Sales Print ==========================
            RDR = SKDATA(SelectStr, TranCon)
            ' Finding at least one delivered row is enough to treat the bill as a sales bill.
            If RDR.Read = True Then
                SALES = True
                StartLine = 0

                If LazerPrint = False Then
                    ' SKBill.txt is opened for output on channel 1, which replaces any earlier
                    ' contents; CompanyHead and the details routine are then called.
                    FileOpen(1, SKCurDir & "\SKBill.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                    CompanyHead()
                    ' The company code picks the details layout: the AEJ12 group, the SRRD0 group,
                    ' or the default DetailsPrint.
                    If UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Then
                        DetailsPrintAEJ12()
                    ElseIf UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRE0" Then
                        DetailsPrintSRRD0()
                    Else
                        DetailsPrint()
                    End If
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

            ' A purchase bill exists when the sales table has a receipt row ('R') for the same
            ' ref, number, year and date.
            SelectStr = "select refno from sales C where refno=" & Val(PrnRefNumber) & " and RecIssNo=" & Val(PrnRecIssNo) & " and yearcontrol='" & Replace(Trim(YrCon), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & ddate.ToString("dd/MMM/yyyy") & "'  and reciss='R' "
            '==================Purchase Print==================================
            RDR = SKDATA(SelectStr, TranCon)
            If RDR.Read Then
                PrnAmount = 0 : PrnTax = 0 : PrnTotal = 0
                PURCHASE = True
                PrnTax = 0
                ' When a sales bill has already been written, discount and round-off are cleared
                ' so they appear only on the sales bill.
                If SALES = True Then
                    PrnDiscount = 0 : PrnRndOff = 0
                End If

                StartLine = 0
                If LazerPrint = False Then
                    ' The message pauses the user before SKBill.txt is reopened for output and
                    ' overwritten with the purchase bill.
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

#End Region

End Class
