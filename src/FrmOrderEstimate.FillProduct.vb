' FillProduct reacts to the cell the user is on in the MsfSA grid and does one of two jobs. If the
' cell is in column 80 and column 78 of that row is blank, it opens the MsfSaProduct pick list
' next to the row and fills it with active sub-products read through a fresh connection built from
' MainStr. If the cell is in column 88, it copies the row's MC, HM and wastage figures into text
' boxes and copies the row's matching stone lines from LstStone into LstSt. It then builds
' MsfWastage, which sets the FIXWASTAGE slab values from HmMcWastage (read through MainCon) beside
' those text box values. Both paths depend on MsfSA.Row and MsfSA.Col being set before the call,
' and the second path also sets the form-level Certificate and StrRateMode.
Imports System.Data.SqlClient
Imports System.Drawing.Image
Imports System.Drawing.Imaging
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class FrmOrderEstimate
    Inherits Form

    ''' <summary>
    ''' Does nothing unless the current MsfSA column is 80 with column 78 blank, or is 88. Any other
    ''' column returns without changing any control.
    ''' </summary>
    Private Sub FillProduct()
        If MsfSA.Col = 80 And Trim(MsfSA.Item(MsfSA.Row, 78) & "") = "" Then
            With MsfSaProduct
                Dim I As Integer = 0, NewRow As Integer = 0
                ' Column 77 gives the position used to place the pick list under the row. Blank or
                ' zero text is clamped to 1. For example, a value of 3 puts the list at Top
                ' 3*19+142 = 199, and a blank puts it at 161.
                NewRow = Val(MsfSA.Item(MsfSA.Row, 77) & "")
                If NewRow = 0 Then NewRow = 1
                .Top = (NewRow * 19) + 142
                .Width = 550
                .Height = 225
                .Left = 135
                ' Position and size are applied on every call, but the query below runs only when
                ' the list was hidden. A second call while it is open just moves it.
                If .Visible Then Exit Sub
                .Visible = True : Dim cn As New SqlConnection
                cn.ConnectionString = MainStr : cn.Open()
                Dim SqlStr As String = ""
                ' SNo is selected as a constant 0 so the grid has a numbering column, which the
                ' loop below overwrites. The isnull test treats a null Active value as active, so
                ' only rows marked 'N' are left out.
                SqlStr = "Select 0 SNo,SubShName Product,SubProName Description,SubCode From SubProduct "
                SqlStr = SqlStr + " where isnull(Active,'')<>'N' "
                SqlStr = SqlStr + " order by SubShName"
                Dim da As New SqlDataAdapter(SqlStr, cn) : Dim dt As New DataSet
                ' The DataSet table name carries the Node_ID suffix, and the same composed name
                ' must be used again below to fetch the table for binding.
                da.Fill(dt, "SKSalProduct" + Node_ID)
                cn.Close() : cn.Dispose()
                ' Setting DataSource to Nothing before rebinding makes the grid drop the previous
                ' binding and rebuild its columns from the new table.
                .DataSource = Nothing
                .DataSource = dt.Tables("SKSalProduct" + Node_ID)
                .Cols(0).Width = 40 : .Cols(1).Width = 100 : .Cols(2).Width = 350
                ' SubCode stays in the bound table but is hidden from view. Widths are set by
                ' position, so they depend on the column order in the SELECT.
                .Cols(3).Visible = False : .Refresh() : I = 0
                ' Row 0 is the header, so numbering starts at 1 and ends at Rows.Count - 1. With
                ' three products, Rows.Count is 4 and the rows get 1, 2 and 3.
                For I = 1 To .Rows.Count - 1
                    .Item(I, 0) = I
                Next
                ' Focus moves to CboSASubName while the pick list stays visible beside it.
                CboSASubName.Focus() : End With
        ElseIf MsfSA.Col = 88 Then
            ' MsfSA columns 18 to 29 and 72 are read through Val, so blank or non-numeric cells
            ' become 0. These text boxes later supply the Estimated column of MsfWastage.
            With MsfSA : TxtMCfix.Text = Val(.Item(.Row, 18) & "") : TxtMCgm.Text = Val(.Item(.Row, 19) & "") : TxtMCpcs.Text = Val(.Item(.Row, 20) & "")
                TxtMCper.Text = Val(.Item(.Row, 21) & "") : TxtHMfix.Text = Val(.Item(.Row, 22) & "") : TxtHMgm.Text = Val(.Item(.Row, 23) & "")
                TxtHMpcs.Text = Val(.Item(.Row, 24) & "") : TxtHMper.Text = Val(.Item(.Row, 25) & "") : TxtWasFix.Text = Val(.Item(.Row, 26) & "")
                TxtWasgm.Text = Val(.Item(.Row, 27) & "") : TxtWasPcs.Text = Val(.Item(.Row, 28) & "") : TxtWasPer.Text = Val(.Item(.Row, 29) & "")
                TxtMaker.Text = Val(.Item(.Row, 72) & "")
            End With
            ' Column 11 holds the name and the code separated by a backtick, and the text
            ' before it becomes the label. Without a backtick, the whole trimmed text is used.
            Dim StrPro As String = Trim(MsfSA.Item(MsfSA.Row, 11) & "")
            ' InStr is 1-based, so for "Ring`12" it returns 5, and Mid(StrPro, 1, 4) yields
            ' "Ring".
            If InStr(StrPro, "`") > 0 Then StrPro = Mid(StrPro, 1, InStr(StrPro, "`") - 1)
            LblProduct.Text = Trim(StrPro)
            ' The wastage frame is shown at a fixed spot and size over the form each time this
            ' column is entered.
            With FrameWastage : .Visible = True : .Top = 2 : .Left = 1
                .Width = 1230 : .Height = 485 : .Refresh()
            End With
            ' Clear removes both columns and items, so the column set is rebuilt from scratch on
            ' every call and does not pile up. Procode and Subcode are added with width 0, which
            ' keeps them in the list but hidden.
            With LstSt : .Visible = True : .Clear() : .Items.Clear()
                .Columns.Add("Rno", 25, HorizontalAlignment.Left)
                .Columns.Add("Tagno", 75, HorizontalAlignment.Right)
                .Columns.Add("Home", 25, HorizontalAlignment.Left)
                .Columns.Add("Procode", 0, HorizontalAlignment.Right)
                .Columns.Add("Subcode", 0, HorizontalAlignment.Right)
                .Columns.Add("Pcs", 50, HorizontalAlignment.Right)
                .Columns.Add("Weight", 75, HorizontalAlignment.Right)
                .Columns.Add("Rate", 75, HorizontalAlignment.Right)
                .Columns.Add("Amount", 75, HorizontalAlignment.Right)
                .Columns.Add("StProcode", 150, HorizontalAlignment.Right)
                .Columns.Add("StSubcode", 150, HorizontalAlignment.Right)
                .Columns.Add("SalesMan", 75, HorizontalAlignment.Right)

                .Columns.Add("StoneCalc", 75, HorizontalAlignment.Left)
                .Columns.Add("StoneLine", 75, HorizontalAlignment.Right)
                .Columns.Add("D/St", 40, HorizontalAlignment.Right)
                .Columns.Add("Category", 75, HorizontalAlignment.Left)
                .Columns.Add("TaxPer", 75, HorizontalAlignment.Right)
                .Columns.Add("Tax", 75, HorizontalAlignment.Right)
                .Columns.Add("Total", 75, HorizontalAlignment.Right)


                .Columns.Add("DiaStWt", 75, HorizontalAlignment.Right)
                .Columns.Add("DiaStWtCt", 75, HorizontalAlignment.Right)
                .Columns.Add("DiaStWtGM", 75, HorizontalAlignment.Right)
                .Columns.Add("Settings", 75, HorizontalAlignment.Right)
                .Columns.Add("SalesCode", 75, HorizontalAlignment.Right)
                .Columns.Add("SalesTaxCode", 75, HorizontalAlignment.Right)
                .Columns.Add("Counter", 75, HorizontalAlignment.Right)
                .Columns.Add("SizeCode", 75, HorizontalAlignment.Right)
                .Columns.Add("StSizeCode", 75, HorizontalAlignment.Right)
                .Columns.Add("TagType", 75, HorizontalAlignment.Right)
                .Columns.Add("StTagType", 75, HorizontalAlignment.Right)
                .Columns.Add("DealerTagID", 75, HorizontalAlignment.Right)
                .Columns.Add("OrderRemarks", 75, HorizontalAlignment.Right)
                .Columns.Add("Maker", 75, HorizontalAlignment.Right)
                .Columns.Add("Tag_No", 75, HorizontalAlignment.Left)
                .Columns.Add("Certificate", 75, HorizontalAlignment.Left)
                .Columns.Add("PC", 75, HorizontalAlignment.Left)

                ' Only stone lines whose subitem 13 equals column 13 of the current MsfSA row are
                ' copied. Both sides go through Val, so "5" matches "5.0" and a blank matches 0.
                For I As Integer = 0 To LstStone.Items.Count - 1
                    If Val(Trim(LstStone.Items(I).SubItems(13).Text) & "") = Val(MsfSA.Item(MsfSA.Row, 13) & "") Then
                        ' The new item's first column is its running position in LstSt, starting
                        ' at 1.
                        .Items.Add(.Items.Count + 1)

                        ' The number passed to SubItems.Add only seeds the text, which is
                        ' overwritten at once. What matters is the order of these calls, since
                        ' each one fills the next LstSt column in turn. Here LstStone subitems 1
                        ' to 18 fill LstSt columns 1 to 18 in the same order.
                        .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(LstStone.Items(I).SubItems(1).Text)
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Trim(LstStone.Items(I).SubItems(2).Text)
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = Trim(LstStone.Items(I).SubItems(3).Text)
                        .Items(.Items.Count - 1).SubItems.Add(3).Text = Trim(LstStone.Items(I).SubItems(4).Text)
                        .Items(.Items.Count - 1).SubItems.Add(4).Text = Trim(LstStone.Items(I).SubItems(5).Text)
                        .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(LstStone.Items(I).SubItems(6).Text)
                        .Items(.Items.Count - 1).SubItems.Add(6).Text = Trim(LstStone.Items(I).SubItems(7).Text)
                        .Items(.Items.Count - 1).SubItems.Add(7).Text = Trim(LstStone.Items(I).SubItems(8).Text)
                        .Items(.Items.Count - 1).SubItems.Add(8).Text = Trim(LstStone.Items(I).SubItems(9).Text)
                        .Items(.Items.Count - 1).SubItems.Add(9).Text = Trim(LstStone.Items(I).SubItems(10).Text)
                        .Items(.Items.Count - 1).SubItems.Add(10).Text = Trim(LstStone.Items(I).SubItems(11).Text)
                        .Items(.Items.Count - 1).SubItems.Add(11).Text = Trim(LstStone.Items(I).SubItems(12).Text)
                        .Items(.Items.Count - 1).SubItems.Add(12).Text = Trim(LstStone.Items(I).SubItems(13).Text)
                        .Items(.Items.Count - 1).SubItems.Add(13).Text = Trim(LstStone.Items(I).SubItems(14).Text)
                        .Items(.Items.Count - 1).SubItems.Add(14).Text = Trim(LstStone.Items(I).SubItems(15).Text)
                        .Items(.Items.Count - 1).SubItems.Add(15).Text = Trim(LstStone.Items(I).SubItems(16).Text)
                        .Items(.Items.Count - 1).SubItems.Add(16).Text = Trim(LstStone.Items(I).SubItems(17).Text)
                        .Items(.Items.Count - 1).SubItems.Add(17).Text = Trim(LstStone.Items(I).SubItems(18).Text)
                        ' The source index jumps from 18 to 21 here, so LstStone subitems 19 and
                        ' 20 are not carried into LstSt. Subitems 21 to 38 fill the remaining
                        ' columns, from D/St through PC.
                        .Items(.Items.Count - 1).SubItems.Add(18).Text = Trim(LstStone.Items(I).SubItems(21).Text)

                        .Items(.Items.Count - 1).SubItems.Add(19).Text = Trim(LstStone.Items(I).SubItems(22).Text)
                        .Items(.Items.Count - 1).SubItems.Add(20).Text = Trim(LstStone.Items(I).SubItems(23).Text)
                        .Items(.Items.Count - 1).SubItems.Add(21).Text = Trim(LstStone.Items(I).SubItems(24).Text)
                        .Items(.Items.Count - 1).SubItems.Add(22).Text = Trim(LstStone.Items(I).SubItems(25).Text)
                        .Items(.Items.Count - 1).SubItems.Add(23).Text = Trim(LstStone.Items(I).SubItems(26).Text)
                        .Items(.Items.Count - 1).SubItems.Add(24).Text = Trim(LstStone.Items(I).SubItems(27).Text)
                        .Items(.Items.Count - 1).SubItems.Add(25).Text = Trim(LstStone.Items(I).SubItems(28).Text)
                        .Items(.Items.Count - 1).SubItems.Add(26).Text = Trim(LstStone.Items(I).SubItems(29).Text)
                        .Items(.Items.Count - 1).SubItems.Add(27).Text = Trim(LstStone.Items(I).SubItems(30).Text)
                        .Items(.Items.Count - 1).SubItems.Add(28).Text = Trim(LstStone.Items(I).SubItems(31).Text)
                        .Items(.Items.Count - 1).SubItems.Add(29).Text = Trim(LstStone.Items(I).SubItems(32).Text)
                        .Items(.Items.Count - 1).SubItems.Add(30).Text = Trim(LstStone.Items(I).SubItems(33).Text)
                        .Items(.Items.Count - 1).SubItems.Add(31).Text = Trim(LstStone.Items(I).SubItems(34).Text)
                        .Items(.Items.Count - 1).SubItems.Add(32).Text = Trim(LstStone.Items(I).SubItems(35).Text)
                        .Items(.Items.Count - 1).SubItems.Add(33).Text = Trim(LstStone.Items(I).SubItems(36).Text)
                        .Items(.Items.Count - 1).SubItems.Add(34).Text = Trim(LstStone.Items(I).SubItems(37).Text)
                        .Items(.Items.Count - 1).SubItems.Add(35).Text = Trim(LstStone.Items(I).SubItems(38).Text)
                        ' Certificate is overwritten by each matching line, so with several
                        ' matches the last one wins. With no match, it keeps whatever value it had
                        ' before this call.
                        Certificate = Trim(LstStone.Items(I).SubItems(36).Text)
                    End If
                Next : End With
            ' The wastage grid is reset to a single header row with three columns: the label, the
            ' slab ("Actual") value and the row's own ("Estimated") value. Each block below
            ' appends one row and moves Row to it before writing.
            MsfWastage.Clear() : MsfWastage.Rows.Count = 1 : MsfWastage.Cols.Count = 3 : MsfWastage.Row = MsfWastage.Rows.Count - 1
            MsfWastage.Item(MsfWastage.Row, 0) = "Details" : MsfWastage.Item(MsfWastage.Row, 1) = "Actual" : MsfWastage.Item(MsfWastage.Row, 2) = "Estimated"
            ' StrRateMode is reset to False on every entry into this column, before any lookup.
            StrRateMode = False : Dim fixCustomer As Double = 0
            ' The customer named FIXWASTAGE supplies the cuscode that keys the wastage slabs. If
            ' no such customer exists, nothing is added to the grid, and only the final Close runs
            ' on this reader.
            Dim ds As SqlDataReader = SKDATA("select * from customer with (nolock) where cusname='FIXWASTAGE'", MainCon)
            If ds.Read Then
                ' A null CusCode leaves fixCustomer at 0, which is caught by the check below.
                If ds.Item("CusCode") IsNot DBNull.Value Then fixCustomer = Val(ds.Item("cuscode"))
                ' The customer reader is closed here because ds is reassigned below, and the Exit
                ' Sub on the next line would otherwise skip the final Close.
                ds.Close()
                If Val(fixCustomer) = 0 Then MsgBox("Create First this Head FIXWASTAGE in AcHeadMaster ") : Exit Sub
                ' SubProductWiseWastage picks the slab key: the sub-product code after the
                ' backtick in column 11, or the product code after the backtick in column 10. For
                ' "Ring`12", InStr gives 5, Mid from 6 gives "12", and the key is 12. Without a
                ' backtick, Mid starts at 1 and Val of "Ring" gives 0. The weight in column 5 is
                ' formatted to three decimals, so 12.5 becomes 12.500, and it must fall within
                ' FromWeight and ToWeight. Rows whose de column is 'Y' are excluded.
                If SubProductWiseWastage = True Then
                    ds = SKDATA("select * from HmMcWastage where isnull(de,'')<>'Y' and cuscode=" & Val(fixCustomer) & " and " & _
                               "" & Format(Val(Trim(MsfSA.Item(MsfSA.Row, 5) & "")), "0.000") & " between fromweight and ToWeight and Subcode=" & _
                               "" & Val(Mid(Trim(MsfSA.Item(MsfSA.Row, 11) & ""), InStr(Trim(MsfSA.Item(MsfSA.Row, 11) & ""), "`") + 1)) & " ", MainCon)
                Else
                    ds = SKDATA("select * from HmMcWastage where isnull(de,'')<>'Y' and cuscode=" & Val(fixCustomer) & " and " & _
                                "" & Format(Val(Trim(MsfSA.Item(MsfSA.Row, 5) & "")), "0.000") & " between fromweight and ToWeight and Procode=" & _
                                "" & Val(Mid(Trim(MsfSA.Item(MsfSA.Row, 10) & ""), InStr(Trim(MsfSA.Item(MsfSA.Row, 10) & ""), "`") + 1)) & " ", MainCon)
                End If
                ' Only the first slab row returned is used, even if several weight ranges overlap.
                If ds.Read Then
                    MsfWastage.Rows.Count = MsfWastage.Rows.Count + 1 : MsfWastage.Row = MsfWastage.Rows.Count - 1
                    ' Each wastage, MC and HM line pairs the slab value with the matching text
                    ' box. An estimate of 0 is shown as an empty cell rather than "0".
                    MsfWastage.Item(MsfWastage.Row, 0) = "Was %" : MsfWastage.Item(MsfWastage.Row, 1) = Val(ds.Item("WasPer") & "")
                    MsfWastage.Item(MsfWastage.Row, 2) = IIf(Val(TxtWasPer.Text) = 0, "", Val(TxtWasPer.Text))
                    MsfWastage.Rows.Count = MsfWastage.Rows.Count + 1 : MsfWastage.Row = MsfWastage.Rows.Count - 1
                    MsfWastage.Item(MsfWastage.Row, 0) = "Was_GM" : MsfWastage.Item(MsfWastage.Row, 1) = Val(ds.Item("WasGm") & "")
                    MsfWastage.Item(MsfWastage.Row, 2) = IIf(Val(TxtWasgm.Text) = 0, "", Val(TxtWasgm.Text))
                    MsfWastage.Rows.Count = MsfWastage.Rows.Count + 1 : MsfWastage.Row = MsfWastage.Rows.Count - 1
                    MsfWastage.Item(MsfWastage.Row, 0) = "Was_Fix" : MsfWastage.Item(MsfWastage.Row, 1) = Val(ds.Item("WasFix") & "")
                    MsfWastage.Item(MsfWastage.Row, 2) = IIf(Val(TxtWasFix.Text) = 0, "", Val(TxtWasFix.Text))
                    MsfWastage.Rows.Count = MsfWastage.Rows.Count + 1 : MsfWastage.Row = MsfWastage.Rows.Count - 1
                    MsfWastage.Item(MsfWastage.Row, 0) = "Was_Pcs" : MsfWastage.Item(MsfWastage.Row, 1) = Val(ds.Item("WasPcs") & "")
                    MsfWastage.Item(MsfWastage.Row, 2) = IIf(Val(TxtWasPcs.Text) = 0, "", Val(TxtWasPcs.Text))
                    MsfWastage.Rows.Count = MsfWastage.Rows.Count + 1 : MsfWastage.Row = MsfWastage.Rows.Count - 1
                    MsfWastage.Item(MsfWastage.Row, 0) = "MC %" : MsfWastage.Item(MsfWastage.Row, 1) = Val(ds.Item("McPer") & "")
                    MsfWastage.Item(MsfWastage.Row, 2) = IIf(Val(TxtMCper.Text) = 0, "", Val(TxtMCper.Text))
                    MsfWastage.Rows.Count = MsfWastage.Rows.Count + 1 : MsfWastage.Row = MsfWastage.Rows.Count - 1
                    MsfWastage.Item(MsfWastage.Row, 0) = "MC_GM" : MsfWastage.Item(MsfWastage.Row, 1) = Val(ds.Item("McGm") & "")
                    MsfWastage.Item(MsfWastage.Row, 2) = IIf(Val(TxtMCgm.Text) = 0, "", Val(TxtMCgm.Text))
                    MsfWastage.Rows.Count = MsfWastage.Rows.Count + 1 : MsfWastage.Row = MsfWastage.Rows.Count - 1
                    MsfWastage.Item(MsfWastage.Row, 0) = "MC_Fix" : MsfWastage.Item(MsfWastage.Row, 1) = Val(ds.Item("McFix") & "")
                    MsfWastage.Item(MsfWastage.Row, 2) = IIf(Val(TxtMCfix.Text) = 0, "", Val(TxtMCfix.Text))
                    MsfWastage.Rows.Count = MsfWastage.Rows.Count + 1 : MsfWastage.Row = MsfWastage.Rows.Count - 1
                    MsfWastage.Item(MsfWastage.Row, 0) = "MC_Pcs" : MsfWastage.Item(MsfWastage.Row, 1) = Val(ds.Item("MCPcs") & "")
                    MsfWastage.Item(MsfWastage.Row, 2) = IIf(Val(TxtMCpcs.Text) = 0, "", Val(TxtMCpcs.Text))
                    MsfWastage.Rows.Count = MsfWastage.Rows.Count + 1 : MsfWastage.Row = MsfWastage.Rows.Count - 1
                    MsfWastage.Item(MsfWastage.Row, 0) = "HM %" : MsfWastage.Item(MsfWastage.Row, 1) = Val(ds.Item("HMPer") & "")
                    MsfWastage.Item(MsfWastage.Row, 2) = IIf(Val(TxtHMper.Text) = 0, "", Val(TxtHMper.Text))
                    MsfWastage.Rows.Count = MsfWastage.Rows.Count + 1 : MsfWastage.Row = MsfWastage.Rows.Count - 1
                    MsfWastage.Item(MsfWastage.Row, 0) = "HM_GM" : MsfWastage.Item(MsfWastage.Row, 1) = Val(ds.Item("HMGM") & "")
                    MsfWastage.Item(MsfWastage.Row, 2) = IIf(Val(TxtHMgm.Text) = 0, "", Val(TxtHMgm.Text))
                    MsfWastage.Rows.Count = MsfWastage.Rows.Count + 1 : MsfWastage.Row = MsfWastage.Rows.Count - 1
                    MsfWastage.Item(MsfWastage.Row, 0) = "HM_Fix" : MsfWastage.Item(MsfWastage.Row, 1) = Val(ds.Item("HMFix") & "")
                    MsfWastage.Item(MsfWastage.Row, 2) = IIf(Val(TxtHMfix.Text) = 0, "", Val(TxtHMfix.Text))
                    MsfWastage.Rows.Count = MsfWastage.Rows.Count + 1 : MsfWastage.Row = MsfWastage.Rows.Count - 1
                    MsfWastage.Item(MsfWastage.Row, 0) = "HM_Pcs" : MsfWastage.Item(MsfWastage.Row, 1) = Val(ds.Item("HMPCs") & "")
                    MsfWastage.Item(MsfWastage.Row, 2) = IIf(Val(TxtHMpcs.Text) = 0, "", Val(TxtHMpcs.Text))
                    MsfWastage.Rows.Count = MsfWastage.Rows.Count + 1 : MsfWastage.Row = MsfWastage.Rows.Count - 1
                    ' The Rate, Rate % and Rate Plus rows come only from the slab, so their
                    ' Estimated cell is always left empty.
                    MsfWastage.Item(MsfWastage.Row, 0) = "Rate" : MsfWastage.Item(MsfWastage.Row, 1) = Val(ds.Item("Rate") & "")
                    MsfWastage.Item(MsfWastage.Row, 2) = "" : MsfWastage.Rows.Count = MsfWastage.Rows.Count + 1 : MsfWastage.Row = MsfWastage.Rows.Count - 1
                    MsfWastage.Item(MsfWastage.Row, 0) = "Rate %" : MsfWastage.Item(MsfWastage.Row, 1) = Val(ds.Item("RatePlusPer") & "")
                    MsfWastage.Item(MsfWastage.Row, 2) = "" : MsfWastage.Rows.Count = MsfWastage.Rows.Count + 1 : MsfWastage.Row = MsfWastage.Rows.Count - 1
                    MsfWastage.Item(MsfWastage.Row, 0) = "Rate Plus" : MsfWastage.Item(MsfWastage.Row, 1) = Val(ds.Item("RatePlus") & "")

                    MsfWastage.Item(MsfWastage.Row, 2) = "" : MsfWastage.Rows.Count = MsfWastage.Rows.Count + 1 : MsfWastage.Row = MsfWastage.Rows.Count - 1
                    ' Market Rate takes both its Actual and Estimated values from column 34 of the
                    ' current MsfSA row, not from the slab.
                    MsfWastage.Item(MsfWastage.Row, 0) = "Market Rate" : MsfWastage.Item(MsfWastage.Row, 1) = Val(MsfSA.Item(MsfSA.Row, 34) & "")
                    MsfWastage.Item(MsfWastage.Row, 2) = Val(MsfSA.Item(MsfSA.Row, 34) & "")

                Else
                    ' When no slab matches, the same sixteen labels are added in the same order
                    ' with empty values. This keeps the grid layout identical, and Market Rate
                    ' still shows column 34 in both columns.
                    MsfWastage.Rows.Count = MsfWastage.Rows.Count + 1 : MsfWastage.Row = MsfWastage.Rows.Count - 1
                    MsfWastage.Item(MsfWastage.Row, 0) = "Was %" : MsfWastage.Item(MsfWastage.Row, 1) = "" : MsfWastage.Item(MsfWastage.Row, 2) = ""
                    MsfWastage.Rows.Count = MsfWastage.Rows.Count + 1 : MsfWastage.Row = MsfWastage.Rows.Count - 1
                    MsfWastage.Item(MsfWastage.Row, 0) = "Was_GM" : MsfWastage.Item(MsfWastage.Row, 1) = "" : MsfWastage.Item(MsfWastage.Row, 2) = ""
                    MsfWastage.Rows.Count = MsfWastage.Rows.Count + 1 : MsfWastage.Row = MsfWastage.Rows.Count - 1
                    MsfWastage.Item(MsfWastage.Row, 0) = "Was_Fix" : MsfWastage.Item(MsfWastage.Row, 1) = "" : MsfWastage.Item(MsfWastage.Row, 2) = ""
                    MsfWastage.Rows.Count = MsfWastage.Rows.Count + 1 : MsfWastage.Row = MsfWastage.Rows.Count - 1
                    MsfWastage.Item(MsfWastage.Row, 0) = "Was_Pcs" : MsfWastage.Item(MsfWastage.Row, 1) = "" : MsfWastage.Item(MsfWastage.Row, 2) = ""
                    MsfWastage.Rows.Count = MsfWastage.Rows.Count + 1 : MsfWastage.Row = MsfWastage.Rows.Count - 1
                    MsfWastage.Item(MsfWastage.Row, 0) = "MC %" : MsfWastage.Item(MsfWastage.Row, 1) = "" : MsfWastage.Item(MsfWastage.Row, 2) = ""
                    MsfWastage.Rows.Count = MsfWastage.Rows.Count + 1 : MsfWastage.Row = MsfWastage.Rows.Count - 1
                    MsfWastage.Item(MsfWastage.Row, 0) = "MC_GM" : MsfWastage.Item(MsfWastage.Row, 1) = "" : MsfWastage.Item(MsfWastage.Row, 2) = ""
                    MsfWastage.Rows.Count = MsfWastage.Rows.Count + 1 : MsfWastage.Row = MsfWastage.Rows.Count - 1
                    MsfWastage.Item(MsfWastage.Row, 0) = "MC_Fix" : MsfWastage.Item(MsfWastage.Row, 1) = "" : MsfWastage.Item(MsfWastage.Row, 2) = ""
                    MsfWastage.Rows.Count = MsfWastage.Rows.Count + 1 : MsfWastage.Row = MsfWastage.Rows.Count - 1
                    MsfWastage.Item(MsfWastage.Row, 0) = "MC_Pcs" : MsfWastage.Item(MsfWastage.Row, 1) = "" : MsfWastage.Item(MsfWastage.Row, 2) = ""
                    MsfWastage.Rows.Count = MsfWastage.Rows.Count + 1 : MsfWastage.Row = MsfWastage.Rows.Count - 1
                    MsfWastage.Item(MsfWastage.Row, 0) = "HM %" : MsfWastage.Item(MsfWastage.Row, 1) = "" : MsfWastage.Item(MsfWastage.Row, 2) = ""
                    MsfWastage.Rows.Count = MsfWastage.Rows.Count + 1 : MsfWastage.Row = MsfWastage.Rows.Count - 1
                    MsfWastage.Item(MsfWastage.Row, 0) = "HM_GM" : MsfWastage.Item(MsfWastage.Row, 1) = "" : MsfWastage.Item(MsfWastage.Row, 2) = ""
                    MsfWastage.Rows.Count = MsfWastage.Rows.Count + 1 : MsfWastage.Row = MsfWastage.Rows.Count - 1
                    MsfWastage.Item(MsfWastage.Row, 0) = "HM_Fix" : MsfWastage.Item(MsfWastage.Row, 1) = "" : MsfWastage.Item(MsfWastage.Row, 2) = ""
                    MsfWastage.Rows.Count = MsfWastage.Rows.Count + 1 : MsfWastage.Row = MsfWastage.Rows.Count - 1
                    MsfWastage.Item(MsfWastage.Row, 0) = "HM_Pcs" : MsfWastage.Item(MsfWastage.Row, 1) = "" : MsfWastage.Item(MsfWastage.Row, 2) = ""
                    MsfWastage.Rows.Count = MsfWastage.Rows.Count + 1 : MsfWastage.Row = MsfWastage.Rows.Count - 1
                    MsfWastage.Item(MsfWastage.Row, 0) = "Rate" : MsfWastage.Item(MsfWastage.Row, 1) = "" : MsfWastage.Item(MsfWastage.Row, 2) = ""
                    MsfWastage.Rows.Count = MsfWastage.Rows.Count + 1 : MsfWastage.Row = MsfWastage.Rows.Count - 1
                    MsfWastage.Item(MsfWastage.Row, 0) = "Rate %" : MsfWastage.Item(MsfWastage.Row, 1) = "" : MsfWastage.Item(MsfWastage.Row, 2) = ""
                    MsfWastage.Rows.Count = MsfWastage.Rows.Count + 1 : MsfWastage.Row = MsfWastage.Rows.Count - 1
                    MsfWastage.Item(MsfWastage.Row, 0) = "Rate Plus" : MsfWastage.Item(MsfWastage.Row, 1) = "" : MsfWastage.Item(MsfWastage.Row, 2) = ""
                    MsfWastage.Rows.Count = MsfWastage.Rows.Count + 1 : MsfWastage.Row = MsfWastage.Rows.Count - 1
                    MsfWastage.Item(MsfWastage.Row, 0) = "Market Rate" : MsfWastage.Item(MsfWastage.Row, 1) = Val(MsfSA.Item(MsfSA.Row, 34) & "")
                    MsfWastage.Item(MsfWastage.Row, 2) = Val(MsfSA.Item(MsfSA.Row, 34) & "")
                End If
            End If
            ' This closes the HmMcWastage reader when a FIXWASTAGE customer was found, or the
            ' customer reader itself when none was found.
            ds.Close()
        End If
    End Sub

End Class
