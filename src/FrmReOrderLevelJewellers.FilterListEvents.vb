' Keyboard and focus handlers for the reorder-level report form. The report grid prints on Ctrl+P,
' exports to an .xls file that is then opened in Excel on F4, and hides FrameView on Escape. The
' filter list views form Enter-key chains: Designer to Design to Style to Colour to TxtRange, and
' Size to Brand to Branch. Each step calls FillDatas(True); when the next list has a single entry,
' that entry is checked and the next handler runs directly, otherwise focus moves to the next
' list. F1 reloads a list from its master table through FillListView on MainCon. Every list calls
' BackColorSk with 1 on entering and 0 on leaving.
Partial Public Class FrmReOrderLevelJewellers
    Inherits System.Windows.Forms.Form

    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        ' Print only fires when Control is the sole modifier, because Modifiers is compared for
        ' equality, so Ctrl+Shift+P does nothing.
        If e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Dim PrintDoc As System.Drawing.Printing.PrintDocument
            Dim PrintSet As System.Drawing.Printing.PageSettings
            Dim chk As String = ""
            Dim chk1 As String = ""
            ' The print header carries today's date formatted as two-digit day, abbreviated month
            ' name and four-digit year.
            chk = "REORDER AS ON " & Now.ToString("dd/MMM/yyyy")
            ' Margins and orientation are set on the grid's own print document, so the PrintGrid
            ' call below uses them.
            PrintDoc = MsfReport.PrintParameters.PrintDocument
            PrintSet = PrintDoc.DefaultPageSettings
            PrintSet.Landscape = False
            PrintSet.Margins.Left = 50
            PrintSet.Margins.Top = 100
            PrintSet.Margins.Bottom = 100
            PrintSet.Margins.Right = 10
            PrintSet = Nothing
            ' The grid fills the {0} and {1} placeholders in the footer with the current page and
            ' total pages; the two tabs set where the text sits.
            MsfReport.PrintGrid("REORDER", CType(29, C1.Win.C1FlexGrid.PrintGridFlags), chk, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim sfd As New SaveFileDialog
            Dim str As String = ""
            sfd.Filter = "(*.xls)|*.xls"
            If sfd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                str = sfd.FileName
            End If
            sfd.Dispose()
            ' A cancelled dialog leaves str empty, so the user gets a message and nothing is
            ' saved.
            If Trim(str) = "" Then MsgBox("InValid File") : Exit Sub
            ' The grid is written to disk, fixed header cells included, before Excel is started.
            ' If Excel is unavailable, the saved file still stays on disk.
            MsfReport.SaveExcel(str, "REORDER", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim objXLBook As Object = StartExcel()
            ' A Nothing result from StartExcel is treated as Excel being unavailable.
            If objXLBook Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' These calls are late-bound because objXLBook is typed as Object.
            objXLBook.Workbooks.Open(str)
            objXLBook.Visible = True
        ElseIf e.KeyCode = Keys.Escape Then
            FrameView.Visible = False
        End If
    End Sub

    Private Sub LstDesigner_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstDesigner.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub LstDesigner_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstDesigner.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' FillDatas runs before the next list is reached. If the design list holds exactly one
            ' entry, it is checked and LstDesign_KeyDown is called with the same Enter event, so
            ' the chain moves past a list with no real choice.
            Call FillDatas(True)
            If LstDesign.Items.Count = 1 Then
                LstDesign.Items(0).Checked = True
                LstDesign_KeyDown(LstDesign, e)
            Else
                LstDesign.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 lists customers not marked deleted whose category contains SMITH, VENDOR or
            ' DEALER, sorted by name.
            LstDesigner = FillListView(LstDesigner, 550, "select CusName Name,cuscode Code from Customer with (nolock) where isnull(de,'')<>'Y' and (isnull(Category,'') like '%SMITH%' or isnull(Category,'') like '%VENDOR%' or isnull(Category,'') like '%DEALER%') order by cusname", MainCon, "NO")
        End If
    End Sub
    Private Sub LstSize_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSize.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub LstSize_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstSize.KeyDown
        If e.KeyCode = Keys.Enter Then
            Call FillDatas(True)
            ' Lists that are still empty get their master rows loaded once. Lists that already
            ' have items keep them, along with their check marks.
            If LstBrand.Items.Count <= 0 Then
                LstBrand = FillListView(LstBrand, 550, "select Type Name,TagTypecode Code from TagType with (nolock) where isnull(active,'')<>'N' order by Name", MainCon, "NO")
            End If
            If LstDesign.Items.Count <= 0 Then
                LstDesign = FillListView(LstDesign, 550, "select DesignName Name,DesignCode Code from DesignMaster with (nolock) where isnull(active,'')<>'N' order by Name", MainCon, "NO")
            End If
            If LstStyle.Items.Count <= 0 Then
                LstStyle = FillListView(LstStyle, 550, "select StyleName Name,StyleCode Code from StyleMaster with (nolock) where isnull(active,'')<>'N' order by Name", MainCon, "NO")
            End If
            If LstColour.Items.Count <= 0 Then
                LstColour = FillListView(LstColour, 550, "select ColourName Name,ColourCode Code from ColourMaster with (nolock) where isnull(active,'')<>'N' order by Name", MainCon, "NO")
            End If
            ' This follows the same one-entry rule as the other chain steps, here passing on to
            ' LstBrand_KeyDown.
            If LstBrand.Items.Count = 1 Then
                LstBrand.Items(0).Checked = True
                LstBrand_KeyDown(LstBrand, e)
            Else
                LstBrand.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            Dim stcon1 As String = ""
            Dim stcon2 As String = ""
            Dim stcon3 As String
            Dim i As Integer
            ' Only when compcode, trimmed and upper-cased, equals this literal does the size list
            ' depend on the stock group, product group and product selections. Any other value
            ' loads every active size in the Else branch below.
            If UCase(Trim(compcode)) = "TELVINO" Then
                stcon1 = ""
                stcon2 = ""
                ' Item 0 works as an all-items option: when it is checked, no codes are collected
                ' and stcon1 stays empty, which means no stock group filter.
                If LstStockGroup.Items(0).Checked Then
                Else
                    For i = 1 To LstStockGroup.Items.Count - 1
                        If LstStockGroup.Items(i).Checked = True Then
                            If Trim(stcon1) <> "" Then stcon1 = stcon1 & ","
                            ' The code is the number after the backtick in the item text. For
                            ' "Ring`12", InStr returns 5, Mid starts at 6, and Val gives 12. Text
                            ' with no backtick makes InStr return 0, so Val parses the whole text.
                            stcon1 = stcon1 & Val(Trim(Mid(LstStockGroup.Items(i).Text, InStr(Trim(LstStockGroup.Items(i).Text), "`") + 1)))
                        End If
                    Next
                    ' If nothing is checked, the user is told and the handler exits with LstSize
                    ' unchanged.
                    If Trim(stcon1) = "" Then MsgBox("Please Select Any Stock Group") : Exit Sub
                End If
                If LstProductGroup.Items(0).Checked Then
                Else
                    For i = 1 To LstProductGroup.Items.Count - 1
                        If LstProductGroup.Items(i).Checked = True Then
                            If Trim(stcon2) <> "" Then stcon2 = stcon2 & ","
                            stcon2 = stcon2 & Val(Trim(Mid(LstProductGroup.Items(i).Text, InStr(Trim(LstProductGroup.Items(i).Text), "`") + 1)))
                        End If
                    Next
                    If Trim(stcon2) = "" Then MsgBox("Please Select Any Product Group") : Exit Sub
                End If
                If LstProduct.Items(0).Checked Then
                    If Trim(stcon2) <> "" Then
                        ' Product group codes turn into a subquery on Product, limited to active
                        ' products in those groups.
                        stcon2 = " and ProCode in(Select Procode From Product with (nolock) where ProductGroupCode in (" & stcon2 & ") and isnull(active,'')<>'N') "
                    Else
                        ' With no product group filter, the stock group codes go through
                        ' ProductGroup to reach the products instead.
                        If Trim(stcon1) <> "" Then stcon1 = " and ProCode in(Select Procode From Product with (nolock) where ProductGroupCode in (Select ProductGroupCode from ProductGroup with (nolock) where isnull(active,'')<>'N'  and isnull(StockGroupCode,0) in (" & stcon1 & ")) and isnull(active,'')<>'N') "
                    End If
                    ' A product group condition replaces the stock group one, so it takes
                    ' precedence. If both are empty, every active size is loaded.
                    If Trim(stcon2) <> "" Then stcon1 = stcon2
                    LstSize = FillListView(LstSize, 550, "select SizeName Name,SizeCode Code from SizeMaster with (nolock) where isnull(active,'')<>'N' " & stcon1 & " order by Name", MainCon, "NO")
                Else
                    ' When specific products are checked, only their codes filter the sizes and
                    ' the group selections built above are ignored.
                    stcon3 = ""
                    For i = 1 To LstProduct.Items.Count - 1
                        If LstProduct.Items(i).Checked = True Then
                            If Trim(stcon3) <> "" Then stcon3 = stcon3 & ","
                            stcon3 = stcon3 & Val(Trim(Mid(LstProduct.Items(i).Text, InStr(Trim(LstProduct.Items(i).Text), "`") + 1)))
                        End If
                    Next
                    ' If no product is checked, the user is told and the handler exits before any
                    ' query runs.
                    If Trim(stcon3) = "" Then MsgBox("Please Select Any Product") : Exit Sub
                    LstSize = FillListView(LstSize, 550, "select SizeName Name,SizeCode Code from SizeMaster with (nolock) where ProCode in(" & Trim(stcon3) & ") and isnull(active,'')<>'N' order by Name", MainCon, "NO")
                End If
            Else
                LstSize = FillListView(LstSize, 550, "select SizeName Name,SizeCode Code from SizeMaster with (nolock) where isnull(active,'')<>'N' order by SizeName", MainCon, "NO")
            End If
        ElseIf e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
            ' Ctrl+A checks every size, including item 0. Ctrl+R below clears every check.
            With LstSize
                For I As Integer = 0 To .Items.Count - 1
                    .Items(I).Checked = True
                Next
            End With
        ElseIf e.KeyCode = Keys.R And e.Modifiers = Keys.Control Then
            With LstSize
                For I As Integer = 0 To .Items.Count - 1
                    .Items(I).Checked = False
                Next
            End With
        End If
    End Sub

    Private Sub LstSize_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstSize.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub LstDesigner_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstDesigner.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub LstProductGroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstProductGroup.SelectedIndexChanged

    End Sub

    Private Sub LstBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstBranch.SelectedIndexChanged

    End Sub

    Private Sub LstSize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstSize.SelectedIndexChanged

    End Sub

    Private Sub LstBrand_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstBrand.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub LstBrand_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstBrand.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The branch list counts as having a single choice when it holds exactly two items.
            ' Its first item is then checked and LstBranch_KeyDown is called with the same Enter
            ' event.
            If LstBranch.Items.Count = 2 Then
                LstBranch.Items(0).Checked = True
                LstBranch_KeyDown(LstBranch, e)
            Else
                LstBranch.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the brand list from active TagType rows, dropping any check marks it had.
            LstBrand = FillListView(LstBrand, 550, "select Type Name,TagTypecode Code from TagType with (nolock) where isnull(active,'')<>'N' order by Name", MainCon, "NO")
        End If
    End Sub

    Private Sub LstBrand_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstBrand.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub LstBrand_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstBrand.SelectedIndexChanged

    End Sub

    Private Sub LstDesign_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstDesign.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub LstDesign_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstDesign.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' As in the other steps, the style list is checked and passed through automatically
            ' when it holds exactly one entry.
            Call FillDatas(True)
            If LstStyle.Items.Count = 1 Then
                LstStyle.Items(0).Checked = True
                LstStyle_KeyDown(LstStyle, e)
            Else
                LstStyle.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads active designs, replacing the list and its checks.
            LstDesign = FillListView(LstDesign, 550, "select DesignName Name,DesignCode Code from DesignMaster with (nolock) where isnull(active,'')<>'N' order by Name", MainCon, "NO")
        End If
    End Sub

    Private Sub LstDesign_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstDesign.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub LstDesign_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstDesign.SelectedIndexChanged

    End Sub

    Private Sub LstStyle_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstStyle.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub LstStyle_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstStyle.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' This refresh happens before moving to the colour list, which is checked and passed
            ' through automatically when it has a single entry.
            Call FillDatas(True)
            If LstColour.Items.Count = 1 Then
                LstColour.Items(0).Checked = True
                LstColour_KeyDown(LstColour, e)
            Else
                LstColour.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            LstStyle = FillListView(LstStyle, 550, "select StyleName Name,StyleCode Code from StyleMaster with (nolock) where isnull(active,'')<>'N' order by Name", MainCon, "NO")
        End If
    End Sub

    Private Sub LstStyle_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstStyle.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub LstStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstStyle.SelectedIndexChanged

    End Sub

    Private Sub LstColour_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstColour.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub LstColour_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstColour.KeyDown
        ' The colour list ends the chain: after FillDatas, focus always goes to TxtRange.
        If e.KeyCode = Keys.Enter Then
            Call FillDatas(True)
            TxtRange.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads active colours from ColourMaster, sorted by name.
            LstColour = FillListView(LstColour, 550, "select ColourName Name,ColourCode Code from ColourMaster with (nolock) where isnull(active,'')<>'N' order by Name", MainCon, "NO")
        End If
    End Sub

    Private Sub LstColour_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstColour.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub LstColour_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstColour.SelectedIndexChanged

    End Sub

    Private Sub LstDesigner_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstDesigner.SelectedIndexChanged

    End Sub

End Class
