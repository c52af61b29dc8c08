Imports System.Drawing.Color
Partial Public Class FrmDiscountMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the stock report: rows per product group, sub product and size, and one three-column
    ''' block per weight range with stock against min and max.
    ''' </summary>
    Private Sub CmdReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdReport.Click
        MsfReport.Width = 1237
        MsfReport.Height = 574
        MsfReport.Top = 5
        MsfReport.Visible = True
        MsfReport.Refresh()
        MsfReport.Clear()
        Dim Column As Int32
        Dim MColumn As Int32
        Dim TotStyle As C1.Win.C1FlexGrid.CellStyle = Nothing
        Dim CStyle As C1.Win.C1FlexGrid.CellStyle = Nothing
        Dim NStyle As C1.Win.C1FlexGrid.CellStyle = Nothing
        Dim LStyle As C1.Win.C1FlexGrid.CellStyle = Nothing
        Dim RStyle As C1.Win.C1FlexGrid.CellStyle = Nothing
        Dim YStyle As C1.Win.C1FlexGrid.CellStyle = Nothing
        Dim CyanStyle As C1.Win.C1FlexGrid.CellStyle = Nothing
        Dim WStyle As C1.Win.C1FlexGrid.CellStyle = Nothing
        Dim PStyle As C1.Win.C1FlexGrid.CellStyle = Nothing
        Dim GStyle As C1.Win.C1FlexGrid.CellStyle = Nothing
        Dim RoseStyle As C1.Win.C1FlexGrid.CellStyle = Nothing
        Dim GRStyle As C1.Win.C1FlexGrid.CellStyle = Nothing
        Dim OStyle As C1.Win.C1FlexGrid.CellStyle = Nothing
        'set the styles
        NStyle = MsfReport.Styles.Add("SmallFont")
        NStyle.Font = Label4.Font
        NStyle.ForeColor = Label4.ForeColor
        'Big Style 
        TotStyle = MsfReport.Styles.Add("bigFont")
        TotStyle.Font = Label1.Font
        TotStyle.ForeColor = Label1.ForeColor
        'Columns
        CStyle = MsfReport.Styles.Add("CLeft")
        CStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
        'column name
        LStyle = MsfReport.Styles.Add("CCenter")
        LStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        'Summary
        RStyle = MsfReport.Styles.Add("CRight")
        RStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter

        YStyle = MsfReport.Styles.Add("Yellow")
        YStyle.BackColor = Color.Yellow

        CyanStyle = MsfReport.Styles.Add("Cyan")
        CyanStyle.BackColor = Color.Cyan

        WStyle = MsfReport.Styles.Add("White")
        WStyle.BackColor = Color.White

        PStyle = MsfReport.Styles.Add("Blue")
        PStyle.BackColor = Color.MediumPurple

        GStyle = MsfReport.Styles.Add("Green")
        GStyle.BackColor = Color.LawnGreen

        RoseStyle = MsfReport.Styles.Add("Rose")
        RoseStyle.BackColor = Color.Red
        RoseStyle.ForeColor = Color.White

        GRStyle = MsfReport.Styles.Add("Gray")
        GRStyle.BackColor = Color.LightGray

        OStyle = MsfReport.Styles.Add("Orange")
        OStyle.BackColor = Color.Red
        Dim SQl As String
        Dim SGroupFlag As String
        Dim PGroupFlag As String
        Dim BranchFlag As String
        Dim ChkVal As String
        SQl = ""
        SGroupFlag = ""
        PGroupFlag = ""
        BranchFlag = ""
        Column = 0
        ChkVal = ""

        ' Item 0 is the all entry. When it is checked no stock group filter is added.
        If LstStockGroup.Items(0).Checked = True Then
        Else
            For Column = 1 To LstStockGroup.Items.Count - 1
                If LstStockGroup.Items(Column).Checked = True Then
                    If Trim(ChkVal) <> "" Then ChkVal = ChkVal & ","
                    ' The code is the number after the backtick in the item text. Val gives 0 when
                    ' no number follows.
                    ChkVal = ChkVal & Val(Trim(Mid(LstStockGroup.Items(Column).Text, InStr(Trim(LstStockGroup.Items(Column).Text), "`") + 1)))
                End If

            Next
            ' With the all entry unchecked, at least one stock group must be checked.
            If Trim(ChkVal) = "" Then
                MsgBox("Please Select Any Stock Group")
                Exit Sub
            End If

            ' For these company codes a stock group is matched through
            ' ProductGroup.StockGroupCode. For all others it is matched through Product.PCounter.
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRR84" Or UCase(Trim(compcode)) = "SRR85" Or UCase(Trim(compcode)) = "SRR86" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRA7" Then
                If Trim(ChkVal) <> "" Then SGroupFlag = SGroupFlag & " and T.SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(Select Procode From " & MAINDB & ".Dbo.Product where ProductGroupCode in (Select ProductGroupCode from " & MAINDB & ".Dbo.ProductGroup where isnull(active,'')<>'N'  and isnull(StockGroupCode,0) in (" & ChkVal & ")) and isnull(active,'')<>'N')) "
            Else
                If Trim(ChkVal) <> "" Then SGroupFlag = SGroupFlag & " and T.SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(Select Procode From " & MAINDB & ".Dbo.Product where isnull(active,'')<>'N'  and isnull(PCounter,0) in (" & ChkVal & "))) "
            End If
        End If
        If LstProductGroup.Items(0).Checked = True Then
        Else
            ' An empty selection means no product filter, unlike stock groups.
            If LstProductGroup.CheckedItems.Count <= 0 Then
            Else
                ChkVal = ""
                For Column = 1 To LstProductGroup.Items.Count - 1
                    If LstProductGroup.Items(Column).Checked = True Then
                        If Trim(ChkVal) <> "" Then ChkVal = ChkVal & ","
                        ChkVal = ChkVal & Val(Trim(Mid(LstProductGroup.Items(Column).Text, InStr(Trim(LstProductGroup.Items(Column).Text), "`") + 1)))
                    End If

                Next
                If Trim(ChkVal) = "" Then
                    MsgBox("Please Select Any Product")
                    Exit Sub
                End If
                ' For these codes the checked values are product group codes, otherwise they are
                ' product codes. This list is shorter than the stock group list.
                If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRR84" Or UCase(Trim(compcode)) = "SRR85" Or UCase(Trim(compcode)) = "SRR86" Then
                    SGroupFlag = SGroupFlag & " and T.SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(Select ProCode from " & MAINDB & ".Dbo.Product where ProductGroupCode in(" & Trim(ChkVal) & ") and isnull(Active,'')<>'N') and isnull(active,'')<>'N') "
                Else
                    SGroupFlag = SGroupFlag & " and T.SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(" & Trim(ChkVal) & ") and isnull(active,'')<>'N') "
                End If
            End If
        End If
        ChkVal = ""
        ' The count is checked before the all entry, so an empty selection also means no filter.
        If LstSubProduct.CheckedItems.Count <= 0 Then
        Else
            If LstSubProduct.Items(0).Checked = True Then
            Else
                ChkVal = ""
                For Column = 1 To LstSubProduct.Items.Count - 1
                    If LstSubProduct.Items(Column).Checked = True Then
                        If Trim(ChkVal) <> "" Then ChkVal = ChkVal & ","
                        ChkVal = ChkVal & Val(Trim(Mid(LstSubProduct.Items(Column).Text, InStr(Trim(LstSubProduct.Items(Column).Text), "`") + 1)))
                    End If
                Next
                If Trim(ChkVal) = "" Then
                    MsgBox("Please Select Any Product")
                    Exit Sub
                End If
                SGroupFlag = SGroupFlag & " and T.SubCode in(" & Trim(ChkVal) & ") "
            End If
        End If
        ChkVal = ""
        If LstBranch.Items(0).Checked = True Then
        Else
            If LstBranch.CheckedItems.Count <= 0 Then
            Else
                ChkVal = ""
                For Column = 1 To LstBranch.Items.Count - 1
                    If LstBranch.Items(Column).Checked = True Then
                        If Trim(ChkVal) <> "" Then ChkVal = ChkVal & ","
                        ChkVal = ChkVal & Val(Trim(Mid(LstBranch.Items(Column).Text, InStr(Trim(LstBranch.Items(Column).Text), "`") + 1)))
                    End If
                Next
                If Trim(ChkVal) = "" Then
                    MsgBox("Please Select Any Product")
                    Exit Sub
                End If
                ' The branch list is kept twice because the per-cell query aliases DiscMaster as D
                ' and the other queries alias it as T.
                PGroupFlag = PGroupFlag & " and isnull(D.Branch,0) in(" & Trim(ChkVal) & ") "
                BranchFlag = BranchFlag & " and isnull(T.Branch,0) in(" & Trim(ChkVal) & ") "
            End If
        End If
        ' The per-node stock table is cleared before Stocks runs with the same group and branch
        ' filters. The per-cell query sums pieces from this table.
        SKCLEAR("SKTAGCHPLUSS1" & Trim(Node_ID), TranCon)
        Stocks(SGroupFlag & BranchFlag)
        SQl = "Select Distinct 0 SNo,(Select Top 1 ProductGroup from ProductGroup where ProductGroupCode=(Select Top 1 ProductGroupCode from Product where ProCode=(Select Top 1 Procode from SubProduct where SubCode=T.SubCode)))"
        SQl = SQl & "ProductGroup,"
        SQl = SQl & "(Select Top 1 ProductGroupCode from Product where ProCode=(Select Top 1 Procode from SubProduct where SubCode=T.SubCode))"
        SQl = SQl & "ProductGroupCode,"
        SQl = SQl & "(Select Top 1 SubProName from SubProduct where SubCode=T.SubCode) SubProductName,SubCode "
        SQl = SQl & " from DiscMaster T where ISNULL(de,'')<>'Y' "
        SQl = SQl & SGroupFlag & BranchFlag & " order by ProductGroup,ProductGroupCode,SubProductName,SubCode "
        Dim Prodgroup, prodCode As Int32

        ' Sentinel start values. The first record opens a group header unless its code equals this
        ' number.
        Prodgroup = 999999999
        prodCode = 999999999
        ' Row 0 holds range headings and row 1 holds the Stock/Min/Max captions. Column 0 marks
        ' group rows with "*", and hidden column 2 keeps the code.
        MsfReport.Rows.Count = 1
        MsfReport.Cols.Count = 3
        MsfReport.Cols(0).Visible = False
        MsfReport.Cols(1).Width = 300
        MsfReport.Cols(2).Visible = False
        MsfReport.Row = MsfReport.Rows.Count - 1

        MsfReport(MsfReport.Row, 0) = ""
        MsfReport(MsfReport.Row, 1) = "Ranges"
        MsfReport(MsfReport.Row, 2) = "SubCode"
        MsfReport.Rows.Count = MsfReport.Rows.Count + 1
        MsfReport.Row = MsfReport.Rows.Count - 1
        MColumn = 0
        ' Range blocks begin at column 3.
        MColumn = 3
        Dim rsd As DataTable
        Dim Cmd1 As SqlClient.SqlCommandBuilder
        Dim Ada1 As SqlClient.SqlDataAdapter
        SQl = "Select Distinct Ranges from DiscMaster T where ISNULL(de,'')<>'Y' "
        SQl = SQl & BranchFlag & SGroupFlag & " Group by Ranges order by Ranges "
        Using Thiscon As New SqlClient.SqlConnection
        Thiscon.ConnectionString = MainStr
        Thiscon.Open()
        rsd = New DataTable()
        Ada1 = New SqlClient.SqlDataAdapter(SQl, Thiscon)
        Cmd1 = New SqlClient.SqlCommandBuilder(Ada1)
        Ada1.Fill(rsd)
        Dim r As Integer
        For r = 0 To rsd.Rows.Count - 1
            ' Each range adds three columns. With two ranges the grid grows from 3 to 9 columns.
            If MColumn >= MsfReport.Cols.Count Then
                MsfReport.Cols.Count = MsfReport.Cols.Count + 3
                MsfReport.Cols(MsfReport.Cols.Count - 3).Width = 50
                ' Stock always shows. The min and max columns show only when their boxes are
                ' ticked.
                If ChkMinPcs.Checked = False Then
                    MsfReport.Cols(MsfReport.Cols.Count - 2).Visible = False
                End If
                If ChkMaxPcs.Checked = False Then
                    MsfReport.Cols(MsfReport.Cols.Count - 1).Visible = False
                End If
            End If
            ' All three headers of a block get the same range value so free merging on row 0 shows
            ' it once. The per-cell query also reads this value back.
            MsfReport(0, MsfReport.Cols.Count - 3) = Val(rsd.Rows(r).Item("Ranges") & "")
            MsfReport(0, MsfReport.Cols.Count - 2) = Val(rsd.Rows(r).Item("Ranges") & "")
            MsfReport(0, MsfReport.Cols.Count - 1) = Val(rsd.Rows(r).Item("Ranges") & "")

            MsfReport.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            MsfReport.Rows(0).AllowMerging = True
            MsfReport.Cols(MsfReport.Cols.Count - 3).TextAlignFixed = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            ' This is still row 1, since no data rows exist yet.
            MsfReport.Row = MsfReport.Rows.Count - 1
            MsfReport(MsfReport.Row, MsfReport.Cols.Count - 3) = "Stock"
            MsfReport(MsfReport.Row, MsfReport.Cols.Count - 2) = "Min"
            MsfReport(MsfReport.Row, MsfReport.Cols.Count - 1) = "Max"

            MColumn = MColumn + 3

        Next
        Dim Cmd As SqlClient.SqlCommandBuilder
        Dim Ada As SqlClient.SqlDataAdapter
        Dim rst As DataTable
        Dim i As Int32
        Cmd = New SqlClient.SqlCommandBuilder
        Ada = New SqlClient.SqlDataAdapter
        rst = New DataTable()
        i = 0
        Dim Flag As Boolean
        Flag = False

        ' Flag is always True, so every sub product gets its own yellow row even when several
        ' share a group.
        Flag = True
        SQl = "Select Distinct 0 SNo,(Select Top 1 ProductGroup from ProductGroup where ProductGroupCode=(Select Top 1 ProductGroupCode from Product where ProCode=(Select Top 1 Procode from SubProduct where SubCode=T.SubCode)))"
        SQl = SQl & "ProductGroup,"
        SQl = SQl & "(Select Top 1 ProductGroupCode from Product where ProCode=(Select Top 1 Procode from SubProduct where SubCode=T.SubCode))"
        SQl = SQl & "ProductGroupCode,"
        SQl = SQl & "(Select Top 1 SubProName from SubProduct where SubCode=T.SubCode) SubProductName,SubCode "
        SQl = SQl & " from DiscMaster T where ISNULL(de,'')<>'Y' "
        SQl = SQl & SGroupFlag & BranchFlag & " order by ProductGroup,ProductGroupCode,SubProductName,SubCode "
        rst = New DataTable()
        Ada = New SqlClient.SqlDataAdapter(SQl, Thiscon)
        Cmd = New SqlClient.SqlCommandBuilder(Ada)
        Ada.Fill(rst)
        ' Rows come ordered by product group, so a group header is added only when the group code
        ' changes.
        While i <= rst.Rows.Count - 1

            If Val(Prodgroup) <> Val(rst.Rows(i).Item("ProductGroupCode") & "") Then
                MsfReport.Rows.Count = MsfReport.Rows.Count + 1
                MsfReport.Row = MsfReport.Rows.Count - 1
                MsfReport(MsfReport.Row, 0) = "*"
                MsfReport(MsfReport.Row, 1) = Trim(rst.Rows(i).Item("ProductGroup") & "")
                MsfReport(MsfReport.Row, 2) = Val(rst.Rows(i).Item("ProductGroupCode") & "")
                Prodgroup = Val(rst.Rows(i).Item("ProductGroupCode") & "")
                MsfReport.SetCellStyle(MsfReport.Row, 0, GStyle)
                MsfReport.SetCellStyle(MsfReport.Row, 1, GStyle)
                MsfReport.SetCellStyle(MsfReport.Row, 2, GStyle)
            End If

            If Flag = True Then
                MsfReport.Rows.Count = MsfReport.Rows.Count + 1
                MsfReport.Row = MsfReport.Rows.Count - 1
                MsfReport(MsfReport.Row, 1) = Trim(rst.Rows(i).Item("SubProductName") & "")
                MsfReport(MsfReport.Row, 2) = Val(rst.Rows(i).Item("SubCode") & "")
                prodCode = Val(rst.Rows(i).Item("SubCode") & "")
                MsfReport.SetCellStyle(MsfReport.Row, 0, YStyle)
                MsfReport.SetCellStyle(MsfReport.Row, 1, YStyle)
                MsfReport.SetCellStyle(MsfReport.Row, 2, YStyle)
            End If

            Dim Cmd2 As SqlClient.SqlCommandBuilder
            Dim Ada2 As SqlClient.SqlDataAdapter
            Dim rsts2 As DataTable
            Dim ZI, SizeCode As Int32
            Cmd2 = New SqlClient.SqlCommandBuilder
            Ada2 = New SqlClient.SqlDataAdapter
            rsts2 = New DataTable()
            ZI = 0
            SizeCode = 0
            ' These are the sizes of the current sub product under the same filters. Figures go on
            ' each size row, not on the sub product row, so a sub product with no sizes shows no
            ' figures.
            SQl = "Select Distinct SizeCode,(Select Top 1 SizeName from SizeMaster where SizeCode=T.SizeCode) SizeName,(Select Top 1 SizeValue from SizeMaster where SizeCode=T.SizeCode) SizeValue from DiscMaster T where ISNULL(de,'')<>'Y' and SubCode=" & prodCode
            SQl = SQl & BranchFlag & SGroupFlag & " Group by SizeCode order by SizeValue,SizeName "
            rsts2 = New DataTable()
            Ada2 = New SqlClient.SqlDataAdapter(SQl, Thiscon)
            Cmd2 = New SqlClient.SqlCommandBuilder(Ada2)
            Ada2.Fill(rsts2)

            ZI = 0
            While ZI <= rsts2.Rows.Count - 1

                MsfReport.Rows.Count = MsfReport.Rows.Count + 1
                MsfReport.Row = MsfReport.Rows.Count - 1
                MsfReport(MsfReport.Row, 1) = "Size : " & Trim(rsts2.Rows(ZI).Item("SizeName") & "")
                MsfReport(MsfReport.Row, 2) = Val(rsts2.Rows(ZI).Item("SizeCode") & "")
                SizeCode = Val(rsts2.Rows(ZI).Item("SizeCode") & "")

                ' Each range owns three columns (stock, min, max). c = c + 2 plus the loop's own
                ' step moves c to the next block, so with two ranges c is 3, then 6.
                For c As Int32 = 3 To MsfReport.Cols.Count - 1
                    ' The range value is read back from header row 0, so every column of row 0
                    ' must keep the bare numeric range. Pieces sums the rows of this node's
                    ' SKTAGCHPLUSS1 table whose gross weight lies between the band's FromWeight
                    ' and ToWeight and whose branch matches.
                    SQl = "Select (select SUM(Pieces) from SKTAGCHPLUSS1" & Trim(Node_ID) & " where SubCode=D.SubCode and SizeCode=isnull(D.SizeCode,0) and GrsWeight Between D.FromWeight and D.ToWeight and isnull(Branch,0)=D.Branch) Pieces," & _
                        "min(D.MinPcs) MinPcs,max(D.MaxPcs) MaxPcs" & _
                        " from " & MAINDB & ".Dbo.DiscMaster D where isnull(D.De,'')<>'Y' and D.SubCode=" & Val(prodCode) & " and isnull(D.Ranges,0)=" & Val(MsfReport(0, c) & "") & " and isnull(SizeCode,0)=" & SizeCode
                    SQl = SQl & PGroupFlag & " group by D.SubCode,isnull(D.SizeCode,0),FromWeight,ToWeight,D.Branch "
                    Dim Rsd4 As SqlClient.SqlDataReader
                    Rsd4 = SKDATA(SQl, TranCon)
                    ' Every grouped row (each weight band and branch of the range) is added into
                    ' the three cells. With no row the three cells stay blank.
                    While Rsd4.Read
                        MsfReport(MsfReport.Row, c) = Val(MsfReport(MsfReport.Row, c) & "") + Val(Rsd4.Item("Pieces") & "")
                        MsfReport(MsfReport.Row, c + 1) = Val(MsfReport(MsfReport.Row, c + 1) & "") + Val(Rsd4.Item("MinPcs") & "")
                        MsfReport(MsfReport.Row, c + 2) = Val(MsfReport(MsfReport.Row, c + 2) & "") + Val(Rsd4.Item("MaxPcs") & "")
                    End While
                    ' Below minimum turns red, below maximum turns yellow, and at or above
                    ' maximum stays plain. Example: with min 2 and max 5, stock 1 is red, 3 is
                    ' yellow and 5 is plain. A null stock sum becomes 0 through Val, so any
                    ' positive minimum shows red; blank cells (no row) stay plain.
                    If Val(MsfReport(MsfReport.Row, c + 1) & "") > Val(MsfReport(MsfReport.Row, c) & "") Then
                        MsfReport.SetCellStyle(MsfReport.Row, c, RoseStyle)
                    ElseIf Val(MsfReport(MsfReport.Row, c + 2) & "") > Val(MsfReport(MsfReport.Row, c) & "") Then
                        MsfReport.SetCellStyle(MsfReport.Row, c, YStyle)
                    End If
                    c = c + 2
                Next
                ZI = ZI + 1
            End While
            i = i + 1
        End While

        ' Widths are fitted after all rows are filled so the longest text sets each column.
        For ii As Int32 = 0 To MsfReport.Cols.Count - 1
            MsfReport.AutoSizeCol(ii)
        Next
        End Using
    End Sub

End Class
