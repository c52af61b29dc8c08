' Builds a smith wastage and making-charge rate report in the MsfReport FlexGrid. SmithWastage
' parses the smith code from CboSmith and filters the SmithHMMCWastage rows by that smith and by
' the tree node in NodeTable and NodeCodes. It then writes four fixed header rows and streams the
' ordered reader into the grid. A merged heading row is added each time the subproduct name
' changes. Rows are always added by raising Rows.Count and pointing Row at the new last row, so
' every cell write that follows targets that row.
Imports System.Data.SqlClient
Imports BL
Imports System.Management
Imports C1.Win.C1FlexGrid

Partial Public Class FrmTreeViewReports
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads CboSmith, CboBranch, LblProduct, NodeTable and NodeCodes, and rebuilds MsfReport from
    ''' scratch on every call.
    ''' </summary>
    Private Sub SmithWastage()
        Dim Ts As Double
        ' The smith code is whatever follows the first backtick in the combo text, so "RAVI`25"
        ' gives InStr 5, Mid from 6, and Ts = 25. With no backtick InStr returns 0, Mid starts at
        ' 1, and Val of a name starting with a letter gives 0.
        Ts = Val(Trim(Mid(CboSmith.Text, InStr(Trim(CboSmith.Text), "`") + 1)))
        Dim strsql As String = ""
        Dim COLST, COLTG, COLLC, COLBR, COLWH, COLED, COLTP, COLAT, COLRT, COLPT As CellStyle
        Dim Font9, FontBold, FontName, FontHead As System.Drawing.Font
        With MsfReport
        Font9 = New System.Drawing.Font("Times New Roman", 10, FontStyle.Bold)
        FontName = New System.Drawing.Font("Times New Roman", 12, FontStyle.Bold)
        FontHead = New System.Drawing.Font("Times New Roman", 14, FontStyle.Bold)
        FontBold = New System.Drawing.Font("Times New Roman", 8, FontStyle.Bold)

        COLTG = Nothing
        COLTG = MsfReport.Styles.Add("Font1")
        COLTG.Font = FontName
        COLTG.ForeColor = Color.Black
        COLTP = Nothing
        COLTP = MsfReport.Styles.Add("Font2")
        COLTP.Font = FontBold
        COLTP.ForeColor = Color.Blue

        ' COLST (left) and COLRT (right) are the alignment styles that the header rows below
        ' actually apply.
        COLST = Nothing
        COLST = MsfReport.Styles.Add("CLeft")
        COLST.TextAlign = TextAlignEnum.LeftCenter

        COLLC = Nothing
        COLLC = MsfReport.Styles.Add("CCenter")
        COLLC.TextAlign = TextAlignEnum.CenterCenter

        COLRT = Nothing
        COLRT = MsfReport.Styles.Add("CRight")
        COLRT.TextAlign = TextAlignEnum.RightCenter

        COLBR = Nothing
        COLBR = MsfReport.Styles.Add("Yellow")
        COLBR.BackColor = Color.Yellow

        COLPT = Nothing
        COLPT = MsfReport.Styles.Add("Cyan")
        COLPT.BackColor = Color.Cyan

        COLWH = Nothing
        COLWH = MsfReport.Styles.Add("White")
        COLWH.BackColor = Color.White

        COLED = Nothing
        COLED = MsfReport.Styles.Add("Blue")
        COLED.BackColor = Color.MediumPurple

        COLLC = Nothing
        COLLC = MsfReport.Styles.Add("Green")
        COLLC.BackColor = Color.LimeGreen

        COLAT = Nothing
        COLAT = MsfReport.Styles.Add("Rose")
        COLAT.BackColor = Color.LightPink

        COLTP = Nothing
        COLTP = MsfReport.Styles.Add("Gray")
        COLTP.BackColor = Color.LightGray

        COLLC = Nothing
        COLLC = MsfReport.Styles.Add("Orange")
        COLLC.BackColor = Color.Red

        Dim sCellStyle As C1.Win.C1FlexGrid.CellStyle

        ' sCellStyle ends up holding the "b" style, a one-pixel black horizontal fillet border,
        ' which is applied to the title, node and smith rows.
        sCellStyle = MsfReport.Styles.Add("test")
        sCellStyle = MsfReport.Styles.Add("b")
        sCellStyle.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Horizontal
        sCellStyle.Border.Color = Color.Black
        sCellStyle.Border.Width = 1
        sCellStyle.Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.Fillet


        strsql = ""
        strsql = "Select 0 SNo,(select top 1 SubProName from SubProduct where Subcode=D.Subcode) SubProName,Rno Code,FromWeight [From],ToWeight [To],Rate,WasPer,WasGm,WasFix,WasPcs,MCPer,McGm,McFix,MCPcs,HMPer,HMGm,HMFix,HMPcs,Purity,RatePlusPer [BRP%],RefNo,ProCode from SmithHMMCWastage D where isnull(de,'')<>'Y' "

        ' A zero smith code adds no CusCode filter, so rows for every smith are listed.
        If Val(Ts) <> 0 Then
            strsql = strsql + " and CusCode=" & Ts
        End If
        ' Each branch joins upward through the product hierarchy in conset.MAINDB, from SubProduct
        ' to Metal, down to the level named by NodeTable. An unrecognised NodeTable adds no filter
        ' at all. A null SubCode becomes 0, so it only matches when the node code is 0.
        If Trim(UCase(NodeTable)) = "METAL" Then
            strsql = strsql & " and isnull(D.SubCode,0) in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where Procode in(select procode from " & conset.MAINDB & ".Dbo.Product where ProductgroupCode in(select ProductgroupCode from " & conset.MAINDB & ".Dbo.ProductGroup where StockGroupCode in(select StockGroupCode from " & conset.MAINDB & ".Dbo.StockGroup where StockTypeCode in(select StockTypeCode from " & conset.MAINDB & ".Dbo.StockType where Metal_Code in(Select Metal_Code from " & conset.MAINDB & ".Dbo.Metal where Metal_Code=" & Val(NodeCodes) & ")))))) "
        ElseIf Trim(UCase(NodeTable)) = "STOCKTYPE" Then
            strsql = strsql & " and isnull(D.SubCode,0) in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where Procode in(select procode from " & conset.MAINDB & ".Dbo.Product where ProductgroupCode in(select ProductgroupCode from " & conset.MAINDB & ".Dbo.ProductGroup where StockGroupCode in(select StockGroupCode from " & conset.MAINDB & ".Dbo.StockGroup where StockTypeCode =" & Val(NodeCodes) & ")))) "
        ElseIf Trim(UCase(NodeTable)) = "STOCKGROUP" Then
            strsql = strsql & " and isnull(D.SubCode,0) in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where Procode in(select procode from " & conset.MAINDB & ".Dbo.Product where ProductgroupCode in(select ProductgroupCode from " & conset.MAINDB & ".Dbo.ProductGroup where StockGroupCode=" & Val(NodeCodes) & "))) "
        ElseIf Trim(UCase(NodeTable)) = "PRODUCTGROUP" Then
            strsql = strsql & " and isnull(D.SubCode,0) in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where Procode in(select procode from " & conset.MAINDB & ".Dbo.Product where ProductgroupCode=" & Val(NodeCodes) & ")) "
        ElseIf Trim(UCase(NodeTable)) = "PRODUCTSUBGROUP" Then
            strsql = strsql & " and isnull(D.SubCode,0) in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where Procode=" & Val(NodeCodes) & ") "
        ElseIf Trim(UCase(NodeTable)) = "PRODUCT" Then
            strsql = strsql & " and isnull(D.SubCode,0)=" & Val(NodeCodes) & " "
        End If
        ' The grouping loop below only compares each row with the previous one. This ordering
        ' keeps all rows of one subproduct together so each gets a single heading, with ranges
        ' ascending by From weight.
        strsql = strsql + " order by SubProName,[From] "
        Dim dt As SqlDataReader
        dt = conset.SKDATA(strsql, conset.MainCon)
        Dim colno As Integer
        ' Resetting to one row discards the previous report. Only columns 0–7 stay visible; the
        ' remaining 13 of the 21 are hidden.
        MsfReport.Rows.Count = 1
        MsfReport.Cols.Count = 21
        MsfReport.Row = MsfReport.Rows.Count - 1
        For colno = 8 To MsfReport.Cols.Count - 1
            MsfReport.Cols(colno).Visible = False
        Next
        ' The same text goes into every column so free merging joins the row into one centred
        ' title cell.
        For colno = 0 To MsfReport.Cols.Count - 1
            MsfReport(MsfReport.Row, colno) = "SMITH WASTAGE"
        Next
        MsfReport.Rows(MsfReport.Row).Style = sCellStyle
        MsfReport.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
        MsfReport.Rows(MsfReport.Row).AllowMerging = True
        MsfReport.Rows(MsfReport.Row).TextAlign = TextAlignEnum.CenterCenter
        MsfReport.Rows(MsfReport.Row).HeightDisplay = 30
        MsfReport.Rows.Count = MsfReport.Rows.Count + 1


        MsfReport.Row = MsfReport.Rows.Count - 1
        ' This test uses NodeTable without Trim or UCase, unlike the filter above. Any value not
        ' matching exactly, including "PRODUCT", falls to the "PRO" label.
        If NodeTable = "METAL" Then
            MsfReport(MsfReport.Row, 0) = "MT"
            MsfReport(MsfReport.Row, 1) = ": " & LblProduct.Text
            ' Columns 1 and 2 get identical text so they merge into one wider label cell.
            MsfReport(MsfReport.Row, 2) = ": " & LblProduct.Text
        ElseIf NodeTable = "STOCKTYPE" Then
            MsfReport(MsfReport.Row, 0) = "ST"
            MsfReport(MsfReport.Row, 1) = ": " & LblProduct.Text
            MsfReport(MsfReport.Row, 2) = ": " & LblProduct.Text
        ElseIf NodeTable = "STOCKGROUP" Then
            MsfReport(MsfReport.Row, 0) = "SG"
            MsfReport(MsfReport.Row, 1) = ": " & LblProduct.Text
            MsfReport(MsfReport.Row, 2) = ": " & LblProduct.Text
        ElseIf NodeTable = "PRODUCTGROUP" Then
            MsfReport(MsfReport.Row, 0) = "PG"
            MsfReport(MsfReport.Row, 1) = ": " & LblProduct.Text
            MsfReport(MsfReport.Row, 2) = ": " & LblProduct.Text
        ElseIf NodeTable = "PRODUCTSUBGROUP" Then
            MsfReport(MsfReport.Row, 0) = "PS"
            MsfReport(MsfReport.Row, 1) = ": " & LblProduct.Text
            MsfReport(MsfReport.Row, 2) = ": " & LblProduct.Text
        Else
            MsfReport(MsfReport.Row, 0) = "PRO"
            MsfReport(MsfReport.Row, 1) = ": " & LblProduct.Text
            MsfReport(MsfReport.Row, 2) = ": " & LblProduct.Text
        End If
        ' Branch text is only displayed; the query above is not filtered by branch.
        MsfReport(MsfReport.Row, 4) = "Branch"
        MsfReport(MsfReport.Row, 5) = ": " & Trim(CboBranch.Text)
        MsfReport.Rows(MsfReport.Row).Style = sCellStyle
        MsfReport.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
        MsfReport.Rows(MsfReport.Row).AllowMerging = True

        MsfReport.SetCellStyle(MsfReport.Row, 0, COLST)
        MsfReport.SetCellStyle(MsfReport.Row, 1, COLST)

        MsfReport.SetCellStyle(MsfReport.Row, 4, COLST)
        MsfReport.SetCellStyle(MsfReport.Row, 5, COLST)

        MsfReport.Rows.Count = MsfReport.Rows.Count + 1

        MsfReport.Row = MsfReport.Rows.Count - 1
        ' The smith text is repeated across columns 1–5 so the merged cell spans most of the
        ' visible width.
        MsfReport(MsfReport.Row, 0) = "Smith"
        MsfReport(MsfReport.Row, 1) = ": " & Trim(CboSmith.Text)
        MsfReport(MsfReport.Row, 2) = ": " & Trim(CboSmith.Text)
        MsfReport(MsfReport.Row, 3) = ": " & Trim(CboSmith.Text)
        MsfReport(MsfReport.Row, 4) = ": " & Trim(CboSmith.Text)
        MsfReport(MsfReport.Row, 5) = ": " & Trim(CboSmith.Text)
        MsfReport.Rows(MsfReport.Row).Style = sCellStyle
        MsfReport.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
        MsfReport.Rows(MsfReport.Row).AllowMerging = True
        MsfReport.Rows(MsfReport.Row).TextAlign = TextAlignEnum.CenterCenter
        MsfReport.SetCellStyle(MsfReport.Row, 0, COLST)
        MsfReport.SetCellStyle(MsfReport.Row, 1, COLST)

        MsfReport.Rows(MsfReport.Row).HeightDisplay = 30
        MsfReport.Rows.Count = MsfReport.Rows.Count + 1

        ' This row holds the column titles; its widths set the visible layout, and the numeric
        ' titles are right-aligned to sit over their values.
        MsfReport.Row = MsfReport.Rows.Count - 1
        MsfReport(MsfReport.Row, 0) = "From"
        MsfReport.Cols(0).Width = 60
        MsfReport(MsfReport.Row, 1) = "To"
        MsfReport.Cols(1).Width = 60
        MsfReport(MsfReport.Row, 2) = "WasPer"
        MsfReport.Cols(2).Width = 50
        MsfReport(MsfReport.Row, 3) = "WasGM"
        MsfReport.Cols(3).Width = 55
        MsfReport.SetCellStyle(MsfReport.Row, 3, COLRT)
        MsfReport(MsfReport.Row, 4) = "WasFix"
        MsfReport.Cols(4).Width = 55
        MsfReport.SetCellStyle(MsfReport.Row, 4, COLRT)
        MsfReport(MsfReport.Row, 5) = "MCGM"
        MsfReport.Cols(5).Width = 50
        MsfReport.SetCellStyle(MsfReport.Row, 5, COLRT)
        MsfReport(MsfReport.Row, 6) = "MCPcs"
        MsfReport.Cols(6).Width = 50
        MsfReport.SetCellStyle(MsfReport.Row, 6, COLRT)
        MsfReport(MsfReport.Row, 7) = "Purity"
        MsfReport.Cols(7).Width = 50
        MsfReport.SetCellStyle(MsfReport.Row, 7, COLRT)

        ' Title, node/branch, smith and column-title rows make four, so fixing four keeps them in
        ' view while the data scrolls.
        MsfReport.Rows.Fixed = 4

        COLBR = Nothing
        COLBR = MsfReport.Styles.Add("Yellow")
        COLBR.BackColor = Color.Yellow

        COLLC = Nothing
        COLLC = MsfReport.Styles.Add("Green")
        COLLC.BackColor = Color.LightGreen
        COLPT = Nothing
        COLPT = MsfReport.Styles.Add("cyan")
        COLPT.BackColor = Color.Cyan
        ' The pink style marks each subproduct heading row written in the loop.
        Dim COLHD As CellStyle
        COLHD = Nothing
        COLHD = MsfReport.Styles.Add("pink")
        COLHD.BackColor = Color.Pink
        Dim PREKT, RCNO, RCNO2, PROCODE As String
        ' PREKT holds the last heading written. The first record starts a heading unless its
        ' subproduct name is this same text.
        PREKT = "XXXXXX"
        RCNO = "XXXXXX"
        RCNO2 = "XXXXXX"
        PROCODE = "..xxxx..df"

        Dim FPCS As Double
        Dim FGRSWT As Double
        Dim FNETWT As Double

        Dim FStPcs As Double
        Dim FStGRSWT As Double
        Dim FStNETWT As Double

        Dim FRpPcs As Double
        Dim FRpGRSWT As Double
        Dim FRpNETWT As Double

        Dim FTOTPcs As Double
        Dim FTOTGRSWT As Double
        Dim FTOTNETWT As Double
        FTOTPcs = 0
        FTOTGRSWT = 0
        FTOTNETWT = 0

        FStPcs = 0
        FStGRSWT = 0
        FStNETWT = 0

        FpcS = 0
        FGRSWT = 0
        FNETWT = 0

        FRpPcs = 0
        FRpGRSWT = 0
        FRpNETWT = 0

        FpcS = 0
        FGRSWT = 0
        FNETWT = 0


        ' One grid row per record, preceded by a heading row whenever the upper-cased, trimmed
        ' subproduct name differs from PREKT.
        While dt.Read
            If Trim(UCase(PREKT)) <> UCase(Trim(dt("SubProName") & "")) Then
                MsfReport.Rows.Count = MsfReport.Rows.Count + 1

                MsfReport.Row = MsfReport.Rows.Count - 1
                For colno = 0 To MsfReport.Cols.Count - 1
                    ' Filling every column with the name lets the row merge into one left-aligned
                    ' pink band.
                    MsfReport(MsfReport.Row, colno) = UCase(Trim(dt("SubProName") & ""))
                    MsfReport.SetCellStyle(MsfReport.Row, colno, COLHD)
                Next
                PREKT = UCase(Trim(dt("SubProName") & ""))
                MsfReport.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                MsfReport.Rows(MsfReport.Row).AllowMerging = True
                MsfReport.Rows(MsfReport.Row).TextAlign = TextAlignEnum.LeftCenter
                MsfReport.Rows(MsfReport.Row).HeightDisplay = 30
            End If

            MsfReport.Rows.Count = MsfReport.Rows.Count + 1

            MsfReport.Row = MsfReport.Rows.Count - 1
            ' Appending "" turns a DBNull into an empty string, which Val reads as 0. A From
            ' weight of 2.5 therefore shows as "2.500" and a null one as "0.000".
            MsfReport(MsfReport.Row, 0) = Format(Val(dt("From") & ""), "0.000")
            MsfReport(MsfReport.Row, 1) = Format(Val(dt("To") & ""), "0.000")
            ' Rate columns are written only when non-zero, so unused rates stay blank. For
            ' example, a WasPer of 12.5 shows "12.50" and a WasPer of 0 leaves the cell empty.
            If Val(dt("WasPer") & "") <> 0 Then
                MsfReport(MsfReport.Row, 2) = Format(Val(dt("WasPer") & ""), "0.00")
            End If
            If Val(dt("WasGM") & "") <> 0 Then
                MsfReport(MsfReport.Row, 3) = Format(Val(dt("WasGM") & ""), "0.000")
            End If
            If Val(dt("WasFix") & "") <> 0 Then
                MsfReport(MsfReport.Row, 4) = Format(Val(dt("WasFix") & ""), "0.000")
            End If
            ' The MCGM, MCPcs and Purity values fill the last three visible columns, formatted to
            ' two decimals like WasPer.
            If Val(dt("MCGM") & "") <> 0 Then
                MsfReport(MsfReport.Row, 5) = Format(Val(dt("MCGM") & ""), "0.00")
            End If
            If Val(dt("MCPcs") & "") <> 0 Then
                MsfReport(MsfReport.Row, 6) = Format(Val(dt("MCPcs") & ""), "0.00")
            End If

            If Val(dt("Purity") & "") <> 0 Then
                MsfReport(MsfReport.Row, 7) = Format(Val(dt("Purity") & ""), "0.00")
            End If

        End While
        ' The reader is closed only after the loop finishes. An exception while filling the grid
        ' would leave it open.
        dt.Close()
        MsfReport.Refresh()
        MsfReport.Focus()
        End With
    End Sub

End Class
