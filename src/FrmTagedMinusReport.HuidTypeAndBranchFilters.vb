' Handles keyboard and focus behaviour for the report's filter controls: the type list, the three
' HUID radio buttons, the two branch pickers and the cascading product lists. Each control calls
' BackColorSk on Enter and Leave, and the Enter key moves focus along fixed paths that end at
' CmdView. Pressing F1 on a list builds a lookup query, passes it to conset.FillListView and
' rebinds the control to the list that call returns. Checks in LstMetal, LstStockGroup and
' LstProductGroup narrow what F1 loads into LstProName, and Enter on LstProName uses all four
' lists to load LstSubProName.
Imports System.Data.SqlClient
Imports System.Math
Partial Public Class FrmTagedMinusReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The three HUID radio buttons share one pattern: BackColorSk gets 1 on entering and 2 on
    ''' leaving, and the Enter key jumps straight to CmdView.
    ''' </summary>
    Private Sub RadioHUIDAll_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioHUIDAll.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub RadioHUIDAll_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioHUIDAll.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
        End If
    End Sub
    Private Sub RadioHUIDAll_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioHUIDAll.Leave
        BackColorSk(sender, 2)
    End Sub
    Private Sub RadioHUID_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioHUID.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub RadioHUID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioHUID.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
        End If
    End Sub
    Private Sub RadioHUID_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioHUID.Leave
        BackColorSk(sender, 2)
    End Sub
    Private Sub RadioWOHUID_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioWOHUID.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub RadioWOHUID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioWOHUID.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
        End If
    End Sub
    Private Sub RadioWOHUID_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioWOHUID.Leave
        BackColorSk(sender, 2)
    End Sub
    Private Sub LstType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstType.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter moves on to CmdView. F1 reloads the list with the distinct item types found in the
    ''' local Taged table, and also in a second Taged table on the estimate server when that server
    ''' is configured.
    ''' </summary>
    Private Sub LstType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstType.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
        ElseIf e.KeyCode = Keys.F1 Then

            ' DBF becomes the four-part name prefix of the estimate database, or stays blank when
            ' either the ESTIMATESERVER or the ESTIMATECODE parameter is blank.
            Dim DBF As String : DBF = ""
            DBF = ""
            If Trim(conset.SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
                DBF = conset.SKPARAMCONTROL("ESTIMATECODE", "ParamText")
                If Trim(DBF) <> "" Then
                    ' For company code SRRE0 the configured estimate code is replaced by a fixed
                    ' one before the server name is put in front.
                    If UCase(Trim(conset.compcode)) = "SRRE0" Then DBF = "SRRB4"
                    DBF = conset.SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "." & DBF
                    ' Mid from Len-3 takes the last four characters of TRANDB. For example, TRANDB
                    ' "ABCD1234" with server S and code E gives "S.E1234.Dbo.".
                    DBF = DBF & Mid(Trim(conset.TRANDB), Len(Trim(conset.TRANDB)) - 3) & ".Dbo."
                End If
            End If
            Dim II As Integer, linetxt As String : II = 0
            Dim Arr(100) As String : II = 0
            ' II is the upper loop bound, so one SELECT runs against the local table, or two when
            ' a remote prefix exists.
            If Trim(DBF) <> "" Then II = 1
            linetxt = ""
            ' Arr(0) stays blank so the first SELECT reads the unprefixed local Taged. Arr(1)
            ' carries the remote prefix, and each SELECT after the first is joined with UNION,
            ' which also removes rows that are identical in both sources.
            For I = 0 To II
                Arr(I) = ""
                If I = 1 Then Arr(I) = DBF
                If Trim(linetxt) <> "" Then linetxt = linetxt & " union "
                ' The known two-letter codes are shown as words, and any other code is shown as
                ' stored. Rows whose de flag is Y are left out.
                linetxt = linetxt & " Select Distinct (case when isnull(IType,'')='RE' then 'RECEIPT' when isnull(IType,'')='AS' then 'ASSEMBLING' when isnull(IType,'')='SR' then 'SALES RETURN' when isnull(IType,'')='PS' then 'PARTLY SALES' else isnull(IType,'') end) Name,isnull(IType,'') Code from " & Arr(I) & "Taged where isnull(de,'')<>'Y' "
            Next
            ' The ORDER BY comes after the loop so that it sorts the whole union, not just the
            ' last SELECT.
            linetxt = linetxt + " order by Name "
            LstType = conset.FillListView(LstType, 290, linetxt, conset.TranCon, "ALL")

        End If
    End Sub
    ''' <summary>
    ''' List and branch controls pass 0 to BackColorSk on leaving, whereas the radio buttons pass 2.
    ''' </summary>
    Private Sub LstType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstType.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub LstType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstType.SelectedIndexChanged
    End Sub
    Private Sub DtpToDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpToDate.ValueChanged
    End Sub
    ''' <summary>
    ''' Enter moves focus from CboOrderNo to LstStockGroup.
    ''' </summary>
    Private Sub CboOrderNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboOrderNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            LstStockGroup.Focus()
        End If
    End Sub
    Private Sub CboOrderNo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboOrderNo.SelectedIndexChanged
    End Sub
    ''' <summary>
    ''' Enter moves focus from the tag id box to CmbParty.
    ''' </summary>
    Private Sub TxtTagID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTagID.KeyDown
        If e.KeyCode = Keys.Enter Then CmbParty.Focus()
    End Sub
    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter moves on to CboIBranch, and F1 loads the active branches from MainCon.
    ''' </summary>
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboIBranch.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' When DEFAULTBRANCHCODE reads as 0 (a blank or non-numeric value also gives 0 through
            ' Val), the branches are sorted by name. Otherwise the default branch gets Rno 1 and
            ' the rest get Rno 2, and only Rno sets the order, so the default branch is listed
            ' first.
            CboBranch = conset.FillListView(CboBranch, 550, IIf(Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), conset.MainCon, "")
        End If
    End Sub
    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboIBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboIBranch.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Same lookup as CboBranch, but Enter goes on to CmdView because this is the last branch
    ''' picker.
    ''' </summary>
    Private Sub CboIBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboIBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboIBranch = conset.FillListView(CboIBranch, 550, IIf(Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), conset.MainCon, "")
        End If
    End Sub
    Private Sub CboIBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboIBranch.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboIBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboIBranch.SelectedIndexChanged
    End Sub
    Private Sub LstProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProName.Enter
        BackColorSk(sender, 1)
        ' The list is enlarged while it has focus. This assumes it already has a first column,
        ' otherwise Columns(0) throws.
        LstProName.Height = 216
        LstProName.Columns(0).Width = 550
    End Sub
    ''' <summary>
    ''' Enter loads LstSubProName filtered by the most specific product level that has real checks.
    ''' Ctrl+A and Ctrl+R check or uncheck every row, and F1 reloads LstProName itself.
    ''' </summary>
    Private Sub LstProName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstProName.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim str As String : str = ""
            Dim Metalcd As String : Metalcd = ""
            ' Each list that is still empty gets one column and an ALL row, and a list with no
            ' checks gets row 0 checked. This guarantees that Items(0) exists for the tests below.
            With LstMetal
                If .Items.Count <= 0 Then .Columns.Add("", 125, HorizontalAlignment.Left) : .Items.Add("ALL")
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With
            With LstStockGroup
                If .Items.Count <= 0 Then .Columns.Add("", 220, HorizontalAlignment.Left) : .Items.Add("ALL")
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With
            With LstProductGroup
                If .Items.Count <= 0 Then .Columns.Add("", 220, HorizontalAlignment.Left) : .Items.Add("ALL")
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With
            With LstProName
                If .Items.Count <= 0 Then .Columns.Add("", 220, HorizontalAlignment.Left) : .Items.Add("ALL")
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With
            ' Only the most specific level whose ALL row (index 0) is unchecked is used, tested in
            ' the order product, product group, stock group, metal. If every ALL row is checked,
            ' no extra filter is added.
            If LstProName.Items(0).Checked = True Then
                If LstProductGroup.Items(0).Checked = True Then
                    If LstStockGroup.Items(0).Checked = True Then
                        If LstMetal.Items(0).Checked = True Then
                        Else
                            For J = 1 To LstMetal.Items.Count - 1
                                If LstMetal.Items(J).Checked = True Then
                                    If Trim(Metalcd) <> "" Then Metalcd = Metalcd & ","
                                    ' The code is the text after the first backtick, quoted with
                                    ' inner quotes doubled. For example, "GOLD`G1" and "SILVER`S2"
                                    ' become 'G1','S2'. Text with no backtick gives InStr 0, so
                                    ' the whole text is used.
                                    Metalcd = Metalcd & "'" & Replace(Trim(Mid(LstMetal.Items(J).Text, InStr(Trim(LstMetal.Items(J).Text), "`") + 1)), "'", "''") & "'"
                                End If
                            Next
                            If Trim(Metalcd) = "" Then MsgBox("Please Select Any Metal") : Exit Sub
                            ' Selected metal codes reach products through nested lookups, from
                            ' Metal to StockType, StockGroup and then ProductGroup, keeping only
                            ' active rows along the way.
                            Metalcd = " and isnull(P.ProductGroupCode,0) in(select Productgroupcode from " & conset.MAINDB & ".Dbo.ProductGroup with (nolock) where isnull(Active,'')<>'N' and StockGroupCode in(Select StockGroupCode from StockGroup with (nolock) where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType with (nolock) where Metal_Code in(select Metal_Code from Metal with (nolock) where MetalCode in(" & Trim(Metalcd) & "))))) "
                        End If
                    Else
                        For J = 1 To LstStockGroup.Items.Count - 1
                            If LstStockGroup.Items(J).Checked = True Then
                                If Trim(Metalcd) <> "" Then Metalcd = Metalcd & ","
                                Metalcd = Metalcd & "'" & Replace(Trim(Mid(LstStockGroup.Items(J).Text, InStr(Trim(LstStockGroup.Items(J).Text), "`") + 1)), "'", "''") & "'"
                            End If
                        Next
                        If Trim(Metalcd) = "" Then MsgBox("Please Select Any Stock Group") : Exit Sub
                        ' Stock groups map to their product groups, and this level has no Active
                        ' check.
                        Metalcd = " and isnull(P.ProductGroupCode,0) in(select Productgroupcode from " & conset.MAINDB & ".Dbo.ProductGroup with (nolock) where StockGroupCode in(" & Trim(Metalcd) & ")) "
                    End If
                Else
                    For J = 1 To LstProductGroup.Items.Count - 1
                        If LstProductGroup.Items(J).Checked = True Then
                            If Trim(Metalcd) <> "" Then Metalcd = Metalcd & ","
                            Metalcd = Metalcd & "'" & Replace(Trim(Mid(LstProductGroup.Items(J).Text, InStr(Trim(LstProductGroup.Items(J).Text), "`") + 1)), "'", "''") & "'"
                        End If
                    Next
                    If Trim(Metalcd) = "" Then MsgBox("Please Select Any Product Group") : Exit Sub
                    ' Product group codes are matched directly against P.ProductGroupCode.
                    Metalcd = " and isnull(P.ProductGroupCode,0) in(" & Trim(Metalcd) & ") "
                End If
            Else
                For J As Integer = 1 To LstProName.Items.Count - 1
                    If LstProName.Items(J).Checked = True Then
                        If Trim(Metalcd) <> "" Then Metalcd = Metalcd & ","
                        ' Product codes go through Val, so they are joined unquoted. For example,
                        ' "Ring`12" and "Chain`15" give in(12,15).
                        Metalcd = Metalcd & Val(Trim(Mid(LstProName.Items(J).Text, InStr(Trim(LstProName.Items(J).Text), "`") + 1)))
                    End If
                Next
                If Trim(Metalcd) = "" Then MsgBox("Please Select Any Product") : Exit Sub
                Metalcd = " and isnull(P.Procode,0) in(" & Trim(Metalcd) & ") "
            End If
            ' StrStr is a form-level variable. The chosen filter and ProductfilterP are added to
            ' the active SubProduct/Product join before the final sort.
            str = str & Metalcd
            Metalcd = ""
            StrStr = "select SubProName Name,SubCode Code from SubProduct S inner join Product P on P.Procode=S.ProCode where isnull(S.active,'')<>'N' and isnull(P.active,'')<>'N' "
            StrStr = StrStr & str & ProductfilterP : StrStr = StrStr & " order by SubProName"
            LstSubProName = conset.FillListView(LstSubProName, 220, StrStr, conset.MainCon, "ALL")
            LstSubProName.Focus()
        ElseIf e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
            With LstProName
                For J = 0 To .Items.Count - 1
                    .Items(J).Checked = True
                Next
            End With
        ElseIf e.KeyCode = Keys.R And e.Modifiers = Keys.Control Then
            With LstProName
                For J = 0 To .Items.Count - 1
                    .Items(J).Checked = False
                Next
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 repeats the cascade without the product level, so LstProName is filled from the
            ' metal, stock group and product group checks.
            Dim STrst As String : STrst = ""
            Dim Metalcd1 As String : Metalcd1 = ""
            With LstMetal
                If .Items.Count <= 0 Then .Columns.Add("", 125, HorizontalAlignment.Left) : .Items.Add("ALL")
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With
            With LstStockGroup
                If .Items.Count <= 0 Then .Columns.Add("", 220, HorizontalAlignment.Left) : .Items.Add("ALL")
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With
            With LstProductGroup
                If .Items.Count <= 0 Then .Columns.Add("", 220, HorizontalAlignment.Left) : .Items.Add("ALL")
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With
            ' The same precedence applies here: an unchecked ALL row on product group wins over
            ' stock group, which wins over metal.
            If LstProductGroup.Items(0).Checked = True Then
                If LstStockGroup.Items(0).Checked = True Then
                    If LstMetal.Items(0).Checked = True Then
                    Else
                        For J = 1 To LstMetal.Items.Count - 1
                            If LstMetal.Items(J).Checked = True Then
                                If Trim(Metalcd1) <> "" Then Metalcd1 = Metalcd1 & ","
                                Metalcd1 = Metalcd1 & "'" & Replace(Trim(Mid(LstMetal.Items(J).Text, InStr(Trim(LstMetal.Items(J).Text), "`") + 1)), "'", "''") & "'"
                            End If
                        Next
                        If Trim(Metalcd1) = "" Then MsgBox("Please Select Any Metal") : Exit Sub
                        Metalcd1 = " and isnull(P.ProductGroupCode,0) in(select Productgroupcode from " & conset.MAINDB & ".Dbo.ProductGroup with (nolock) where isnull(Active,'')<>'N' and StockGroupCode in(Select StockGroupCode from StockGroup with (nolock) where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType with (nolock) where Metal_Code in(select Metal_Code from Metal with (nolock) where MetalCode in(" & Trim(Metalcd1) & "))))) "
                    End If
                Else
                    For J = 1 To LstStockGroup.Items.Count - 1
                        If LstStockGroup.Items(J).Checked = True Then
                            If Trim(Metalcd1) <> "" Then Metalcd1 = Metalcd1 & ","
                            Metalcd1 = Metalcd1 & "'" & Replace(Trim(Mid(LstStockGroup.Items(J).Text, InStr(Trim(LstStockGroup.Items(J).Text), "`") + 1)), "'", "''") & "'"
                        End If
                    Next
                    If Trim(Metalcd1) = "" Then MsgBox("Please Select Any Stock Group") : Exit Sub
                    Metalcd1 = " and isnull(P.ProductGroupCode,0) in(select Productgroupcode from " & conset.MAINDB & ".Dbo.ProductGroup with (nolock) where StockGroupCode in(" & Trim(Metalcd1) & ")) "
                End If
            Else
                For J = 1 To LstProductGroup.Items.Count - 1
                    If LstProductGroup.Items(J).Checked = True Then
                        If Trim(Metalcd1) <> "" Then Metalcd1 = Metalcd1 & ","
                        Metalcd1 = Metalcd1 & "'" & Replace(Trim(Mid(LstProductGroup.Items(J).Text, InStr(Trim(LstProductGroup.Items(J).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(Metalcd1) = "" Then MsgBox("Please Select Any Product Group") : Exit Sub
                Metalcd1 = " and isnull(P.ProductGroupCode,0) in(" & Trim(Metalcd1) & ") "
            End If
            ' This branch appends Productfilter, while the Enter branch appends ProductfilterP.
            STrst = STrst & Metalcd1 & Productfilter
            Metalcd1 = ""

            ' FillListView returns the list that is assigned back to LstProName, with "ALL" passed
            ' as its last argument, so later code treats row 0 as the ALL entry.
            LstProName = conset.FillListView(LstProName, 220, "select ProName Name,Procode Code from Product P where isnull(active,'')<>'N' " & STrst & " order by Name", conset.MainCon, "ALL")
        End If
    End Sub
    Private Sub LstSubProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSubProName.Enter
        BackColorSk(sender, 1)
        ' Like LstProName, this list is enlarged while it has focus and needs an existing first
        ' column.
        LstSubProName.Height = 216
        LstSubProName.Columns(0).Width = 550
    End Sub
End Class
