' Drives keyboard navigation across a chain of checkable filter lists and the report grid on this
' form. Pressing Enter in a list calls FillDatas(True) and then moves focus to the next list. If
' that next list holds exactly one item (two for LstBranch), its first item is checked and that
' list's KeyDown handler is called with the same event args, so the Enter carries on down the
' chain: LstDesigner, LstDesign, LstStyle, LstColour, TxtRange, and separately LstSize, LstBrand,
' LstBranch. F1 reloads a list from MainCon through FillListView, and the Enter/Leave pairs call
' BackColorSk with 1 and then 0. The grid handler prints on Ctrl+P, exports to Excel on F4 and
' hides itself on Escape.
Partial Public Class FrmIncentiveMasterS
    Inherits System.Windows.Forms.Form

    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        ' Uses exact equality on Modifiers, so only Ctrl alone matches; Ctrl+Shift+P does nothing
        ' here.
        If e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Dim PrintDoc As Printing.PrintDocument
            Dim PrintingPageSettings As Printing.PageSettings
            Dim Head1, Head2 As String
            Head1 = ""
            Head2 = ""
            ' The header carries the current date as a two-digit day, abbreviated month name and
            ' four-digit year.
            Head1 = "IncentiveMaster AS ON " & Format(Now, "dd/MMM/yyyy")
            PrintDoc = MsfReport.PrintParameters.PrintDocument
            ' These are the grid's own print document defaults, changed in place; PageSettings
            ' margins are in hundredths of an inch, so Left = 50 is half an inch.
            PrintingPageSettings = PrintDoc.DefaultPageSettings
            PrintingPageSettings.Landscape = False
            PrintingPageSettings.Margins.Left = 50
            PrintingPageSettings.Margins.Top = 100
            PrintingPageSettings.Margins.Bottom = 100
            PrintingPageSettings.Margins.Right = 10
            ' Clearing the local variable only drops this reference; the orientation and margins
            ' already set stay on PrintDoc.
            PrintingPageSettings = Nothing
            ' The {0} and {1} placeholders in the footer text are filled in by PrintGrid when the
            ' pages are produced.
            MsfReport.PrintGrid("IncentiveMaster", CType(29, C1.Win.C1FlexGrid.PrintGridFlags), Head1, vbTab & vbTab & "Page {0} of {1}")

        ElseIf e.KeyCode = Keys.F4 Then           '---------------------Excel Convertion

            ' The grid is saved to the chosen file first and only then opened in Excel, so the
            ' file is written even when Excel cannot be started.
            Dim DIS As New SaveFileDialog
            Dim FILENAME As String = ""
            DIS.Filter = "(*.xls)|*.xls"
            If DIS.ShowDialog = Windows.Forms.DialogResult.OK Then
                FILENAME = DIS.FileName
            End If
            DIS.Dispose()
            ' Cancelling the dialog leaves FILENAME empty, so a cancel also shows this message and
            ' nothing is saved.
            If Trim(FILENAME) = "" Then MsgBox("InValid File") : Exit Sub
            ' IncludeFixedCells writes the grid's fixed rows and columns (its headings) into the
            ' sheet as well.
            MsfReport.SaveExcel(FILENAME, "IncentiveMaster", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)

            ' xlApp is late-bound as Object, so the Workbooks and Visible calls below are resolved
            ' only at run time.
            Dim xlApp As Object = Nothing
            xlApp = StartExcel()

            ' StartExcel returning Nothing is treated as Excel being unavailable; the file already
            ' saved stays on disk.
            If xlApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            xlApp.Workbooks.Open(FILENAME)
            ' The workbook is handed to the user; the form keeps no reference once this handler
            ' returns.
            xlApp.Visible = True

        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape only hides the grid; its contents remain for the next time it is shown.
            MsfReport.Visible = False
        End If

    End Sub

    Private Sub LstDesigner_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstDesigner.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub LstDesigner_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstDesigner.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Refreshes the data for the current selections before moving to the next list.
            FillDatas(True)
            ' Passing the same e keeps KeyCode = Enter, so LstDesign's Enter branch runs and may
            ' cascade further; Exit Sub skips the Focus call below.
            If LstDesign.Items.Count = 1 Then LstDesign.Items(0).Checked = True : LstDesign_KeyDown(LstDesign, e) : Exit Sub
            LstDesign.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 lists customers not flagged deleted whose Category contains SMITH, VENDOR or
            ' DEALER; the returned list replaces the control reference.
            LstDesigner = FillListView(LstDesigner, 550, "select CusName Name,cuscode Code from Customer where isnull(de,'')<>'Y' and (isnull(Category,'') like '%SMITH%' or isnull(Category,'') like '%VENDOR%' or isnull(Category,'') like '%DEALER%') order by cusname", MainCon, "NO")
        End If
    End Sub

    Private Sub LstSize_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSize.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub LstSize_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstSize.KeyDown
        If e.KeyCode = Keys.Enter Then
            FillDatas(True)
            ' The next four lists are filled only when empty, so lists already loaded keep their
            ' existing checks.
            If LstBrand.Items.Count <= 0 Then LstBrand = FillListView(LstBrand, 550, "select Type Name,TagTypecode Code from TagType where isnull(active,'')<>'N' order by Name", MainCon, "NO")
            If LstDesign.Items.Count <= 0 Then LstDesign = FillListView(LstDesign, 550, "select DesignName Name,DesignCode Code from DesignMaster where isnull(active,'')<>'N' order by Name", MainCon, "NO")
            If LstStyle.Items.Count <= 0 Then LstStyle = FillListView(LstStyle, 550, "select StyleName Name,StyleCode Code from StyleMaster where isnull(active,'')<>'N' order by Name", MainCon, "NO")
            If LstColour.Items.Count <= 0 Then LstColour = FillListView(LstColour, 550, "select ColourName Name,ColourCode Code from ColourMaster where isnull(active,'')<>'N' order by Name", MainCon, "NO")
            ' A single brand is picked automatically and the chain goes on to LstBranch.
            If LstBrand.Items.Count = 1 Then LstBrand.Items(0).Checked = True : LstBrand_KeyDown(LstBrand, e) : Exit Sub
            LstBrand.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' For company code ANNA1 the sizes offered depend on the stock group, product group
            ' and product selections; any other company gets every active size.
            Dim stt As String = "" : Dim Sts As String = "" : Dim i As Integer = 0
            If UCase(Trim(compcode)) = "ANNA1" Then
                stt = ""
                Sts = ""
                ' Item 0 acts as the "all" entry: if it is checked, no codes are collected and the
                ' loop starts at index 1.
                If LstStockGroup.Items(0).Checked = True Then
                Else
                    For i = 1 To LstStockGroup.Items.Count - 1
                        If LstStockGroup.Items(i).Checked = True Then
                            If Trim(stt) <> "" Then stt = stt & ","
                            ' The code is the number after the backtick in the item text, e.g.
                            ' "Rings`12" gives InStr 6, Mid from 7, giving "12" and then Val 12;
                            ' codes are joined with commas, e.g. "12,15".
                            stt = stt & Val(Trim(Mid$(LstStockGroup.Items(i).Text, InStr(Trim(LstStockGroup.Items(i).Text), "`") + 1)))
                        End If
                    Next
                    ' With "all" unchecked, at least one specific group must be checked or the
                    ' reload stops.
                    If Trim(stt) = "" Then MsgBox("Please Select Any Stock Group") : Exit Sub
                End If
                If LstProductGroup.Items(0).Checked = True Then
                Else
                    For i = 1 To LstProductGroup.Items.Count - 1
                        If LstProductGroup.Items(i).Checked = True Then
                            If Trim(Sts) <> "" Then Sts = Sts & ","
                            Sts = Sts & Val(Trim(Mid$(LstProductGroup.Items(i).Text, InStr(Trim(LstProductGroup.Items(i).Text), "`") + 1)))
                        End If
                    Next
                    If Trim(Sts) = "" Then MsgBox("Please Select Any Product Group") : Exit Sub
                End If
                If LstProduct.Items(0).Checked = True Then
                    ' When every product is allowed, product group codes take precedence over
                    ' stock group codes: with stock groups 3,4 and all product groups, stt becomes
                    ' a subquery over ProductGroup; if product group 7 is also chosen, the Sts
                    ' clause is used instead.
                    If Trim(Sts) <> "" Then
                        Sts = " and ProCode in(Select Procode From Product where ProductGroupCode in (" & Sts & ") and isnull(active,'')<>'N') "
                    ElseIf Trim(stt) <> "" Then
                        stt = " and ProCode in(Select Procode From Product where ProductGroupCode in (Select ProductGroupCode from ProductGroup where isnull(active,'')<>'N'  and isnull(StockGroupCode,0) in (" & stt & ")) and isnull(active,'')<>'N') "
                    End If
                    ' Copying Sts into stt lets one variable carry whichever clause was built; if
                    ' both group lists are on "all", stt stays empty and all active sizes load.
                    If Trim(Sts) <> "" Then stt = Sts
                    LstSize = FillListView(LstSize, 550, "select SizeName Name,SizeCode Code from SizeMaster where isnull(active,'')<>'N' " & stt & " order by Name", MainCon, "NO")
                Else
                    ' Specific products were chosen, so sizes are restricted directly to their
                    ' ProCode values.
                    Sts = "" : For i = 1 To LstProduct.Items.Count - 1
                        If LstProduct.Items(i).Checked = True Then
                            If Trim(Sts) <> "" Then Sts = Sts & ","
                            Sts = Sts & Val(Trim(Mid$(LstProduct.Items(i).Text, InStr(Trim(LstProduct.Items(i).Text), "`") + 1)))
                        End If
                    Next
                    If Trim(Sts) = "" Then MsgBox("Please Select Any Product") : Exit Sub
                    LstSize = FillListView(LstSize, 550, "select SizeName Name,SizeCode Code from SizeMaster where ProCode in(" & Trim(Sts) & ") and isnull(active,'')<>'N' order by Name", MainCon, "NO")
                End If
            Else
                LstSize = FillListView(LstSize, 550, "select SizeName Name,SizeCode Code from SizeMaster where isnull(active,'')<>'N' order by SizeName", MainCon, "NO")
            End If
        ElseIf e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
            ' Ctrl+A checks every item including the "all" entry at index 0; Ctrl+R below clears
            ' them all.
            With LstSize : For i As Integer = 0 To .Items.Count - 1 : .Items(i).Checked = True : Next : End With
        ElseIf e.KeyCode = Keys.R And e.Modifiers = Keys.Control Then
            With LstSize : For i As Integer = 0 To .Items.Count - 1 : .Items(i).Checked = False : Next : End With
        End If
    End Sub


    Private Sub LstSize_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSize.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub LstDesigner_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstDesigner.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub LstProductGroup_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProductGroup.SelectedIndexChanged
    End Sub

    Private Sub LstBranch_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstBranch.SelectedIndexChanged
    End Sub

    Private Sub LstSize_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSize.SelectedIndexChanged
    End Sub

    Private Sub LstBrand_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstBrand.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub LstBrand_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstBrand.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Here the threshold is two items rather than one; with exactly two, item 0 is checked
            ' and LstBranch's handler runs with this Enter event.
            If LstBranch.Items.Count = 2 Then LstBranch.Items(0).Checked = True : LstBranch_KeyDown(LstBranch, e) : Exit Sub
            LstBranch.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Same TagType query as the lazy load done from LstSize.
            LstBrand = FillListView(LstBrand, 550, "select Type Name,TagTypecode Code from TagType where isnull(active,'')<>'N' order by Name", MainCon, "NO")
        End If
    End Sub

    Private Sub LstBrand_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstBrand.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub LstBrand_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstBrand.SelectedIndexChanged
    End Sub

    Private Sub LstDesign_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstDesign.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub LstDesign_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstDesign.KeyDown
        If e.KeyCode = Keys.Enter Then
            FillDatas(True)
            ' As in the other lists, a single style is checked and the chain goes on without
            ' waiting for the user.
            If LstStyle.Items.Count = 1 Then LstStyle.Items(0).Checked = True : LstStyle_KeyDown(LstStyle, e) : Exit Sub
            LstStyle.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            LstDesign = FillListView(LstDesign, 550, "select DesignName Name,DesignCode Code from DesignMaster where isnull(active,'')<>'N' order by Name", MainCon, "NO")
        End If
    End Sub

    Private Sub LstDesign_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstDesign.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub LstDesign_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstDesign.SelectedIndexChanged
    End Sub

    Private Sub LstStyle_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstStyle.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub LstStyle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstStyle.KeyDown
        If e.KeyCode = Keys.Enter Then
            FillDatas(True)
            If LstColour.Items.Count = 1 Then LstColour.Items(0).Checked = True : LstColour_KeyDown(LstColour, e) : Exit Sub
            LstColour.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            LstStyle = FillListView(LstStyle, 550, "select StyleName Name,StyleCode Code from StyleMaster where isnull(active,'')<>'N' order by Name", MainCon, "NO")
        End If
    End Sub

    Private Sub LstStyle_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstStyle.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub LstStyle_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstStyle.SelectedIndexChanged
    End Sub

    Private Sub LstColour_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstColour.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub LstColour_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstColour.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' LstColour ends this chain: after the refresh, focus always moves to TxtRange and no
            ' list is checked automatically.
            FillDatas(True)
            TxtRange.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Reloading replaces the list, so any checks made before F1 are lost.
            LstColour = FillListView(LstColour, 550, "select ColourName Name,ColourCode Code from ColourMaster where isnull(active,'')<>'N' order by Name", MainCon, "NO")
        End If
    End Sub

    Private Sub LstColour_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstColour.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub LstColour_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstColour.SelectedIndexChanged
    End Sub

    Private Sub LstDesigner_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstDesigner.SelectedIndexChanged
    End Sub
End Class
