' Reloads a saved bill and prints it. The reference number, bill number, bill type, year control
' and bill date come from the first five lines of SupSalPrint.txt; they are stored in the Prn
' fields and filter every query that follows. The bill's collection totals and item lines are
' bound to the DataColl and DataSalView grids, and its LS and RO collection rows set PrnDiscount
' and PrnRndOff. For laser printing, the SALES and PURCHASE flags come from the item grid and
' SKPrint prints once with the chosen printer and copy count. Otherwise the sales part and then
' the purchase part are each written to SKBill.txt through CompanyHead and DetailsPrint.
Imports System.Data
Imports System.Math
Imports System.Drawing.SystemIcons
Imports System.Drawing.Color
Imports System.Threading.Thread
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.IO.TextReader
Imports System.IO.StringReader
Imports System.IO.File
Imports System.IO.FileInfo
Imports System.IO.StreamReader
Imports System.IO.IOException
Imports System.IO.StreamWriter
Imports System.IO.FileStream
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.Compatibility
Imports System.Text.RegularExpressions
Imports C1.Win.C1FlexGrid.FilterEditor
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing.PrinterSettings
Partial Public Class FrmOrderIssue
    Inherits System.Windows.Forms.Form
#Region "Print"
    Private Sub RecPrint()
        ' LazerPrint decides both which branch runs below and the output path, so it is reset
        ' before the company check.
        LazerPrint = False
        Dim vlazer As Boolean
        ' For these four company codes no question is asked, so LazerPrint stays False and the
        ' bill always goes to the text file. Every other code is asked the Yes/No question.
        If UCase(Trim(compcode)) = "SRR69" Or _
        UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
        Else
            If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" _
            Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" _
            Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" _
            Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" _
            Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" _
            Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" _
            Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" _
            Or UCase(Trim(compcode)) = "SRR86" Then
                vlazer = MsgBox("Do You Want Lazer Print", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "J.Smith") = MsgBoxResult.Yes
                If vlazer = True Then
                    LazerPrint = True
                End If
            Else
                vlazer = MsgBox("Do You Want Lazer Print", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "J.Smith") = MsgBoxResult.Yes
                If vlazer = True Then
                    LazerPrint = True
                End If
            End If
        End If
        Dim Cn As SqlConnection
        Dim Da As SqlDataAdapter
        Dim Ds As DataSet
        Dim Cns As SqlConnection
        Dim Das As SqlDataAdapter
        Dim Dss As DataSet
        Dim vStr As String = ""
        Dim DetLine(5) As String
        Dim i As Integer
        Dim vItemTot As Double = 0
        Dim vDisc As Double = 0
        Dim vDisAmt As Double = 0
        Dim vTotAmt As Double = 0
        Dim vCessAmt As Double = 0
        Dim VListPrice As Double = 0
        Dim vDiamondWeight As Double = 0
        Dim vNetWeight As Double = 0
        Dim vLessWeight As Double = 0
        Dim vPurity As Double = 0

        Dim vRefNoStr As Double
        Dim vBillNoStr As Double
        Dim vBillTypeStr As String

        Dim vBillDate As Date
        Dim vSysDate As Date

        ' File number 1 is reused later for SKBill.txt, so it must be closed before that FileOpen.
        FileOpen(1, SKCurDir + "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        Dim i1 As Integer = 0
        Dim vYrConStr As String = ""
        SALES = False
        PURCHASE = False


        While EOF(1) = False
            i1 = i1 + 1
            ap = LineInput(1)

            If i1 = 1 Then
                vRefNoStr = Mid$(ap, InStr(1, ap, ":") + 1)
                PrnRefNo = vRefNoStr
            ElseIf i1 = 2 Then
                vBillNoStr = Mid$(ap, InStr(1, ap, ":") + 1)
                PrnBillNo = vBillNoStr
            ElseIf i1 = 3 Then
                vBillTypeStr = Mid$(ap, InStr(1, ap, ":") + 1)
                PrnBillType = vBillTypeStr
            ElseIf i1 = 4 Then
                vYrConStr = Mid$(ap, InStr(1, ap, ":") + 1)
                PrnYearControl = vYrConStr
            ElseIf i1 = 5 Then
                ' The date text is parsed, formatted as dd/MMM/yyyy and parsed again, which leaves
                ' vSysDate with no time part. The same pattern is used in every rdate comparison
                ' below.
                vBillDate = Mid$(ap, InStr(1, ap, ":") + 1)
                vSysDate = CDate(vBillDate.ToString("dd/MMM/yyyy"))
                PrnBillDate = CDate(Mid$(ap, InStr(1, ap, ":") + 1)).ToString("dd/MMM/yyyy")
            End If
        End While
        Dim vFileNo(0 To 0) As Integer
        vFileNo(0) = 1
        ' FileClose takes an array of file numbers, and here it holds only 1.
        FileClose(vFileNo)
        ' Table holding the bill's item lines. It is used by the item grid query and by both
        ' existence checks.
        Dim vTabFrom As String = " JewelRepairSmith"

        ''Grid View
        vStr = "select sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag where flag=c.flag COLLATE Latin1_General_CI_AI) Details from " & _
        "collection C where refno=" & Val(vRefNoStr) & " and RecIssNo=" & Val(vBillNoStr) & " and yearcontrol='" & Strings.Replace(Trim(vYrConStr), "'", "''") & "' and isnull(de,'')<>'Y' " & _
        "and rdate='" & vSysDate.ToString("dd/MMM/yyyy") & "' and flag not in('RO','LS','S','T') group By RecIss,Flag Order by Details "
        ' The query above groups collection rows by RecIss and flag and leaves out the RO, LS, S
        ' and T flags. Single quotes in the year control are doubled so it stays inside the SQL
        ' string literal.
        Cn = New SqlConnection
        Cn.ConnectionString = TranStr
        Cn.Open()
        Da = New SqlDataAdapter(vStr, Cn)
        Ds = New DataSet
        ' Node_ID is appended to the table name, and the same name is used again to bind the grid.
        Da.Fill(Ds, "SKOnlColView" & Node_ID)
        Cn.Close()

        With DataColl

            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
            .ColumnHeadersDefaultCellStyle.Font = New Font(DataColl.ColumnHeadersDefaultCellStyle.Font.FontFamily, 10, DataColl.ColumnHeadersDefaultCellStyle.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            .DefaultCellStyle.Font = New Font(DataColl.DefaultCellStyle.Font.FontFamily, 10, DataColl.DefaultCellStyle.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)

            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = Ds.Tables("SKOnlColView" & Node_ID)
            .Refresh()
            .Columns(0).Width = 100

            .Columns(1).Width = 35
            ' Column 2 is the Flags code. Only the amount, RecIss and the flag detail text from
            ' the Flag table stay visible.
            .Columns(2).Visible = False
            .Columns(3).Width = 200
            ' Scrolls the grid so its last row is in view.
            .FirstDisplayedScrollingRowIndex = .RowCount - 1
        End With

        ' RecIss is flipped in the result, so a stored 'R' shows as 'I' and anything else shows as
        ' 'R'. Item names come from Category for stored 'R' rows and from SubProduct for all other
        ' rows.
        vStr = "select (case when reciss='R' then (select Top 1 CategoryName from " & MAINDB & ".Dbo.Category where categorycode=C.categorycode COLLATE Latin1_General_CI_AI) else (select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=C.SubCode) end) ItemName,TagId,Pieces,Weight,NetWeight,Rate,Amount,Tax,Total,DiaWtCt,StnWt,DiamondAmt,StoneAmt,BillType,(case when RecIss='R' then 'I' else 'R' end) RecIss,Purity,Wastage,LessWeight,MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,HMFix,HMGm,HMPcs,HMPer,GRate,SRate,OpenCloseSet,CusCode TCusCode,Remarks,Discount,Metal,(select top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator where Oper_Code=C.SalesMan) SalesMans from " & vTabFrom & " C where refno=" & Val(vRefNoStr) & " and RecIssNo=" & Val(vBillNoStr) & " and yearcontrol='" & Strings.Replace(Trim(vYrConStr), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & vSysDate.ToString("dd/MMM/yyyy") & "' Order by RecIss,StoneLine "
        Cns = New SqlConnection
        Cns.ConnectionString = TranStr
        Cns.Open()
        Das = New SqlDataAdapter(vStr, Cns)
        Dss = New DataSet
        Das.Fill(Dss, "SKOnlSalView" & Node_ID)
        Cns.Close()

        With DataSalView

            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
            .ColumnHeadersDefaultCellStyle.Font = New Font(DataSalView.ColumnHeadersDefaultCellStyle.Font.FontFamily, 10, DataSalView.ColumnHeadersDefaultCellStyle.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)

            .DefaultCellStyle.Font = New Font(DataSalView.DefaultCellStyle.Font.FontFamily, 10, DataSalView.DefaultCellStyle.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)

            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = Nothing
            .DataSource = Dss.Tables("SKOnlSalView" & Node_ID)
            .Refresh()
            .Columns(0).Width = 250
            .FirstDisplayedScrollingRowIndex = .RowCount - 1
        End With


        ' Totals are cleared before this bill is printed, so figures from an earlier print are not
        ' carried over.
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

        ' Loads only the LS and RO collection rows, which the grid query above excluded.
        vStr = "select sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag where flag=c.flag COLLATE Latin1_General_CI_AI) Details from " & _
       "collection C where refno=" & Val(vRefNoStr) & " and RecIssNo=" & Val(vBillNoStr) & " and yearcontrol='" & Strings.Replace(Trim(vYrConStr), "'", "''") & "' and isnull(de,'')<>'Y' " & _
       "and rdate='" & vSysDate.ToString("dd/MMM/yyyy") & "' and flag in('LS','RO') group By RecIss,Flag Order by Details "
        Dim DrD As SqlClient.SqlDataReader = SKDATA(vStr, TranCon)
        While DrD.Read
            ' An amount keeps its sign on RecIss 'R' and is negated otherwise. For example, an LS
            ' row with RecIss 'I' and amount 50 gives PrnDiscount -50. If a flag has rows for both
            ' sides, the later row read wins.
            If Trim(UCase(DrD("flags") & "")) = "LS" Then
                If Trim(UCase(DrD("RecIss") & "")) = "R" Then
                    PrnDiscount = Val(DrD("amounts") & "")
                Else
                    PrnDiscount = Val(DrD("amounts") & "") * -1
                End If
            ElseIf Trim(UCase(DrD("flags") & "")) = "RO" Then
                If Trim(UCase(DrD("RecIss") & "")) = "R" Then
                    PrnRndOff = Val(DrD("amounts") & "")
                Else
                    PrnRndOff = Val(DrD("amounts") & "") * -1
                End If
            End If
        End While

        ''sales Items

        vStr = "select refno from " & vTabFrom & " C where refno=" & Val(vRefNoStr) & " and RecIssNo=" & Val(vBillNoStr) & " and yearcontrol='" & Strings.Replace(Trim(vYrConStr), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & vSysDate.ToString("dd/MMM/yyyy") & "' "
        TotSalesAmount = 0
        TotPurchaseAmount = 0
        ' Laser branch: SKPrint prints the whole bill as one document, so no existence queries are
        ' run here.
        If LazerPrint = True Then
            StartLine = 0
            With DataSalView
                ' The loop stops at RowCount - 2, so the grid's last row is never examined.
                For i = StartLine To .RowCount - 2
                    ' This reads the flipped grid value, so 'R' here marks a stored row whose
                    ' RecIss is not 'R', and that row counts as a sale.
                    If Trim(UCase(.Item("RecIss", i).Value & "")) = "R" Then
                        SALES = True
                        SalesP = True
                    Else
                        PURCHASE = True
                        PurchaseP = True
                    End If
                Next
            End With

            StartLine = 0
            StartLine = 0
            StartLinePur = 0
            ' Cancelling the dialog leaves the routine with nothing printed.
            If SKPrintDialog.ShowDialog() <> DialogResult.OK Then
                Exit Sub
            End If
            SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
            Dim i3 As Integer = 1
            ' These company codes default to 2 copies and all others to 1. The user can change the
            ' count in the box.
            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" _
                Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" _
                Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" _
                Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" _
                Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Then
                i3 = 2
            End If
            ' Val returns 0 for blank or non-numeric input, such as a cancelled box, and the check
            ' below then turns that into 1 copy. Typing 3 gives 3 copies.
            i3 = Val(InputBox("Enter The Copys", "J.Smith", i3))
            If i3 <= 0 Then
                i3 = 1
            End If
            SKPrint.PrinterSettings.Copies = i3
            SKPrint.Print()
        Else
            ' Text branch: the sales check matches any item row of the bill, with no RecIss
            ' filter.
            Dim Dr As SqlClient.SqlDataReader = SKDATA(vStr, TranCon)
            If Dr.Read = True Then
                SALES = True
                StartLine = 0
                If LazerPrint = False Then
                    ' SKBill.txt is opened for output as file 1 before CompanyHead and
                    ' DetailsPrint run, which replaces any earlier contents.
                    FileOpen(1, SKCurDir + "\SKBill.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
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

            ''purchase Items
            vStr = "select refno from " & vTabFrom & " C where refno=" & Val(vRefNoStr) & " and RecIssNo=" & Val(vBillNoStr) & " and yearcontrol='" & Strings.Replace(Trim(vYrConStr), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & vSysDate.ToString("dd/MMM/yyyy") & "'  and reciss='R' "
            ' The purchase check keeps only stored RecIss 'R' rows, which match the 'I' rows shown
            ' in the item grid.
            Dr = SKDATA(vStr, TranCon)
            If Dr.Read = True Then
                PrnAmount = 0
                PrnTax = 0
                PrnTotal = 0

                PURCHASE = True
                PrnTax = 0
                ' When the sales part was already written, discount and round-off are cleared
                ' here, so only the sales print carries them.
                If SALES = True Then
                    PrnDiscount = 0
                    PrnRndOff = 0
                End If
                StartLine = 0
                If LazerPrint = False Then
                    ' The message pauses between the two parts. SKBill.txt is then reopened for
                    ' output, so the purchase part overwrites the sales text written just before.
                    MsgBox("Purchase Print Wait")
                    FileOpen(1, SKCurDir + "\SKBill.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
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
