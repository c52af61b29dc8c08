' Handles focus, keyboard navigation and F1 lookups for the HUID radio buttons, the type list, the
' branch combos and the product and sub-product lists. Each control passes a mode to BackColorSk:
' 1 on Enter, and on Leave 2 for the radio buttons or 0 for the lists and combos. Pressing Enter
' mostly moves focus onward toward CmdView. F1 builds a SQL string and passes it with a connection
' to FillListView, and the list it returns replaces the control. The product lookups read the
' checked rows of LstMetal, LstStockGroup, LstProductGroup and LstProName, and take their filter
' from the most specific of those lists whose item 0 is unchecked.
Partial Public Class FrmTagedStockClear
    Inherits System.Windows.Forms.Form

    '''' COMMAN CONTROL COLOUR CONFIGURATION
    Private Sub RadioHUIDAll_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioHUIDAll.Enter
        ' Radio buttons pass mode 1 on Enter and mode 2 on Leave, while the lists and combos below
        ' pass 0 on Leave, so keep each control kind's value when adding handlers.
        BackColorSk(sender, 1)
    End Sub

    Private Sub RadioHUIDAll_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioHUIDAll.KeyDown
        ' Enter jumps straight to CmdView, as it does for the other two HUID radio buttons.
        If e.KeyCode = Keys.Enter Then CmdView.Focus()
    End Sub

    Private Sub RadioHUIDAll_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioHUIDAll.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub RadioHUID_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioHUID.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub RadioHUID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioHUID.KeyDown
        If e.KeyCode = Keys.Enter Then CmdView.Focus()
    End Sub

    Private Sub RadioHUID_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioHUID.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub RadioWOHUID_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioWOHUID.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub RadioWOHUID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioWOHUID.KeyDown
        If e.KeyCode = Keys.Enter Then CmdView.Focus()
    End Sub

    Private Sub RadioWOHUID_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioWOHUID.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub LstType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstType.Enter
        BackColorSk(sender, 1)

    End Sub

    Private Sub LstType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstType.KeyDown
        ' Enter moves on to CmdView; F1 reloads the list with the distinct type codes found in
        ' Taged rows whose de flag is not 'Y'.
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            Dim rowcount As Integer
            Dim BOSTRA As String = ""
            Dim i As Integer
            Dim BOSTR() As String                      'ARRAY TO HOLD TABLE NAME
            Dim STKFIL As String

            ' BOSTRA becomes a server.database.Dbo. prefix for reading a second Taged table, or
            ' stays empty when no such source is configured.
            BOSTRA = ""
            ' The prefix is built only when ESTIMATESERVER is set and ESTIMATECODE is non-blank;
            ' otherwise only the local table is queried.
            If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
                BOSTRA = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
                If Trim(BOSTRA) <> "" Then
                    ' For company SRRE0 a fixed database base name replaces the ESTIMATECODE
                    ' value.
                    If UCase(Trim(compcode)) = "SRRE0" Then
                        BOSTRA = "SRRB4"
                    End If
                    BOSTRA = SKPARAMCONTROL("ESTIMATESERVER", "ParamText") + "." + BOSTRA                    'MAKE SERVERNAME AND DATABASE NAME
                    ' The last four characters of TRANDB are appended to the database name; e.g.
                    ' server "S1", code "EST" and TRANDB "TRN0001" give "S1.EST0001.Dbo.".
                    BOSTRA = BOSTRA + Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) + ".Dbo."                        'MAKE SERVERNAME AND DATABASE NAME
                End If
            End If

            ' rowcount is the last index the loop visits: 0 reads only the local Taged table, and
            ' 1 adds a second SELECT against the prefixed table.
            rowcount = 0
            ReDim BOSTR(100)
            rowcount = 0
            If Trim(BOSTRA) <> "" Then
                rowcount = 1
            End If

            STKFIL = ""
            For i = 0 To rowcount
                BOSTR(i) = ""
                ' Index 0 keeps an empty prefix, so its Taged resolves on TranCon's current
                ' database; index 1 takes the remote prefix.
                If i = 1 Then BOSTR(i) = BOSTRA
                ' The SELECTs are joined with UNION, which also drops rows repeated between the
                ' two tables, so a type found in both appears once.
                If Trim(STKFIL) <> "" Then STKFIL = STKFIL + " union "
                ' The CASE turns RE, AS, SR and PS into readable names; any other code, including
                ' a blank one, is shown as the raw code, and the code itself is returned as the
                ' second column.
                STKFIL = STKFIL + " Select Distinct (case when isnull(IType,'')='RE' then 'RECEIPT' when isnull(IType,'')='AS' then 'ASSEMBLING' when isnull(IType,'')='SR' then 'SALES RETURN' when isnull(IType,'')='PS' then 'PARTLY SALES' else isnull(IType,'') end) Name,isnull(IType,'') Code from " & BOSTR(i) & "Taged where isnull(de,'')<>'Y' "
            Next

            ' ORDER BY is appended once after the whole union, so it sorts the combined result.
            STKFIL = STKFIL + " order by Name "
            ' FillListView returns the list to use, so the result is assigned back to LstType.
            LstType = FillListView(LstType, 290, STKFIL, TranCon, "ALL")
        End If
    End Sub

    Private Sub LstType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstType.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub LstType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstType.SelectedIndexChanged

    End Sub

    Private Sub DtpToDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpToDate.ValueChanged

    End Sub


    Private Sub CboOrderNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboOrderNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter on the order number moves to the stock group list rather than to CmdView.
            LstStockGroup.Focus()
        End If
    End Sub

    Private Sub CboOrderNo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboOrderNo.SelectedIndexChanged

    End Sub

    Private Sub TxtTagID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTagID.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves from the tag ID to the party combo.
            CmbParty.Focus()
        End If
    End Sub

#Region "BRANCH"
    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        ' Enter passes focus to the second branch combo, CboIBranch, whose own Enter leads on to
        ' CmdView.
        If e.KeyCode = Keys.Enter Then
            CboIBranch.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' With no DEFAULTBRANCHCODE (Val gives 0 for blank or non-numeric text), active
            ' branches are listed by name; otherwise the default branch gets Rno 1 and the others
            ' Rno 2, so ordering by Rno puts it first. For example, 5 yields branchcode in(5)
            ' followed by not in(5). IIf builds both query strings every time, though only one is
            ' used.
            CboBranch = FillListView(CboBranch, 550, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, _
            "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", _
            "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & _
            Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ")" & _
            " union" & _
            " select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and " & _
            "branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ")" & _
            " order by rno"), MainCon, "")
        End If
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboIBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboIBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboIBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboIBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Uses the same query as CboBranch, so any change to the branch list rules must be
            ' made in both handlers.
            CboIBranch = FillListView(CboIBranch, 550, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, _
            "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", _
            "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & _
            Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ")" & _
            " union" & _
            " select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and " & _
            "branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ")" & _
            " order by rno"), MainCon, "")
        End If
    End Sub

    Private Sub CboIBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboIBranch.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboIBranch_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboIBranch.SelectedIndexChanged

    End Sub
#End Region

#Region "Product Name"
    Private Sub LstProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProName.Enter
        BackColorSk(sender, 1)
        ' Resizing on entry relies on the list already having a first column, because Columns(0)
        ' on a list with no columns raises an error.
        With Me.LstProName
            .Height = 216
            .Columns(0).Width = 550
        End With
    End Sub
    Private Sub LstProName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstProName.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim i As Integer
            Dim str As String = ""
            Dim strP As String = ""
            ' Each of the four lists gets an ALL row if it is empty, and ALL is checked when
            ' nothing is, so every Items(0) read below exists and an untouched list means no
            ' filter at that level.
            With Me.LstMetal
                If .Items.Count <= 0 Then
                    .Columns.Add("", 125, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With
            With Me.LstStockGroup
                If .Items.Count <= 0 Then
                    .Columns.Add("", 220, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With
            With Me.LstProductGroup
                If .Items.Count <= 0 Then
                    .Columns.Add("", 220, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With
            With Me.LstProName
                If .Items.Count <= 0 Then
                    .Columns.Add("", 220, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With

            ' Only the most specific list with ALL unchecked supplies the filter, checked in the
            ' order products, product groups, stock groups, metals; broader lists are then
            ' ignored. If ALL is checked alongside other rows, ALL wins. When every ALL is
            ' checked, strP stays empty and no product filter is added.
            If Me.LstProName.Items(0).Checked = True Then
                If Me.LstProductGroup.Items(0).Checked = True Then
                    If Me.LstStockGroup.Items(0).Checked = True Then
                        If Me.LstMetal.Items(0).Checked = True Then
                        Else
                            ' Starting at 1 skips the ALL row.
                            For i = 1 To LstMetal.Items.Count - 1
                                If Me.LstMetal.Items(i).Checked = True Then
                                    If Trim(strP) <> "" Then strP = strP & ","
                                    ' Each row's code is the text after its first backquote,
                                    ' quoted for SQL; e.g. "GOLD`G1" adds 'G1'. With no backquote,
                                    ' InStr gives 0 and the whole text is used.
                                    strP = strP & "'" & Trim(Mid(Me.LstMetal.Items(i).Text, InStr(Trim(Me.LstMetal.Items(i).Text), "`") + 1)) & "'"
                                End If
                            Next
                            ' If ALL was unchecked but no other row is checked, the user is told
                            ' and the lookup stops.
                            If Trim(strP) = "" Then MsgBox("Please Select Any Metal") : Exit Sub
                            ' Metal codes are mapped to product groups through Metal, StockType
                            ' and active StockGroup and ProductGroup rows, so the outer query
                            ' still filters on P.ProductGroupCode.
                            strP = " and isnull(P.ProductGroupCode,0) in(select Productgroupcode from " & MAINDB & _
                                   ".Dbo.ProductGroup where isnull(Active,'')<>'N' and StockGroupCode in(Select StockGroupCode from StockGroup where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType " & _
                                   "where Metal_Code in(select Metal_Code from Metal where MetalCode in(" & Trim(strP) & "))))) "
                        End If
                    Else
                        For i = 1 To LstStockGroup.Items.Count - 1
                            If Me.LstStockGroup.Items(i).Checked = True Then
                                If Trim(strP) <> "" Then strP = strP & ","
                                strP = strP & "'" & Trim(Mid(Me.LstStockGroup.Items(i).Text, InStr(Trim(Me.LstStockGroup.Items(i).Text), "`") + 1)) & "'"
                            End If
                        Next
                        If Trim(strP) = "" Then MsgBox("Please Select Any Stock Group") : Exit Sub
                        ' Stock group codes are mapped to product groups through MAINDB's
                        ' ProductGroup table.
                        strP = " and isnull(P.ProductGroupCode,0) in(select Productgroupcode from " & _
                               MAINDB & ".Dbo.ProductGroup where StockGroupCode in(" & Trim(strP) & ")) "
                    End If
                Else
                    For i = 1 To LstProductGroup.Items.Count - 1
                        If Me.LstProductGroup.Items(i).Checked = True Then
                            If Trim(strP) <> "" Then strP = strP & ","
                            strP = strP & "'" & Trim(Mid(Me.LstProductGroup.Items(i).Text, InStr(Trim(Me.LstProductGroup.Items(i).Text), "`") + 1)) & "'"
                        End If
                    Next
                    If Trim(strP) = "" Then MsgBox("Please Select Any Product Group") : Exit Sub
                    strP = " and isnull(P.ProductGroupCode,0) in(" & Trim(strP) & ") "
                End If
            Else
                For i = 1 To LstProName.Items.Count - 1
                    If Me.LstProName.Items(i).Checked = True Then
                        If Trim(strP) <> "" Then strP = strP & ","
                        ' Product codes go through Val and are left unquoted, so "RING`12" adds
                        ' 12, and text with no number after the backquote adds 0.
                        strP = strP & Val(Trim(Mid(Me.LstProName.Items(i).Text, InStr(Trim(Me.LstProName.Items(i).Text), "`") + 1)))
                    End If
                Next
                If Trim(strP) = "" Then MsgBox("Please Select Any Product") : Exit Sub
                strP = " and isnull(P.Procode,0) in(" & Trim(strP) & ") "
            End If

            str = str & strP : strP = ""
            ' StrStr receives the final sub-product query; ProductfilterP is appended after the
            ' built filter and sits in a query where P is the Product alias.
            StrStr = "select SubProName Name,SubCode Code from SubProduct S inner join Product P on P.Procode=S.ProCode where isnull(S.active,'')<>'N' and isnull(P.active,'')<>'N' " & str & ProductfilterP & " order by SubProName"
            ' The returned list replaces LstSubProName, and focus moves there so sub-products can
            ' be picked next.
            Me.LstSubProName = FillListView(LstSubProName, 220, StrStr, MainCon, "ALL")
            Me.LstSubProName.Focus()
        ElseIf e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
            With Me.LstProName
                For i As Integer = 0 To .Items.Count - 1
                    .Items(i).Checked = True
                Next
            End With
        ElseIf e.KeyCode = Keys.R And e.Modifiers = Keys.Control Then
            With Me.LstProName
                For i As Integer = 0 To .Items.Count - 1
                    .Items(i).Checked = False
                Next
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads LstProName itself, using the same cascade without the product level and
            ' appending Productfilter instead of ProductfilterP.
            Dim str As String = ""
            Dim strP As String = ""
            With Me.LstMetal
                If .Items.Count <= 0 Then
                    .Columns.Add("", 125, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With
            With Me.LstStockGroup
                If .Items.Count <= 0 Then
                    .Columns.Add("", 220, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With
            With Me.LstProductGroup
                If .Items.Count <= 0 Then
                    .Columns.Add("", 220, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With
            If Me.LstProductGroup.Items(0).Checked = True Then
                If Me.LstStockGroup.Items(0).Checked = True Then
                    If Me.LstMetal.Items(0).Checked = True Then
                    Else
                        For i As Integer = 1 To LstMetal.Items.Count - 1
                            If Me.LstMetal.Items(i).Checked = True Then
                                If Trim(strP) <> "" Then strP = strP & ","
                                strP = strP & "'" & Trim(Mid(Me.LstMetal.Items(i).Text, InStr(Trim(Me.LstMetal.Items(i).Text), "`") + 1)) & "'"
                            End If
                        Next
                        If Trim(strP) = "" Then MsgBox("Please Select Any Metal") : Exit Sub
                        strP = " and isnull(P.ProductGroupCode,0) in(select Productgroupcode from " & MAINDB & _
                               ".Dbo.ProductGroup where isnull(Active,'')<>'N' and StockGroupCode in(Select StockGroupCode from StockGroup where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType " & _
                               "where Metal_Code in(select Metal_Code from Metal where MetalCode in(" & Trim(strP) & "))))) "
                    End If
                Else
                    For i As Integer = 1 To LstStockGroup.Items.Count - 1
                        If Me.LstStockGroup.Items(i).Checked = True Then
                            If Trim(strP) <> "" Then strP = strP & ","
                            strP = strP & "'" & Trim(Mid(Me.LstStockGroup.Items(i).Text, InStr(Trim(Me.LstStockGroup.Items(i).Text), "`") + 1)) & "'"
                        End If
                    Next
                    If Trim(strP) = "" Then MsgBox("Please Select Any Stock Group") : Exit Sub
                    strP = " and isnull(P.ProductGroupCode,0) in(select Productgroupcode from " & _
                           MAINDB & ".Dbo.ProductGroup where StockGroupCode in(" & Trim(strP) & ")) "
                End If
            Else
                For i As Integer = 1 To LstProductGroup.Items.Count - 1
                    If Me.LstProductGroup.Items(i).Checked = True Then
                        If Trim(strP) <> "" Then strP = strP & ","
                        strP = strP & "'" & Trim(Mid(Me.LstProductGroup.Items(i).Text, InStr(Trim(Me.LstProductGroup.Items(i).Text), "`") + 1)) & "'"
                    End If
                Next
                If Trim(strP) = "" Then MsgBox("Please Select Any Product Group") : Exit Sub
                strP = " and isnull(P.ProductGroupCode,0) in(" & Trim(strP) & ") "
            End If
            str = str & strP & Productfilter : strP = ""
            ' Product rows come from MainCon, as the branch lookups do, while the type lookup
            ' reads TranCon.
            LstProName = FillListView(LstProName, 220, "select ProName Name,Procode Code from Product P where isnull(active,'')<>'N' " & str & " order by Name", MainCon, "ALL")
        End If
    End Sub

    Private Sub LstSubProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSubProName.Enter
        BackColorSk(sender, 1)
        With Me.LstSubProName
            ' Gives the sub-product list the same height and first-column width as the product
            ' list whenever it gains focus.
            .Height = 216
            .Columns(0).Width = 550
        End With
    End Sub
#End Region

End Class
