' Keyboard handlers for the filter controls of the stock outward report, where Enter moves focus
' along a fixed chain and F1 (F3 for the party list) reloads a combo box from the database through
' FillComboBox or FillComboBox1. Metal, stock group, product group and product cascade: each list
' is narrowed by the numeric or quoted code that follows the backtick in the text of the nearest
' filled parent combo. The global compcode picks which branches the party list offers. Every
' Enter/Leave pair calls BackColorSk with 1 and 0 respectively, and some Enter handlers also set
' the key hints in LblHelp.
Partial Public Class FrmStockOutWardReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter jumps straight to the from-date picker, F1 loads a compcode-dependent subset of
    ''' branches, and F3 loads every active branch without excluding the default branch.
    ''' </summary>
    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' compcode is trimmed and upper-cased before comparing, so padding or lower case still
            ' matches; SRR95, SRR96, SRR97, SRR99, SRRAA, SRR09, SRR13, SRR14 and SRR18 all get
            ' branch codes 5, 6 and 8, while SRR15, SRR16, SRR17, SRR19 and SRR20 get codes 2 and
            ' 3.
            If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Then
                ' Rows whose active flag is NULL count as active, and the default branch code read
                ' from SKPARAMCONTROL is forced numeric by Val, so a non-numeric setting becomes 0
                ' and excludes no real branch.
                CmbParty = FillComboBox1(CmbParty, "select Branch Name,CompCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") and branchcode in(5,6,8) order by Branch", MainCon, "", 0)
            ElseIf UCase(Trim(compcode)) = "SRR13" Then
                CmbParty = FillComboBox1(CmbParty, "select Branch Name,CompCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") and branchcode in(5,6,8) order by Branch", MainCon, "", 0)

            ElseIf UCase(Trim(compcode)) = "SRR14" Then
                CmbParty = FillComboBox1(CmbParty, "select Branch Name,CompCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") and branchcode in(5,6,8) order by Branch", MainCon, "", 0)

            ElseIf UCase(Trim(compcode)) = "SRR18" Then
                CmbParty = FillComboBox1(CmbParty, "select Branch Name,CompCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") and branchcode in(5,6,8) order by Branch", MainCon, "", 0)

            ElseIf UCase(Trim(compcode)) = "SRR15" Then
                ' This second group of company codes is limited to branch codes 2 and 3 instead of
                ' 5, 6 and 8; the rest of the query matches the first group.
                CmbParty = FillComboBox1(CmbParty, "select Branch Name,CompCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") and branchcode in(2,3) order by Branch", MainCon, "", 0)
            ElseIf UCase(Trim(compcode)) = "SRR16" Then
                CmbParty = FillComboBox1(CmbParty, "select Branch Name,CompCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") and branchcode in(2,3) order by Branch", MainCon, "", 0)
            ElseIf UCase(Trim(compcode)) = "SRR17" Then
                CmbParty = FillComboBox1(CmbParty, "select Branch Name,CompCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") and branchcode in(2,3) order by Branch", MainCon, "", 0)
            ElseIf UCase(Trim(compcode)) = "SRR19" Then
                CmbParty = FillComboBox1(CmbParty, "select Branch Name,CompCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") and branchcode in(2,3) order by Branch", MainCon, "", 0)
            ElseIf UCase(Trim(compcode)) = "SRR20" Then
                CmbParty = FillComboBox1(CmbParty, "select Branch Name,CompCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") and branchcode in(2,3) order by Branch", MainCon, "", 0)
            Else
                ' Any other company code sees all active branches except the default one.
                CmbParty = FillComboBox1(CmbParty, "select Branch Name,CompCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by Branch", MainCon, "", 0)
            End If
        ElseIf e.KeyCode = Keys.F3 Then
            ' Unlike F1, this list has no Rno column and does not exclude the default branch.
            CmbParty = FillComboBox1(CmbParty, "Select Branch Name,CompCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' Order by Branch ", MainCon, "", 0)
        End If
    End Sub
    Private Sub CmbParty_Leave(sender As Object, e As EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CmbParty_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbParty.SelectedIndexChanged
    End Sub
    Private Sub Msf_Leave(sender As Object, e As EventArgs) Handles Msf.Leave
        ' Only this handler clears the hint text; leaving the department or division boxes keeps
        ' their hints showing.
        LblHelp.Text = ""
    End Sub
    Private Sub CboDepartment_Enter(sender As Object, e As EventArgs) Handles CboDepartment.Enter
        BackColorSk(sender, 1)
        ' The hint shown here is the same text used for the division box.
        LblHelp.Text = "[F1] REFRESH [F4] EXPAND/SHRINK"
    End Sub
    Private Sub CboDepartment_Leave(sender As Object, e As EventArgs) Handles CboDepartment.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboDepartment_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboDepartment.SelectedIndexChanged
    End Sub
    Private Sub CboDivision_Enter(sender As Object, e As EventArgs) Handles CboDivision.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1] REFRESH [F4] EXPAND/SHRINK"
    End Sub
    Private Sub CboDivision_Leave(sender As Object, e As EventArgs) Handles CboDivision.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtLRNO_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtLRNO.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The tag number box, not the LR number, decides the next stop: when a tag number is
            ' filled the party box is skipped.
            If Trim(TxtTagNo.Text) <> "" Then
                DtpFrDate.Focus()
            Else
                CmbParty.Focus()
            End If
        End If
    End Sub
    Private Sub CboTransport_Enter(sender As Object, e As EventArgs) Handles CboTransport.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboTransport_KeyDown(sender As Object, e As KeyEventArgs) Handles CboTransport.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpLRDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Transporters are customers whose category is TRANSPORT, joined from the MAINDB
            ' customer table to AcHeadMaster on TranCon, and rows flagged DE='Y' in either table
            ' are left out.
            CboTransport = FillComboBox1(CboTransport, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  AND ISNULL(B.category,'')='TRANSPORT' where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' Order By B.CusName", TranCon, "ALL", 1)
            ' The guard keeps Items(0) from failing when the query returns nothing; otherwise the
            ' first entry becomes the shown text.
            If CboTransport.Items.Count > 0 Then
                CboTransport.Text = CboTransport.Items(0)
            End If
        End If
    End Sub
    Private Sub CboTransport_Leave(sender As Object, e As EventArgs) Handles CboTransport.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtLRNO_Enter(sender As Object, e As EventArgs) Handles TxtLRNO.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtLRNO_Leave(sender As Object, e As EventArgs) Handles TxtLRNO.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub DtpLRDate_KeyDown(sender As Object, e As KeyEventArgs) Handles DtpLRDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtLRNO.Focus()
        End If
    End Sub
    Private Sub cboMetal_Enter(sender As Object, e As EventArgs) Handles cboMetal.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub cboMetal_KeyDown(sender As Object, e As KeyEventArgs) Handles cboMetal.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Blank text and ALL both mean no metal filter, so every active stock group is listed.
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                ' The metal code is the text after the backtick, with single quotes doubled so it
                ' stays inside the SQL literal; for "ABC`G1" InStr gives 4 and Mid from 5 yields
                ' "G1", while text without a backtick makes InStr return 0, so the whole text is
                ' used as the code.
                CboStockGroup = FillComboBox(CboStockGroup, "select StockGroup Name,StockGroupCode Code from StockGroup where isnull(active,'')<>'N' and stocktypecode in(select StockTypeCode from StockType where Metal_Code in(select Metal_Code from Metal where MetalCode='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')) order by StockGroup", MainCon, "")
            Else
                CboStockGroup = FillComboBox(CboStockGroup, "select StockGroup Name,StockGroupCode Code from StockGroup where isnull(active,'')<>'N' order by StockGroup", MainCon, "")
            End If
            CboStockGroup.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' The list is filled with the "ALL" argument, which the Enter branch above treats as
            ' no metal filter.
            cboMetal = FillComboBox(cboMetal, "select MetalName Name,Metalcode Code from Metal", MainCon, "ALL")
        End If
    End Sub
    Private Sub cboMetal_Leave(sender As Object, e As EventArgs) Handles cboMetal.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboStockGroup_Enter(sender As Object, e As EventArgs) Handles CboStockGroup.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboStockGroup_KeyDown(sender As Object, e As KeyEventArgs) Handles CboStockGroup.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Str collects the extra WHERE clause for the product group list; when it stays empty,
            ' every active product group is shown.
            Dim Str As String = ""
            ' A non-blank stock group takes priority over the metal, so typed text without a
            ' backtick adds no filter at all and the metal is not consulted.
            If Trim(CboStockGroup.Text) <> "" Then
                If InStr(Trim(CboStockGroup.Text), "`") > 0 Then
                    ' Val makes the code numeric, so "ABC`12" becomes 12 and a non-numeric tail
                    ' becomes 0.
                    Str = "" & Str & " and StockGroupCode=" & Val(Trim(Mid(CboStockGroup.Text, InStr(Trim(CboStockGroup.Text), "`") + 1))) & " "
                End If
            ElseIf Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                If InStr(Trim(cboMetal.Text), "`") > 0 Then
                    ' Without a stock group, product groups are limited to active stock groups
                    ' whose stock type belongs to the first Metal_Code found for the selected
                    ' metal code.
                    Str = "" & Str & " and StockGroupCode in(Select StockGroupCode from StockGroup where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType where Metal_Code=(select top 1 Metal_Code from Metal where MetalCode='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "'))) "
                End If
            End If
            ' Refilling the product group list here means it always reflects the current metal and
            ' stock group before focus moves on.
            CboProductGroup = FillComboBox(CboProductGroup, "select ProductGroup Name,ProductGroupcode Code from ProductGroup where isnull(active,'')<>'N' " & Str & " order by Name", MainCon, "")
            CboProductGroup.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                CboStockGroup = FillComboBox(CboStockGroup, "select StockGroup Name,StockGroupCode Code from StockGroup where isnull(active,'')<>'N' and stocktypecode in(select StockTypeCode from StockType where Metal_Code in(select Metal_Code from Metal where MetalCode='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')) order by StockGroup", MainCon, "")
            Else
                ' This is the same query as the Enter branch of cboMetal, so F1 refreshes the
                ' stock groups without moving focus.
                CboStockGroup = FillComboBox(CboStockGroup, "select StockGroup Name,StockGroupCode Code from StockGroup where isnull(active,'')<>'N' order by StockGroup", MainCon, "")
            End If
        End If
    End Sub
    Private Sub CboStockGroup_Leave(sender As Object, e As EventArgs) Handles CboStockGroup.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboProductGroup_Enter(sender As Object, e As EventArgs) Handles CboProductGroup.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboProductGroup_KeyDown(sender As Object, e As KeyEventArgs) Handles CboProductGroup.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim Str As String = ""
            ' The filter priority is product group, then stock group, then metal, and only the
            ' first non-blank level counts, even when its text has no backtick.
            If Trim(CboProductGroup.Text) <> "" Then
                If InStr(Trim(CboProductGroup.Text), "`") > 0 Then
                    Str = "" & Str & " and ProductGroupCode=" & Val(Trim(Mid(CboProductGroup.Text, InStr(Trim(CboProductGroup.Text), "`") + 1))) & " "
                End If
            ElseIf Trim(CboStockGroup.Text) <> "" Then
                If InStr(Trim(CboStockGroup.Text), "`") > 0 Then
                    ' Product groups are matched through the ProductGroup table in MAINDB by stock
                    ' group code, rather than the unqualified table used for the list itself.
                    Str = "" & Str & " and ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode=" & Val(Trim(Mid(CboStockGroup.Text, InStr(Trim(CboStockGroup.Text), "`") + 1))) & ") "
                End If
            ElseIf Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                If InStr(Trim(cboMetal.Text), "`") > 0 Then
                    ' The metal is resolved through the chain ProductGroup to StockGroup to
                    ' StockType to Metal, keeping only active product and stock groups at each
                    ' step.
                    Str = "" & Str & " and ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where isnull(Active,'')<>'N' and StockGroupCode in(Select StockGroupCode from StockGroup where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType where Metal_Code=(select top 1 Metal_Code from Metal where MetalCode='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')))) "
                End If
            End If
            ' The product list is rebuilt on every Enter, so it always matches the current filter
            ' chain.
            CboProName = FillComboBox(CboProName, "select ProName Name,Procode Code from Product where isnull(active,'')<>'N' " & Str & " order by Name", MainCon, "")
            CboProName.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 rebuilds the product group list itself using the same stock group and metal
            ' priority as the Enter handler of CboStockGroup.
            Dim strCondition As String = ""
            If Trim(CboStockGroup.Text) <> "" Then
                If InStr(Trim(CboStockGroup.Text), "`") > 0 Then
                    strCondition = "" & strCondition & " and StockGroupCode=" & Val(Trim(Mid(CboStockGroup.Text, InStr(Trim(CboStockGroup.Text), "`") + 1))) & " "
                End If
            ElseIf Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                If InStr(Trim(cboMetal.Text), "`") > 0 Then
                    strCondition = "" & strCondition & " and StockGroupCode in(Select StockGroupCode from StockGroup where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType where Metal_Code=(select top 1 Metal_Code from Metal where MetalCode='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "'))) "
                End If
            End If
            CboProductGroup = FillComboBox(CboProductGroup, "select ProductGroup Name,ProductGroupcode Code from ProductGroup where isnull(active,'')<>'N' " & strCondition & " order by Name", MainCon, "")
            ' F4 is the standard combo box key that toggles the drop-down, so the refreshed list
            ' opens at once.
            SendKeys.Send("{F4}")
        End If
    End Sub
    Private Sub CboProductGroup_Leave(sender As Object, e As EventArgs) Handles CboProductGroup.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
