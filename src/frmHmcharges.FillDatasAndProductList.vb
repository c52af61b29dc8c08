' Builds a grid of wastage, making-charge and hallmark rates, and handles the product check-list
' that filters it. On Enter in the product list, the code gathers the checked product and branch
' codes into comma lists, refills the sub-product list and calls FillDatas with a WHERE fragment.
' FillDatas copies the matching HMMCWastage rows into a per-node scratch table in the report
' database, reads them back with a header row for each product, and binds the result to Msf. F1
' instead reloads the product list from the stock-group and product-group selections, and letter
' or digit keys do a type-ahead search. The form fields procode and chk carry state between these
' handlers.
Imports System.Data.SqlClient

Partial Public Class frmHmcharges
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' StrStr1 is added right after "where ISNULL(de,'')&lt;&gt;'Y'" and before ORDER BY, so it
    ''' must start with " and". It may refer to the HMMCWastage alias d, as the branch condition
    ''' built in LstProduct_KeyDown does.
    ''' </summary>
    Private Sub FillDatas(ByVal StrStr1 As String)
        ' Runs on the same per-node table name before the SELECT ... INTO below, which fails on
        ' SQL Server if the target table already exists.
        SKCLEAR("WasMas" & Trim(Node_ID), RepTranCon)
        ' Names come from correlated "top 1" lookups. A code with no match gives a NULL name, and
        ' the read-back query drops such rows.
        Dim str As String = "select (Select top 1 ProName from Product with (nolock) where Procode=(Select top 1 ProCode from SubProduct with (nolock) where SubCode=D.SubCode)) ProName,"
        str += " (Select top 1 SubProName from SubProduct with (nolock) where SubCode=D.SubCode) SubProName,"
        str += " (Select top 1 Branch from Branch with (nolock) where BranchCode=D.Branch) BranchName,"
        str += " (Select top 1 SizeName from SizeMaster with (nolock) where SizeCode=D.SizeCode) SizeName,"
        str += " FromWeight,ToWeight,"
        str += " (case "
        ' Each pair of CASEs takes the first non-zero value in the order Per, Gm, Pcs, Fix and
        ' labels it to match. For example, WasPer 0 and Wasgm 1.5 give Wastage 1.5 with Was 'Gm'.
        ' If all four are zero or null, both columns are NULL.
        str += " when ISNULL(WasPer,0) <>0 then isnull(Wasper,0) when ISNULL(Wasgm,0) <>0 then isnull(Wasgm,0) "
        str += " when ISNULL(Waspcs,0) <>0 then isnull(WasPcs,0) when ISNULL(Wasfix,0) <>0 then isnull(Wasfix,0) "
        str += " end) Wastage,(case when ISNULL(WasPer,0) <>0 then '%' when ISNULL(Wasgm,0) <>0 then 'Gm' "
        str += " when ISNULL(Waspcs,0) <>0 then 'Pcs' when ISNULL(Wasfix,0) <>0 then 'Fix' end) Was,"
        str += " (case "
        str += " when ISNULL(McPer,0) <>0 then isnull(Mcper,0) when ISNULL(Mcgm,0) <>0 then isnull(Mcgm,0) "
        str += " when ISNULL(Mcpcs,0) <>0 then isnull(McPcs,0) when ISNULL(Mcfix,0) <>0 then isnull(Mcfix,0) "
        str += " end) Making,(case when ISNULL(McPer,0) <>0 then '%' when ISNULL(Mcgm,0) <>0 then 'Gm' "
        str += " when ISNULL(Mcpcs,0) <>0 then 'Pcs' when ISNULL(Mcfix,0) <>0 then 'Fix' end) MC,"
        str += " (case "
        str += " when ISNULL(HMPer,0) <>0 then isnull(HMper,0) when ISNULL(HMgm,0) <>0 then isnull(HMgm,0) "
        str += " when ISNULL(HMpcs,0) <>0 then isnull(HMPcs,0) when ISNULL(HMfix,0) <>0 then isnull(HMfix,0) "
        str += " end) Hallmark,(case when ISNULL(HMPer,0) <>0 then '%' when ISNULL(HMgm,0) <>0 then 'Gm' "
        str += " when ISNULL(HMpcs,0) <>0 then 'Pcs' when ISNULL(HMfix,0) <>0 then 'Fix' end) HM,"
        str += " Rno,CusCode,SubCode,"
        str += " (Select top 1 ProCode from SubProduct with (nolock) where SubCode=D.SubCode) ProCode,RefNo,YearControl,Branch,SizeCode,TagType,"
        str += " Rate,(Select top 1 Type from TagType with (nolock) where TagTypeCode=D.TagType) TagTypeName "
        ' Adding Node_ID gives each node its own table name in RepTranDB. Rows flagged de = 'Y'
        ' are left out.
        str += " into " & RepTranDB & ".Dbo.WasMas" & Trim(Node_ID) & "  from HMMCWastage d with (nolock) where ISNULL(de,'')<>'Y' "
        str = str & StrStr1 & " order by ProName,SubProName,FromWeight,ToWeight,TagType,Branch"
        ' If the create fails, the user is told and the grid keeps its old contents.
        If SKCREATE(str, MainCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "P.Ravi") : Exit Sub
        End If
        Dim sqlConn As New SqlConnection
        sqlConn.ConnectionString = RepTranStr
        ' Detail rows get Sno 10. Only rows with both a product and a sub-product name are read.
        str = "select 10 Sno,ProName,SubProName,BranchName,SizeName,FromWeight,ToWeight,Wastage,Was,Making,MC,Hallmark,HM,Rno,CusCode,"
        str = str + " ProCode,SubCode,RefNo,YearControl,Branch,SizeCode,TagType,Rate,TagTypeName from WasMas" & Trim(Node_ID) & " with (nolock) "
        str += " where ISNULL(SubProName,'')<>'' and ISNULL(ProName,'')<>''"
        str = str & " union"
        ' The second half of the UNION adds one header row for each ProName/ProCode pair, with Sno
        ' 0 and the product name repeated as SubProName. A name shared by two codes would give two
        ' headers.
        str = str & " select 0 Sno,ProName,ProName SubProName,Null BranchName,Null SizeName,Null FromWeight,Null ToWeight,Null Wastage,Null Was,Null Making,"
        str = str & " Null MC,Null Hallmark,Null HM,Null Rno,Null CusCode,ProCode,Null SubCode,Null RefNo,Null YearControl,Null Branch,Null SizeCode,Null TagType,Null Rate,Null TagTypeName "
        str = str + "  from WasMas" & Trim(Node_ID) & " with (nolock) where ISNULL(ProName,'')<>'' Group by ProName,ProCode"
        ' Sorting by ProName and then Sno puts each product's header (0) before its details (10).
        ' For example: RING header, then RING rows ordered by sub-product and weight range.
        str += " order by ProName,Sno,SubProName,FromWeight,ToWeight,TagType,Branch"
        Dim DataAdapter As New SqlDataAdapter(str, sqlConn)
        Dim Data As New DataSet
        DataAdapter.Fill(Data, "SKhmmcwastage" & Node_ID)
        With Msf
            .Visible = True
            .DataSource = Data.Tables("SKhmmcwastage" & Node_ID)
            ' Hides the first two grid columns and every column from index 13 to the
            ' second-to-last. The last column stays visible.
            .Cols(0).Visible = False : .Cols(1).Visible = False
            Dim Ap As Integer
            For Ap = 13 To .Cols.Count - 2
                .Cols(Ap).Visible = False
            Next
            ' Header rows use the 12-point bold font through the Green style. The grid body uses
            ' the 11-point regular font.
            Dim font8H As New Font("BebasNeue-Bold", 12, FontStyle.Bold)
            Dim font8R As New Font("BebasNeue-Bold", 11, FontStyle.Bold)
            Dim font8S As New Font("BebasNeue-Bold", 11, FontStyle.Regular)
            .Font = font8S
            Dim csSmall As C1.Win.C1FlexGrid.CellStyle = Nothing
            csSmall = .Styles.Add("SmallFont")
            csSmall.Font = Label4.Font
            csSmall.ForeColor = Label4.ForeColor

            Dim CsBig As C1.Win.C1FlexGrid.CellStyle = Nothing
            CsBig = .Styles.Add("bigFont")
            CsBig.Font = Label29.Font
            CsBig.ForeColor = Label1.ForeColor

            Dim left As C1.Win.C1FlexGrid.CellStyle = Nothing
            left = .Styles.Add("CLeft")
            left.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter

            Dim CsCent As C1.Win.C1FlexGrid.CellStyle = Nothing
            CsCent = .Styles.Add("CCenter")
            CsCent.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

            Dim right As C1.Win.C1FlexGrid.CellStyle = Nothing
            right = .Styles.Add("CRight")
            right.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter

            Dim Yellow As C1.Win.C1FlexGrid.CellStyle = Nothing
            Yellow = .Styles.Add("Yellow")
            Yellow.BackColor = Color.Yellow

            Dim Cyan As C1.Win.C1FlexGrid.CellStyle = Nothing
            Cyan = .Styles.Add("Cyan")
            Cyan.BackColor = Color.Cyan : Cyan.Font = font8R

            Dim White As C1.Win.C1FlexGrid.CellStyle = Nothing
            White = .Styles.Add("White")
            White.BackColor = Color.White

            Dim Blue As C1.Win.C1FlexGrid.CellStyle = Nothing
            Blue = .Styles.Add("Blue")
            Blue.BackColor = Color.MediumPurple

            Dim Green As C1.Win.C1FlexGrid.CellStyle = Nothing
            Green = .Styles.Add("Green")
            Green.BackColor = Color.LightGreen : Green.Font = font8H

            Dim Rose As C1.Win.C1FlexGrid.CellStyle = Nothing
            Rose = .Styles.Add("Rose")
            Rose.BackColor = Color.LightPink : Rose.Font = font8R

            Dim Gray As C1.Win.C1FlexGrid.CellStyle = Nothing
            Gray = .Styles.Add("Gray")
            Gray.BackColor = Color.Gainsboro : Gray.Font = font8R

            Dim Orange As C1.Win.C1FlexGrid.CellStyle = Nothing
            Orange = .Styles.Add("Orange")
            Orange.BackColor = Color.Red

            Dim J As Integer = 0
            Dim I As Integer
            ' Starts at row 1 to skip the grid's header row. Val of a null Sno plus "" is 0. Rows
            ' with Sno 0 are the product headers, and each of their cells gets the Green style.
            For I = 1 To .Rows.Count - 1
                If Val(.Item(I, "Sno") & "") = 0 Then
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, Green)
                    Next
                End If
            Next

            .AutoSizeCols()
            .Refresh()
        End With
    End Sub
    Private Sub LstProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstProduct.KeyDown
        ' procode is cleared on every key, not only on Enter.
        procode = ""
        If e.KeyCode = Keys.Enter Then
            Dim ii As Integer = 0
            ' ListProduct is rebuilt to show what was chosen. It shows "ALL" if item 0 is checked,
            ' otherwise the name part of each checked item. Items are written as "Name`Code", so
            ' "RING`12" shows as "RING".
            With ListProduct
                .Clear()
                .Items.Clear()
                .Columns.Add("Product", 500)
                If LstProduct.GetItemChecked(0) = True Then
                    .Items.Add("ALL")
                Else
                    For ii = 1 To LstProduct.Items.Count - 1
                        If LstProduct.GetItemChecked(ii) = True Then .Items.Add(Mid(Trim(LstProduct.Items(ii)), 1, InStr(Trim(LstProduct.Items(ii)), "`") - 1))
                    Next
                End If
            End With
            chk = False
            With LstProduct
                Dim i As Integer
                For i = 0 To .Items.Count - 1
                    ' A checked item 0 counts every item as selected, and the "ALL" entry itself
                    ' is skipped. For example, with items ALL, A`3, B`7 and only ALL checked,
                    ' procode becomes "3,7".
                    If .GetItemChecked(i) = True Or .GetItemChecked(0) = True Then
                        chk = True
                        If UCase(Trim(.Items(i))) <> "ALL" Then
                            If Trim(procode) <> "" Then procode = procode & ","
                            procode = procode & Val(Trim(Mid(.Items(i), InStr(Trim(.Items(i)), "`") + 1)))
                        End If
                    End If
                Next
                ' Stops before any list or grid is refilled when no product code was collected.
                If Trim(procode) = "" Then Exit Sub
                If chk = False Then .SetItemCheckState(0, CheckState.Checked)
                If .GetItemChecked(0) = True Then
                    ' Sub-products are limited to the chosen product codes and to Productfilter,
                    ' and inactive ones ('N') are left out.
                    LstSubProduct = FillListViewMulty(LstSubProduct, 410, "select SubProName Name,SubCode Code,ProCode Code1 from subProduct with (nolock) where isnull(active,'')<>'N' and Procode in(" & Trim(procode) & ") " & Productfilter & " order by SubProName", MainCon, "ALL", "0", 0)
                Else
                    LstSubProduct = FillListViewMulty(LstSubProduct, 410, "select SubProName Name,SubCode Code,ProCode Code1 from subProduct with (nolock) where Procode in(" & Trim(procode) & ") " & Productfilter & " and isnull(active,'')<>'N' order by SubProName", MainCon, "ALL", "0", 0)
                End If
            End With
            ' Branch codes are taken from the "Name`Code" text in the same way. A checked first
            ' item selects every branch, and the loop starts at 1 so the "ALL" row is not parsed.
            Dim Cond As String = ""
            With LstBranch
                Dim i As Integer
                For i = 1 To .Items.Count - 1
                    If .Items(0).Checked = True Or .Items(i).Checked = True Then
                        chk = True
                        If UCase(Trim(.Items(i).Text)) <> "ALL" Then
                            If Trim(Cond) <> "" Then Cond = Cond & ","
                            Cond = Cond & Val(Trim(Mid(.Items(i).Text, InStr(Trim(.Items(i).Text), "`") + 1)))
                        End If
                    End If
                Next
            End With
            ' If nothing is selected, Cond stays empty and no branch filter is added. Null
            ' branches are compared as 0.
            If Trim(Cond) <> "" Then Cond = " and isnull(d.Branch,0) in(" & Trim(Cond) & ") "
            ' Gives FillDatas the product filter, the branch condition, and a sub-product
            ' restriction built from procode, then moves focus to the sub-product list.
            FillDatas(ProductfilterD & Cond & " and SubCode in (Select SubCode from SubProduct with (nolock) where Procode in(" & Trim(procode) & ")) ") : LstSubProduct.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            Dim Cond As String = "" : Dim Ap As Integer = 0
            Cond = ""
            ' With "ALL" stock groups checked, Cond stays empty. Otherwise the checked stock-group
            ' codes are collected, and at least one is required.
            If LstStockGroup.Items(0).Checked = True Then
            Else
                For Ap = 1 To LstStockGroup.Items.Count - 1
                    If LstStockGroup.Items(Ap).Checked = True Then
                        If Trim(Cond) <> "" Then Cond = Cond & ","
                        Cond = Cond & Val(Trim(Mid(LstStockGroup.Items(Ap).Text, InStr(Trim(LstStockGroup.Items(Ap).Text), "`") + 1)))
                    End If
                Next
                If Trim(Cond) = "" Then MsgBox("Please Select Any Stock Group") : Exit Sub
            End If
            ' If "ALL" product groups is checked, products are limited by the chosen stock groups.
            ' With no stock groups chosen, MetalFilter is traced through StockGroup, StockType and
            ' Metal instead, and with no filter at all every active product is listed.
            If LstProductGroup.Items(0).Checked = True Then
                If Trim(Cond) <> "" Then
                    If Trim(Cond) <> "" Then Cond = " and ProductGroupCode in (Select ProductGroupCode from ProductGroup with (nolock) where isnull(active,'')<>'N'  and isnull(StockGroupCode,0) in (" & Cond & ")) "
                Else
                    If Trim(MetalFilter) <> "" Then Cond = " and ProductGroupCode in (Select ProductGroupCode from ProductGroup with (nolock) where isnull(active,'')<>'N'  and isnull(StockGroupCode,0) in (select StockGroupCode from StockGroup with (nolock) where isnull(active,'')<>'N' and stocktypecode in(select StockTypeCode from StockType with (nolock) where Metal_Code in(select Metal_Code from Metal with (nolock) where MetalCode in(" & Trim(MetalFilter) & "))))) "
                End If
                LstProduct = FillCheckedListBox(LstProduct, "select ProName Name,ProCode Code from Product with (nolock) where isnull(active,'')<>'N' " & Cond & " order by Name", MainCon, "ALL")
            Else
                ' When particular product groups are checked, Cond is reset, so the stock-group
                ' choice plays no part. The listed products come only from the checked product
                ' groups.
                Cond = ""
                For Ap = 1 To LstProductGroup.Items.Count - 1
                    If LstProductGroup.Items(Ap).Checked = True Then
                        If Trim(Cond) <> "" Then Cond = Cond & ","
                        Cond = Cond & Val(Trim(Mid(LstProductGroup.Items(Ap).Text, InStr(Trim(LstProductGroup.Items(Ap).Text), "`") + 1)))
                    End If
                Next
                If Trim(Cond) = "" Then MsgBox("Please Select Any Product") : Exit Sub
                LstProduct = FillCheckedListBox(LstProduct, "select ProName Name,ProCode Code from Product with (nolock) where ProductGroupCode in(" & Trim(Cond) & ") and isnull(Active,'')<>'N' order by Name", MainCon, "ALL")
            End If
        ElseIf Char.IsLetterOrDigit(Chr(e.KeyValue)) Then
            ' Type-ahead search. The key is suppressed so the check-list does not do its own
            ' one-letter jump.
            e.SuppressKeyPress = True
            ' On the first key, a 1000 ms timer is created and stored in the list's Tag, and its
            ' Tick handler is attached.
            If TryCast(sender.Tag, Timer) Is Nothing Then
                Dim txtTimer As New Timer()
                txtTimer.Interval = 1000
                txtTimer.Tag = ""
                sender.Tag = txtTimer
                AddHandler txtTimer.Tick, AddressOf txtTimer_Tick
            Else
                ' Each later key restarts the timer and adds its character to the search text kept
                ' in the timer's own Tag.
                sender.Tag.Stop()
                sender.Tag.Start()
                sender.Tag.Tag = sender.tag.Tag & Chr(e.KeyValue)
                ' FindString matches items by prefix and returns -1 when none matches. On -1 the
                ' current selection is kept.
                Dim index As Integer = TryCast(sender, CheckedListBox).FindString(sender.tag.Tag)
                If index <> -1 Then TryCast(sender, CheckedListBox).SelectedItem = TryCast(sender, CheckedListBox).Items(index)
            End If
        End If
    End Sub
    ''' <summary>
    ''' When focus leaves the list, the code makes sure at least one product stays selected. If
    ''' nothing is checked, item 0 ("ALL") is checked.
    ''' </summary>
    Private Sub LstProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProduct.Leave
        BackColorSk(sender, 0)
        chk = False
        With LstProduct
            Dim i As Integer
            For i = 0 To .Items.Count - 1
                If .GetItemChecked(i) = True Then
                    chk = True : Exit For
                End If
            Next
            If chk = False Then .SetItemCheckState(0, CheckState.Checked)
        End With
    End Sub
    ''' <summary>
    ''' Calls BackColorSk with 1 on entering the tag-type list, where the Leave handler above passes
    ''' 0.
    ''' </summary>
    Private Sub LstTagType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstTagType.Enter
        BackColorSk(sender, 1)
    End Sub
End Class
