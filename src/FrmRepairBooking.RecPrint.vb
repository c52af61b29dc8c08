' Reprints a saved bill: it reads the bill's reference, bill number, type, year and date from
' SupSalPrint.txt, then fills two grids and a set of Prn* fields from the database. The collection
' summary goes into DataColl and the item lines go into DataSalView. Discount and round-off come
' from a separate collection query and are signed by receipt or issue. compcode, or the user's
' answer to a prompt, decides the output path. Laser printing sends SKPrint or SKPrint1 to a
' chosen printer; otherwise SKBill.txt is written through CompanyHead and DetailsPrint, once for
' sales rows and again for purchase rows.
Imports System.Data.SqlClient
Partial Public Class FrmRepairBooking
    Inherits System.Windows.Forms.Form

    Private Sub RecPrint()
        ' Reset on every call so the previous bill's choice does not carry over; the first two
        ' branches below are empty, so those company codes stay non-laser without asking.
        LazerPrint = False
        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
        ElseIf UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" _
            Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" _
            Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then
        ElseIf UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
            ' Codes in this branch and the next force laser printing; any code not listed in the
            ' chain asks the user, and a No answer leaves it False.
            LazerPrint = True
        ElseIf UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Then
            LazerPrint = True
        ElseIf MsgBox("Do You Want Lazer Print", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "P.Arjun") = MsgBoxResult.Yes Then
            LazerPrint = True
        End If
        Dim Namelist1, Idquery1 As String
        Namelist1 = ""
        Dim RecNarrationLine(5) As String
        Dim tot, grstot As Double
        grstot = 0
        Dim gsdis, servicetax, grandtotal, roff As Double
        gsdis = 0
        servicetax = 0
        grandtotal = 0
        tot = 0
        grstot = 0
        gsdis = 0
        servicetax = 0
        grandtotal = 0
        roff = 0
        ' Only the first five lines are used, each read as a label and a value, keeping the text
        ' after the first colon. If a line has no colon, InStr gives 0 and Mid starts at 1, so the
        ' whole line is taken. A line of "RefNo:125" sets rvis to 125.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
        Dim nol As Integer = 0
        Dim yearvis, rectra As String
        Dim rvis, billvis As Double
        Dim rdate As Date
        yearvis = ""
        SALES = False
        PURCHASE = False
        Do While Not EOF(1)
            nol = nol + 1
            ap = LineInput(1)
            If nol = 1 Then
                ' rvis and billvis are Doubles, so a value that is not numeric fails here.
                rvis = Mid(ap, InStr(1, ap, ":") + 1)
                PrnRefNo = rvis
            ElseIf nol = 2 Then
                billvis = Mid(ap, InStr(1, ap, ":") + 1)
                PrnBillNo = billvis
            ElseIf nol = 3 Then
                rectra = Mid(ap, InStr(1, ap, ":") + 1)
                PrnBillType = rectra
            ElseIf nol = 4 Then
                yearvis = Mid(ap, InStr(1, ap, ":") + 1)
                PrnYearControl = yearvis
            ElseIf nol = 5 Then
                Dim fasprndtis As Date = Mid(ap, InStr(1, ap, ":") + 1)
                ' Formatting to dd/MMM/yyyy and parsing back drops any time part, so rdate matches
                ' a date-only rdate column in the queries below.
                rdate = CDate(fasprndtis.ToString("dd/MMM/yyyy"))
                PrnBillDate = CDate(Mid(ap, InStr(1, ap, ":") + 1)).ToString("dd/MMM/yyyy")
            End If
        Loop
        ' Frees file number 1 so the same number can be opened again for SKBill.txt later.
        FileClose(1)
        ' The leading space is needed because this name is concatenated directly after "from" in
        ' the queries.
        Idquery1 = " JewelOrder"
        ' Sums collection amounts per RecIss and flag for this one bill, skipping rows with
        ' de='Y'. LS and RO rows are left out because they are read separately into discount and
        ' round-off. Single quotes in the year are doubled before being placed in the quoted
        ' literal.
        Namelist1 = "select sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag where flag=c.flag COLLATE Latin1_General_CI_AI) Details from collection C where refno=" & Val(rvis) & " and RecIssNo=" & Val(billvis) & " and yearcontrol='" & Replace(Trim(yearvis), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & rdate.ToString("dd/MMM/yyyy") & "' and flag not in('RO','LS','S','T') group By RecIss,Flag Order by Details "

        Dim DupcheckConn As New SqlConnection
        DupcheckConn.ConnectionString = TranStr
        DupcheckConn.Open()
        Dim DupcheckAdapter As New SqlDataAdapter(Namelist1, DupcheckConn)
        Dim DupcheckSet As New DataSet
        DupcheckAdapter.Fill(DupcheckSet, "SKOnlColView" & Node_ID)
        DupcheckConn.Close()
        With DataColl.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With
        With DataColl.DefaultCellStyle
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With
        With DataColl
            ' Clearing the source first lets the grid rebuild its columns from the new table.
            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = DupcheckSet.Tables("SKOnlColView" & Node_ID)
            .Refresh()
            ' Column indexes follow the select order: Amounts, RecIss, Flags (hidden), then the
            ' flag description.
            .Columns(0).Width = 100
            .Columns(1).Width = 35
            .Columns(2).Visible = False
            .Columns(3).Width = 200
            .FirstDisplayedScrollingRowIndex = .RowCount - 1
        End With
        ' ItemName comes from Category for issue rows and from SubProduct otherwise. The RecIss
        ' column is returned flipped, so a stored 'R' shows as 'I' and anything else shows as 'R'.
        ' The laser branch below tests this flipped value. Rows are ordered by the stored RecIss,
        ' then StoneLine.
        Namelist1 = "select DueDate,(case when reciss='I' then (select Top 1 CategoryName from " & MAINDB & ".Dbo.Category where categorycode=C.categorycode COLLATE Latin1_General_CI_AI) else (select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=C.SubCode) end) ItemName,TagId,Pieces,Weight,NetWeight,Rate,Amount,Tax,Total,DiaWtCt,StnWt,DiamondAmt,StoneAmt,BillType,(case when RecIss='R' then 'I' else 'R' end) RecIss,Purity,Wastage,LessWeight,MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,HMFix,HMGm,HMPcs,HMPer,GRate,SRate,OpenCloseSet,TCusCode,Remarks,Discount,Metal,(select top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator where Oper_Code=C.SalesMan) SalesMans from " & Idquery1 & " C where refno=" & Val(rvis) & " and RecIssNo=" & Val(billvis) & " and yearcontrol='" & Replace(Trim(yearvis), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & rdate.ToString("dd/MMM/yyyy") & "' Order by RecIss,StoneLine "

        Dim DupcheckConn1 As New SqlConnection
        DupcheckConn1.ConnectionString = TranStr
        DupcheckConn1.Open()
        Dim DupcheckAdapter1 As New SqlDataAdapter(Namelist1, DupcheckConn1)
        Dim DupcheckSet1 As New DataSet
        DupcheckAdapter1.Fill(DupcheckSet1, "SKOnlSalView" & Node_ID)
        DupcheckConn1.Close()
        With DataSalView.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With
        With DataSalView.DefaultCellStyle
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With
        With DataSalView
            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = Nothing
            .DataSource = DupcheckSet1.Tables("SKOnlSalView" & Node_ID)
            .Refresh()
            ' Column 0 is DueDate, the first selected column.
            .Columns(0).Width = 250
            .FirstDisplayedScrollingRowIndex = .RowCount - 1
        End With
        ' Totals and weights are zeroed before any print routine runs for this bill.
        PrnAmount = 0
        PrnTax = 0
        PrnTotal = 0
        PrnDiscount = 0
        PrnRndOff = 0
        PrnSGrsWt = 0
        PrnSNetWt = 0
        PrnSLessWt = 0
        PrnSQty = 0
        PrnPGrsWt = 0
        PrnPNetWt = 0
        PrnPLessWt = 0
        PrnPQty = 0
        Namelist1 = "select sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag where flag=c.flag COLLATE Latin1_General_CI_AI) Details from collection C where refno=" & Val(rvis) & " and RecIssNo=" & Val(billvis) & " and yearcontrol='" & Replace(Trim(yearvis), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & rdate.ToString("dd/MMM/yyyy") & "' and flag in('LS','RO') group By RecIss,Flag Order by Details "
        Dim orddr As SqlDataReader
        orddr = SKDATA(Namelist1, TranCon)
        Do While orddr.Read
            If UCase(Trim(orddr("flags") & "")) = "LS" Then
                If UCase(Trim((orddr("RecIss") & ""))) = "R" Then
                    PrnDiscount = Val(orddr("amounts") & "")
                Else
                    PrnDiscount = Val(orddr("amounts") & "") * -1
                End If
            ElseIf UCase(Trim(orddr("flags") & "")) = "RO" Then
                If UCase(Trim((orddr("RecIss") & ""))) = "R" Then
                    PrnRndOff = Val(orddr("amounts") & "")
                Else
                    PrnRndOff = Val(orddr("amounts") & "") * -1
                End If
            End If
        Loop
        ' This existence check on the item table is used only in the non-laser branch.
        Namelist1 = "select refno from " & Idquery1 & " C where refno=" & Val(rvis) & " and RecIssNo=" & Val(billvis) & " and yearcontrol='" & Replace(Trim(yearvis), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & rdate.ToString("dd/MMM/yyyy") & "' "
        TotSalesAmount = 0
        TotPurchaseAmount = 0
        If LazerPrint = True Then
            StartLine = 0
            With DataSalView
                ' The last grid row is not examined. A row showing flipped RecIss other than R
                ' (stored R) marks sales; a row showing R marks purchase.
                For A As Integer = StartLine To .RowCount - 2
                    If UCase(Trim(.Item("RecIss", A).Value & "")) <> "R" Then
                        SALES = True
                        SalesP = True
                    Else
                        PURCHASE = True
                        PurchaseP = True
                    End If
                Next
            End With
            ' This company list prints through SKPrint1 with a chosen copy count; every other
            ' laser case prints one copy through SKPrint. Cancelling the printer dialog leaves the
            ' method without printing.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" _
                  Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Then
                StartLine = 0
                If SKPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                SKPrint1.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName

                ' Val turns blank or non-numeric input into 0, which becomes 1 below, while "3"
                ' prints three copies.
                Dim Co As Integer = Val(InputBox("Enter The Copys", "P.Arjun", 1))
                If Co <= 0 Then
                    Co = 1
                End If
                SKPrint1.PrinterSettings.Copies = Co
                SKPrint1.Print()
            Else
                StartLine = 0
                If SKPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
                SKPrint.PrinterSettings.Copies = 1
                SKPrint.Print()
            End If
        Else
            ' Any matching item row means there is something to print, so the sales pass is
            ' written to SKBill.txt.
            orddr = SKDATA(Namelist1, TranCon)
            If orddr.Read Then
                SALES = True
                StartLine = 0
                If LazerPrint = False Then
                    ' Output mode creates or overwrites SKBill.txt, and CompanyHead and
                    ' DetailsPrint are called while file 1 is open.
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
            ' A second check looks in the sales table for receipt rows of the same bill; when one
            ' exists, a purchase pass follows.
            Namelist1 = "select refno from sales C where refno=" & Val(rvis) & " and RecIssNo=" & Val(billvis) & " and yearcontrol='" & Replace(Trim(yearvis), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & rdate.ToString("dd/MMM/yyyy") & "'  and reciss='R' "
            orddr = SKDATA(Namelist1, TranCon)
            If orddr.Read Then
                ' Amount, tax and total are cleared before the purchase pass.
                PrnAmount = 0
                PrnTax = 0
                PrnTotal = 0
                PURCHASE = True
                PrnTax = 0
                ' When a sales pass already ran, discount and round-off are zeroed before the
                ' purchase pass.
                If SALES = True Then
                    PrnDiscount = 0
                    PrnRndOff = 0
                End If
                StartLine = 0
                If LazerPrint = False Then
                    ' The message pauses before SKBill.txt is opened again in Output mode, which
                    ' replaces the sales pass's content with the purchase print.
                    MsgBox("Purchase Print Wait")
                    FileOpen(1, SKCurDir & "\SKBill.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                    CompanyHead()
                    DetailsPrint()
                Else
                End If
            End If
        End If

    End Sub
End Class
