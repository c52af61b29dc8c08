' Reads the bill keys that an earlier step wrote to SupSalPrint.txt, loads the matching smith
' receipt lines and collection amounts from the transaction database into two grids, and then
' prints the bill. Control runs in a fixed order: parse the key file, fill DataColl and
' DataSalView, reset the Prn totals, pick up discount and round-off, then print. Laser output goes
' through SKPrintDialog and SKPrint; text output goes to SKBill.txt through CompanyHead and
' DetailsPrint. Many form-level fields (Prn values, SALES, PURCHASE, SalesP, PurchaseP, StartLine)
' are set here before those printing calls, and file number 1 is used both for reading and for
' writing.
Imports System.Data.SqlClient
Partial Public Class FrmOrderSmithReceipt
    Inherits System.Windows.Forms.Form

#Region "RecPrint"
    ''' <summary>
    ''' Leaves LazerPrint False without asking when the company code is in either of the two listed
    ''' groups; any other code prompts the user. Every code is compared after trimming and
    ''' upper-casing.
    ''' </summary>
    Private Sub RecPrint()
        LazerPrint = False
        If Trim(UCase(compcode)) = "SRR69" Or Trim(UCase(compcode)) = "SRR70" Or Trim(UCase(compcode)) = "SRR87" Or Trim(UCase(compcode)) = "SRR88" Then
        ElseIf Trim(UCase(compcode)) = "SRR83" Or Trim(UCase(compcode)) = "SRRL0" Or Trim(UCase(compcode)) = "SRRG0" Or Trim(UCase(compcode)) = "MMMMM" Or Trim(UCase(compcode)) = "IIIII" Or Trim(UCase(compcode)) = "RRRRR" Or Trim(UCase(compcode)) = "JJJJJ" Or Trim(UCase(compcode)) = "NNNNN" Or Trim(UCase(compcode)) = "SRRQ0" Or Trim(UCase(compcode)) = "SRRE0" Or Trim(UCase(compcode)) = "DDDDD" Or Trim(UCase(compcode)) = "KKKKK" Or Trim(UCase(compcode)) = "SRRV0" Or Trim(UCase(compcode)) = "SRR11" Or Trim(UCase(compcode)) = "SRRAQ" Or Trim(UCase(compcode)) = "SRRAR" Or Trim(UCase(compcode)) = "SRRA0" Or Trim(UCase(compcode)) = "SRRD0" Or Trim(UCase(compcode)) = "SRRB4" Or Trim(UCase(compcode)) = "SRRB5" Or Trim(UCase(compcode)) = "SRRR0" Or Trim(UCase(compcode)) = "SRRA4" Or Trim(UCase(compcode)) = "SRRE8" Or Trim(UCase(compcode)) = "SRRH0" Or Trim(UCase(compcode)) = "SRRI0" Or Trim(UCase(compcode)) = "SRRC8" Or Trim(UCase(compcode)) = "AEJ12" Or Trim(UCase(compcode)) = "SRRA7" Or Trim(UCase(compcode)) = "SRR86" Then

        Else
            If MsgBox("Do You Want Lazer Print", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Billing") = MsgBoxResult.Yes Then LazerPrint = True
        End If
        Dim Sql As String = ""
        Dim Cons As SqlConnection
        Dim j As Integer, Rs As SqlClient.SqlDataReader

        Dim SmithTable As String
        Dim TrnDate As Date

        Dim RefNo As Double
        Dim Supcode As Double
        Dim BillType As String

        Dim k As Integer

        ' File number 1 must be closed before it is reopened later for SKBill.txt output.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        j = 0
        Dim yearcontrol As String = ""
        SALES = False

        PURCHASE = False
        ' Only the first five lines are used, by position, and any further lines are read and
        ' ignored. Each value is the text after the first colon; for "RefNo:125", Mid starts at
        ' position 7 and yields "125". A line with no colon makes InStr return 0, so the whole
        ' line is taken. Text that does not convert to a number or date throws. If the file has
        ' fewer lines, the missing values keep their defaults.
        While Not EOF(1)
            j = j + 1
            ap = LineInput(1)

            If j = 1 Then
                RefNo = Mid(ap, InStr(1, ap, ":") + 1)
                PrnRefNo = RefNo
            ElseIf j = 2 Then
                Supcode = Mid(ap, InStr(1, ap, ":") + 1)
                PrnBillNo = Supcode
            ElseIf j = 3 Then
                BillType = Mid(ap, InStr(1, ap, ":") + 1)
                PrnBillType = BillType

            ElseIf j = 4 Then
                yearcontrol = Mid(ap, InStr(1, ap, ":") + 1)
                PrnYearControl = yearcontrol
            ElseIf j = 5 Then
                Dim TRnDate1 As Date = Mid(ap, InStr(1, ap, ":") + 1)
                ' Formatting to dd/MMM/yyyy and parsing back drops any time of day, so the rdate
                ' filters below compare against a date only.
                TrnDate = CDate(TRnDate1.ToString("dd/MMM/yyyy"))
                TRnDate1 = Mid(ap, InStr(1, ap, ":") + 1)
                Me.PrnBillDate = TRnDate1.ToString("dd/MMM/yyyy")
            End If
        End While

        FileClose(1)

        ' SmithTable holds the table name for the FROM clause. MAINDB stays the database prefix
        ' used in the subqueries.
        SmithTable = " JewelRepairSmith"
        ' The "1=2" condition makes this query return no rows, so the collection grid gets its
        ' columns but no data. Year control quotes are doubled before being placed in the SQL
        ' text.
        Sql = "select sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag where flag=c.flag COLLATE Latin1_General_CI_AI) Details" &
                              " from collection C where refno=" & Val(RefNo) &
                              " and RecIssNo=" & Val(Supcode) & " and yearcontrol='" & Replace(Trim(yearcontrol), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & TrnDate.ToString("dd/MMM/yyyy") & "' and flag not in('RO','LS','S','T') and 1=2 group By RecIss,Flag Order by Details "
        Cons = New SqlConnection
        Cons.ConnectionString = TranStr
        Cons.Open()
        Dim CmdColl As New SqlDataAdapter(Sql, Cons)
        Dim DsColl As New DataSet
        ' The DataSet table name is suffixed with Node_ID.
        CmdColl.Fill(DsColl, "SKOnlColView" & Node_ID)
        Cons.Close()
        With DataColl.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)

        End With
        With DataColl.DefaultCellStyle
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)

        End With
        With DataColl
            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = DsColl.Tables("SKOnlColView" & Node_ID)
            .Refresh()
            ' The column indexes follow the select list: Amounts, RecIss, Flags (hidden) and
            ' Details.
            .Columns(0).Width = 100
            .Columns(1).Width = 35
            .Columns(2).Visible = False
            .Columns(3).Width = 200
            .FirstDisplayedScrollingRowIndex = .RowCount - 1
        End With

        ' ItemName comes from Category for rows stored as 'I' and from SubProduct for all others.
        ' The RecIss column is returned flipped: a stored 'R' shows as 'I', and anything else
        ' shows as 'R'.
        Sql = "select TagGrsWeight," &
                   "(case when reciss='I' then (select Top 1 CategoryName from " & MAINDB & ".Dbo.Category where categorycode=C.categorycode COLLATE Latin1_General_CI_AI) else (select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=C.SubCode) end) ItemName," &
                   "TagId,Pieces,Weight,NetWeight,Rate,Amount,Tax,Total,DiaWtCt,StnWt,DiamondAmt,StoneAmt," &
                   "BillType,(case when RecIss='R' then 'I' else 'R' end) RecIss,Purity,Wastage,LessWeight," &
                   "MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,HMFix,HMGm,HMPcs,HMPer,GRate,SRate," &
                    "OpenCloseSet,CusCode TCusCode,Remarks,Discount,Metal,(select top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator where Oper_Code=C.SalesMan) SalesMans " &
                              "from " & SmithTable & " C where refno=" & Val(RefNo) &
                              " and RecIssNo=" & Val(Supcode) & " and yearcontrol='" & Replace(Trim(yearcontrol), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & TrnDate.ToString("dd/MMM/yyyy") & "' Order by RecIss,StoneLine "

        Dim Cons1 = New SqlConnection
        Cons1.ConnectionString = TranStr
        Cons1.Open()
        Dim Cmdsal As New SqlDataAdapter(Sql, Cons1)
        Dim Dssal As New DataSet
        Cmdsal.Fill(Dssal, "SKOnlSalView" & Node_ID)
        Cons1.Close()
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
            .DataSource = Dssal.Tables("SKOnlSalView" & Node_ID)
            .Refresh()
            ' Column 0 is TagGrsWeight.
            .Columns(0).Width = 250
            .FirstDisplayedScrollingRowIndex = .RowCount - 1
        End With

        ' Totals are reset before the discount and round-off queries, so values from an earlier
        ' bill never carry over.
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

        ' Only the LS (discount) and RO (round-off) flags are summed, grouped by RecIss. A
        ' receipt-side ('R') sum stays positive and the other side is negated; an LS sum of 50 on
        ' 'I' gives PrnDiscount = -50.
        Sql = "select sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag where flag=c.flag COLLATE Latin1_General_CI_AI) Details" &
                           " from collection C where refno=" & Val(RefNo) &
                           " and RecIssNo=" & Val(Supcode) & " and yearcontrol='" & Replace(Trim(yearcontrol), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & TrnDate.ToString("dd/MMM/yyyy") & "' and flag in('LS','RO') group By RecIss,Flag Order by Details "

        Rs = SKDATA(Sql, TranCon)


        ' When one flag has rows on both sides, each group assigns rather than adds, so the group
        ' read last decides the value.
        While Rs.Read
            If Trim(UCase(Rs("flags") & "")) = "LS" Then
                If Trim(UCase(Rs("RecIss") & "")) = "R" Then
                    PrnDiscount = Val(Rs("amounts") & "")
                Else
                    PrnDiscount = Val(Rs("amounts") & "") * -1
                End If
            ElseIf Trim(UCase(Rs("flags") & "")) = "RO" Then
                If Trim(UCase(Rs("RecIss") & "")) = "R" Then
                    PrnRndOff = Val(Rs("amounts") & "")
                Else
                    PrnRndOff = Val(Rs("amounts") & "") * -1
                End If
            End If

        End While

        ' This query only tests whether any smith rows exist for the keys; it is run in the
        ' text-print branch.
        Sql = "select refno from " & SmithTable & " C where refno=" & Val(RefNo) &
                              " and RecIssNo=" & Val(Supcode) & " and yearcontrol='" & Replace(Trim(yearcontrol), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & TrnDate.ToString("dd/MMM/yyyy") & "' "
        TotSalesAmount = 0
        TotPurchaseAmount = 0
        If LazerPrint = True Then
            StartLine = 0
            ' The last grid row is not inspected. Because RecIss is flipped in the query, a row
            ' stored as 'I' reads 'R' here and sets PURCHASE; any other value sets SALES.
            For k = StartLine To DataSalView.RowCount - 2
                If Not Trim(UCase(DataSalView.Item("RecIss", k).Value & "")) = "R" Then
                    SALES = True
                    SalesP = True
                Else
                    PURCHASE = True
                    PurchaseP = True
                End If
            Next
            StartLine = 0
            ' Cancelling the dialog leaves without printing, but the SALES and PURCHASE flags set
            ' above stay set.
            If SKPrintDialog.ShowDialog() <> DialogResult.OK Then
                Exit Sub
            End If
            SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
            SKPrint.PrinterSettings.Copies = 1
            SKPrint.Print()
        Else
            ' Text-print path: the smith bill is printed only when at least one matching row
            ' exists; otherwise SALES is cleared.
            Rs = SKDATA(Sql, TranCon)
            If Rs.Read Then
                SALES = True
                StartLine = 0
                If LazerPrint = False Then
                    ' SKBill.txt is opened for output, which truncates it, before CompanyHead and
                    ' then DetailsPrint are called in that order.
                    FileOpen(1, SKCurDir & "\SKBill.txt", OpenMode.Output, OpenAccess.Write, , Len(1))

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
            ' The second check looks for receipt rows ('R') in the sales table under the same
            ' keys.
            Sql = "select refno from sales C where refno=" & Val(RefNo) &
                                 " and RecIssNo=" & Val(Supcode) & " and yearcontrol='" & Replace(Trim(yearcontrol), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & TrnDate.ToString("dd/MMM/yyyy") & "'  and reciss='R' "

            Rs = SKDATA(Sql, TranCon)
            If Rs.Read Then

                ' Amount, tax and total are zeroed before the purchase print.
                PrnAmount = 0
                PrnTax = 0
                PrnTotal = 0

                PURCHASE = True
                PrnTax = 0
                ' Discount, round-off and added weight are cleared only when the smith bill was
                ' already printed in this call.
                If SALES = True Then
                    PrnDiscount = 0
                    PrnRndOff = 0
                    PrnAddWt = 0
                End If
                StartLine = 0

                If Not LazerPrint = True Then
                    ' The message box pauses the user before SKBill.txt is reopened for output and
                    ' overwritten with the purchase print.
                    MsgBox("Purchase Print Wait")
                    FileOpen(1, SKCurDir & "\SKBill.txt", OpenMode.Output, OpenAccess.Write, , Len(1))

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
