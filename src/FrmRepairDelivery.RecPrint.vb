' Prints a delivered repair bill, either on a laser printer or as a plain-text bill file. RecPrint
' first reads the bill key (reference number, receipt/issue number, bill type, year control and
' date) from SupSalPrint.txt. It then uses that key to load the payment summary into DataColl and
' the delivered items into DataSalView, and to build the tax breakup in TaxArray. Next it reads
' the discount and round-off. The form-level fields it fills (the Prn* values, TaxArray, IGST,
' SALES/PURCHASE, StartLine, CusPrint) are what the print-document handlers or
' CompanyHead/DetailsPrint variants read afterwards, so every one of them must be set before Print
' or the text-bill routines are called.
Imports System.Data.SqlClient
Partial Public Class FrmRepairDelivery
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs top to bottom with no retries: it chooses the print mode, loads the bill key, fills
    ''' both grids, builds the tax lines and totals, and then prints. A failed work-table build
    ''' shows a message and returns before anything is printed.
    ''' </summary>
    Private Sub RecPrint()
        Dim RepStr As String
        Dim i As Integer
        Dim Cnt As Integer
        Dim OpStr As String
        Dim BVAT As String
        Dim BName As String
        Dim BAdd1, BAdd2, BAdd3, BPhone, BGSTNo As String

        Dim PrnRstr As String
        Dim AA As String
        Dim ARServer As String
        Dim ARDatabase As String
        Dim AYearControl As String
        Dim ABillNo As Date
        Dim ABillType As String
        Dim ARecIssNo As Double
        Dim BillNoStr As String
        Dim NewDs As DataSet
        Dim Da As SqlDataAdapter
        Dim PrnBillDateC As DateTime
        Dim TaxConnection As SqlConnection
        Dim TaxCommand As SqlCommand
        Dim TaxDataAdapter As SqlDataAdapter
        Dim TaxDataReader As SqlDataReader

        ' LazerPrint starts False, so the first two company-code groups, whose branches are empty,
        ' print as text. The next two groups force laser output, and any other code asks the user.
        ' Codes are trimmed and upper-cased before comparing, so " srra4" matches "SRRA4".
        LazerPrint = False
        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
        ElseIf UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then
        ElseIf UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then : LazerPrint = True
        ElseIf UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Then : LazerPrint = True
        Else : If MsgBox("Do You Want Lazer Print", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "T.Murugan") = MsgBoxResult.Yes Then : LazerPrint = True
            End If
        End If

        Dim BVAT1, BVAT2, BVAT3, BVAT4, BVAT5, BVAT6 As String
        Dim RecAmount, RecTax, RecNet, RecDisc, RecSalesTot, RecPurTot As Double
        BVAT = ""
        Dim TaxArrayLines(5) As String
        RecAmount = 0
        RecTax = 0
        RecNet = 0
        RecDisc = 0
        RecSalesTot = 0
        RecAmount = 0
        RecTax = 0
        RecNet = 0
        RecDisc = 0
        RecPurTot = 0
        Dim PrnStr As String
        Dim PrnBillDate As Date
        Dim PrnRefNo, PrnRecIssNo As Double
        Dim PrnYearControl As String

        Dim Acrsno As Integer
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        Acrsno = 0
        PrnYearControl = ""
        SALES = False
        PURCHASE = False
        Do While Not EOF(1)
            Acrsno = Acrsno + 1
            ap = LineInput(1)
            If Acrsno = 1 Then
                ' The local PrnRefNo has the same name as the form field, so Me. is needed here to
                ' set the field that the print routines read. The local copy is still the one used
                ' in the SQL below.
                PrnRefNo = CDbl(Mid(ap, InStr(1, ap, ":") + 1))
                Me.PrnRefNo = PrnRefNo

            ElseIf Acrsno = 2 Then
                ' The receipt/issue number also becomes PrnBillNo, so both names carry the same
                ' value.
                PrnRecIssNo = CDbl(Mid(ap, InStr(1, ap, ":") + 1))
                PrnBillNo = PrnRecIssNo

            ElseIf Acrsno = 3 Then
                PrnStr = Mid(ap, InStr(1, ap, ":") + 1)
                PrnBillType = PrnStr

            ElseIf Acrsno = 4 Then
                PrnYearControl = Mid(ap, InStr(1, ap, ":") + 1)
                Me.PrnYearControl = PrnYearControl

            ElseIf Acrsno = 5 Then
                ' The text is converted to a DateTime and then formatted as day/abbreviated
                ' month/year, which drops any time part. The same text form is used in every rdate
                ' and Deliverydate filter below, so those columns must hold date-only values to
                ' match.
                PrnBillDateC = Mid(ap, InStr(1, ap, ":") + 1)
                PrnBillDate = PrnBillDateC.ToString("dd/MMM/yyyy")
                PrnBillDateC = Mid(ap, InStr(1, ap, ":") + 1)
                Me.PrnBillDate = PrnBillDateC.ToString("dd/MMM/yyyy")
            End If

        Loop
        FileClose(1)

        ''''''''''''''Customer Copy Print
        Dim BilCrName As String
        Dim Tax As Double
        Dim PCs, Weight, ActHeight, NoofLines, xrows, Count, ActHeight1, Weight1, CoreLineNo As Integer
        Dim Discount As Double


        ' Table name used for the item queries. The stone query appends "Stone" to this text, so
        ' both table names are built from it.
        BilCrName = " JewelOrder"


        ' The work table name is suffixed with Node_ID and ComputerID so each workstation gets its
        ' own table. It is passed to SKCLEAR first, because SELECT ... INTO creates the table and
        ' fails in SQL Server if it already exists.
        SKCLEAR("SKColsPrint" & Trim(Node_ID) & Trim(ComputerID), RepTranCon)
        ' Sno fixes the print order of payment lines: CH 0, R 1, Q 2, O 3, unlisted flags 998, C
        ' 999, CR 1000, so cash and credit come last. This first part covers the flags not handled
        ' by the parts below, one row per RecIss and flag.
        BVAT = "select (case when ISNULL(Flag,'')='CR' then 1000 when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag where flag=c.flag COLLATE Latin1_General_CI_AI) Details"
        BVAT = BVAT & " into " & RepTranDB & ".Dbo.SKColsPrint" & Trim(Node_ID) & Trim(ComputerID) & " from collection C where refno=" & Val(PrnRefNo) & " and RecIssNo=" & Val(PrnRecIssNo) & " and yearcontrol='" & Replace(Trim(PrnYearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & PrnBillDate.ToString("dd/MMM/yyyy") & "' " & _
        " and flag not in('RO','S','T','LS','P','SA','SR','CH','R','O','Q') " & _
        " group By RecIss,Flag  "
        BVAT = BVAT & " Union All "
        ' CH rows are grouped per SavNo, so each saving number shows as its own line with the flag
        ' description and "-SavNo" appended.
        BVAT = BVAT & " select (case when ISNULL(Flag,'')='CR' then 1000 when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag where flag=c.flag COLLATE Latin1_General_CI_AI) + '-' + isnull(SavNo,'')  COLLATE Latin1_General_CI_AI Details "
        BVAT = BVAT & " from collection C where refno=" & Val(PrnRefNo) & " and RecIssNo=" & Val(PrnRecIssNo) & " and yearcontrol='" & Replace(Trim(PrnYearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & PrnBillDate.ToString("dd/MMM/yyyy") & "' " & _
          " and flag in('CH') " & _
          " group By RecIss,Flag,isnull(SavNo,'') "
        BVAT = BVAT & " Union All "
        ' Cheque (Q) rows get one line per cheque number and remark, with the details text built
        ' as "CHEQUE remark-number".
        BVAT = BVAT & " select (case when ISNULL(Flag,'')='CR' then 1000 when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags,(case when isnull(Flag,'')='O' then '' else 'CHEQUE' end) + ' ' + ISNULL(Remarks,'')+ '-' + isnull(ChqNo,'') Details "
        BVAT = BVAT & " from collection C where refno=" & Val(PrnRefNo) & " and RecIssNo=" & Val(PrnRecIssNo) & " and yearcontrol='" & Replace(Trim(PrnYearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & PrnBillDate.ToString("dd/MMM/yyyy") & "' " & _
          " and flag in('Q') " & _
          " group By RecIss,Flag,isnull(ChqNo,''),ISNULL(Remarks,'') "
        BVAT = BVAT & " Union All "
        ' R and O rows get one line per number and remark. R is labelled "CARD", and O gets no
        ' prefix because of the case expression. Both flags are excluded from the first part, so
        ' nothing is counted twice.
        BVAT = BVAT & " select (case when ISNULL(Flag,'')='CR' then 1000 when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags,(case when isnull(Flag,'')='O' then '' else 'CARD' end) + ' ' + ISNULL(Remarks,'')+ '-' + isnull(ChqNo,'') Details "
        BVAT = BVAT & " from collection C where refno=" & Val(PrnRefNo) & " and RecIssNo=" & Val(PrnRecIssNo) & " and yearcontrol='" & Replace(Trim(PrnYearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & PrnBillDate.ToString("dd/MMM/yyyy") & "' " & _
          " and flag in('R','O') " & _
          " group By RecIss,Flag,isnull(ChqNo,''),ISNULL(Remarks,'') "
        BVAT = BVAT & " Order by sno,Details "

        ' The table is created through TranCon but read back over RepTranStr without a database
        ' prefix. This works only because SELECT INTO placed it in RepTranDB.
        If SKCREATE(BVAT, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "T.Murugan")
            Exit Sub
        End If
        BVAT = "Select * from SKColsPrint" & Trim(Node_ID) & Trim(ComputerID) & "  Order by sno,Details"

        Dim Conn2 As New SqlConnection
        Dim Comm2 As SqlCommand
        Dim Da2 As SqlDataAdapter
        Dim Ds2 As DataSet
        Conn2.ConnectionString = RepTranStr
        Conn2.Open()
        Da2 = New SqlDataAdapter(BVAT, Conn2)
        Ds2 = New DataSet
        ' The connection is closed right after Fill, and the grid binds to the disconnected
        ' DataSet table.
        Da2.Fill(Ds2, "SKOnlColView" & Node_ID)
        Conn2.Close()
        With Me.DataColl
            With .ColumnHeadersDefaultCellStyle
                .Alignment = DataGridViewContentAlignment.TopLeft
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With

            With .DefaultCellStyle
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With
            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = Ds2.Tables("SKOnlColView" & Node_ID)
            .Refresh()
            ' Widths are set by position in the column order Sno, Amounts, RecIss, Flags, Details,
            ' so reordering the SELECT list changes which column each setting applies to.
            .Columns(0).Width = 100
            .Columns(1).Width = 35
            .Columns(2).Visible = False
            .Columns(3).Width = 200
            ' Scrolls the grid so the last payment line is in view.
            .FirstDisplayedScrollingRowIndex = .RowCount - 1
        End With

        BVAT = "select TaxType,C.TagGrsWeight,(Select top 1 TagGrsWeight from JewelRepairSmith where BillNo=C.DeliveryBillNo and RefNo=C.DeliveryRefNo and RDate=C.DeliveryDate and isnull(de,'')<>'Y' and StoneLine=C.StoneLine) TagGrsWeight1,(Select top 1 MakCharge from JewelRepairSmith where BillNo=C.DeliveryBillNo and RefNo=C.DeliveryRefNo and RDate=C.DeliveryDate and isnull(de,'')<>'Y' and StoneLine=C.StoneLine) MakCharge1,(Select top 1 Discount from JewelRepairSmith where BillNo=C.DeliveryBillNo and RefNo=C.DeliveryRefNo and RDate=C.DeliveryDate and isnull(de,'')<>'Y' and StoneLine=C.StoneLine) Discount1,(Select top 1 Wastage from JewelRepairSmith where BillNo=C.DeliveryBillNo and RefNo=C.DeliveryRefNo and RDate=C.DeliveryDate and isnull(de,'')<>'Y' and StoneLine=C.StoneLine) Wastage1,(Select top 1 Rate from JewelRepairSmith where BillNo=C.DeliveryBillNo and RefNo=C.DeliveryRefNo and RDate=C.DeliveryDate and isnull(de,'')<>'Y' and StoneLine=C.StoneLine) Rate1,(Select top 1 LessWeight from JewelRepairSmith where BillNo=C.DeliveryBillNo and RefNo=C.DeliveryRefNo and RDate=C.DeliveryDate and isnull(de,'')<>'Y' and StoneLine=C.StoneLine) LessWeight1,(Select top 1 Total from JewelRepairSmith where BillNo=C.DeliveryBillNo and RefNo=C.DeliveryRefNo and RDate=C.DeliveryDate and isnull(de,'')<>'Y' and StoneLine=C.StoneLine) Amt,(Select top 1 PC from JewelRepairSmith where BillNo=C.DeliveryBillNo and RefNo=C.DeliveryRefNo and RDate=C.DeliveryDate and isnull(de,'')<>'Y' and StoneLine=C.StoneLine) Pc1,(Select top 1 NetWeight from JewelRepairSmith where BillNo=C.DeliveryBillNo and RefNo=C.DeliveryRefNo and RDate=C.DeliveryDate and isnull(de,'')<>'Y' and StoneLine=C.StoneLine) NetWeights,(Select SubShName from " & MAINDB & ".dbo.SubProduct where SubCode=C.SubCode)SubShName,Null ProName,(Select SubProName from " & MAINDB & ".dbo.SubProduct where SubCode=C.SubCode)SubProName,(case when reciss='I' then (select Top 1 CategoryName from " & MAINDB & ".Dbo.Category where categorycode=C.categorycode COLLATE Latin1_General_CI_AI) else (select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=C.SubCode) end) ItemName,TagId,C.Pieces,Weight,NetWeight,Rate,Amount,C.Tax,Total,DiaWtCt,StnWt,DiamondAmt,StoneAmt,BillType,(case when RecIss='R' then 'I' else 'R' end) RecIss,C.Purity,Wastage,LessWeight,MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,HMFix,HMGm,HMPcs,HMPer,GRate,SRate,OpenCloseSet,TCusCode,Remarks,Discount,C.Metal,(select top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator where Oper_Code=C.SalesMan) SalesMans from " & BilCrName & " C where Deliveryrefno=" & Val(PrnRefNo) & " and DeliveryNo=" & Val(PrnRecIssNo) & " and Deliveryyearcontrol='" & Replace(Trim(PrnYearControl), "'", "''") & "' and isnull(de,'')<>'Y' and Deliverydate='" & PrnBillDate.ToString("dd/MMM/yyyy") & "' Order by RecIss,StoneLine "
        Dim Conn1 As New SqlConnection
        Dim Comm1 As SqlCommand
        Dim Da1 As SqlDataAdapter
        Dim Ds1 As DataSet
        Conn1.ConnectionString = TranStr
        Conn1.Open()
        Da1 = New SqlDataAdapter(BVAT, Conn1)
        Ds1 = New DataSet
        Da1.Fill(Ds1, "SKOnlSalView" & Node_ID)
        Conn1.Close()
        With Me.DataSalView
            With .ColumnHeadersDefaultCellStyle
                .Alignment = DataGridViewContentAlignment.TopLeft
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With

            With .DefaultCellStyle
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With
            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = Nothing
            .DataSource = Ds1.Tables("SKOnlSalView" & Node_ID)
            .Refresh()
            ' Column 0 is TaxType, the first column in the item SELECT.
            .Columns(0).Width = 250

            .FirstDisplayedScrollingRowIndex = .RowCount - 1
        End With
        ' IGST becomes True if even one delivered item has TaxType OTHERSTATE, after trimming and
        ' upper-casing. It then switches the whole tax breakup to the IGST layout.
        IGST = False
        With DataSalView
            For i = 0 To .Rows.Count - 1
                If UCase(Trim(.Item("TaxType", i).Value & "")) = "OTHERSTATE" Then
                    IGST = True
                End If
            Next
        End With


        ' Slot 0 holds the header, and slots from 1 hold one line per tax rate. All six slots are
        ' cleared so that lines from an earlier bill cannot carry over.
        TaxArray(0) = ""
        TaxArray(1) = ""
        TaxArray(2) = ""
        TaxArray(3) = ""
        TaxArray(4) = ""
        TaxArray(5) = ""
        SKCLEAR("SKSalTaxPr" & Trim(Node_ID), RepTranCon)
        ' Diamond and stone tax and amount are subtracted from each item row here. The union below
        ' adds them back from the stone table, grouped by the stone's own TaxPer. For example, an
        ' item of 12000 with StoneAmt 2000 counts 10000 at the item's rate and 2000 at the stone's
        ' rate.
        BVAT = "select Deliveryrefno RefNo,DeliveryNo RecIssNo,Deliveryyearcontrol YearControl,Deliverydate RDate,Sum(isnull(Tax,0)-(ISNULL(DiamondTax,0)+isnull(StoneTax,0))) Tax,Sum(isnull(Amount,0)-(ISNULL(DiamondAmt,0)+isnull(StoneAmt,0))) Amount,isnull(TaxPer,0) TaxPer into " & RepTranDB & ".Dbo.SKSalTaxPr" & Trim(Node_ID) & " from " & BilCrName & " S  with (nolock) where Deliveryrefno=" & Val(PrnRefNo) & " and DeliveryNo=" & Val(PrnRecIssNo) & " and Deliveryyearcontrol='" & Replace(Trim(PrnYearControl), "'", "''") & "' and isnull(de,'')<>'Y' and Deliverydate='" & PrnBillDate.ToString("dd/MMM/yyyy") & "' group by isnull(TaxPer,0),Deliveryrefno,DeliveryNo,Deliveryyearcontrol,Deliverydate "
        BVAT = BVAT & " union all select Deliveryrefno RefNo,DeliveryNo RecIssNo,Deliveryyearcontrol YearControl,Deliverydate RDate,Sum(Tax) Tax,Sum(Amount) Amount,isnull(TaxPer,0) TaxPer from " & BilCrName & "Stone S  with (nolock) where Deliveryrefno=" & Val(PrnRefNo) & " and DeliveryNo=" & Val(PrnRecIssNo) & " and Deliveryyearcontrol='" & Replace(Trim(PrnYearControl), "'", "''") & "' and isnull(de,'')<>'Y' and Deliverydate='" & PrnBillDate.ToString("dd/MMM/yyyy") & "' group by isnull(TaxPer,0),Deliveryrefno,DeliveryNo,Deliveryyearcontrol,Deliverydate "
        If SKCREATE(BVAT, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "T.Murugan")
            Exit Sub
        End If
        ' Merges the item and stone parts into one row per tax rate and drops rates whose total
        ' tax is zero.
        BVAT = "select Sum(Tax) Tax,Sum(Amount) Amount,isnull(TaxPer,0) TaxPer from SKSalTaxPr" & Trim(Node_ID) & " S  with (nolock) where RecIssNo=" & Val(PrnRecIssNo) & " and yearcontrol='" & Replace(Trim(PrnYearControl), "'", "''") & "' and rdate='" & PrnBillDate.ToString("dd/MMM/yyyy") & "' and isnull(Tax,0)<>0  group by isnull(TaxPer,0)  "


        TaxDataReader = SKDATA(BVAT, RepTranCon)
        Cnt = 0
        If IGST = False Then
            ' Fixed widths (6, 13, 11, 6, 11) keep the header aligned with the data lines that
            ' RSet and LSet pad to the same widths.
            TaxArray(Cnt) = LSet("TAX  %", 6) & " " & RSet("AMOUNT", 13) & " " & RSet("TAX", 11) & " " & RSet("CGST %", 6) & " " & RSet("CGST AMT", 11) & " " & RSet("SGST %", 6) & " " & RSet("SGST AMT", 11)
        Else
            TaxArray(Cnt) = LSet("TAX  %", 6) & " " & RSet("AMOUNT", 13) & " " & RSet("TAX", 11) & " " & RSet("IGST %", 6) & " " & RSet("IGST AMT", 11)
        End If
        Do While TaxDataReader.Read
            Cnt = Cnt + 1
            ' Rate, tax and amount are also kept in parallel arrays, indexed from 1 like TaxArray,
            ' for the print routines to use.
            TaxArrayTaxPer(Cnt) = Val(TaxDataReader.Item("TaxPer") & "")
            TaxArrayTax(Cnt) = Format(Val(TaxDataReader.Item("Tax") & ""), "0.00")
            TaxArrayTaxAmount(Cnt) = Format(Val(TaxDataReader.Item("Amount") & ""), "0.00")
            If IGST = False Then
                ' CGST and SGST are each half of the rate and half of the tax. For example, TaxPer
                ' 3 with Tax 360 prints "1.5 %" and "180.00" twice. Format with an empty pattern
                ' prints 1.5 without padding.
                TaxArray(Cnt) = LSet(Val(TaxDataReader.Item("TaxPer") & ""), 4) & " % " & RSet(Format(Val(TaxDataReader.Item("Amount") & ""), "0.00"), 13) & " " & RSet(Format(Val(TaxDataReader.Item("Tax") & ""), "0.00"), 11) & " " & RSet(Format(Val(TaxDataReader.Item("TaxPer") & "") / 2, "") & " %", 6) & " " & RSet(Format((Val(TaxDataReader.Item("Tax") & "") / 2), "0.00"), 11) & " " & RSet(Format(Val(TaxDataReader.Item("TaxPer") & "") / 2, "") & " %", 6) & " " & RSet(Format((Val(TaxDataReader.Item("Tax") & "") / 2), "0.00"), 11)
            Else
                TaxArray(Cnt) = LSet(Val(TaxDataReader.Item("TaxPer") & ""), 4) & " % " & RSet(Format(Val(TaxDataReader.Item("Amount") & ""), "0.00"), 13) & " " & RSet(Format(Val(TaxDataReader.Item("Tax") & ""), "0.00"), 11) & " " & RSet(Format(Val(TaxDataReader.Item("TaxPer") & ""), "") & " %", 6) & " " & RSet(Format(Val(TaxDataReader.Item("Tax") & ""), "0.00"), 11)
            End If
        Loop


        ' Running print totals are zeroed here, before any print routine runs for this bill.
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

        BVAT = "select sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag where flag=c.flag COLLATE Latin1_General_CI_AI) Details from collection C where refno=" & Val(PrnRefNo) & " and RecIssNo=" & Val(PrnRecIssNo) & " and yearcontrol='" & Replace(Trim(PrnYearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & PrnBillDate.ToString("dd/MMM/yyyy") & "' and flag in('LS','RO') group By RecIss,Flag Order by Details "
        TaxDataReader = SKDATA(BVAT, TranCon)

        Do While TaxDataReader.Read
            If UCase(Trim(TaxDataReader.Item("flags") & "")) = "LS" Then
                If UCase(Trim(TaxDataReader.Item("RecIss") & "")) = "R" Then
                    PrnDiscount = Val(TaxDataReader.Item("amounts") & "")
                Else
                    PrnDiscount = Val(TaxDataReader.Item("amounts") & "") * -1
                End If
            ElseIf UCase(Trim(TaxDataReader.Item("flags") & "")) = "RO" Then
                If UCase(Trim(TaxDataReader.Item("RecIss") & "")) = "R" Then
                    PrnRndOff = Val(TaxDataReader.Item("amounts") & "")
                Else
                    PrnRndOff = Val(TaxDataReader.Item("amounts") & "") * -1
                End If
            End If
        Loop


        ' This query is run only in the text branch, to check whether the delivery has any item
        ' rows before printing the sales part.
        BVAT = "select refno from " & BilCrName & " C where Deliveryrefno=" & Val(PrnRefNo) & " and DeliveryNo=" & Val(PrnRecIssNo) & " and Deliveryyearcontrol='" & Replace(Trim(PrnYearControl), "'", "''") & "' and isnull(de,'')<>'Y' and Deliverydate='" & PrnBillDate.ToString("dd/MMM/yyyy") & "' "
        TotSalesAmount = 0
        TotPurchaseAmount = 0

        If LazerPrint = True Then
            '''Lazer Start
            StartLine = 0
            Dim vck As Integer
            With DataSalView
                ' Marks the bill as having sales lines (RecIss shown as anything but R) and/or
                ' purchase lines. The loop stops at RowCount - 2, so the grid's last row is not
                ' examined.
                For vck = StartLine To .RowCount - 2
                    If UCase(Trim(.Item("RecIss", vck).Value & "")) <> "R" Then
                        SALES = True
                        SalesP = True
                    Else
                        PURCHASE = True
                        PurchaseP = True
                    End If
                Next
            End With
            CusPrint = False
            ' These five codes get two optional prints through SKPrint1: a customer copy (CusPrint
            ' True) and then an accounts copy. Totals are zeroed between them so the second print
            ' does not add onto the first.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
                If MsgBox("Customer Print", MsgBoxStyle.YesNo, "T.Murugan") = MsgBoxResult.Yes AndAlso SKPrintDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    CusPrint = True
                    StartLine = 0
                    SKPrint1.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName

                    Dim Copys As Integer
                    ' Val turns non-numeric input into 0, so blank, text or negative entries all
                    ' fall back to one copy.
                    Copys = Val(InputBox("Enter The Copys", "T.Murugan", 1))
                    If Copys <= 0 Then
                        Copys = 1
                    End If
                    SKPrint1.PrinterSettings.Copies = Copys

                    SKPrint1.Print()
                End If
                PrnAmount = 0
                PrnTax = 0
                PrnTotal = 0
                PrnSGrsWt = 0
                PrnSNetWt = 0
                PrnSLessWt = 0
                PrnSQty = 0
                PrnPGrsWt = 0
                PrnPNetWt = 0
                PrnPLessWt = 0
                PrnPQty = 0
                CusPrint = False
                If MsgBox("Accounts Print", MsgBoxStyle.YesNo, "T.Murugan") = MsgBoxResult.Yes Then
                    StartLine = 0
                    ' Cancelling the printer dialog for the accounts copy ends RecPrint at once.
                    ' Cancelling for the customer copy only skips that copy.
                    If SKPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                    SKPrint1.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName

                    Dim Copys As Integer
                    Copys = Val(InputBox("Enter The Copys", "T.Murugan", 1))
                    If Copys <= 0 Then
                        Copys = 1
                    End If
                    SKPrint1.PrinterSettings.Copies = Copys

                    SKPrint1.Print()
                End If

            Else
                ' Other laser users get a single copy through SKPrint. Cancelling the dialog ends
                ' without printing.
                StartLine = 0
                If SKPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
                SKPrint.PrinterSettings.Copies = 1

                SKPrint.Print()
            End If

        Else
            ' Text mode prints the sales part only if the delivery has at least one item row.
            TaxDataReader = SKDATA(BVAT, TranCon)
            If TaxDataReader.Read = True Then
                SALES = True
                StartLine = 0
                If LazerPrint = False Then

                    ' File number 1 is free again because the input file was closed earlier.
                    ' OpenMode.Output replaces any earlier SKBill.txt, which CompanyHead and the
                    ' chosen detail routine then write into.
                    FileOpen(1, SKCurDir & "\SKBill.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                    CompanyHead()
                    ' The detail layout is picked by company code. Each listed group has its own
                    ' routine, and all other codes use DetailsPrint.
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


            ' Looks for purchase (reciss R) rows under the same bill key in the sales table. If
            ' any are found, a second text bill is written.
            BVAT = "select refno from sales C where refno=" & Val(PrnRefNo) & " and RecIssNo=" & Val(PrnRecIssNo) & " and yearcontrol='" & Replace(Trim(PrnYearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & PrnBillDate.ToString("dd/MMM/yyyy") & "' " & _
                " and reciss='R' "


            TaxDataReader = SKDATA(BVAT, TranCon)
            If TaxDataReader.Read = True Then

                PrnAmount = 0
                PrnTax = 0
                PrnTotal = 0
                PURCHASE = True
                PrnTax = 0
                ' If the sales part has already been written, discount and round-off are zeroed so
                ' they are not shown again on the purchase bill.
                If SALES = True Then
                    PrnDiscount = 0
                    PrnRndOff = 0
                End If
                StartLine = 0
                If LazerPrint = False Then
                    ' The message pauses the flow before SKBill.txt is reopened and overwritten
                    ' with the purchase bill.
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

End Class
