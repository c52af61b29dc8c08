' Drives keyboard use of the report grid and the filter list views. On the grid, Ctrl+P prints it,
' F4 saves it as an .xls file and opens that file in Excel, and Escape hides it. Each filter list
' calls BackColorSk with 1 on entry and 0 on leave. F1 loads a list's choices from a master table.
' Enter calls FillDatas(True) and moves on to the next list, in two chains: designer → design →
' style → colour → TxtRange, and size → brand → branch. When the next list has a single choice
' (two for the branch list), its first item is checked and the same key event is forwarded, so one
' keystroke can pass through several lists.
Imports BL
Partial Public Class FrmDiscountMaster
    Inherits System.Windows.Forms.Form

    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        ' Modifiers is compared for equality, so only Ctrl alone counts; Ctrl+Shift+P does
        ' nothing.
        If e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Dim pdoc As Drawing.Printing.PrintDocument
            Dim Ttl As String
            Dim SubTtl As String
            Ttl = "" : SubTtl = ""
            ' The title carries the current date as day, short month name and four-digit year.
            Ttl = "DiscMaster AS ON " & Now.ToString("dd/MMM/yyyy")
            ' These page settings are set on the grid's own PrintDocument, so PrintGrid uses them
            ' for the printout.
            pdoc = Me.MsfReport.PrintParameters.PrintDocument
            With pdoc.DefaultPageSettings
                .Landscape = False
                ' PageSettings margins are in hundredths of an inch: 50 gives half an inch on the
                ' left, 100 gives one inch at top and bottom, and 10 gives a tenth of an inch on
                ' the right.
                .Margins.Left = 50
                .Margins.Top = 100
                .Margins.Bottom = 100
                .Margins.Right = 10
            End With
            Call MsfReport.PrintGrid("DiscMaster", CType(29, C1.Win.C1FlexGrid.PrintGridFlags), Ttl, "" + vbTab + vbTab + "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim sfd As New SaveFileDialog

            Dim sName As String = ""
            ' SaveExcel below writes a sheet named DiscMaster that includes the grid's fixed
            ' cells.
            sfd.Filter = "(*.xls)|*.xls"
            If sfd.ShowDialog = Windows.Forms.DialogResult.OK Then
                sName = sfd.FileName
            End If
            sfd.Dispose()
            ' Cancelling the dialog leaves sName empty, so the user sees the message and nothing
            ' is written.
            If Trim(sName) = "" Then MsgBox("InValid File") : Exit Sub
            Call MsfReport.SaveExcel(sName, "DiscMaster", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)

            ' This is a late-bound automation object. CreateObject throws when Excel cannot be
            ' created, and the catch turns that into Nothing so the single check below handles it.
            Dim x1 As Object
            Try
                x1 = CreateObject("Excel.Application")
            Catch ex As Exception
                x1 = Nothing
            End Try
            ' The workbook has already been saved at this point, so a missing Excel only prevents
            ' opening the file; the export itself still happens.
            If x1 Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical)
                Exit Sub
            Else
                x1.Workbooks.Open(sName)
                x1.Visible = True
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape hides the grid but leaves the form open.
            Me.MsfReport.Visible = False
        End If

    End Sub
    Private Sub LstDesigner_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstDesigner.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub LstDesigner_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstDesigner.KeyDown
        If e.KeyCode = Keys.Enter Then
            Call FillDatas(True)
            ' If the design list has exactly one item, it is checked and this same Enter event is
            ' passed to LstDesign_KeyDown, which runs FillDatas again and continues the chain.
            ' Otherwise focus moves there so the user can choose.
            If LstDesign.Items.Count = 1 Then
                LstDesign.Items(0).Checked = True
                Call LstDesign_KeyDown(LstDesign, e)
            Else
                LstDesign.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' Operators flagged de='Y' or Retd='Y' are left out, and isnull makes a NULL flag
            ' count as not set. Because the result is assigned back to the WithEvents field, the
            ' Handles wiring follows whatever list view FillListView returns.
            LstDesigner = conset.FillListView(LstDesigner, 550, "select OperName Name,Oper_code Code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' order by name", conset.MainCon, "NO")
        End If
    End Sub
    Private Sub LstSize_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSize.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub LstSize_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstSize.KeyDown
        If e.KeyCode = Keys.Enter Then
            Call FillDatas(True)
            ' The brand, design, style and colour lists are filled here only while they are empty,
            ' so items already checked are kept. Pressing F1 on a list reloads it.
            If LstBrand.Items.Count <= 0 Then
                LstBrand = conset.FillListView(LstBrand, 550, "select Type Name,TagTypecode Code from TagType where isnull(active,'')<>'N' order by Name", conset.MainCon, "NO")
            End If
            If LstDesign.Items.Count <= 0 Then
                LstDesign = conset.FillListView(LstDesign, 550, "select DesignName Name,DesignCode Code from DesignMaster where isnull(active,'')<>'N' order by Name", conset.MainCon, "NO")
            End If
            If LstStyle.Items.Count <= 0 Then
                LstStyle = conset.FillListView(LstStyle, 550, "select StyleName Name,StyleCode Code from StyleMaster where isnull(active,'')<>'N' order by Name", conset.MainCon, "NO")
            End If
            If LstColour.Items.Count <= 0 Then
                LstColour = conset.FillListView(LstColour, 550, "select ColourName Name,ColourCode Code from ColourMaster where isnull(active,'')<>'N' order by Name", conset.MainCon, "NO")
            End If
            ' The same single-item shortcut as above: one brand is checked automatically and the
            ' Enter key moves on toward the branch list.
            If LstBrand.Items.Count = 1 Then
                LstBrand.Items(0).Checked = True
                Call LstBrand_KeyDown(LstBrand, e)
            Else
                LstBrand.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            LstSize = conset.FillListView(LstSize, 550, "select SizeName Name,SizeCode Code from SizeMaster where isnull(active,'')<>'N' order by SizeName", conset.MainCon, "NO")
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
    Private Sub LstBranch_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstBranch.SelectedIndexChanged, LstTagType.SelectedIndexChanged

    End Sub
    Private Sub LstSize_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSize.SelectedIndexChanged

    End Sub
    Private Sub LstBrand_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstBrand.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub LstBrand_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstBrand.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The branch test is for exactly two items, not one. With two items, only the first is
            ' checked before the event is forwarded.
            If LstBranch.Items.Count = 2 Then
                LstBranch.Items(0).Checked = True
                Call LstBranch_KeyDown(LstBranch, e)
            Else
                LstBranch.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' Every master query here keeps rows whose active flag is anything but 'N', including
            ' NULL.
            LstBrand = conset.FillListView(LstBrand, 550, "select Type Name,TagTypecode Code from TagType where isnull(active,'')<>'N' order by Name", conset.MainCon, "NO")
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
            Call FillDatas(True)
            ' Going from design to style follows the same pattern: FillDatas first, then either
            ' auto-check a lone style and forward the event, or focus the style list.
            If LstStyle.Items.Count = 1 Then
                LstStyle.Items(0).Checked = True
                Call LstStyle_KeyDown(LstStyle, e)
            Else
                LstStyle.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            LstDesign = conset.FillListView(LstDesign, 550, "select DesignName Name,DesignCode Code from DesignMaster where isnull(active,'')<>'N' order by Name", conset.MainCon, "NO")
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
            Call FillDatas(True)
            ' Going from style to colour works the same way. Forwarding the event runs
            ' LstColour_KeyDown, which ends the chain.
            If LstColour.Items.Count = 1 Then
                LstColour.Items(0).Checked = True
                Call LstColour_KeyDown(LstColour, e)
            Else
                LstColour.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            LstStyle = conset.FillListView(LstStyle, 550, "select StyleName Name,StyleCode Code from StyleMaster where isnull(active,'')<>'N' order by Name", conset.MainCon, "NO")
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
            Call FillDatas(True)
            ' Colour is the last list in its chain, so after FillDatas focus goes to TxtRange and
            ' nothing is forwarded.
            Me.TxtRange.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            LstColour = conset.FillListView(LstColour, 550, "select ColourName Name,ColourCode Code from ColourMaster where isnull(active,'')<>'N' order by Name", conset.MainCon, "NO")
        End If
    End Sub
    Private Sub LstColour_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstColour.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub LstColour_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstColour.SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' Like the other SelectedIndexChanged handlers in this file, this one does nothing; checking
    ''' items only takes effect when Enter is pressed.
    ''' </summary>
    Private Sub LstDesigner_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstDesigner.SelectedIndexChanged

    End Sub
End Class
