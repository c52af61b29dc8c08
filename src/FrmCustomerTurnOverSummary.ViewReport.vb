' Builds the customer turnover summary in the Msf grid when the view button is pressed.
' CmdView_Click turns the form's filters into SQL text and fills a per-node work table of sales,
' grouped by customer, date and bill; with ChkSR it also adds sales returns with their figures
' negated. It then regroups that table into a second work table according to the chosen report
' mode. For the date, month, metal, stock group and product modes it also adds stock figures,
' which it reads from SKCTOSRLUSS1 after calling Stocks. The result is shown in one of two
' layouts: a cross-tab of cities or months against stock groups, or one grid row per group
' followed by a grand total row.
Imports System.Drawing.Printing
Partial Public Class FrmCustomerTurnOverSummary
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each click rebuilds the grid headers, both work tables and all data rows, so running it
    ''' again with new filters replaces the previous result. Every database step runs synchronously
    ''' on the UI thread.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' Val turns blank or non-numeric text into 0. A From age with a blank To age, for example
        ' 25 and blank, is therefore rejected here. When both fields are blank the check passes,
        ' and no age filtering happens later because that step only runs when To is above 0.
        If Val(TxtAgeFrom.Text) > Val(TxtAgeTo.Text) Then
            MsgBox("invalid Age")
            Exit Sub
        End If
        ' Panel3 is shown at a fixed size and Chart1 is hidden, so the grid is what the user sees.
        With Panel3
            .Visible = True
            .Width = 1243
            .Height = 623
            .Refresh()
        End With
        Chart1.Visible = False
        Msf.Visible = True
        Dim cmd As SqlClient.SqlCommand
        Dim SalesMans, M As String
        Dim Amt As Double
        Dim TotWT, GrsWt, TotQty As Double
        Dim Nos, TotNos As Integer
        Dim Temp As String = ""
        Dim SQLConnection As New SqlClient.SqlConnection
        Dim StockGroups As String = ""
        ' The connection is opened and closed at once, so a bad TranStr or an unreachable server
        ' raises here, before any grid or SQL work starts. This connection object is not used
        ' again afterwards.
        SQLConnection.ConnectionString = TranStr
        SQLConnection.Open()
        SQLConnection.Close()
        ' Everything from here to the end of the method sits inside this With block, so a bare
        ' .Item, .Rows, .Cols or .Styles refers to Msf.
        With Msf
            .Clear()
            Dim rs As SqlClient.SqlDataReader
            Dim Totwt2, Totalwt3 As Double
            Dim loopcount As Integer
            Dim g As C1.Win.C1FlexGrid.CellStyle
            Dim a2 As C1.Win.C1FlexGrid.CellStyle
            ' F3, bold 12 point, is the font for header and total rows. F4, bold 14 point, goes to
            ' the Font3 style.
            Dim f2 As New Font("Times New Roman", 12, FontStyle.Regular)
            Dim F3 As New Font("Times New Roman", 12, FontStyle.Bold)
            Dim F4 As New Font("Times New Roman", 14, FontStyle.Bold)
            Dim a As C1.Win.C1FlexGrid.CellStyle = Nothing
            ' Named styles are created on every click. a (bold black text) marks header and total
            ' rows, g (Label29's font) marks the title row, and cy (cyan background) marks
            ' subtotal rows.
            a = .Styles.Add("Font1")
            a.Font = F3
            a.ForeColor = Color.Black
            Dim c2 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Dim c As C1.Win.C1FlexGrid.CellStyle
            Dim i As Integer
            c2 = .Styles.Add("CRight1")
            c2.Font = F3
            c2.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            Dim o As C1.Win.C1FlexGrid.CellStyle = Nothing
            o = .Styles.Add("CLeft1")
            o.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            o.Font = F3
            a.ForeColor = Color.Black
            Dim a1 As C1.Win.C1FlexGrid.CellStyle = Nothing
            a1 = .Styles.Add("Font2")
            a1.Font = F3
            a1.ForeColor = Label4.ForeColor
            Dim cx As C1.Win.C1FlexGrid.CellStyle = Nothing
            cx = .Styles.Add("Font3")
            cx.Font = F4
            cx.ForeColor = Label4.ForeColor
            Dim ay As C1.Win.C1FlexGrid.CellStyle = Nothing
            ay = .Styles.Add("SmallFont")
            ay.Font = Label4.Font
            ay.ForeColor = Label4.ForeColor
            g = .Styles.Add("bigFont")
            g.Font = Label29.Font
            g.ForeColor = Label1.ForeColor
            Dim d As C1.Win.C1FlexGrid.CellStyle
            d = .Styles.Add("CLeft")
            d.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            Dim p As C1.Win.C1FlexGrid.CellStyle
            p = .Styles.Add("CCenter")
            p.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            Dim p1 As C1.Win.C1FlexGrid.CellStyle
            p1 = .Styles.Add("CRight")
            p1.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            a2 = .Styles.Add("Yellow")
            a2.BackColor = Color.Yellow
            Dim cy As C1.Win.C1FlexGrid.CellStyle
            cy = .Styles.Add("Cyan")
            cy.BackColor = Color.Cyan
            Dim w As C1.Win.C1FlexGrid.CellStyle
            w = .Styles.Add("White")
            w.BackColor = Color.White
            Dim bl As C1.Win.C1FlexGrid.CellStyle
            bl = .Styles.Add("Blue")
            bl.BackColor = Color.MediumPurple
            Dim f As C1.Win.C1FlexGrid.CellStyle
            f = .Styles.Add("Green")
            f.BackColor = Color.LimeGreen
            Dim f1 As C1.Win.C1FlexGrid.CellStyle
            f1 = .Styles.Add("Rose")
            f1.BackColor = Color.LightPink
            Dim h As C1.Win.C1FlexGrid.CellStyle
            h = .Styles.Add("Gray")
            h.BackColor = Color.LightGray
            Dim q As C1.Win.C1FlexGrid.CellStyle
            q = .Styles.Add("Orange")
            q.BackColor = Color.Red

            ' b draws a one-pixel black vertical border. It is assigned to header and total rows
            ' so that their columns stay visibly separated.
            Dim b As C1.Win.C1FlexGrid.CellStyle
            b = Msf.Styles.Add("test")
            b = Msf.Styles.Add("b")
            b.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Vertical
            b.Border.Color = Color.Black
            b.Border.Width = 1
            b.Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.Fillet
            a2 = .Styles.Add("Yellow")
            a2.BackColor = Color.Yellow
            f = .Styles.Add("Green")
            f.BackColor = Color.LightGreen
            cy = .Styles.Add("cyan")
            cy.BackColor = Color.Cyan
            Dim ub As C1.Win.C1FlexGrid.CellStyle
            ub = .Styles.Add("pink")
            ub.BackColor = Color.Pink

            Dim Produ As String
            Dim pr As String = ""
            Dim tr As String = ""
            Dim cm As String = ""
            ' Collects the numeric codes of the checked product entries into a comma list. Item 0
            ' works as select-all: if it is checked, every later item is taken. Entries whose text
            ' begins with ALL are skipped. The code is whatever follows the backtick, so text
            ' ending in `12 gives 12.
            With CboProduct
                For i = 1 To .Items.Count() - 1
                    If .Items(i).Checked = True Or .Items(0).Checked = True Then
                        If Trim(Trim(Mid(Trim(.Items(i).Text), 1, 10))) <> "ALL" Then
                            cm = cm & Val(Trim(Mid(.Items(i).Text, InStr(Trim(.Items(i).Text), "`") + 1))) & ","
                        End If
                    End If
                Next
            End With
            ' When anything was picked, cm ends in a trailing comma, so "3,7," becomes "3,7". An
            ' empty list adds no product filter. pr applies the condition to Sales rows through
            ' the bare SubCode column. tr applies the same condition through the T alias and is
            ' passed to the stock step. Both map stock group codes down to SubCode through
            ' ProductGroup, Product and SubProduct.
            If Trim(cm) = "" Then
            ElseIf Trim(cm) = "0" Then
            ElseIf Mid(Trim(cm), Len(Trim(cm)), 1) = "," Then
                cm = Mid(RTrim(cm), 1, Len(RTrim(cm)) - 1)
                pr = " and SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(select ProCode from " & MAINDB & ".Dbo.Product " & _
                    "where ProductGroupCode in" & _
                    " (select ProductGroupCode from " & MAINDB & ".Dbo.ProductGroup " & _
                    "where StockGroupCode in(" & Trim(cm) & ")))) "
                tr = " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(select ProCode from " & MAINDB & ".Dbo.Product " & _
                    "where ProductGroupCode in" & _
                    " (select ProductGroupCode from " & MAINDB & ".Dbo.ProductGroup " & _
                    "where StockGroupCode in(" & Trim(cm) & ")))) "
            Else
            End If
            ' Row 0 is the title row. Its text goes into columns 2 to 10, and free merging joins
            ' those identical neighbouring cells into one centred caption.
            .Rows.Count = 1
            .Cols.Count = 11
            .Row = .Rows.Count - 1
            For j As Integer = 2 To .Cols.Count - 1
                .Item(.Row, j) = "Customer Summary From " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " To " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            Next
            For c1 As Integer = 0 To .Cols.Count - 1
                .SetCellStyle(.Row, c1, g)
            Next
            .Cols(1).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            ' Merging needs both the grid-wide Free mode and the per-row flag. Without the row
            ' flag the title cells would stay separate.
            .Rows(.Row).AllowMerging = True
            .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            .Rows(.Row).HeightDisplay = 30

            ' Row 1 is reserved for a description of the active filters. Only the cross-tab layout
            ' writes text into it.
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            For c1 As Integer = 0 To .Cols.Count - 1
                .SetCellStyle(.Row, c1, a)
            Next
            .Cols(1).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter

            ' The cross-tab modes (city with product, month with product) build their own header
            ' rows later, so this column header row is added only for the other modes. In the flat
            ' layout the columns are: 0 ID, 1 name, 2 cell, 3 hidden bill date, 4 bills, 5
            ' quantity, 6 weight, 7 amount, 8 and 9 stock weight and pieces, 10 city.
            If RadioCityProduct.Checked = True Or RadioMonthWithProduct.Checked = True Then
            Else
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "ID"
                .Cols(0).Width = 100
                .Item(.Row, 1) = "Customer Name"
                .Cols(1).Width = 250
                .Item(.Row, 2) = "Cell"
                .Cols(2).Width = 150
                .Item(.Row, 3) = "BillDate"
                .Cols(3).Visible = False

                .Item(.Row, 4) = "No.Of.Bills"
                .Cols(4).Width = 150
                .Item(.Row, 5) = "Qty"
                .Cols(5).Width = 100
                .Item(.Row, 6) = "Weight"
                .Cols(6).Width = 150
                .Item(.Row, 7) = "Amount"
                .Cols(7).Width = 150
                ' ChkAmount only controls whether the Amount column is visible. Amounts are still
                ' filled in and summed when the column is hidden.
                If ChkAmount.Checked = False Then
                    .Cols(7).Visible = False
                End If
                .Item(.Row, 8) = "StockWt"
                .Cols(8).Width = 150
                .Item(.Row, 9) = "StockPcs"
                .Cols(9).Width = 100
                ' Stock columns are shown only in the modes whose final query fills them: date,
                ' stock group, month, metal and product.
                If RadioDate.Checked = True Or RadioStockGroup.Checked = True Or RadioMonth.Checked = True Or RadioMetal.Checked = True Or RadioProduct.Checked = True Then
                Else
                    .Cols(8).Visible = False
                    .Cols(9).Visible = False
                End If
                ' The City column is shown only in customer mode, since only then does the final
                ' query return a city.
                If RadioCustomer.Checked = True Then
                    .Item(.Row, 10) = "City"
                    .Cols(10).Width = 200
                    .Cols(10).Visible = True
                Else
                    .Cols(10).Visible = False
                End If
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                .Rows(.Row).AllowMerging = True
                .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                For c1 As Integer = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, c1, a)
                Next
                .Rows(.Row).Style = b
                .Rows(.Row).HeightDisplay = 30
            End If
            ' Every row added so far becomes fixed, so the headers stay put while scrolling. At
            ' this point flat modes have 3 fixed rows and cross-tab modes have 2; the cross-tab
            ' path later resets this to 4.
            .Rows.Fixed = .Rows.Count
            Dim Where As String
            Dim wherestr As String = ""
            Dim dwhere As String
            Dim sDealers As String
            Where = ""


            ' wherestr collects filters written against the T alias. It is copied to dwhere, which
            ' the date, month and month-with-product modes pass to Stocks. That way their stock
            ' figures follow the same metal, stock type, product, party and branch filters as the
            ' sales.
            wherestr = ""

            ' The metal is matched by its name and the first matching code is used. Single quotes
            ' in the name are doubled so the value stays one SQL string literal.
            If Trim(CboMetal.Text) <> "" Then
                wherestr &= " and T.Subcode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(Active,'')<>'N' and " & _
                            "Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal=(select top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "'))) "
            End If
            ' Choosing ALL in the stock type combo adds no stock type condition.
            If Trim(CboStockType.Text) <> "" And Trim(CboStockType.Text) <> "ALL" Then
                wherestr &= " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(select ProCode from " & MAINDB & ".Dbo.Product " & _
                            "where ProductGroupCode in" & _
                           " (select ProductGroupCode from " & MAINDB & ".Dbo.ProductGroup " & _
                           "where StockGroupCode in(select  StockGroupCode from " & MAINDB & ".Dbo.StockGroup" & _
                           " where StockTypeCode in(select StockTypeCode from " & MAINDB & ".Dbo.stocktype where StockType='" & Replace(Trim(CboStockType.Text), "'", "''") & "')))))"
            End If
            wherestr = wherestr & tr
            ' The party and branch combos hold display text with a code after a backtick. If no
            ' positive number follows the backtick, no condition is added.
            If Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)) > 0 Then
                wherestr = wherestr & " and isnull(T.Maker,0)=" & Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))
            End If


            If Trim(CboBranch.Text) <> "" Then
                If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                    wherestr = wherestr & " and isnull(T.Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                End If
            End If

            ' dwhere keeps a copy of the filter text as it stands here, for the per-date stock
            ' calls further down.
            dwhere = wherestr
            Dim TotNs1 As Integer
            Dim M1, M2, M3, M4 As String
            M1 = "XXXXXX"
            M2 = "XXXXXX"
            M3 = "XXXXXX"
            M4 = "..xxxx..df"
            Dim TotQty1, TotWt1, StockWt, StockPcs, StockAmt As Double
            TotWt1 = 0
            Totwt2 = 0
            StockWt = 0
            StockPcs = 0
            TotQty1 = 0
            StockAmt = 0
            TotNs1 = 0
            TotNos = 0

            ' Both work tables carry the Node_ID suffix, so each node value gets its own copies.
            ' SELECT ... INTO fails when the target table already exists, which is why the table
            ' name is passed to SKCLEAR before the create below.
            SKCLEAR("SKCustomerTOSum" & Trim(Node_ID), RepTranCon)

            ' First stage: one row per customer, date and bill, holding summed pieces, weight and
            ' amount. Some modes also split rows by SubCode or metal. Ages is taken from the
            ' earliest DateOfBirth among the customer's undeleted PERSON detail rows.
            ' DATEDIFF(YEAR) counts calendar-year boundaries, so the age can be one higher than
            ' the number of completed years.
            Where = "select TCusCode SalesMan,RDate,BillNo,sum(Pieces) Qty,SUM(Weight) Weight,SUM(Total) Amount," +
            "(select top 1 datediff(YEAR,DateofBirth,getdate()) from " & MAINDB & ".Dbo.CustomerDetails Where CusCode=D.TCusCode and Person='PERSON' and isnull(de,'')<>'Y' and DateofBirth is not null order by DateOfBirth) Ages,"
            ' StockGroup is the label grouped on later. It holds the stock group name in the stock
            ' group and cross-tab modes, the product name in product mode, and null in every other
            ' mode. The value is looked up for each row from SubCode through SubProduct, Product
            ' and ProductGroup.
            If RadioStockGroup.Checked = True Or RadioCityProduct.Checked = True Or RadioMonthWithProduct.Checked = True Then
                Where = Where & "(select top 1 StockGroup from " & MAINDB & ".Dbo.StockGroup " & _
                            "where StockGroupCode=(select top 1 StockGroupCode from " & MAINDB & ".Dbo.ProductGroup " & _
                            "where ProductGroupCode=(Select Top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product " & _
                            "where Procode=(select Top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.Subcode)))) StockGroup, "
            ElseIf RadioProduct.Checked = True Then
                Where = Where & "(Select Top 1 ProName from " & MAINDB & ".Dbo.Product where Procode=(select Top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.Subcode)) StockGroup, "
            Else
                Where = Where & "Null StockGroup, "
            End If
            ' The metal name is looked up only in metal mode. The grouping further down then adds
            ' the metal code, so each metal gets its own rows.
            If RadioMetal.Checked = True Then
                Where = Where & "(Select top 1 MetalName from " & MAINDB & ".Dbo.Metal where MetalCode=isnull(D.Metal,'')) Metal "
            Else
                Where = Where & "Null Metal "
            End If
            ' A Sales row counts as a sale only if it is an issue row (RecIss I), is not flagged
            ' deleted, and has a positive customer code. BI bill types are left out. BETWEEN
            ' includes both the start and end dates.
            Where = Where & " into " & RepTranDB & ".Dbo.SKCustomerTOSum" & Trim(Node_ID) & " from " & TRANDB & ".Dbo.Sales D where isnull(de,'')<>'Y' and ISNULL(TCusCode,0)>0 and RecIss='I' "
            Where = Where & " and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            Where = Where & " and isnull(BillType,'') not in('BI') "
            ' The branch, metal, stock type, product and party filters are applied again here,
            ' this time against the Sales alias D. They are built separately from wherestr.
            If Trim(CboBranch.Text) <> "" Then
                If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                    Where = Where & " and isnull(D.Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                End If
            End If
            If Trim(CboMetal.Text) <> "" Then
                Where = Where & " and Metal=(select top 1 MetalCode from " & MAINDB & ".Dbo.Metal"
                Where = Where & " where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "')"
            End If
            If Trim(CboStockType.Text) <> "" And Trim(CboStockType.Text) <> "ALL" Then
                Where = Where & " and SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(select ProCode from " & MAINDB & ".Dbo.Product " & _
                            "where ProductGroupCode in" & _
                           " (select ProductGroupCode from " & MAINDB & ".Dbo.ProductGroup " & _
                           "where StockGroupCode in(select  StockGroupCode from " & MAINDB & ".Dbo.StockGroup" & _
                           " where StockTypeCode in(select StockTypeCode from " & MAINDB & ".Dbo.stocktype where StockType='" & Replace(Trim(CboStockType.Text), "'", "''") & "')))))"
            End If
            Where = Where & pr
            If Trim(CboStockType.Text) <> "" And Trim(CboStockType.Text) <> "ALL" Then
            End If
            If Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)) > 0 Then
                Where = Where & " and isnull(Maker,0)=" & Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))
            End If
            ' The city filter keeps only customers whose Customer.City equals the combo text. It
            ' narrows the sales only; the stock figures are not filtered by city.
            If Trim(CboCity.Text) <> "" Then
                Where = Where & " and isnull(D.TCusCode,0) in(Select CusCode from " & MAINDB & ".Dbo.Customer where City='" & Replace(CboCity.Text, "'", "''") & "')"
            End If
            ' In product-related modes SubCode is added to the grouping. StockGroup is looked up
            ' per SubCode, so this keeps it to a single value in each group.
            Where = Where & " group by TCusCode,RDate,BillNo"
            If RadioStockGroup.Checked = True Or RadioCityProduct.Checked = True Or RadioMonthWithProduct.Checked = True Or RadioProduct.Checked = True Then
                Where = Where & ",SubCode"
            End If
            If RadioMetal.Checked = True Then
                Where = Where & ",isnull(D.Metal,'')"
            End If
            ' With ChkSR checked, sales returns (RecIss R, bill type SR) are added through UNION
            ' ALL with pieces, weight and amount negated, so later sums are net of returns. The
            ' INTO in the first SELECT receives the rows of the whole union. The return branch
            ' repeats every column, filter and grouping of the sales branch so the two halves line
            ' up.
            If ChkSR.Checked = True Then
                Where = Where & " union all "
                Where = Where & " select TCusCode SalesMan,RDate,BillNo,sum(Pieces)*-1 Qty,SUM(Weight)*-1 Weight,SUM(Total)*-1 Amount," +
                "(select top 1 datediff(YEAR,DateofBirth,getdate()) from " & MAINDB & ".Dbo.CustomerDetails Where CusCode=D.TCusCode and Person='PERSON' and isnull(de,'')<>'Y' and DateofBirth is not null order by DateOfBirth) Ages,"
                If RadioStockGroup.Checked = True Or RadioCityProduct.Checked = True Or RadioMonthWithProduct.Checked = True Then
                    Where = Where & "(select top 1 StockGroup from " & MAINDB & ".Dbo.StockGroup " & _
                                "where StockGroupCode=(select top 1 StockGroupCode from " & MAINDB & ".Dbo.ProductGroup " & _
                                "where ProductGroupCode=(Select Top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product " & _
                                "where Procode=(select Top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.Subcode)))) StockGroup, "
                ElseIf RadioProduct.Checked = True Then
                    Where = Where & "(Select Top 1 ProName from " & MAINDB & ".Dbo.Product where Procode=(select Top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.Subcode)) StockGroup, "
                Else
                    Where = Where & "Null StockGroup, "
                End If
                If RadioMetal.Checked = True Then
                    Where = Where & "(Select top 1 MetalName from " & MAINDB & ".Dbo.Metal where MetalCode=isnull(D.Metal,'')) Metal "
                Else
                    Where = Where & "Null Metal "
                End If
                Where = Where & " from " & TRANDB & ".Dbo.Sales D where isnull(de,'')<>'Y' and ISNULL(TCusCode,0)>0 and RecIss='R' and Billtype='SR' "
                Where = Where & " and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                Where = Where & " and isnull(BillType,'') not in('BI') "
                If Trim(CboBranch.Text) <> "" Then
                    If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                        Where = Where & " and isnull(D.Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                    End If
                End If
                If Trim(CboMetal.Text) <> "" Then
                    Where = Where & " and Metal=(select top 1 MetalCode from " & MAINDB & ".Dbo.Metal"
                    Where = Where & " where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "')"
                End If
                If Trim(CboStockType.Text) <> "" And Trim(CboStockType.Text) <> "ALL" Then
                    Where = Where & " and SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(select ProCode from " & MAINDB & ".Dbo.Product " & _
                                "where ProductGroupCode in" & _
                               " (select ProductGroupCode from " & MAINDB & ".Dbo.ProductGroup " & _
                               "where StockGroupCode in(select  StockGroupCode from " & MAINDB & ".Dbo.StockGroup" & _
                               " where StockTypeCode in(select StockTypeCode from " & MAINDB & ".Dbo.stocktype where StockType='" & Replace(Trim(CboStockType.Text), "'", "''") & "')))))"
                End If
                Where = Where & pr
                If Trim(CboStockType.Text) <> "" And Trim(CboStockType.Text) <> "ALL" Then
                End If
                If Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)) > 0 Then
                    Where = Where & " and isnull(Maker,0)=" & Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))
                End If
                If Trim(CboCity.Text) <> "" Then
                    Where = Where & " and isnull(D.TCusCode,0) in(Select CusCode from " & MAINDB & ".Dbo.Customer where City='" & Replace(CboCity.Text, "'", "''") & "')"
                End If
                Where = Where & " group by TCusCode,RDate,BillNo"
                If RadioStockGroup.Checked = True Or RadioCityProduct.Checked = True Or RadioMonthWithProduct.Checked = True Or RadioProduct.Checked = True Then
                    Where = Where & ",SubCode"
                End If
                If RadioMetal.Checked = True Then
                    Where = Where & ",isnull(D.Metal,'')"
                End If
            End If

            ' If SKCREATE returns False, a message is shown and the method stops, leaving only the
            ' header rows in the grid.
            If SKCREATE(Where, RepTranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan")
                Exit Sub
            End If
            ' Age filtering deletes rows from the first-stage table. Customers without a birth
            ' date have a null age, which counts as 0, so they are removed unless the range starts
            ' at 0. For example, a range of 20 to 40 keeps ages 20 through 40 inclusive.
            If Val(TxtAgeTo.Text) > 0 Then
                If SKCREATE("Delete from SKCustomerTOSum" & Trim(Node_ID) & " where isnull(Ages,0) not between " & Val(TxtAgeFrom.Text) & " and " & Val(TxtAgeTo.Text), RepTranCon) = False Then
                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan")
                    Exit Sub
                End If
            End If
            ' The stock group, product and metal modes take stock once, at the To date, with only
            ' the product filter tr. Their second-stage queries then read the result from
            ' SKCTOSRLUSS1, matching on group or metal name.
            If RadioStockGroup.Checked = True Or RadioProduct.Checked = True Then
                Stocks(tr, Format(DtpToDate.Value, "dd/MMM/yyyy"))
            ElseIf RadioMetal.Checked = True Then
                Stocks(tr, Format(DtpToDate.Value, "dd/MMM/yyyy"))
            End If

            ' MyDA and MyDt are reused by the date and month modes to list the dates at which
            ' stock is taken.
            Dim MyCB As New SqlClient.SqlCommandBuilder
            Dim MyDA As New SqlClient.SqlDataAdapter
            Dim MyDt As New DataTable
            ' Second stage: regroup the first-stage rows by report mode into SKCustomerTOSumC,
            ' then set Where to the query that feeds the grid. Every branch returns the same core
            ' columns (SalesMan, CustID, CusName, Cell, Nos, Qty, Weight, Amount, StockPcs,
            ' StockWt), so one display loop can read any mode.
            SKCLEAR("SKCustomerTOSumC" & Trim(Node_ID), RepTranCon)

            ' City mode: in the first-stage table SalesMan holds the customer code. The first
            ' query therefore groups per customer and looks up that customer's city as CusName;
            ' the second sums again by CusName, giving one row per city. Bills are counted per
            ' customer and then added together.
            If RadioCity.Checked = True Then
                Where = "select Null SalesMan,Null CustID,"
                Where = Where & "Null StockWt,Null StockPcs,"
                Where = Where & "isnull((select top 1 City from " & MAINDB & ".Dbo.Customer where CusCode=D.SalesMan),'') CusName,Null Cell,COUNT(distinct BillNo) Nos,SUM(Qty) Qty,SUM(Weight) Weight,SUM(Amount) Amount into " & RepTranDB & ".Dbo.SKCustomerTOSumC" & Trim(Node_ID) & " from " & RepTranDB & ".Dbo.SKCustomerTOSum" & Node_ID & " D group by SalesMan Order by CusName"
                If SKCREATE(Where, RepTranCon) = False Then
                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan")
                    Exit Sub
                End If
                Where = "select Null SalesMan,Null CustID,"
                Where = Where & "CusName,Null Cell,sum(Nos) Nos,SUM(Qty) Qty,SUM(Weight) Weight,SUM(Amount) Amount,sum(StockPcs) StockPcs,SUM(StockWt) StockWt from " & RepTranDB & ".Dbo.SKCustomerTOSumC" & Node_ID & " D group by CusName Order by CusName"
            ElseIf RadioCityProduct.Checked = True Then
                ' City with product: SalesMan carries the city name and CusName the stock group,
                ' giving one row per city and stock group for the cross-tab.
                Where = "select isnull((select top 1 City from " & MAINDB & ".Dbo.Customer where CusCode=D.SalesMan),'') SalesMan,Null CustID,"
                Where = Where & "Null StockWt,Null StockPcs,"
                Where = Where & "StockGroup CusName,Null Cell,COUNT(distinct BillNo) Nos,SUM(Qty) Qty,SUM(Weight) Weight,SUM(Amount) Amount into " & RepTranDB & ".Dbo.SKCustomerTOSumC" & Trim(Node_ID) & " from " & RepTranDB & ".Dbo.SKCustomerTOSum" & Node_ID & " D group by SalesMan,StockGroup Order by CusName"
                If SKCREATE(Where, RepTranCon) = False Then
                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan")
                    Exit Sub
                End If
                Where = "select SalesMan,Null CustID,"
                Where = Where & "CusName,Null Cell,sum(Nos) Nos,SUM(Qty) Qty,SUM(Weight) Weight,SUM(Amount) Amount,sum(StockPcs) StockPcs,SUM(StockWt) StockWt from " & RepTranDB & ".Dbo.SKCustomerTOSumC" & Node_ID & " D group by SalesMan,CusName Order by SalesMan,CusName"
            ElseIf RadioMonthWithProduct.Checked = True Then
                ' Month with product: RDate is formatted with style 113 (day, month name, year)
                ' and cut down to the month and year part, which becomes the row key. Min and Max
                ' keep the first and last sale date of each month and group. The stock columns
                ' start as decimal zeros so the UPDATE below has numeric columns to write into.
                Where = "select SUBSTRING(CONVERT(VARCHAR(11), RDate, 113), 4, 8) SalesMan,Null CustID,"
                Where = Where & "cast(0 as decimal(15,3)) StockWt,cast(0 as decimal(15,3)) StockPcs,"
                Where = Where & "StockGroup CusName,Null Cell,COUNT(distinct BillNo) Nos,SUM(Qty) Qty,SUM(Weight) Weight,SUM(Amount) Amount,Min(RDate) RDate,Max(RDate) MRDate into " & RepTranDB & ".Dbo.SKCustomerTOSumC" & Trim(Node_ID) & " from " & RepTranDB & ".Dbo.SKCustomerTOSum" & Node_ID & " D group by SUBSTRING(CONVERT(VARCHAR(11), RDate, 113), 4, 8),StockGroup Order by CusName"
                If SKCREATE(Where, RepTranCon) = False Then
                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan")
                    Exit Sub
                End If
                MyDt = New DataTable
                ' Stock is taken once for each distinct last sale date (MRDate). After Stocks runs
                ' with dwhere and that date, SKCTOSRLUSS1 is summed per stock group and copied
                ' onto the rows whose CusName and MRDate match. Within each pass the Stocks call
                ' therefore has to come before the UPDATE.
                MyDA = New SqlClient.SqlDataAdapter("Select Distinct MRdate RDate from SKCustomerTOSumC" & Node_ID & " Order by MRDate", RepTranCon)
                MyCB = New SqlClient.SqlCommandBuilder(MyDA)
                MyDA.Fill(MyDt)
                Dim m11 As Integer = 0
                Dim DataWeight As Double
                For m11 = 0 To MyDt.Rows.Count - 1
                    If Trim(MyDt.Rows(m11).Item("RDate") & "") <> "" Then
                        Stocks(dwhere, Format(MyDt.Rows(m11).Item("RDate"), "dd/MMM/yyyy"))
                    End If
                    SKCREATE("UpDate SKCustomerTOSumC" & Node_ID & " set StockWt=B.StockWt,StockPcs=B.StockPcs from SKCustomerTOSumC" & Node_ID & " A, (select Sum(GrsWeight) StockWt,Sum(Pieces) StockPcs,StockGroup,'" & Format(MyDt.Rows(m11).Item("RDate"), "dd/MMM/yyyy") & "' RDate from SKCTOSRLUSS1" & Trim(Node_ID) & " Group by StockGroup) B where A.CusName=B.StockGroup and A.MRDate='" & Format(MyDt.Rows(m11).Item("RDate"), "dd/MMM/yyyy") & "' ", RepTranCon)
                Next
                Where = "select SalesMan,Null CustID,"
                Where = Where & "CusName,Null Cell,sum(Nos) Nos,SUM(Qty) Qty,SUM(Weight) Weight,SUM(Amount) Amount,RDate,sum(StockPcs) StockPcs,SUM(StockWt) StockWt from " & RepTranDB & ".Dbo.SKCustomerTOSumC" & Node_ID & " D group by RDate,SalesMan,CusName Order by RDate,SalesMan,CusName"
            ElseIf RadioMetal.Checked = True Then
                ' Metal mode: stock weight and pieces come from the SKCTOSRLUSS1 rows whose
                ' MetalName equals the group's metal.
                Where = "select Null SalesMan,Null CustID,"
                Where = Where & "(select Sum(GrsWeight) from SKCTOSRLUSS1" & Trim(Node_ID) & " where MetalName=D.Metal) StockWt,(select Sum(Pieces) from SKCTOSRLUSS1" & Trim(Node_ID) & " where MetalName=D.Metal) StockPcs,"
                Where = Where & "Metal CusName,Null Cell,COUNT(distinct BillNo) Nos,SUM(Qty) Qty,SUM(Weight) Weight,SUM(Amount) Amount into " & RepTranDB & ".Dbo.SKCustomerTOSumC" & Trim(Node_ID) & " from " & RepTranDB & ".Dbo.SKCustomerTOSum" & Node_ID & " D group by Metal Order by CusName"
                If SKCREATE(Where, RepTranCon) = False Then
                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan")
                    Exit Sub
                End If
                Where = "select Null SalesMan,Null CustID,"
                Where = Where & "CusName,Null Cell,sum(Nos) Nos,SUM(Qty) Qty,SUM(Weight) Weight,SUM(Amount) Amount,sum(StockPcs) StockPcs,SUM(StockWt) StockWt from " & RepTranDB & ".Dbo.SKCustomerTOSumC" & Node_ID & " D group by CusName Order by CusName"
            ElseIf RadioDate.Checked = True Then
                ' Date mode: one row per sale date. CusName holds the date as dd/mm/yyyy text
                ' (style 103), and the raw RDate is kept for ordering and for matching the stock
                ' UPDATE.
                Where = "select Null SalesMan,Null CustID,"
                Where = Where & "cast(0 as decimal(15,3)) StockWt,cast(0 as decimal(15,3)) StockPcs,"
                Where = Where & "convert(varchar,RDate,103) CusName,Null Cell,COUNT(distinct BillNo) Nos,SUM(Qty) Qty,SUM(Weight) Weight,SUM(Amount) Amount,RDate into " & RepTranDB & ".Dbo.SKCustomerTOSumC" & Trim(Node_ID) & " from " & RepTranDB & ".Dbo.SKCustomerTOSum" & Node_ID & " D group by RDate Order by RDate"
                If SKCREATE(Where, RepTranCon) = False Then
                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan")
                    Exit Sub
                End If
                MyDt = New DataTable
                ' Stock is taken at every distinct sale date in the result.
                MyDA = New SqlClient.SqlDataAdapter("Select Distinct RDate from SKCustomerTOSumC" & Node_ID & " Order by RDate", RepTranCon)
                MyCB = New SqlClient.SqlCommandBuilder(MyDA)
                MyDA.Fill(MyDt)
                Dim m11 As Integer = 0
                For m11 = 0 To MyDt.Rows.Count - 1
                    If Trim(MyDt.Rows(m11).Item("RDate") & "") <> "" Then
                        Stocks(dwhere, Format(MyDt.Rows(m11).Item("RDate"), "dd/MMM/yyyy"))
                    End If
                    ' SKCTOSRLUSS1 is summed without grouping, so each date row receives the whole
                    ' stock position for that date.
                    SKCREATE("UpDate SKCustomerTOSumC" & Node_ID & " set StockWt=B.StockWt,StockPcs=B.StockPcs from SKCustomerTOSumC" & Node_ID & " A, (select Sum(GrsWeight) StockWt,Sum(Pieces) StockPcs,'" & Format(MyDt.Rows(m11).Item("RDate"), "dd/MMM/yyyy") & "' RDate from SKCTOSRLUSS1" & Trim(Node_ID) & ") B where A.RDate='" & Format(MyDt.Rows(m11).Item("RDate"), "dd/MMM/yyyy") & "' ", RepTranCon)
                Next
                Where = "select Null SalesMan,Null CustID,"
                Where = Where & "CusName,Null Cell,sum(Nos) Nos,SUM(Qty) Qty,SUM(Weight) Weight,SUM(Amount) Amount,RDate,sum(StockPcs) StockPcs,SUM(StockWt) StockWt from " & RepTranDB & ".Dbo.SKCustomerTOSumC" & Node_ID & " D group by CusName,RDate Order by RDate,CusName"
            ElseIf RadioMonth.Checked = True Then
                ' Month mode: rows are grouped by the month-and-year text, and stock is taken at
                ' MRDate, the last sale date in the month. The final query orders by RDate, the
                ' first sale date, so months appear in time order rather than alphabetically.
                Where = "select Null SalesMan,Null CustID,"
                Where = Where & "cast(0 as decimal(15,3)) StockWt,cast(0 as decimal(15,3)) StockPcs,"
                Where = Where & "SUBSTRING(CONVERT(VARCHAR(11), RDate, 113), 4, 8) CusName,Null Cell,COUNT(distinct BillNo) Nos,SUM(Qty) Qty,SUM(Weight) Weight,SUM(Amount) Amount,Min(Rdate) RDate,Max(Rdate) MRDate into " & RepTranDB & ".Dbo.SKCustomerTOSumC" & Trim(Node_ID) & " from " & RepTranDB & ".Dbo.SKCustomerTOSum" & Node_ID & " D group by SUBSTRING(CONVERT(VARCHAR(11), RDate, 113), 4, 8) "
                If SKCREATE(Where, RepTranCon) = False Then
                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan")
                    Exit Sub
                End If
                MyDt = New DataTable
                MyDA = New SqlClient.SqlDataAdapter("Select Distinct MRDate RDate from SKCustomerTOSumC" & Node_ID & " Order by MRDate", RepTranCon)
                MyCB = New SqlClient.SqlCommandBuilder(MyDA)
                MyDA.Fill(MyDt)
                Dim m11 As Integer = 0
                For m11 = 0 To MyDt.Rows.Count - 1
                    If Trim(MyDt.Rows(m11).Item("RDate") & "") <> "" Then
                        Stocks(dwhere, Format(MyDt.Rows(m11).Item("RDate"), "dd/MMM/yyyy"))
                    End If
                    SKCREATE("UpDate SKCustomerTOSumC" & Node_ID & " set StockWt=B.StockWt,StockPcs=B.StockPcs from SKCustomerTOSumC" & Node_ID & " A, (select Sum(GrsWeight) StockWt,Sum(Pieces) StockPcs,'" & Format(MyDt.Rows(m11).Item("RDate"), "dd/MMM/yyyy") & "' RDate from SKCTOSRLUSS1" & Trim(Node_ID) & ") B where A.MRDate='" & Format(MyDt.Rows(m11).Item("RDate"), "dd/MMM/yyyy") & "' ", RepTranCon)
                Next
                Where = "select Null SalesMan,Null CustID,"
                Where = Where & "CusName,Null Cell,sum(Nos) Nos,SUM(Qty) Qty,SUM(Weight) Weight,SUM(Amount) Amount,RDate,sum(StockPcs) StockPcs,SUM(StockWt) StockWt from " & RepTranDB & ".Dbo.SKCustomerTOSumC" & Node_ID & " D group by CusName,RDate Order by RDate"
            ElseIf RadioStockGroup.Checked = True Then
                ' Stock group mode: stock weight and pieces are matched on the group name by
                ' correlated subqueries over SKCTOSRLUSS1.
                Where = "select Null SalesMan,Null CustID,"
                Where = Where & "(select Sum(GrsWeight) from SKCTOSRLUSS1" & Trim(Node_ID) & " where StockGroup=D.StockGroup) StockWt,(select Sum(Pieces) from SKCTOSRLUSS1" & Trim(Node_ID) & " where StockGroup=D.StockGroup) StockPcs,"
                Where = Where & "StockGroup CusName,Null Cell,COUNT(distinct BillNo) Nos,SUM(Qty) Qty,SUM(Weight) Weight,SUM(Amount) Amount into " & RepTranDB & ".Dbo.SKCustomerTOSumC" & Trim(Node_ID) & " from " & RepTranDB & ".Dbo.SKCustomerTOSum" & Node_ID & " D group by StockGroup Order by CusName"
                If SKCREATE(Where, RepTranCon) = False Then
                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan")
                    Exit Sub
                End If
                ' A positive TxtCount limits the output to that many groups, ranked by weight
                ' descending with the name breaking ties, so 5 keeps the five heaviest. Otherwise
                ' every group is listed in name order.
                Where = "select " & IIf(Val(TxtCount.Text) > 0, " top " & Val(TxtCount.Text), "") & " Null SalesMan,Null CustID,"
                Where = Where & "CusName,Null Cell,sum(Nos) Nos,SUM(Qty) Qty,SUM(Weight) Weight,SUM(Amount) Amount,sum(StockPcs) StockPcs,SUM(StockWt) StockWt from " & RepTranDB & ".Dbo.SKCustomerTOSumC" & Node_ID & " D group by CusName "
                If Val(TxtCount.Text) > 0 Then
                    Where = Where & " Order by Weight Desc, CusName Asc"
                Else
                    Where = Where & " Order by CusName "
                End If

            ElseIf RadioProduct.Checked = True Then
                ' Product mode repeats the stock group queries. Here the StockGroup column holds
                ' the product name.
                Where = "select Null SalesMan,Null CustID,"
                Where = Where & "(select Sum(GrsWeight) from SKCTOSRLUSS1" & Trim(Node_ID) & " where StockGroup=D.StockGroup) StockWt,(select Sum(Pieces) from SKCTOSRLUSS1" & Trim(Node_ID) & " where StockGroup=D.StockGroup) StockPcs,"
                Where = Where & "StockGroup CusName,Null Cell,COUNT(distinct BillNo) Nos,SUM(Qty) Qty,SUM(Weight) Weight,SUM(Amount) Amount into " & RepTranDB & ".Dbo.SKCustomerTOSumC" & Trim(Node_ID) & " from " & RepTranDB & ".Dbo.SKCustomerTOSum" & Node_ID & " D group by StockGroup Order by CusName"
                If SKCREATE(Where, RepTranCon) = False Then
                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan")
                    Exit Sub
                End If
                Where = "select " & IIf(Val(TxtCount.Text) > 0, " top " & Val(TxtCount.Text), "") & " Null SalesMan,Null CustID,"
                Where = Where & "CusName,Null Cell,sum(Nos) Nos,SUM(Qty) Qty,SUM(Weight) Weight,SUM(Amount) Amount,sum(StockPcs) StockPcs,SUM(StockWt) StockWt from " & RepTranDB & ".Dbo.SKCustomerTOSumC" & Node_ID & " D group by CusName "
                If Val(TxtCount.Text) > 0 Then
                    Where = Where & " Order by Weight Desc, CusName Asc"
                Else
                    Where = Where & " Order by CusName "
                End If
            Else
                ' Customer mode and any other remaining mode: one row per customer code, with
                ' city, Oper_SHName (shown in the ID column), name and cell looked up from
                ' Customer. When an age range is set, Ages is added to the grouping.
                Where = "select " + "(select top 1 City from " & MAINDB & ".Dbo.Customer where CusCode=D.SalesMan) City,SalesMan,"
                Where = Where & "(select top 1 Oper_SHName from " & MAINDB & ".Dbo.Customer where CusCode=D.SalesMan) CustID,"
                Where = Where & "Null StockWt,Null StockPcs,"
                Where = Where & "(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.SalesMan) CusName,(select top 1 Cell from " & MAINDB & ".Dbo.Customer where "
                Where = Where & "CusCode=D.SalesMan) Cell,COUNT(distinct BillNo) Nos,SUM(Qty) Qty,SUM(Weight) Weight,SUM(Amount) Amount"
                If Val(TxtAgeTo.Text) > 0 Then
                    Where = Where & ",isnull(Ages,0) Ages "
                Else
                    Where = Where & ",Null Ages "
                End If
                Where = Where & " into " & RepTranDB & ".Dbo.SKCustomerTOSumC" & Trim(Node_ID) & " from " & RepTranDB & ".Dbo.SKCustomerTOSum" & Node_ID & " D group by SalesMan"
                If Val(TxtAgeTo.Text) > 0 Then
                    Where = Where & ",isnull(Ages,0)"
                End If
                Where = Where & " Order by CustID"
                If SKCREATE(Where, RepTranCon) = False Then
                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan")
                    Exit Sub
                End If
                ' When an age range is set, the age is appended to the name, so a customer aged 34
                ' shows as the name followed by ( 34 ). Rows then sort by age and then name, and
                ' this order takes precedence over TxtCount's weight order.
                Where = "select " & IIf(Val(TxtCount.Text) > 0, " top " & Val(TxtCount.Text), "") & " SalesMan,CustID,"
                If Val(TxtAgeTo.Text) > 0 Then
                    Where = Where & "cast(isnull(CusName,'') as varchar(100)) "
                    Where = Where & "+' ( ' + cast(isnull(Ages,0) as varchar(50)) +' ) ' CusName"
                Else
                    Where = Where & "CusName"
                End If
                Where = Where & ",Cell,sum(Nos) Nos,SUM(Qty) Qty,SUM(Weight) Weight,SUM(Amount) Amount,sum(StockPcs) StockPcs,SUM(StockWt) StockWt"
                If Val(TxtAgeTo.Text) > 0 Then
                    Where = Where & ",isnull(Ages,0) Ages"
                Else
                    Where = Where & ",Null Ages"
                End If
                If RadioCustomer.Checked = True Then
                    Where = Where & ",isnull(City,'') City"
                Else
                    Where = Where & ",Null City"
                End If
                Where = Where & " from " & RepTranDB & ".Dbo.SKCustomerTOSumC" & Node_ID & " D "
                Where = Where & " group by SalesMan,CustID,SalesMan,CusName,cell "
                If RadioCustomer.Checked = True Then
                    Where = Where & ",isnull(City,'') "
                End If
                If Val(TxtAgeTo.Text) > 0 Then
                    Where = Where & ",isnull(Ages,0) "
                    Where = Where & " Order by Ages,CusName"
                ElseIf Val(TxtCount.Text) > 0 Then
                    Where = Where & " Order by Weight Desc, CusName Asc"
                Else
                    Where = Where & " Order by CusName Asc"
                End If
            End If

            ' Cross-tab layout: rows are cities or months. Columns come in blocks of six per stock
            ' group (bills, qty, weight, amount, stock weight, stock pieces), followed by one
            ' TOTAL block. Rows 0 to 3 are fixed: title, filters, group names, measure names.
            ' Columns 0 and 1 are frozen with column 0 hidden, so column 1 holds the row key.
            If RadioCityProduct.Checked = True Or RadioMonthWithProduct.Checked = True Then
                .Rows.Count = .Rows.Count + 2
                .Row = .Rows.Count - 1
                .Cols(0).Visible = False
                .Rows.Fixed = 4
                .Cols.Fixed = 2
                Dim qtycount As Integer = 0
                If RadioMonthWithProduct.Checked = True Then
                    ' Months are ordered by their first sale date so they run in time order.
                    ' qtycount stays 0 in this branch, so every month is shown.
                    Where = "select " & IIf(Val(qtycount) > 0, " top " & Val(qtycount), "") & " SalesMan,sum(Nos) Nos,sum(Weight) Weight,min(RDate) RDate from " & RepTranDB & ".Dbo.SKCustomerTOSumC" & Node_ID & " D group by SalesMan Order by RDate "
                Else
                    ' The number of cities comes from an input box. A positive number keeps that
                    ' many cities with the most bills; a blank or 0 keeps all cities.
                    qtycount = Val(InputBox("Enter How Cities Show"))
                    Where = "select " & IIf(Val(qtycount) > 0, " top " & Val(qtycount), "") & " isnull(SalesMan,'') SalesMan,sum(Nos) Nos,sum(Weight) Weight from " & RepTranDB & ".Dbo.SKCustomerTOSumC" & Node_ID & " D group by isnull(SalesMan,'') Order by Nos Desc, SalesMan Asc"
                End If
                rs = SKDATA(Where, RepTranCon)

                i = 0
                ' One grid row per city or month is added from row 4 on. Column 1 holds the key
                ' that later records are matched against.
                Do While rs.Read()
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 1) = Trim(rs("SalesMan") & "")
                    i = i + 1
                Loop
                ' These stock groups become the column blocks, ranked by bill count. A positive
                ' TxtCount keeps only that many.
                Where = "select " & IIf(Val(TxtCount.Text) > 0, " top " & Val(TxtCount.Text), "") & " CusName,sum(Nos) Nos,sum(Weight) Weight from " & RepTranDB & ".Dbo.SKCustomerTOSumC" & Node_ID & " D group by CusName Order by Nos Desc, CusName Asc"
                rs = SKDATA(Where, RepTranCon)

                i = 0
                If RadioMonthWithProduct.Checked = True Then
                    .Item(2, 1) = "MONTH"
                Else
                    .Item(2, 1) = "CITY NAME"
                End If


                .SetCellStyle(2, 1, a)
                ' Columns 2 and 3 of the flat layout are hidden; the data blocks start at column
                ' 4.
                .Cols(2).Visible = False
                .Cols(3).Visible = False
                ' Setting Cols.Count to 10 makes columns 4 to 9 the first block. Each further
                ' group adds six columns, so the block for group n (counting from 0) starts at
                ' column 4 + 6n. With three groups the blocks are 4 to 9, 10 to 15 and 16 to 21,
                ' and the TOTAL block is 22 to 27.
                .Cols.Count = 10
                Do While rs.Read()
                    If i > 0 Then
                        .Cols.Count = .Cols.Count + 6
                    End If
                    ' The group name goes into all six cells of row 2 so row merging shows it once
                    ' across its block. Row 3 names each measure.
                    .Item(2, .Cols.Count - 6) = Trim(rs("CusName") & "")
                    .Item(2, .Cols.Count - 5) = Trim(rs("CusName") & "")
                    .Item(2, .Cols.Count - 4) = Trim(rs("CusName") & "")
                    .Item(2, .Cols.Count - 3) = Trim(rs("CusName") & "")
                    .Item(2, .Cols.Count - 2) = Trim(rs("CusName") & "")
                    .Item(2, .Cols.Count - 1) = Trim(rs("CusName") & "")
                    .SetCellStyle(2, .Cols.Count - 6, a)
                    .SetCellStyle(2, .Cols.Count - 5, a)
                    .SetCellStyle(2, .Cols.Count - 4, a)
                    .SetCellStyle(2, .Cols.Count - 3, a)
                    .SetCellStyle(2, .Cols.Count - 2, a)
                    .SetCellStyle(2, .Cols.Count - 1, a)
                    .Rows(2).AllowMerging = True
                    .Rows(2).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    .Item(3, .Cols.Count - 6) = "No.Of.Bills"
                    .Item(3, .Cols.Count - 5) = "Qty"
                    .Item(3, .Cols.Count - 4) = "Weight"
                    .Item(3, .Cols.Count - 3) = "Amount"
                    .Item(3, .Cols.Count - 2) = "StkWeight"
                    .Item(3, .Cols.Count - 1) = "StkPcs"
                    ' Stock columns stay visible only in month-with-product, the one cross-tab
                    ' mode whose stock figures are filled in.
                    If RadioMonthWithProduct.Checked = True Then
                    Else
                        .Cols(.Cols.Count - 2).Visible = False
                        .Cols(.Cols.Count - 1).Visible = False
                    End If
                    If ChkNoOfBills.Checked = False Then
                        .Cols(.Cols.Count - 6).Visible = False
                    End If
                    If ChkWeight.Checked = False Then
                        .Cols(.Cols.Count - 4).Visible = False
                    End If
                    If ChkAmount.Checked = False Then
                        .Cols(.Cols.Count - 3).Visible = False
                    End If
                    i = i + 1
                Loop
                ' The TOTAL block is added after the loop so it is always the last six columns.
                ' The fill code below relies on this to find the row totals at Cols.Count - 6
                ' through Cols.Count - 1.
                .Cols.Count = .Cols.Count + 6
                .Item(2, .Cols.Count - 6) = "TOTAL"
                .Item(2, .Cols.Count - 5) = "TOTAL"
                .Item(2, .Cols.Count - 4) = "TOTAL"
                .Item(2, .Cols.Count - 3) = "TOTAL"
                .Item(2, .Cols.Count - 2) = "TOTAL"
                .Item(2, .Cols.Count - 1) = "TOTAL"
                .SetCellStyle(2, .Cols.Count - 6, a)
                .SetCellStyle(2, .Cols.Count - 5, a)
                .SetCellStyle(2, .Cols.Count - 4, a)
                .SetCellStyle(2, .Cols.Count - 3, a)
                .SetCellStyle(2, .Cols.Count - 2, a)
                .SetCellStyle(2, .Cols.Count - 1, a)
                .Rows(2).AllowMerging = True
                .Rows(2).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .Item(3, .Cols.Count - 6) = "No.Of.Bills"
                .Item(3, .Cols.Count - 5) = "Qty"
                .Item(3, .Cols.Count - 4) = "Weight"
                .Item(3, .Cols.Count - 3) = "Amount"
                .Item(3, .Cols.Count - 2) = "StkWeight"
                .Item(3, .Cols.Count - 1) = "StkPcs"
                If RadioMonthWithProduct.Checked = True Then
                Else
                    .Cols(.Cols.Count - 2).Visible = False
                    .Cols(.Cols.Count - 1).Visible = False
                End If
                If ChkNoOfBills.Checked = False Then
                    .Cols(.Cols.Count - 6).Visible = False
                End If
                If ChkWeight.Checked = False Then
                    .Cols(.Cols.Count - 4).Visible = False
                End If
                If ChkAmount.Checked = False Then
                    .Cols(.Cols.Count - 3).Visible = False
                End If
                ' The last row holds the column totals. The fill loop scans only rows 4 to
                ' Rows.Count - 2, so this row is never matched as a key.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 1) = "TOTAL"
                If RadioMonthWithProduct.Checked = True Then
                    ' The query returns one record per row key and stock group. Each record is
                    ' placed by matching SalesMan against column 1 and CusName against row 2.
                    Where = "select isnull(CusName,'') CusName,isnull(SalesMan,'') SalesMan,sum(Nos) Nos,sum(Qty) Qty,sum(Weight) Weight,sum(Amount) Amount,RDate,sum(StockPcs) StockPcs,sum(StockWt) StockWt from " & RepTranDB & ".Dbo.SKCustomerTOSumC" & Node_ID & " D group by isnull(CusName,''),isnull(SalesMan,''),RDate Order by RDate,SalesMan,CusName "

                Else
                    Where = "select isnull(CusName,'') CusName,isnull(SalesMan,'') SalesMan,sum(Nos) Nos,sum(Qty) Qty,sum(Weight) Weight,sum(Amount) Amount from " & RepTranDB & ".Dbo.SKCustomerTOSumC" & Node_ID & " D group by isnull(CusName,''),isnull(SalesMan,'') Order by SalesMan,CusName "
                End If
                rs = SKDATA(Where, RepTranCon)
                Do While rs.Read()
                    ' j runs over the data rows and k over the block starts. k = k + 5 plus the
                    ' loop's own step of 1 moves k by 6, so it visits 4, 10, 16 and so on,
                    ' stopping at Cols.Count - 7, before the TOTAL block. Matching ignores case
                    ' and surrounding spaces. A record that matches no row or no block is not
                    ' placed.
                    For j As Integer = 4 To .Rows.Count - 2
                        If UCase(Trim(.Item(j, 1) & "")) = UCase(Trim(rs("SalesMan") & "")) Then

                            For k As Integer = 4 To .Cols.Count - 7

                                If UCase(Trim(.Item(2, k) & "")) = UCase(Trim(rs("CusName") & "")) Then
                                    .Item(j, k) = Val(rs("Nos") & "")
                                    .Item(j, k + 1) = Format(Val(rs("Qty") & ""), "0")
                                    .Item(j, k + 2) = Format(Val(rs("Weight") & ""), "0.000")
                                    .Item(j, k + 3) = Format(Val(rs("Amount") & ""), "0.00")
                                    ' Each matched record adds to three places: its own cells, the
                                    ' column-total row and the row's TOTAL block. Weight and
                                    ' amount are rounded to 3 and 2 decimals before they are
                                    ' added. The running sums are stored as formatted text, and
                                    ' Val reads them back at the next addition.
                                    .Item(.Rows.Count - 1, k) = Val(.Item(.Rows.Count - 1, k)) + Val(rs("Nos") & "")
                                    .Item(.Rows.Count - 1, k + 1) = Val(.Item(.Rows.Count - 1, k + 1)) + Val(rs("Qty") & "")
                                    .Item(.Rows.Count - 1, k + 2) = Format(Val(Val(.Item(.Rows.Count - 1, k + 2)) + Val(Format(Val(rs("Weight") & ""), "0.000"))), "0.000")
                                    .Item(.Rows.Count - 1, k + 3) = Format(Val(Val(.Item(.Rows.Count - 1, k + 3)) + Val(Format(Val(rs("Amount") & ""), "0.00"))), "0.000")
                                    ' Stock values are assigned rather than added, so a second
                                    ' record for the same cell replaces the first.
                                    If RadioMonthWithProduct.Checked = True Then
                                        .Item(j, k + 4) = Format(Val(rs("StockWt") & ""), "0.000")
                                        .Item(j, k + 5) = Format(Val(rs("StockPcs") & ""), "0")
                                    End If
                                    .Item(j, .Cols.Count - 6) = Val(.Item(j, .Cols.Count - 6) & "") + Val(rs("Nos") & "")
                                    .Item(j, .Cols.Count - 5) = Val(.Item(j, .Cols.Count - 5) & "") + Val(rs("Qty") & "")
                                    .Item(j, .Cols.Count - 4) = Format(Val(Val(.Item(j, .Cols.Count - 4) & "") + Val(Format(Val(rs("Weight") & ""), "0.000"))), "0.000")
                                    .Item(j, .Cols.Count - 3) = Format(Val(Val(.Item(j, .Cols.Count - 3) & "") + Val(Format(Val(rs("Amount") & ""), "0.00"))), "0.000")
                                    If RadioMonthWithProduct.Checked = True Then
                                        .Item(j, .Cols.Count - 2) = Format(Val(Val(.Item(j, .Cols.Count - 2) & "") + Val(Format(Val(rs("StockWt") & ""), "0.000"))), "0.000")
                                        .Item(j, .Cols.Count - 1) = Format(Val(Val(.Item(j, .Cols.Count - 1) & "") + Val(Format(Val(rs("StockPcs") & ""), "0"))), "0")
                                    End If
                                    .Item(.Rows.Count - 1, .Cols.Count - 6) = Val(.Item(.Rows.Count - 1, .Cols.Count - 6) & "") + Val(rs("Nos") & "")
                                    .Item(.Rows.Count - 1, .Cols.Count - 5) = Val(.Item(.Rows.Count - 1, .Cols.Count - 5) & "") + Val(rs("Qty") & "")
                                    .Item(.Rows.Count - 1, .Cols.Count - 4) = Format(Val(Val(.Item(.Rows.Count - 1, .Cols.Count - 4) & "") + Val(Format(Val(rs("Weight") & ""), "0.000"))), "0.000")
                                    .Item(.Rows.Count - 1, .Cols.Count - 3) = Format(Val(Val(.Item(.Rows.Count - 1, .Cols.Count - 3) & "") + Val(Format(Val(rs("Amount") & ""), "0.00"))), "0.000")

                                End If
                                k = k + 5
                            Next
                        End If
                    Next
                Loop
                ' Row 1 gets a short description of the metal, stock type and party filters; the
                ' party name is the text before the backtick. An underscore is written when none
                ' of these filters is set.
                Dim dwhere1 As String
                dwhere1 = ""
                If Trim(CboMetal.Text) <> "" Then
                    dwhere1 = dwhere1 & " Metal : " & Trim(CboMetal.Text) & " "
                End If
                If Trim(CboStockType.Text) <> "" Then
                    dwhere1 = dwhere1 & " StockType : " & Trim(CboStockType.Text) & " "
                End If
                If InStr(Trim(CmbParty.Text), "`") > 0 Then
                    dwhere1 = dwhere1 & " Smith : " & Trim(Mid(CmbParty.Text, 1, InStr(Trim(CmbParty.Text), "`") - 1))
                End If
                If Trim(dwhere1) = "" Then
                    dwhere1 = "_"
                End If
                ' The title for each mode is written in row 0, from column 2 across every column,
                ' so merging spans the whole width.
                If RadioCityProduct.Checked = True Then
                    For j As Integer = 2 To .Cols.Count - 1
                        .Item(0, j) = "Product City From " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " To " & Format(DtpToDate.Value, "dd/MMM/yyyy")
                        .Item(1, j) = dwhere1
                    Next
                ElseIf RadioMonthWithProduct.Checked = True Then
                    For j As Integer = 2 To .Cols.Count - 1
                        .Item(0, j) = "Product Month From " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " To " & Format(DtpToDate.Value, "dd/MMM/yyyy")
                        .Item(1, j) = dwhere1
                    Next
                Else
                    For j As Integer = 2 To .Cols.Count - 1
                        .Item(0, j) = "Customer Summary From " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " To " & Format(DtpToDate.Value, "dd/MMM/yyyy")
                        .Item(1, j) = dwhere1
                    Next
                End If
                .Rows(0).AllowMerging = True
                ' AutoSizeCols sets each column width to fit its content, replacing the fixed
                ' widths set earlier.
                .AutoSizeCols()
            Else
                ' Flat layout: one grid row per record of the final query, followed by a grand
                ' total row.
                rs = SKDATA(Where, RepTranCon)
                Dim loop1 As Integer = 0
                Dim tamt As Double = 0
                Dim GrsWt1 As Double = 0
                Dim Nos1 As Double = 0
                Dim Whr2, Whr3 As String
                Dim M110 As Double = 0
                Whr2 = "sssssssssssssssss"
                Do While rs.Read()
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    If RadioCityProduct.Checked = True Or RadioMonthWithProduct.Checked = True Then
                        If UCase(Trim(Whr2)) <> UCase(Trim(rs("SalesMan") & "")) Then
                            If Amt <> 0 Or TotWt <> 0 Or TotNos <> 0 Then
                                .Item(.Row, 1) = UCase(Trim(Whr2)) + "{TOTAL}"
                                .Item(.Row, 4) = IIf(Val(TotNos) <> 0, Val(TotNos), "")
                                .Item(.Row, 5) = IIf(Val(TotWt1) <> 0, Format(Val(TotWt1), "0.00"), "")
                                .Item(.Row, 6) = IIf(Val(StockAmt) <> 0, Format(Val(StockAmt), "0.00"), "")
                                For c1 As Integer = 0 To .Cols.Count - 1
                                    .SetCellStyle(.Row, c1, cy)
                                Next
                                .Rows(.Row).Style = b
                                .Rows(.Row).HeightDisplay = 30
                                .Rows.Count = .Rows.Count + 1
                                .Row = .Rows.Count - 1
                            End If
                            Amt = 0
                            TotWt = 0
                            TotNos = 0
                        End If
                        Whr2 = UCase(Trim(rs("SalesMan") & ""))
                        .Item(.Row, 0) = Trim(rs("CustID") & "")
                        .Item(.Row, 1) = Trim(rs("SalesMan") & "")
                        .Item(.Row, 2) = Trim(rs("CusName") & "")
                        .Cols(2).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                    Else
                        ' Column 0 shows CustID, which is Oper_SHName in customer mode and empty
                        ' in the group modes. Column 1 shows the customer name or the group label.
                        .Item(.Row, 0) = Trim(rs("CustID") & "")
                        .Item(.Row, 1) = Trim(rs("CusName") & "")
                        If RadioCustomer.Checked = True Then
                            .Item(.Row, 10) = Trim(rs("City") & "")
                        End If
                        .Item(.Row, 2) = Trim(rs("Cell") & "")
                        .Cols(2).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                    End If
                    ' Quantity, stock weight and stock pieces are left blank when zero. Weight and
                    ' amount are always written, with 3 and 2 decimals.
                    .Item(.Row, 3) = ""
                    .Item(.Row, 4) = Val(rs("Nos") & "")
                    If Val(rs("Qty") & "") <> 0 Then
                        .Item(.Row, 5) = Format(Val(rs("Qty") & ""), "0")
                    End If
                    .Item(.Row, 6) = Format(Val(rs("Weight") & ""), "0.000")
                    .Item(.Row, 7) = Format(Val(rs("Amount") & ""), "0.00")
                    If Val(rs("StockWt") & "") <> 0 Then
                        .Item(.Row, 8) = Format(Val(rs("StockWt") & ""), "0.000")
                    End If
                    If Val(rs("StockPcs") & "") <> 0 Then
                        .Item(.Row, 9) = Format(Val(rs("StockPcs") & ""), "0")
                    End If
                    ' Totals are read back from the cells just written, so they add up the rounded
                    ' values on screen. TotNs1, TotWt1 and StockAmt run over every row for the
                    ' final TOTAL row; StockAmt accumulates column 7, the amount.
                    TotWt = TotWt + Val(.Item(.Row, 6) & "")
                    TotNos = TotNos + Val(.Item(.Row, 4) & "")
                    Amt = Amt + Val(.Item(.Row, 7) & "")
                    TotWt1 = TotWt1 + Val(.Item(.Row, 6) & "")
                    TotNs1 = TotNs1 + Val(.Item(.Row, 4) & "")
                    StockAmt = StockAmt + Val(.Item(.Row, 7) & "")

                    loop1 = loop1 + 1
                Loop
                If RadioCityProduct.Checked = True Or RadioMonthWithProduct.Checked = True Then
                    .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                    .Cols(1).AllowMerging = True
                    .Cols(1).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftTop
                End If
                If (Amt <> 0 Or TotWt <> 0 Or TotNos <> 0) And (RadioCityProduct.Checked = True Or RadioMonthWithProduct.Checked = True) Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 1) = UCase(Trim(Whr2)) + "{TOTAL}"
                    .Item(.Row, 4) = IIf(Val(TotNos) <> 0, Val(TotNos), "")
                    .Item(.Row, 6) = IIf(Val(TotWt1) <> 0, Format(Val(TotWt1), "0.000"), "")
                    .Item(.Row, 7) = IIf(Val(StockAmt) <> 0, Format(Val(StockAmt), "0.00"), "")
                    For c1 As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, c1, cy)
                    Next
                    .Rows(.Row).Style = b
                    .Rows(.Row).HeightDisplay = 30
                End If
                ' Grand total row: bills go in column 4, weight in column 6 and amount in column
                ' 7. A zero total is left blank rather than shown as 0.
                Amt = 0
                TotWt = 0
                TotNos = 0
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 1) = "TOTAL"
                .Item(.Row, 4) = IIf(Val(TotNs1) <> 0, Val(TotNs1), "")
                .Item(.Row, 6) = IIf(Val(TotWt1) <> 0, Format(Val(TotWt1), "0.000"), "")
                .Item(.Row, 7) = IIf(Val(StockAmt) <> 0, Format(Val(StockAmt), "0.00"), "")

                For c1 As Integer = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, c1, a)
                Next
                .Rows(.Row).Style = b
                .Rows(.Row).HeightDisplay = 30
                ' Refresh repaints the grid with every row added, and Focus moves input to the
                ' grid.
                .Refresh()
                .Focus()
            End If
        End With

    End Sub
   
End Class
