' Drives keyboard filtering and data entry on the charges form. Checked items in the stock-group
' and product-group lists are turned into comma-separated code lists, then into SQL filters that
' refill the product or product-group list. The grid's key handler soft-deletes a wastage row and
' clears every branch flag column, or prints, exports to Excel or resizes the grid. The remaining
' handlers pass focus along the plus-charge fields on Enter and call BackColorSk as each control
' gains or loses focus.
Imports System.Data.SqlClient
Partial Public Class frmHmcharges
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter refills LstProduct and F1 refills LstProductGroup itself. In both lists, item 0 stands
    ''' for all entries, so the loops start at index 1. Each item's code is read from the text after
    ''' its backtick.
    ''' </summary>
    Private Sub LstProductGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstProductGroup.KeyDown
        Dim k As Integer, GSGrp As String = "", PGrp As String = ""
        k = 0

        If e.KeyCode = Keys.Enter Then
            GSGrp = ""
            ' With item 0 checked, GSGrp stays empty, so only MetalFilter can narrow the query
            ' further down.
            If LstStockGroup.Items(0).Checked = True Then
            Else
                For k = 1 To LstStockGroup.Items.Count - 1
                    If LstStockGroup.Items.Item(k).Checked = True Then
                        If Trim(GSGrp) <> "" Then GSGrp = GSGrp & ","
                        ' Example: checked items "Rings `5" and "Chains `12" build GSGrp = "5,12".
                        ' Text without a backtick makes InStr return 0, so Mid reads the whole
                        ' text and Val gives 0 for a leading non-digit.
                        GSGrp = GSGrp & Val(Trim(Mid(LstStockGroup.Items.Item(k).Text, InStr(Trim(LstStockGroup.Items.Item(k).Text), "`") + 1)))
                    End If
                Next
                If Trim(GSGrp) = "" Then
                    MsgBox("Please Select Any Stock Group", MsgBoxStyle.OkOnly)
                    Exit Sub
                End If
            End If

            ' GSGrp is reused here: the code list is replaced by a SQL fragment that ends up
            ' appended after the WHERE clause.
            If LstProductGroup.Items(0).Checked = True Then
                If Trim(GSGrp) <> "" Then
                    ' The stock-group codes become a subquery, so products are limited to active
                    ' product groups under the chosen stock groups.
                    If Trim(GSGrp) <> "" Then GSGrp = " and ProductGroupCode in (Select ProductGroupCode from ProductGroup with (nolock) where isnull(active,'')<>'N'  and isnull(StockGroupCode,0) in (" & GSGrp & ")) "
                Else
                    ' With all stock groups chosen, a non-empty MetalFilter narrows products
                    ' through the Metal, StockType, StockGroup and ProductGroup chain. An empty
                    ' MetalFilter adds no filter, so all active products load.
                    If Trim(MetalFilter) <> "" Then GSGrp = " and ProductGroupCode in (Select ProductGroupCode from ProductGroup with (nolock) where isnull(active,'')<>'N'  and isnull(StockGroupCode,0) in (select StockGroupCode from StockGroup with (nolock) where isnull(active,'')<>'N' and stocktypecode in(select StockTypeCode from StockType with (nolock) where Metal_Code in(select Metal_Code from Metal with (nolock) where MetalCode in(" & Trim(MetalFilter) & "))))) "
                End If
                LstProduct = conset.FillCheckedListBox(LstProduct, "select ProName Name,ProCode Code from Product with (nolock) where isnull(active,'')<>'N' " & GSGrp & " order by Name", conset.MainCon, "ALL")
            Else
                ' Once specific product groups are checked, the stock-group selection is validated
                ' above but does not enter this query. Only the checked product-group codes choose
                ' the products.
                PGrp = ""
                For k = 1 To LstProductGroup.Items.Count - 1
                    If LstProductGroup.Items.Item(k).Checked = True Then
                        If Trim(PGrp) <> "" Then PGrp = PGrp & ","
                        PGrp = PGrp & Val(Trim(Mid(LstProductGroup.Items.Item(k).Text, InStr(Trim(LstProductGroup.Items.Item(k).Text), "`") + 1)))
                    End If
                Next
                If Trim(PGrp) = "" Then
                    MsgBox("Please Select Any Product", MsgBoxStyle.OkOnly)
                    Exit Sub
                End If
                LstProduct = conset.FillCheckedListBox(LstProduct, "select ProName Name,ProCode Code from Product with (nolock) where ProductGroupCode in(" & Trim(PGrp) & ") and isnull(Active,'')<>'N' order by Name", conset.MainCon, "ALL")
            End If
            ' Focus only reaches LstProduct after a refill, because each Exit Sub above returns
            ' before this line.
            LstProduct.Focus()

        ElseIf e.KeyCode = Keys.F1 Then
            GSGrp = ""
            If LstStockGroup.Items(0).Checked = True Then
            Else
                For k = 1 To LstStockGroup.Items.Count - 1
                    If LstStockGroup.Items.Item(k).Checked = True Then
                        If Trim(GSGrp) <> "" Then GSGrp = GSGrp & ","
                        GSGrp = GSGrp & Val(Trim(Mid(LstStockGroup.Items.Item(k).Text, InStr(Trim(LstStockGroup.Items.Item(k).Text), "`") + 1)))
                    End If
                Next
                If Trim(GSGrp) = "" Then
                    MsgBox("Please Select Any Stock Group", MsgBoxStyle.OkOnly)
                    Exit Sub
                End If
            End If
            ' F1 applies the same stock-group and metal rules but filters ProductGroup by its own
            ' StockGroupCode, with no subquery.
            If Trim(GSGrp) <> "" Then
                GSGrp = " and isnull(StockGroupCode,0) in (" & GSGrp & ") "
            Else
                If Trim(MetalFilter) <> "" Then GSGrp = " and isnull(StockGroupCode,0) in (select StockGroupCode from StockGroup with (nolock) where isnull(active,'')<>'N' and stocktypecode in(select StockTypeCode from StockType with (nolock) where Metal_Code in(select Metal_Code from Metal with (nolock) where MetalCode in(" & Trim(MetalFilter) & ")))) "
            End If
            LstProductGroup = conset.FillListView(LstProductGroup, 550, "select ProductGroup Name,ProductGroupCode Code from ProductGroup with (nolock) where isnull(active,'')<>'N' " & GSGrp & " order by Name", conset.MainCon, "ALL")
        End If
    End Sub

    Private Sub LstProductGroup_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProductGroup.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub cboMetal_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub LstProductGroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstProductGroup.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' The branch table is read on every key press, before the key is checked. BRSTR gets one
    ''' "BRn=''," entry for each non-zero BranchCode. Example: codes 0, 1 and 3 give
    ''' "BCKUP='',BR1='',BR3='',". The trailing comma is consumed by the "de='Y'" that follows in
    ''' the update.
    ''' </summary>
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        Dim cmd As New SqlCommandBuilder
        Dim adp As New SqlDataAdapter
        Dim dt As New DataTable
        Dim myConnection As SqlConnection
        Dim BRSTR As String = ""
        myConnection = New SqlConnection
        ' The branch list comes through the HeadMainStr connection, while the delete runs through
        ' conset.MainCon.
        myConnection.ConnectionString = conset.HeadMainStr
        myConnection.Open()
        BRSTR = "BCKUP='',"
        '--------------
        dt = New DataTable
        adp = New SqlDataAdapter("Select * from branch with (nolock) Order by BranchCode", myConnection)
        cmd = New SqlCommandBuilder(adp)
        adp.Fill(dt)
        myConnection.Close()
        ' r is not a local, so this loop overwrites whatever value it held.
        r = 0
        While r < dt.Rows.Count
            If Val(dt.Rows(r).Item("BranchCode") & "") <> 0 Then
                BRSTR = BRSTR & "BR" & Val(dt.Rows(r).Item("BranchCode") & "") & "='',"
            End If
            r = r + 1
        End While

        With Msf
            ' Delete marks the row with de='Y' and records the staff code, date and time. Quotes
            ' in the staff code are doubled to keep the SQL literal intact. The time is not
            ' zero-padded, e.g. "9:5:3". The row leaves the grid only when SKCREATE returns True;
            ' otherwise it stays and the user is asked to retry.
            If e.KeyCode = Keys.Delete And .Row >= 0 Then

                If conset.SKCREATE("Update HMMCWastage set Transfered=''," & BRSTR & "de='Y',destaff='" & Replace(Trim(frmSKSUNMAIN.lblusercode.Text), "'", "''") & "',dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where rno=" & Val(.Item(.Row, "Rno") & ""), conset.MainCon) = True Then
                    .Rows.Remove(.Row)
                Else
                    MsgBox("Fail Kindly Retry", MsgBoxStyle.OkOnly)
                End If
            ElseIf e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
                ' FTR is declared but the footer text goes straight into the call, where the grid
                ' fills {0} and {1} with the page number and page count.
                Dim HDR As String = "", FTR As String = ""
                HDR = "WASTAGE MASTER AS ON " & Now.ToString("dd/MMM/yyyy")
                Msf.PrintGrid("WASTAGEMASTER", C1.Win.C1FlexGrid.PrintGridFlags.ExtendLastCol Or C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog, HDR, vbTab & vbTab & "Page {0} of {1}")

            ElseIf e.KeyCode = Keys.F4 Then
                Dim strNewpath As String
                Dim dlg As SaveFileDialog
                dlg = New SaveFileDialog
                strNewpath = ""
                dlg.Filter = "(*.xls)|*.xls"
                ' Cancelling leaves strNewpath empty, which leads to the "InValid File" message
                ' and no save.
                If (dlg.ShowDialog() = DialogResult.OK) Then
                    strNewpath = dlg.FileName
                    dlg.Dispose()
                End If
                If Trim(strNewpath) = "" Then MsgBox("InValid File") : Exit Sub
                Msf.SaveExcel(strNewpath, "WASTAGEMASTER", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
                ' The file is saved before Excel is looked for, so the export still exists when
                ' StartExcel returns Nothing and the Excel warning appears.
                Dim excel As Object = StartExcel()
                If excel Is Nothing Then
                    MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                    Exit Sub
                End If
                excel.Workbooks.Open(strNewpath)
                excel.Visible = True
            ElseIf e.KeyCode = Keys.Escape Then
                ' Escape returns the grid to its lower, short layout at Top 388. S stretches it to
                ' Height 582 from Top 33. The S check ignores modifiers, so Ctrl+S expands the
                ' grid as well.
                .Top = 388
                .Left = 8
                .Width = 1233
                .Height = 227
                .Refresh()
            ElseIf e.KeyCode = Keys.S Then
                .Top = 33
                .Left = 8
                .Width = 1233
                .Height = 582
                .Refresh()
            End If
        End With
    End Sub
    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click

    End Sub
    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub

    ''' <summary>
    ''' Enter chains focus through the plus-charge fields: CboWasPlus, TxtWasPlus, CboMCPlus,
    ''' TxtMCPlus, CboHMPlus, TxtHMPlus, then ChkMaster. Each field passes 1 to BackColorSk on Enter
    ''' and 0 on Leave.
    ''' </summary>
    Private Sub CboWasPlus_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboWasPlus.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboWasPlus_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboWasPlus.KeyDown
        If e.KeyCode = Keys.Enter Then TxtWasPlus.Focus()
    End Sub

    Private Sub CboWasPlus_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboWasPlus.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboWasPlus_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboWasPlus.SelectedIndexChanged

    End Sub

    Private Sub CboMCPlus_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMCPlus.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboMCPlus_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMCPlus.KeyDown
        If e.KeyCode = Keys.Enter Then TxtMCPlus.Focus()
    End Sub

    Private Sub CboMCPlus_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMCPlus.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboHMPlus_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboHMPlus.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboHMPlus_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboHMPlus.KeyDown
        If e.KeyCode = Keys.Enter Then TxtHMPlus.Focus()
    End Sub

    Private Sub CboHMPlus_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboHMPlus.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWasPlus_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasPlus.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtWasPlus_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasPlus.KeyDown
        If e.KeyCode = Keys.Enter Then CboMCPlus.Focus()
    End Sub

    Private Sub TxtWasPlus_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasPlus.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWasPlus_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtWasPlus.TextChanged

    End Sub

    Private Sub TxtHMPlus_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMPlus.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtHMPlus_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMPlus.KeyDown
        ' TxtHMPlus ends the plus-charge chain by moving to ChkMaster.
        If e.KeyCode = Keys.Enter Then ChkMaster.Focus()
    End Sub

    Private Sub TxtMCPlus_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCPlus.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMCPlus_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCPlus.KeyDown
        If e.KeyCode = Keys.Enter Then CboHMPlus.Focus()
    End Sub

    Private Sub TxtMCPlus_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCPlus.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMCPlus_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMCPlus.TextChanged

    End Sub

    Private Sub TxtHMPlus_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMPlus.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtHMPlus_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtHMPlus.TextChanged

    End Sub
    ''' <summary>
    ''' These handlers are named ChkNil but are wired to ChkStock's events, and Enter sends focus on
    ''' to CmdPlus.
    ''' </summary>
    Private Sub ChkNil_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkStock.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub ChkNil_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkStock.KeyDown
        If e.KeyCode = Keys.Enter Then CmdPlus.Focus()
    End Sub
    Private Sub ChkNil_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkStock.Leave
        ' ChkStock passes 2 to BackColorSk on Leave, where the other controls in this class pass
        ' 0.
        BackColorSk(sender, 2)
    End Sub
End Class
