' Drives keyboard entry and focus highlighting for the incentive master's limit fields and its
' cascading filter lists. Enter events paint the focused control aqua through BackColorSk, and
' Leave events paint it white again. The Enter key moves focus along a fixed field order. The
' filter lists form a chain of metal, stock group, product group, product and sub-product, where
' row 0 of each list is "ALL". Enter or F1 on a list reads the checked rows of the lists above it,
' builds SQL IN clauses from them and reloads a list through FillListView. A timer ends the
' application once MainForm's from-date is later than its to-date.
Imports System.ComponentModel

Partial Public Class FrmIncentiveMasterS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' On Enter, the max weight is set to the max pieces times the to-weight, formatted to three
    ''' decimals. For example, 4 pieces with a to-weight of 2.5 gives "10.000". Val turns blank or
    ''' non-numeric text into 0, so such input yields "0.000" and raises no error.
    ''' </summary>
    Private Sub TxtMaxDPcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMaxDPcs.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtMaxDWt.Text = Format(Val(Val(TxtMaxDPcs.Text) * Val(TxtToWt.Text)), "0.000")
            TxtMaxDWt.Focus()
        End If
    End Sub

    ''' <summary>
    ''' One shared Enter handler highlights many fields. Each of these fields has a matching Leave
    ''' handler in this class that restores white.
    ''' </summary>
    Private Sub TxtMinAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMinAmt.Enter, LstBranch.Enter, TxtFrWt.Enter, TxtToWt.Enter, TxtMaxDPcs.Enter, TxtMaxDWt.Enter, TxtMaxPcs.Enter, TxtMaxWt.Enter, TxtMinDWt.Enter, TxtMinDpcs.Enter, TxtMinWt.Enter, TxtRange.Enter, TxtSmith.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter goes from the minimum amount straight to max pieces, following the form's fixed entry
    ''' order.
    ''' </summary>
    Private Sub TxtMinAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMinAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtMaxPcs.Focus()
        End If
    End Sub

    Private Sub TxtMaxAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMaxAmt.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter goes from the maximum amount to the smith field.
    ''' </summary>
    Private Sub TxtMaxAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMaxAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtSmith.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The list grows to 123 pixels while it has focus, so several tag types can be seen and
    ''' checked. The Leave handler shrinks it back to one row.
    ''' </summary>
    Private Sub LstTagType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstTagType.Enter
        BackColorSk(sender, 1)
        LstTagType.Height = 123
    End Sub

    Private Sub LstTagType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstTagType.KeyDown
        If e.KeyCode = Keys.Enter Then
            LstDesigner.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the tag types with the query shown. Rows whose active flag is 'N' are
            ' left out, and a null flag is read as '' so those rows stay. The returned list
            ' replaces LstTagType.
            LstTagType = FillCheckedListBox(LstTagType, "select Type Name,TagTypecode Code from TagType where isnull(active,'')<>'N' order by Type", MainCon, "ALL")
        End If
    End Sub

    Private Sub LstTagType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstTagType.Leave
        BackColorSk(sender, 0)
        LstTagType.Height = 21
    End Sub

    Private Sub LstTagType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstTagType.SelectedIndexChanged

    End Sub

    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' The dates are checked on every tick. The timer is disabled before the message box so
        ' later ticks cannot stack more boxes while the first is still open. End then stops the
        ' whole application at once.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    ''' <summary>
    ''' Exit leaves the form open. It minimizes the form, makes MainForm's picture visible again and
    ''' lets MainForm.ViewSet refresh the main view.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' Str receives the control itself, usually the event sender, and backcolor is set on it
    ''' through late binding, so any control with a BackColor property works. Pattern 1 gives the
    ''' aqua focus colour, and every other value gives white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub LstAdd_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstAdd.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub LstAdd_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstAdd.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtFrWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrWt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMaxAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMaxAmt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMaxDPcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMaxDPcs.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMaxPcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMaxPcs.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' One shared Leave handler restores white for several fields and lists, including
    ''' LstSubProduct, whose Enter handler is separate.
    ''' </summary>
    Private Sub TxtMinAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMinAmt.Leave, LstBranch.Leave, LstSubProduct.Leave, TxtMaxDWt.Leave, TxtMaxWt.Leave, TxtRange.Leave, TxtToWt.Leave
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

    ''' <summary>
    ''' Enter on the product group list builds one filter from the metal, stock group and product
    ''' group selections and loads matching products into LstProduct. Ctrl+A and Ctrl+R check or
    ''' clear every row. F1 reloads the product group list itself.
    ''' </summary>
    Private Sub LstProductGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstProductGroup.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim StrMetal As String = "", StrList As String = ""
            ' A list that has never been loaded gets one column and a single "ALL" row, so
            ' Items(0) exists before it is read below. If nothing is checked, ALL is checked, and
            ' that level then adds no filter.
            With LstMetal
                If .Items.Count <= 0 Then
                    .Columns.Add("", 125, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With
            With LstStockGroup
                If .Items.Count <= 0 Then
                    .Columns.Add("", 220, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With
            With LstProductGroup
                If .Items.Count <= 0 Then
                    .Columns.Add("", 220, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With
            'Metal
            If LstMetal.Items(0).Checked = True Then
            Else
                ' The loop starts at 1 to skip the "ALL" row.
                For I = 1 To LstMetal.Items.Count - 1
                    If LstMetal.Items(I).Checked = True Then
                        If Trim(StrList) <> "" Then StrList += ","
                        ' The code is the text after the first backtick, trimmed, with single
                        ' quotes doubled and the whole value quoted. For example, "Gold `G1"
                        ' becomes 'G1'. If there is no backtick, InStr returns 0 and the whole
                        ' trimmed text is used.
                        StrList += "'" & Replace(Trim(Mid(LstMetal.Items(I).Text, InStr(Trim(LstMetal.Items(I).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                ' This is reached when ALL was unchecked and no other metal is checked. The
                ' handler warns and exits without loading products.
                If Trim(StrList) = "" Then
                    MsgBox("Please Select Any Metal") : Exit Sub
                End If
                ' Metal codes are resolved down the chain Metal, StockType, StockGroup and
                ' ProductGroup in the database named by MAINDB. Inactive stock groups and product
                ' groups are left out along the way.
                StrList = " and ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where isnull(Active,'')<>'N' and StockGroupCode in(Select StockGroupCode from StockGroup where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType where Metal_Code in(select Metal_Code from Metal where MetalCode in(" & Trim(StrList) & "))))) "
            End If
            ' Each level's clause is appended to StrMetal, and StrList is cleared for the next
            ' level. The clauses are joined with AND, so a product must match every level that has
            ' specific rows checked.
            StrMetal += StrList : StrList = ""

            'StockGroup
            If LstStockGroup.Items(0).Checked = True Then
            Else
                For I = 1 To LstStockGroup.Items.Count - 1
                    If LstStockGroup.Items(I).Checked = True Then
                        If Trim(StrList) <> "" Then StrList += ","
                        StrList += "'" & Replace(Trim(Mid(LstStockGroup.Items(I).Text, InStr(Trim(LstStockGroup.Items(I).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(StrList) = "" Then
                    MsgBox("Please Select Any Stock Group") : Exit Sub
                End If

                ' The stock group level filters product groups by the checked stock group codes.
                ' Unlike the metal clause, it applies no Active check to ProductGroup.
                StrList = " and ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode in(" & Trim(StrList) & ")) "
            End If
            StrMetal += StrList : StrList = ""

            'ProductGroup
            If LstProductGroup.Items(0).Checked = True Then
            Else
                For I = 1 To LstProductGroup.Items.Count - 1
                    If LstProductGroup.Items(I).Checked = True Then
                        If Trim(StrList) <> "" Then StrList += ","
                        StrList += "'" & Replace(Trim(Mid(LstProductGroup.Items(I).Text, InStr(Trim(LstProductGroup.Items(I).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(StrList) = "" Then
                    MsgBox("Please Select Any Product Group") : Exit Sub
                End If
                ' At the product group level, the checked codes are compared directly with the
                ' product's ProductGroupCode.
                StrList = " and ProductGroupCode in(" & Trim(StrList) & ") "
            End If
            StrMetal += StrList : StrList = ""

            ' The product list is rebuilt from active products that match all the clauses, ordered
            ' by name. The returned list replaces LstProduct before focus moves to it.
            LstProduct = FillListView(LstProduct, 220, "select ProName Name,Procode Code from Product where isnull(active,'')<>'N' " & StrMetal & " order by Name", MainCon, "ALL")
            LstProduct.Focus()
        ElseIf e.KeyCode = Keys.A AndAlso e.Modifiers = Keys.Control Then
            With LstProductGroup
                For I As Integer = 0 To .Items.Count - 1
                    .Items(I).Checked = True
                Next
            End With
        ElseIf e.KeyCode = Keys.R AndAlso e.Modifiers = Keys.Control Then
            With LstProductGroup
                For I As Integer = 0 To .Items.Count - 1
                    .Items(I).Checked = False
                Next
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the product group list using only the metal and stock group selections.
            ' Its own checked rows are not used as a filter.
            Dim StrMetal As String = "", StrList As String = ""
            With LstMetal
                If .Items.Count <= 0 Then
                    .Columns.Add("", 125, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With
            With LstStockGroup
                If .Items.Count <= 0 Then
                    .Columns.Add("", 220, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With
            'Metal
            If LstMetal.Items(0).Checked = True Then
            Else
                For I = 1 To LstMetal.Items.Count - 1
                    If LstMetal.Items(I).Checked = True Then
                        If Trim(StrList) <> "" Then StrList += ","
                        StrList += "'" & Replace(Trim(Mid(LstMetal.Items(I).Text, InStr(Trim(LstMetal.Items(I).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(StrList) = "" Then
                    MsgBox("Please Select Any Metal") : Exit Sub
                End If
                ' ProductGroup is queried directly here, so the metal chain ends at StockGroupCode
                ' and does not wrap it in a ProductGroup subquery.
                StrList = " and StockGroupCode in(Select StockGroupCode from StockGroup where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType where Metal_Code in(select Metal_Code from Metal where MetalCode in(" & Trim(StrList) & ")))) "
            End If
            StrMetal += StrList : StrList = ""

            'StockGroup
            If LstStockGroup.Items(0).Checked = True Then
            Else
                For I = 1 To LstStockGroup.Items.Count - 1
                    If LstStockGroup.Items(I).Checked = True Then
                        If Trim(StrList) <> "" Then StrList += ","
                        StrList += "'" & Replace(Trim(Mid(LstStockGroup.Items(I).Text, InStr(Trim(LstStockGroup.Items(I).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(StrList) = "" Then
                    MsgBox("Please Select Any Stock Group") : Exit Sub
                End If

                ' The checked stock group codes filter product groups directly.
                StrList = " and StockGroupCode in(" & Trim(StrList) & ") "
            End If
            StrMetal += StrList : StrList = ""

            ' The rebuilt list replaces LstProductGroup. Focus stays on it, so the user can check
            ' groups and then press Enter to load products.
            LstProductGroup = FillListView(LstProductGroup, 220, "select ProductGroup Name,ProductGroupcode Code from ProductGroup where isnull(active,'')<>'N' " & StrMetal & " order by Name", MainCon, "ALL")
        End If
    End Sub

    Private Sub LstProductGroup_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProductGroup.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub LstSubProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSubProduct.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves on to CboType. Ctrl+A and Ctrl+R check or clear every sub-product. F1 reloads
    ''' the sub-products from the selections in the four lists above.
    ''' </summary>
    Private Sub LstSubProduct_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstSubProduct.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboType.Focus()
        ElseIf e.KeyCode = Keys.A AndAlso e.Modifiers = Keys.Control Then
            With LstSubProduct
                For I As Integer = 0 To .Items.Count - 1
                    .Items(I).Checked = True
                Next
            End With
        ElseIf e.KeyCode = Keys.R AndAlso e.Modifiers = Keys.Control Then
            With LstSubProduct
                For I As Integer = 0 To .Items.Count - 1
                    .Items(I).Checked = False
                Next
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            Dim StrMetal As String = "", StrList As String = ""
            With LstMetal
                If .Items.Count <= 0 Then
                    .Columns.Add("", 125, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With
            With LstStockGroup
                If .Items.Count <= 0 Then
                    .Columns.Add("", 220, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With
            With LstProductGroup
                If .Items.Count <= 0 Then
                    .Columns.Add("", 220, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With
            ' The product list is set up like the others, so row 0 is safe to read even if
            ' products were never loaded.
            With LstProduct
                If .Items.Count <= 0 Then
                    .Columns.Add("", 220, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With

            ' Only the lowest level with specific rows checked is used, and the levels are tested
            ' from product upward. For example, with metal G1 and product group G5 both checked,
            ' only the product group clause applies and the metal choice is ignored.
            If LstProduct.Items(0).Checked = True Then
                If LstProductGroup.Items(0).Checked = True Then
                    If LstStockGroup.Items(0).Checked = True Then
                        If LstMetal.Items(0).Checked = True Then
                        Else
                            For I = 1 To LstMetal.Items.Count - 1
                                If LstMetal.Items(I).Checked = True Then
                                    If Trim(StrList) <> "" Then StrList += ","
                                    StrList += "'" & Replace(Trim(Mid(LstMetal.Items(I).Text, InStr(Trim(LstMetal.Items(I).Text), "`") + 1)), "'", "''") & "'"
                                End If
                            Next
                            If Trim(StrList) = "" Then
                                MsgBox("Please Select Any Metal") : Exit Sub
                            End If
                            ' Product columns are prefixed with P because the query joins
                            ' SubProduct with Product. A null ProductGroupCode becomes 0 before
                            ' the IN test.
                            StrList = " and isnull(P.ProductGroupCode,0) in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where isnull(Active,'')<>'N' and StockGroupCode in(Select StockGroupCode from StockGroup where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType where Metal_Code in(select Metal_Code from Metal where MetalCode in(" & Trim(StrList) & "))))) "
                        End If
                    Else
                        For I = 1 To LstStockGroup.Items.Count - 1
                            If LstStockGroup.Items(I).Checked = True Then
                                If Trim(StrList) <> "" Then StrList += ","
                                StrList += "'" & Replace(Trim(Mid(LstStockGroup.Items(I).Text, InStr(Trim(LstStockGroup.Items(I).Text), "`") + 1)), "'", "''") & "'"
                            End If
                        Next
                        If Trim(StrList) = "" Then
                            MsgBox("Please Select Any Stock Group") : Exit Sub
                        End If
                        StrList = " and isnull(P.ProductGroupCode,0) in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode in(" & Trim(StrList) & ")) "
                    End If
                Else
                    For I = 1 To LstProductGroup.Items.Count - 1
                        If LstProductGroup.Items(I).Checked = True Then
                            If Trim(StrList) <> "" Then StrList += ","
                            StrList += "'" & Replace(Trim(Mid(LstProductGroup.Items(I).Text, InStr(Trim(LstProductGroup.Items(I).Text), "`") + 1)), "'", "''") & "'"
                        End If
                    Next
                    If Trim(StrList) = "" Then
                        MsgBox("Please Select Any Product Group") : Exit Sub
                    End If
                    StrList = " and isnull(P.ProductGroupCode,0) in(" & Trim(StrList) & ") "
                End If
            Else
                ' Product rows carry numeric codes, so no quotes are added. Val of the text after
                ' the backtick is used, and non-numeric text becomes 0.
                For I = 1 To LstProduct.Items.Count - 1
                    If LstProduct.Items(I).Checked = True Then
                        If Trim(StrList) <> "" Then StrList += ","
                        StrList &= Val(Trim(Mid(LstProduct.Items(I).Text, InStr(Trim(LstProduct.Items(I).Text), "`") + 1)))
                    End If
                Next
                If Trim(StrList) = "" Then
                    MsgBox("Please Select Any Product") : Exit Sub
                End If
                ' The checked product codes filter the Procode of the joined Product row.
                StrList = " and isnull(P.Procode,0) in(" & Trim(StrList) & ") "
            End If
            StrMetal += StrList : StrList = ""
            ' StrStr is overwritten with a join of SubProduct and Product in which both rows must
            ' be active.
            StrStr = "select SubProName Name,SubCode Code from SubProduct S inner join Product P on P.Procode=S.ProCode where isnull(S.active,'')<>'N' and isnull(P.active,'')<>'N' "
            ' ProductfilterP is added after the level clause exactly as it stands, so whatever it
            ' holds also narrows the sub-products.
            StrStr += StrMetal + ProductfilterP
            StrStr += " order by SubProName"
            ' The returned list replaces LstSubProduct. Its items are ordered by sub-product name
            ' with "ALL" passed in as the lead row.
            LstSubProduct = FillListView(LstSubProduct, 220, StrStr, MainCon, "ALL")

        End If

    End Sub
End Class
