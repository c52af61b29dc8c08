' Colours fields as focus moves, loads the product and branch lists one from another, and handles
' the actions of the reorder form's grid. Each Leave handler passes the sender and 0 to
' BackColorSk, and each Enter handler passes 1. Pressing Enter or F1 reloads the sub-product list
' from the checked product groups. Enter on sub-products moves to the branch list and then to
' TxtFrWt. CmdView fills the grid through FillDatas. In the grid, Delete, Ctrl+P and F4 mark a row
' deleted, print the grid, or export it to Excel. Enter in TxtRange calls Save only when the range
' is positive.
Partial Public Class FrmReOrderLevelS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The sender is the field that lost focus, so one shared call serves every box; 0 here pairs
    ''' with the 1 passed by the Enter handlers.
    ''' </summary>
    Private Sub TxtMaxAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMaxAmt.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtMaxDPcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMaxDPcs.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtMaxPcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMaxPcs.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtMinAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMinAmt.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtMinDpcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMinDpcs.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtMinDWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMinDWt.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtMinPcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMinPcs.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtMinWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMinWt.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtSmith_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSmith.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub LstProductGroup_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProductGroup.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub LstProductGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstProductGroup.KeyDown
        Dim SbStr As String
        Dim I As Integer
        If e.KeyCode = Keys.Enter Then
            ' Item 0 acts as a whole-list choice: when it is checked, every active sub-product
            ' loads and the other checks are ignored.
            If LstProductGroup.Items(0).Checked Then
                LstSubProduct = conset.FillListView(LstSubProduct, 550, "select SubProName Name,SubCode Code from subProduct where isnull(active,'')<>'N' order by SubProName", conset.MainCon, "ALL")
            Else
                SbStr = ""
                ' The loop starts at 1 so that item 0 never adds a code to the group list.
                For I = 1 To LstProductGroup.Items.Count - 1
                    If LstProductGroup.Items(I).Checked Then
                        If Trim(SbStr) <> "" Then SbStr = SbStr & ","
                        ' The code is the number after the backtick. For "Rings`12", InStr gives
                        ' 6, so Mid starts at 7 and Val returns 12. If there is no backtick, InStr
                        ' gives 0 and Val reads the text from its start.
                        SbStr = SbStr & Val(Trim(Mid(LstProductGroup.Items(I).Text, (InStr(Trim(LstProductGroup.Items(I).Text), "`") + 1))))
                    End If
                Next
                ' With nothing checked, the handler exits before the query, so the sub-product
                ' list and focus stay as they were.
                If Trim(SbStr) = "" Then
                    MsgBox("Please Select Any Product")
                    Exit Sub
                End If
                ' The codes become an IN list, e.g. "12,15". A sub-product loads only when both it
                ' and its parent product are active.
                LstSubProduct = conset.FillListView(LstSubProduct, 550, "select SubProName Name,SubCode Code from subProduct where ProCode in(Select ProCode from Product where ProductGroupCode in(" & Trim(SbStr) & ") and isnull(Active,'')<>'N') and isnull(active,'')<>'N' order by SubProName", conset.MainCon, "ALL")
            End If
            LstSubProduct.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            LstProductGroup = conset.FillListView(LstProductGroup, 550, "select ProductGroupName Name,ProductGroupCode Code from ProductGroup where isnull(active,'')<>'N' order by Name", conset.MainCon, "ALL")
        End If
    End Sub

    Private Sub LstProductGroup_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProductGroup.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub LstSubProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSubProduct.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' F1 repeats the group filter from the product-group handler, so sub-products can be refreshed
    ''' without returning to the group list.
    ''' </summary>
    Private Sub LstSubProduct_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstSubProduct.KeyDown
        Dim SbStr As String
        Dim I As Integer
        If e.KeyCode = Keys.Enter Then
            ' With exactly two items, item 0 is checked for the user and the branch handler runs
            ' directly. The same Enter key args are passed on, so focus goes straight to TxtFrWt.
            If LstBranch.Items.Count = 2 Then
                LstBranch.Items(0).Checked = True
                LstBranch_KeyDown(LstBranch, e)
            Else
                LstBranch.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            If LstProductGroup.Items(0).Checked Then
                LstSubProduct = conset.FillListView(LstSubProduct, 550, "select SubProName Name,SubCode Code from subProduct where isnull(active,'')<>'N' order by SubProName", conset.MainCon, "ALL")
            Else
                SbStr = ""
                For I = 1 To LstProductGroup.Items.Count - 1
                    If LstProductGroup.Items(I).Checked Then
                        If Trim(SbStr) <> "" Then SbStr = SbStr & ","
                        SbStr = SbStr & Val(Trim(Mid(LstProductGroup.Items(I).Text, (InStr(Trim(LstProductGroup.Items(I).Text), "`") + 1))))
                    End If
                Next
                If Trim(SbStr) = "" Then
                    MsgBox("Please Select Any Product")
                    Exit Sub
                End If
                LstSubProduct = conset.FillListView(LstSubProduct, 550, "select SubProName Name,SubCode Code from subProduct where ProCode in(Select ProCode from Product where ProductGroupCode in(" & Trim(SbStr) & ") and isnull(Active,'')<>'N') and isnull(active,'')<>'N' order by SubProName", conset.MainCon, "ALL")
            End If
        End If
    End Sub

    Private Sub LstSubProduct_Leave1(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSubProduct.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub LstBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstBranch.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub LstBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtFrWt.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Branches are read with NOLOCK, and only active ones are listed.
            LstBranch = conset.FillListView(LstBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", conset.MainCon, "ALL")
        End If
    End Sub

    Private Sub LstBranch_Leave1(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub LstProductGroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstProductGroup.SelectedIndexChanged

    End Sub

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' The Boolean passed to FillDatas simply mirrors the filter check box.
        If ChkFilter.Checked Then
            FillDatas(True)
        Else
            FillDatas(False)
        End If
    End Sub

    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click

    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.Delete Then
            With Msf
                ' The current row is matched on five columns. Appending "" before Val turns an
                ' empty cell into 0, which matches the isnull(...,0) on the database side. The
                ' update clears Transfered and sets De to 'Y' instead of deleting the record.
                If Not conset.SKCREATE("UpDate ReOrder Set Transfered='',De='Y' where isnull(RefNo,0)=" & Val(.Item(.Row, "RefNo") & "") & " and isnull(Rno,0)=" & Val(.Item(.Row, "RNo") & "") & " and isnull(Branch,0)=" & Val(.Item(.Row, "Branch") & "") & " and isnull(SubCode,0)=" & Val(.Item(.Row, "SubCode") & "") & " and isnull(FromWeight,0)=" & Val(.Item(.Row, "FromWeight") & ""), conset.MainCon) Then
                    ' If the update fails, the row stays in the grid so the user can try again.
                    MsgBox("Error Kindly ReTry")
                Else
                    ' The row leaves the grid only after SKCREATE reports success, so the grid and
                    ' the table stay in step.
                    .Rows.Remove(.Row)
                End If
            End With
        ElseIf e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Dim fromdate As String = ""
            Dim Todate As String = ""

            'Printing Option
            'Header & Footer:-
            Dim Heading As String = "REORDER As On " & Now.ToString("dd/MMM/yyyy")

            ' PrintGrid fills {0} and {1} with page numbers. The flags show the page-setup,
            ' preview and print dialogs, and stretch the last column to the page width.
            Msf.PrintGrid("REORDER", C1.Win.C1FlexGrid.PrintGridFlags.ExtendLastCol Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, Heading, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim oDlgSave As New System.Windows.Forms.SaveFileDialog
            Dim myFileName As String = ""
            oDlgSave.Filter = "(*.xls)|*.xls"
            ' A cancelled dialog leaves myFileName empty, which the next check rejects.
            If (oDlgSave.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                myFileName = oDlgSave.FileName
            End If
            oDlgSave.Dispose()
            If Trim(myFileName) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' IncludeFixedCells writes the header row and column too. The file is saved before
            ' Excel is checked, so it remains on disk even when Excel cannot be started.
            Msf.SaveExcel(myFileName, "REORDER", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim xlsApp As Object
            ' Excel is late-bound through an Object. StartExcel returning Nothing is taken to mean
            ' Excel is unavailable.
            xlsApp = StartExcel()
            If xlsApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            xlsApp.Workbooks.Open(myFileName)
            xlsApp.Visible = True
        End If
    End Sub

    Private Sub TxtMaxPcs_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMaxPcs.TextChanged

    End Sub

    Private Sub TxtRange_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRange.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRange_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRange.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Val returns 0 for blank or non-numeric text, so those are rejected along with zero
            ' and negative values.
            If Val(TxtRange.Text) <= 0 Then
                MsgBox("Invalid Range")
                Exit Sub
            End If
            ' Only a positive range reaches Save; other keys pass through without action.
            Save()
        End If

    End Sub

    Private Sub TxtRange_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRange.Leave
        BackColorSk(sender, 0)

    End Sub

    Private Sub TxtRange_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRange.TextChanged

    End Sub

End Class
