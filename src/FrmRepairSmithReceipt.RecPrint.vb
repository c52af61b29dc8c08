' RecPrint reads a bill reference from SupSalPrint.txt, loads that bill's collection and
' repair-smith rows into the DataColl and DataSalView grids, and collects its discount and
' round-off amounts. It then prints the bill in one of two ways: on a printer through
' SKPrintDialog and SKPrint, or as a text bill in SKBill.txt built by CompanyHead and
' DetailsPrint. The Prn* fields, SALES, PURCHASE, StartLine and LazerPrint are form-level state,
' and they are all set here before any print call starts.
Imports System.IO.Ports
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid

Partial Public Class FrmRepairSmithReceipt
    Inherits System.Windows.Forms.Form

    Private Sub RecPrint()
        ' LazerPrint is reset first, so a choice made for an earlier bill does not carry over to
        ' this one.
        LazerPrint = False
        ' The first two company-code lists have empty branches, so those companies stay on text
        ' printing and are never asked. SRRC7 and SRRD4 are forced to laser printing, and every
        ' other code gets the Yes/No prompt.
        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
        ElseIf UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then
        ElseIf UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Then
            LazerPrint = True
        Else
            ' Only a Yes answer switches to laser; No leaves LazerPrint False.
            If MsgBox("Do You Want Lazer Print", vbYesNo + vbQuestion, "Jewel Billing") = vbYes Then LazerPrint = True
        End If
        Dim strsql As String = ""
        Dim apLines(5) As String
        Dim vAmount As Double = 0
        Dim vTax As Double = 0
        Dim vTotal As Double = 0
        Dim RRefNo As Double = 0
        Dim it As Double = 0
        Dim vWeight As Double
        Dim ilop As Integer
        Dim vBillType As String
        Dim vDefault As Double
        Dim ColBillNo As Double
        Dim YearCode As String
        Dim vDate As Date
        Dim SDate As Date
        Dim CyTran As SqlClient.SqlConnection
        Dim DaTran As SqlClient.SqlDataAdapter
        Dim DsTran As DataSet
        Dim CYSTran As SqlClient.SqlConnection
        Dim DASTran As SqlClient.SqlDataAdapter
        Dim DSSTran As DataSet
        Dim TagStrFilName As String
        Dim rsSales As SqlClient.SqlDataReader
        Dim vColor As Color

        vAmount = 0
        vTax = 0
        vTotal = 0
        RRefNo = 0
        vWeight = 0
        ' Only the first five lines of the file are used, and each value is the text after the
        ' first colon. For example, "RefNo:120" gives "120". A line with no colon makes InStr
        ' return 0, so Mid starts at 1 and the whole line is taken. Any lines after the fifth are
        ' read but ignored.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
        ilop = 0
        YearCode = ""
        SALES = False
        PURCHASE = False
        Do While Not EOF(1)
            ilop = ilop + 1
            ap = LineInput(1)
            If ilop = 1 Then
                ' The text is converted implicitly to Double here, so a non-numeric value throws
                ' an exception.
                vDefault = Mid(ap, InStr(1, ap, ":") + 1)
                PrnRefNo = vDefault
            ElseIf ilop = 2 Then
                ColBillNo = Mid(ap, InStr(1, ap, ":") + 1)
                PrnBillNo = ColBillNo
            ElseIf ilop = 3 Then
                vBillType = Mid(ap, InStr(1, ap, ":") + 1)
                PrnBillType = vBillType
            ElseIf ilop = 4 Then
                YearCode = Mid(ap, InStr(1, ap, ":") + 1)
                PrnYearControl = YearCode
            ElseIf ilop = 5 Then
                ' The date text is parsed into a Date. SDate is then rebuilt from its dd/MMM/yyyy
                ' string, which drops any time part, and later queries use that string as rdate.
                vDate = Mid(ap, InStr(1, ap, ":") + 1)
                SDate = vDate.ToString("dd/MMM/yyyy")
                vDate = Mid(ap, InStr(1, ap, ":") + 1)
                Me.PrnBillDate = vDate.ToString("dd/MMM/yyyy")
            End If
        Loop
        FileClose(1)
        TagStrFilName = " JewelRepairSmith"
        ' The fixed "and 1=2" condition makes this query return no rows. DataColl therefore gets
        ' only the four-column layout and no data.
        strsql = "select sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " + MAINDB + ".Dbo.Flag where flag=c.flag COLLATE Latin1_General_CI_AI) Details from collection C where refno=" & Val(vDefault) & " and RecIssNo=" & Val(ColBillNo) & " and yearcontrol='" & Replace(Trim(YearCode), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & SDate.ToString("dd/MMM/yyyy") & "' and flag not in('RO','LS','S','T') and 1=2 group By RecIss,Flag Order by Details "
        CyTran = New SqlClient.SqlConnection
        CyTran.ConnectionString = TranStr
        CyTran.Open()
        DaTran = New SqlClient.SqlDataAdapter(strsql, CyTran)
        DsTran = New DataSet
        ' The table name carries Node_ID, and the grid binding below looks the table up by this
        ' same name.
        DaTran.Fill(DsTran, "SKOnlColView" & Node_ID)
        CyTran.Close()


        With DataColl
            With .ColumnHeadersDefaultCellStyle
                .Alignment = DataGridViewContentAlignment.TopLeft
                .Font = New System.Drawing.Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With
            With .DefaultCellStyle
                .Font = New System.Drawing.Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With
            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = DsTran.Tables("SKOnlColView" & Node_ID)
            .Refresh()

            ' Columns are set by position. Column 0 is Amounts and 1 is RecIss, column 2 (Flags)
            ' is hidden, and column 3 is Details.
            .Columns(0).Width = 100
            .Columns(1).Width = 35
            .Columns(2).Visible = False
            .Columns(3).Width = 200

            ' Scrolls the grid so that its last row is visible.
            .FirstDisplayedScrollingRowIndex = .RowCount - 1
        End With


        ' RecIss comes back inverted: stored 'R' becomes 'I' and anything else becomes 'R'. The
        ' item name is taken from Category when the stored value is 'I' and from SubProduct
        ' otherwise. TagStrFilName starts with a space, which keeps "from" and the table name
        ' apart.
        strsql = "select TagGrsWeight,(case when reciss='I' then (select Top 1 CategoryName from " + MAINDB + ".Dbo.Category where categorycode=C.categorycode COLLATE Latin1_General_CI_AI) else (select Top 1 SubProName from " + MAINDB + ".Dbo.SubProduct where SubCode=C.SubCode) end) ItemName,TagId,Pieces,Weight,NetWeight,Rate,Amount,Tax,Total,DiaWtCt,StnWt,DiamondAmt,StoneAmt,BillType,(case when RecIss='R' then 'I' else 'R' end) RecIss,Purity,Wastage,LessWeight,MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,HMFix,HMGm,HMPcs,HMPer,GRate,SRate,OpenCloseSet,CusCode TCusCode,Remarks,Discount,Metal,(select top 1 Oper_SHName from " + MAINDB + ".Dbo.Operator where Oper_Code=C.SalesMan) SalesMans from " + TagStrFilName & " C where refno=" & Val(vDefault) & " and RecIssNo=" & Val(ColBillNo) & " and yearcontrol='" & Replace(Trim(YearCode), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & SDate.ToString("dd/MMM/yyyy") & "' Order by RecIss,StoneLine "
        CYSTran = New SqlClient.SqlConnection
        CYSTran.ConnectionString = TranStr
        CYSTran.Open()
        DASTran = New SqlClient.SqlDataAdapter(strsql, CYSTran)
        DSSTran = New DataSet
        DASTran.Fill(DSSTran, "SKOnlSalView" & Node_ID)
        CYSTran.Close()


        With DataSalView
            With .ColumnHeadersDefaultCellStyle
                .Alignment = DataGridViewContentAlignment.TopLeft
                .Font = New System.Drawing.Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With
            With .DefaultCellStyle
                .Font = New System.Drawing.Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With
            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

            .DataSource = Nothing
            .DataSource = DSSTran.Tables("SKOnlSalView" & Node_ID)
            .Refresh()
            ' Only the first column, ItemName, is widened. The rest keep their default widths.
            .Columns(0).Width = 250
            .FirstDisplayedScrollingRowIndex = .RowCount - 1
        End With

        ' All printed totals are cleared before the discount and round-off values are read again
        ' below.
        PrnAmount = 0
        PrnTax = 0
        PrnTotal = 0
        PrnDiscount = 0
        PrnRndOff = 0
        PrnAddWt = 0
        PrnSGrsWt = 0
        PrnSNetWt = 0
        PrnSLessWt = 0
        PrnSQty = 0
        PrnPGrsWt = 0
        PrnPNetWt = 0
        PrnPLessWt = 0
        PrnPQty = 0

        ' Only the LS and RO flags are read here, summed per RecIss and flag. An 'R' amount is
        ' kept positive and any other is negated, so LS R 50 gives PrnDiscount 50 and LS I 50
        ' gives -50. Values are assigned, not added, so the last row read for a flag is the one
        ' that counts.
        strsql = "select sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " + MAINDB + ".Dbo.Flag where flag=c.flag COLLATE Latin1_General_CI_AI) Details from collection C where refno=" & Val(vDefault) & " and RecIssNo=" & Val(ColBillNo) & " and yearcontrol='" & Replace(Trim(YearCode), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & SDate.ToString("dd/MMM/yyyy") & "' and flag in('LS','RO') group By RecIss,Flag Order by Details "
        rsSales = SKDATA(strsql, TranCon)
        Do While rsSales.Read
            If UCase(Trim("" & rsSales("flags") & "")) = "LS" Then
                If UCase(Trim("" & rsSales("RecIss") & "")) = "R" Then
                    PrnDiscount = Val("" & rsSales("amounts") & "")
                Else
                    PrnDiscount = Val("" & rsSales("amounts") & "") * -1
                End If
            ElseIf UCase(Trim("" & rsSales("flags") & "")) = "RO" Then
                If UCase(Trim("" & rsSales("RecIss") & "")) = "R" Then
                    PrnRndOff = Val("" & rsSales("amounts") & "")
                Else
                    PrnRndOff = Val("" & rsSales("amounts") & "") * -1
                End If
            End If
        Loop

        ' This existence check on the repair-smith table is used only by the text-print branch.
        strsql = "select refno from " & TagStrFilName & " C where refno=" & Val(vDefault) & " and RecIssNo=" & Val(ColBillNo) & " and yearcontrol='" & Replace(Trim(YearCode), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & SDate.ToString("dd/MMM/yyyy") & "' "

        TotSalesAmount = 0
        TotPurchaseAmount = 0
        ' The laser branch sets the sales/purchase flags from the grid, stopping one row before
        ' the last. Because the grid shows RecIss inverted, a row stored as 'R' appears as 'I' and
        ' sets SALES.
        If LazerPrint Then
            StartLine = 0
            With DataSalView
                For ap1 As Integer = StartLine To .RowCount - 2
                    If UCase(Trim(.Item("RecIss", ap1).Value & "")) <> "R" Then
                        SALES = True
                        SalesP = True
                    Else
                        PURCHASE = True
                        PurchaseP = True
                    End If
                Next
            End With
            StartLine = 0
            ' Cancelling the dialog leaves the method before anything prints, but the flags set
            ' above stay as they are.
            If SKPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
            SKPrint.PrinterSettings.Copies = 1
            ' SKPrint prints a single copy on the printer chosen in the dialog.
            SKPrint.Print()
        Else
            ' A matching repair-smith row marks this bill as a sales print. With no match, SALES
            ' stays False and only the purchase check below can print.
            rsSales = SKDATA(strsql, TranCon)
            If rsSales.Read Then
                SALES = True
                StartLine = 0
                If LazerPrint = False Then
                    ' File number 1 is free again because the input file was closed above. Output
                    ' mode overwrites any earlier SKBill.txt, and CompanyHead must run before
                    ' DetailsPrint.
                    FileOpen(1, SKCurDir & "\SKBill.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                    Call CompanyHead()
                    Call DetailsPrint()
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

            ' A second pass looks in the sales table for rows stored with reciss 'R'. If any
            ' exist, a purchase part is printed on its own.
            strsql = "select refno from sales C where refno=" & Val(vDefault) & " and RecIssNo=" & Val(ColBillNo) & " and yearcontrol='" & Replace(Trim(YearCode), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & SDate.ToString("dd/MMM/yyyy") & "'  and reciss='R' "
            rsSales = SKDATA(strsql, TranCon)
            If rsSales.Read Then
                PrnAmount = 0
                PrnTax = 0
                PrnTotal = 0
                PURCHASE = True
                PrnTax = 0
                ' When a sales part has already been printed, discount, round-off and added weight
                ' are cleared so they do not appear on both parts.
                If SALES Then
                    PrnDiscount = 0
                    PrnRndOff = 0
                    PrnAddWt = 0
                End If
                StartLine = 0
                If LazerPrint = False Then
                    ' The message box pauses between the sales print and the purchase print.
                    MsgBox("Purchase Print Wait")
                    FileOpen(1, SKCurDir & "\SKBill.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                    Call CompanyHead()
                    Call DetailsPrint()
                Else
                    Exit Sub
                End If
            End If
        End If
    End Sub

End Class
