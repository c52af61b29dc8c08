' Shows stored wastage, making-charge and hallmark rates for the products checked in a list, and
' handles keyboard and focus events for the form's selection lists and entry boxes. Pressing Enter
' on the product list collects the checked product codes into a comma list and refills the
' sub-product list for them. It then calls FillDatas, which copies the matching rate rows into a
' staging table named after the node and binds a grouped view of that table to the grid. F1 on the
' product list reloads the product choices. Leave handlers call BackColorSk(sender, 0), and the
' product and tag-type lists check their first item when none is checked.
Partial Public Class frmDiamondStoneRateMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' LstProduct_KeyDown, LstProduct_Leave and LstTagType_Leave all share this flag and each
    ''' resets it before scanning, so it only reflects the most recent scan.
    ''' </summary>
    Dim chk As Boolean
    ''' <summary>
    ''' Comma-separated numeric product codes, for example "12,15", placed inside SQL in(...)
    ''' clauses; it is cleared on every key press in the product list.
    ''' </summary>
    Dim procode As String

    ''' <summary>
    ''' StrStr1 is appended straight after the base condition ISNULL(de,'')&lt;&gt;'Y', so it must
    ''' be empty or begin with " and ...".
    ''' </summary>
    Private Sub FillDatas(ByVal StrStr1 As String)
        ' SELECT ... INTO creates its target table and fails if that table already exists, so the
        ' node's WasMas table is passed to SKCLEAR before the query below runs.
        conset.SKCLEAR("WasMas" & Trim(conset.Node_ID), conset.RepTranCon)
        Dim stk As String
        ' Names are looked up through correlated "top 1" subqueries, so a code with no master row
        ' yields NULL instead of dropping the rate row.
        stk = "select (Select top 1 ProName from Product where Procode=(Select top 1 ProCode from SubProduct where SubCode=D.SubCode)) ProName,"
        stk += " (Select top 1 SubProName from SubProduct where SubCode=D.SubCode) SubProName,"
        stk += " (Select top 1 Branch from .dbo.Branch with (nolock) where BranchCode=D.Branch) BranchName,"
        stk += " (Select top 1 SizeName from SizeMaster where SizeCode=D.SizeCode) SizeName,"
        stk += " FromWeight,ToWeight,"
        ' Each charge is stored in four alternative columns: percent, per gram, per piece and
        ' fixed. The first CASE returns the first non-zero value in that order, and the second
        ' CASE returns its unit label. For example, WasPer=0 and Wasgm=1.5 give Wastage 1.5 and
        ' Was 'Gm'. If all four columns are zero or null, both results are NULL.
        stk += " (case "
        stk += " when ISNULL(WasPer,0) <>0 then isnull(Wasper,0) when ISNULL(Wasgm,0) <>0 then isnull(Wasgm,0) "
        stk += " when ISNULL(Waspcs,0) <>0 then isnull(WasPcs,0) when ISNULL(Wasfix,0) <>0 then isnull(Wasfix,0) "
        stk += " end) Wastage,(case when ISNULL(WasPer,0) <>0 then '%' when ISNULL(Wasgm,0) <>0 then 'Gm' "
        stk += " when ISNULL(Waspcs,0) <>0 then 'Pcs' when ISNULL(Wasfix,0) <>0 then 'Fix' end) Was,"
        stk += " (case "
        stk += " when ISNULL(McPer,0) <>0 then isnull(Mcper,0) when ISNULL(Mcgm,0) <>0 then isnull(Mcgm,0) "
        stk += " when ISNULL(Mcpcs,0) <>0 then isnull(McPcs,0) when ISNULL(Mcfix,0) <>0 then isnull(Mcfix,0) "
        stk += " end) Making,(case when ISNULL(McPer,0) <>0 then '%' when ISNULL(Mcgm,0) <>0 then 'Gm' "
        stk += " when ISNULL(Mcpcs,0) <>0 then 'Pcs' when ISNULL(Mcfix,0) <>0 then 'Fix' end) MC,"
        stk += " (case "
        stk += " when ISNULL(HMPer,0) <>0 then isnull(HMper,0) when ISNULL(HMgm,0) <>0 then isnull(HMgm,0) "
        stk += " when ISNULL(HMpcs,0) <>0 then isnull(HMPcs,0) when ISNULL(HMfix,0) <>0 then isnull(HMfix,0) "
        stk += " end) Hallmark,(case when ISNULL(HMPer,0) <>0 then '%' when ISNULL(HMgm,0) <>0 then 'Gm' "
        stk += " when ISNULL(HMpcs,0) <>0 then 'Pcs' when ISNULL(HMfix,0) <>0 then 'Fix' end) HM,Rate,"
        stk += " Rno,CusCode,SubCode,"
        stk += " (Select top 1 ProCode from SubProduct where SubCode=D.SubCode) ProCode,RefNo,YearControl,Branch,SizeCode"
        ' Each node writes to its own table, WasMas plus the trimmed Node_ID, in the report
        ' database.
        stk += " into " & (conset.RepTranDB) & ".Dbo.WasMas" & (Trim(conset.Node_ID)) & " "
        stk += " from HMMCWastage d where ISNULL(de,'')<>'Y' "
        stk += StrStr1
        stk += " order by ProName,SubProName,FromWeight,ToWeight,Branch"
        ' If the staging table cannot be created, a message is shown and the grid keeps its
        ' previous contents.
        If conset.SKCREATE(stk, conset.MainCon) = False Then MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "J.Doe") : Exit Sub

        Dim dt As New SqlClient.SqlConnection
        Dim adpP As SqlClient.SqlDataAdapter
        Dim ds As DataSet
        ' The staging table lives in the report database, so this read uses RepTranStr and an
        ' unqualified table name.
        dt.ConnectionString = conset.RepTranStr
        ' Detail rows get Sno 10. The second SELECT adds one header row per product, with Sno 0,
        ' SubProName set to ProName, and the other fields null. Ordering by ProName and then Sno
        ' places each header directly above its details.
        stk = "select 10 Sno,ProName,SubProName,BranchName,SizeName,FromWeight,ToWeight,Rate,Wastage,Was,Making,MC,Hallmark,HM,Rno,CusCode,"
        stk += " ProCode,SubCode,RefNo,YearControl,Branch,SizeCode from WasMas" & (Trim(conset.Node_ID)) & ""
        ' Detail rows with no product name or no sub-product name are left out of the grid.
        stk += " where ISNULL(SubProName,'')<>'' and ISNULL(ProName,'')<>''"
        stk += " union"
        stk += " select 0 Sno,ProName,ProName SubProName,Null BranchName,Null SizeName,Null FromWeight,Null ToWeight,Null Rate,Null Wastage,Null Was,Null Making,"
        stk += " Null MC,Null Hallmark,Null HM,Null Rno,Null CusCode,ProCode,Null SubCode,Null RefNo,Null YearControl,Null Branch,Null SizeCode"
        stk += "  from WasMas" & (Trim(conset.Node_ID)) & " where ISNULL(ProName,'')<>'' Group by ProName,ProCode"
        stk += " order by ProName,Sno,SubProName,FromWeight,ToWeight,Branch"
        adpP = New SqlClient.SqlDataAdapter(stk, dt)
        ds = New DataSet
        ' SqlDataAdapter.Fill opens the closed connection itself and closes it again when it
        ' finishes.
        adpP.Fill(ds, "SKhmmcwastage" & conset.Node_ID)
        With Msf
            .Visible = True
            .DataSource = ds.Tables("SKhmmcwastage" & conset.Node_ID)
            ' Columns 0 and 1 are hidden, and so is every column from 8 onward, leaving columns 2
            ' to 7 visible.
            .Cols(0).Visible = False
            .Cols(1).Visible = False
            For colcnt = 8 To .Cols.Count - 1
                .Cols(colcnt).Visible = False
            Next


            Dim bigboldFont As Font = New Font("BebasNeue-Bold", 12, FontStyle.Bold)
            Dim bigboldsFont As Font = New Font("BebasNeue-Bold", 11, FontStyle.Bold)
            Dim bigboldNFont As Font = New Font("BebasNeue-Bold", 11, FontStyle.Regular)
            .Font = bigboldNFont
            Dim Rose As C1.Win.C1FlexGrid.CellStyle = Nothing
            ' Each call adds these named cell styles to the grid again and sets their fonts,
            ' colours and alignment.
            Rose = .Styles.Add("SmallFont")
            Rose.Font = CType(Label4.Font, Font)
            Rose.ForeColor = Label4.ForeColor
            Dim bigfont As C1.Win.C1FlexGrid.CellStyle = Nothing
            bigfont = .Styles.Add("bigFont")
            bigfont.Font = CType(Label29.Font, Font)
            bigfont.ForeColor = Label1.ForeColor

            Dim CLeft As C1.Win.C1FlexGrid.CellStyle = Nothing
            CLeft = .Styles.Add("CLeft")
            CLeft.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            Dim CCenter As C1.Win.C1FlexGrid.CellStyle = Nothing
            CCenter = .Styles.Add("CCenter")
            CCenter.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            Dim CRight As C1.Win.C1FlexGrid.CellStyle = Nothing
            CRight = .Styles.Add("CRight")
            CRight.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter

            Dim Yellow As C1.Win.C1FlexGrid.CellStyle = Nothing
            Yellow = .Styles.Add("Yellow")
            Yellow.BackColor = Color.Yellow
            Dim Cyan As C1.Win.C1FlexGrid.CellStyle = Nothing
            Cyan = .Styles.Add("Cyan")
            Cyan.BackColor = Color.Cyan
            Cyan.Font = bigboldsFont
            Dim White As C1.Win.C1FlexGrid.CellStyle = Nothing
            White = .Styles.Add("White")
            White.BackColor = Color.White
            Dim Blue As C1.Win.C1FlexGrid.CellStyle = Nothing
            Blue = .Styles.Add("Blue")
            Blue.BackColor = Color.MediumPurple
            Dim Green As C1.Win.C1FlexGrid.CellStyle = Nothing
            Green = .Styles.Add("Green")
            Green.BackColor = Color.LightGreen
            Green.Font = bigboldFont
            Dim Rose1 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Rose1 = .Styles.Add("Rose")
            Rose1.BackColor = Color.LightPink
            Rose1.Font = bigboldsFont
            Dim Gray As C1.Win.C1FlexGrid.CellStyle = Nothing
            Gray = .Styles.Add("Gray")
            Gray.BackColor = Color.Gainsboro
            Gray.Font = bigboldsFont
            Dim Orange As C1.Win.C1FlexGrid.CellStyle = Nothing
            Orange = .Styles.Add("Orange")
            Orange.BackColor = Color.Red

            Dim cnt As Integer = 0
            ' Row 0 is the grid's header, so scanning starts at row 1. Any row whose Sno converts
            ' to 0 with Val, including an empty one, gets the Green style across all columns,
            ' which marks the product header rows.
            For rwcnt = 1 To .Rows.Count - 1
                If Val((.Item(rwcnt, "Sno") & "")) = 0 Then
                    For cnt = 0 To .Cols.Count - 1
                        .SetCellStyle(rwcnt, cnt, Green)
                    Next

                End If
            Next
            ' Columns are sized after the styles are set, so the widths account for the larger
            ' bold font.
            .AutoSizeCols()
            .Refresh()
        End With
    End Sub
    ''' <summary>
    ''' Enter applies the current product selection. F1 reloads the product choices.
    ''' </summary>
    Private Sub LstProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstProduct.KeyDown

        ' The code list is cleared on every key, not only on Enter or F1.
        procode = ""
        If e.KeyCode = Keys.Enter Then
            Dim cnt As Integer = 0

            ' Items in LstProduct have the form "Name`Code". This display list receives the text
            ' before the backtick, for example "Rings" from "Rings`12", or just "ALL" when item 0
            ' is checked.
            With ListProduct
                .Clear()
                .Items.Clear()
                .Columns.Add("Product", 500)

                If LstProduct.GetItemChecked(0) = True Then
                    .Items.Add("ALL")
                Else
                    For cnt = 1 To LstProduct.Items.Count - 1
                        If LstProduct.GetItemChecked(cnt) = True Then
                            .Items.Add(Mid(Trim(LstProduct.Items(cnt)), 1, InStr(Trim(LstProduct.Items(cnt)), "`") - 1))
                        End If
                    Next
                End If
            End With

            chk = False
            With LstProduct
                For cnt = 0 To .Items.Count - 1
                    ' When item 0 is checked, this condition is true for every item, so the codes
                    ' of all products are collected.
                    If .GetItemChecked(cnt) = True Or .GetItemChecked(0) = True Then
                        chk = True
                        ' The "ALL" entry has no code and is skipped.
                        If UCase(Trim(.Items.Item(cnt))) <> "ALL" Then
                            If Trim(procode) <> "" Then
                                procode = procode & ","
                            End If
                            ' Val reads the text after the backtick, so "Rings`12" adds 12,
                            ' turning "" into "12" and "12" into "12,15".
                            procode = procode & "" & Val(Trim(Mid(.Items.Item(cnt), (InStr(Trim(.Items.Item(cnt)), "`") + 1))))
                        End If
                    End If
                Next
            End With
            ' With no codes collected, for example when nothing is checked, the sub-product list
            ' and the grid stay as they were.
            If Trim(procode) = "" Then Exit Sub

            If chk = False Then LstProduct.SetItemCheckState(0, CheckState.Checked)
            ' When "ALL" is checked, the sub-product list is not limited by procode.
            If LstProduct.GetItemChecked(0) = True Then
                ' For these company codes, the list holds the 'T' sub-products plus only those 'D'
                ' sub-products whose codes appear in the DIAMONDSUBCODES parameter text. That text
                ' is inserted as-is into in(...), so it must be a comma list of codes. All other
                ' companies get every active 'D' and 'T' sub-product.
                If UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Then
                    Dim GetTHs As String
                    GetTHs = ""
                    GetTHs = "select SubProName Name,Subcode Code from SubProduct where isnull(active,'')<>'N' and isnull(metal,'') in ('T') "
                    GetTHs += " union all select SubProName Name,Subcode Code from SubProduct where isnull(active,'')<>'N' and isnull(metal,'') in ('D') and subcode in(" & Trim(conset.SKPARAMCONTROL("DIAMONDSUBCODES", "ParamText")) & ") "
                    GetTHs += " order by SubProName"
                    LstSubProduct = conset.FillCheckedListBox(LstSubProduct, GetTHs, conset.MainCon, "ALL")
                Else
                    LstSubProduct = conset.FillCheckedListBox(LstSubProduct, "select SubProName Name,Subcode Code from SubProduct where isnull(active,'')<>'N' and isnull(metal,'') in ('D','T') order by SubProName", conset.MainCon, "ALL")
                End If
            Else
                If UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Then
                    Dim GethjhTHs As String
                    GethjhTHs = ""
                    ' Productfilter is appended after the procode condition, so it must be empty
                    ' or begin with " and".
                    GethjhTHs = "select SubProName Name,Subcode Code from SubProduct where isnull(active,'')<>'N' and isnull(metal,'') in ('T') and Procode in(" & Trim(procode) & ") " & Productfilter & " "
                    GethjhTHs += " union all select SubProName Name,Subcode Code from SubProduct where isnull(active,'')<>'N' and isnull(metal,'') in ('D') and subcode in(" & Trim(conset.SKPARAMCONTROL("DIAMONDSUBCODES", "ParamText")) & ") and Procode in(" & Trim(procode) & ") " & Productfilter & " "
                    GethjhTHs += " order by SubProName"
                    LstSubProduct = conset.FillCheckedListBox(LstSubProduct, GethjhTHs, conset.MainCon, "ALL")
                Else
                    LstSubProduct = conset.FillCheckedListBox(LstSubProduct, "select SubProName Name,Subcode Code from SubProduct where isnull(active,'')<>'N' and Procode in(" & Trim(procode) & ") " & Productfilter & " and isnull(metal,'') in ('D','T') order by SubProName", conset.MainCon, "ALL")
                End If
            End If
            ' The grid shows rates for every sub-product of the selected products, whatever is
            ' checked in the sub-product list, and ProductfilterD narrows the rows further.
            FillDatas(ProductfilterD & " and SubCode in (Select SubCode from SubProduct where Procode in(" & Trim(procode) & "))" & " ")
            LstSubProduct.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' This company list adds two codes to the one used for Enter. For these companies,
            ' only products that own a qualifying 'D' sub-product or any active 'T' sub-product
            ' are offered.
            If UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" Then
                Dim Getdiamond As String
                Getdiamond = ""
                Getdiamond = "Select Procode from SubProduct where isnull(Active,'')<>'N' and isnull(metal,'') in ('D') and subcode in(" & Trim(conset.SKPARAMCONTROL("DIAMONDSUBCODES", "ParamText")) & ") "
                Getdiamond += " union Select Procode from SubProduct where isnull(Active,'')<>'N' and isnull(metal,'') in ('T') "
                ' Getdiamond is a subquery nested inside in(...), so it selects only the ProCode
                ' column.
                LstProduct = conset.FillCheckedListBox(LstProduct, "select ProName Name,ProCode Code from Product where isnull(Active,'')<>'N' and isnull(metal,'') in('T','D') and Procode in(" & Getdiamond & ") order by ProName", conset.MainCon, "ALL")
            Else
                LstProduct = conset.FillCheckedListBox(LstProduct, "select ProName Name,ProCode Code from Product where isnull(Active,'')<>'N' and isnull(metal,'') in('T','D') order by ProName", conset.MainCon, "ALL")
            End If
        End If
    End Sub

    ''' <summary>
    ''' SetItemCheckState(0, ...) throws if the list is empty, so this fallback assumes the list has
    ''' at least item 0, the "ALL" entry.
    ''' </summary>
    Private Sub LstProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProduct.Leave
        BackColorSk(sender, 0)
        chk = False
        For cnt = 0 To LstProduct.Items.Count - 1
            If LstProduct.GetItemChecked(cnt) = True Then
                chk = True
                Exit For
            End If
        Next
        If chk = False Then LstProduct.SetItemCheckState(0, CheckState.Checked)

    End Sub

    Private Sub GroupBox2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupBox2.Enter

    End Sub

    ''' <summary>
    ''' Paired with the BackColorSk(sender, 0) call in LstTagType_Leave.
    ''' </summary>
    Private Sub LstTagType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstTagType.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Rebuilds ListTagType from the checked tag types in the same "Name`Code" way as products,
    ''' with no database access, then moves focus to the from-weight box.
    ''' </summary>
    Private Sub LstTagType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstTagType.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim cnt As Integer = 0

            With ListTagType
                .Clear()
                .Items.Clear()
                .Columns.Add("TagType", 500)
                If LstTagType.GetItemChecked(0) = True Then
                    .Items.Add("ALL")
                Else
                    For cnt = 1 To LstTagType.Items.Count - 1
                        If LstTagType.GetItemChecked(cnt) = True Then
                            .Items.Add(Mid(Trim(LstTagType.Items(cnt)), 1, InStr(Trim(LstTagType.Items(cnt)), "`") - 1))
                        End If
                    Next
                End If
            End With
            TxtFrWt.Focus()
        End If
    End Sub
    ''' <summary>
    ''' As with products, checking item 0 when nothing is checked means the tag-type selection is
    ''' never empty after focus leaves.
    ''' </summary>
    Private Sub LstTagType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstTagType.Leave
        BackColorSk(sender, 0)
        chk = False
        For cnt = 0 To LstTagType.Items.Count - 1
            If LstTagType.GetItemChecked(cnt) = True Then
                chk = True
                Exit For
            End If
        Next
        If chk = False Then LstTagType.SetItemCheckState(0, CheckState.Checked)
    End Sub
    Private Sub LstAdd_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstAdd.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Delete performs a soft delete. The row gets de='Y' plus the user code, date and time, which
    ''' makes FillDatas skip it from then on.
    ''' </summary>
    Private Sub LstAdd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstAdd.KeyDown
        With LstAdd
            If e.KeyCode = Keys.Delete And .Items.Count > 0 And .SelectedItems.Count > 0 Then
                ' The record number comes from sub-item 20 of the first selected row, so that
                ' column must hold Rno. Quotes in the user code are doubled. The date uses
                ' day/abbreviated-month/four-digit-year, and the time parts are not zero-padded,
                ' for example 9:5:3.
                If conset.SKCREATE("Update HMMCWastage set de='Y',destaff='" & Replace(Trim(frmSKSUNMAIN.lblusercode.Text), "'", "''") & "',dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where rno=" & (Val(Trim(.Items(.SelectedItems.Item(0).Index).SubItems(20).Text))) & "", conset.MainCon) = True Then
                    ' The row is removed from the list only after the update succeeds, so the list
                    ' and the table stay in step.
                    .SelectedItems(0).Remove()
                    ' Reselecting the first row lets the user keep deleting from the keyboard.
                    If .Items.Count > 0 Then .Items(0).Selected = True
                Else
                    MsgBox("Fail Kindly Retry")
                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' Each Leave handler below restores the normal colour set on Enter.
    ''' </summary>
    Private Sub LstAdd_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstAdd.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtFrWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrWt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtHMfix_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMfix.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtHMgm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMgm.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtHMpcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMpcs.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtHMper_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMper.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMCfix_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCfix.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' This handler serves TxtMCgm and four selection lists. Unlike LstProduct and LstTagType,
    ''' these lists get no check-first-item fallback.
    ''' </summary>
    Private Sub TxtMCgm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCgm.Leave, LstBranch.Leave, LstParty.Leave, LstSize.Leave, LstSubProduct.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMCpcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCpcs.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMCper_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCper.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtToWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToWt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWasFix_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasFix.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWasgm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasgm.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWasPcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasPcs.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWasPer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasPer.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
