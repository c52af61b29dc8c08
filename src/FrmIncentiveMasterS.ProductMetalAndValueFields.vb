' Handles keyboard and focus events for the incentive master form's cascading filter lists, its
' type and value entry boxes, and its grid of saved rows. Enter in the metal list narrows the
' stock group list. Enter or F1 in the product list turns the metal, stock group, product group
' and product selections into a SQL filter, then refills the sub-product list or the product list
' itself. Each list keeps an ALL entry at index 0 that stands for no filter at that level. Enter
' moves from the type box to the value box, and from there calls Save. Delete marks a grid row
' deleted in IncentiveMaster, and HoConChk reopens the two head connections and reports success
' through HoCon.
Partial Public Class FrmIncentiveMasterS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter builds the sub-product list from the selections, F1 rebuilds this product list, and
    ''' Ctrl+A or Ctrl+R check or uncheck every item, ALL included.
    ''' </summary>
    Private Sub LstProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstProduct.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim Pc As String, Pr As String
            Pc = "" : Pr = ""
            ' Each of the four lists is first made safe to read at index 0. An empty list gets a
            ' column and an ALL item, and a list with nothing checked gets ALL checked, so no
            ' selection means no filter at that level.
            With LstMetal
                If .Items.Count <= 0 Then
                    .Columns.Add("", 125, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then
                    .Items(0).Checked = True
                End If
            End With
            With LstStockGroup
                If .Items.Count <= 0 Then
                    .Columns.Add("", 220, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then
                    .Items(0).Checked = True
                End If
            End With
            With LstProductGroup
                If .Items.Count <= 0 Then
                    .Columns.Add("", 220, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then
                    .Items(0).Checked = True
                End If
            End With
            With LstProduct
                If .Items.Count <= 0 Then
                    .Columns.Add("", 220, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then
                    .Items(0).Checked = True
                End If
            End With
            ' Only the most specific level with ALL unchecked is used: product codes win over
            ' product groups, which win over stock groups, which win over metals. If ALL is
            ' checked at every level, Pc stays empty and no filter is added.
            If LstProduct.Items(0).Checked = True Then
                If LstProductGroup.Items(0).Checked = True Then
                    If LstStockGroup.Items(0).Checked = True Then
                        If LstMetal.Items(0).Checked = True Then
                        Else
                            ' Index 0 is ALL, so the loop starts at 1. Each checked item adds the
                            ' text after its backtick, with single quotes doubled for a SQL
                            ' literal. For example, Gold`G1 gives InStr 5 and Mid from 6, so 'G1'.
                            ' With no backtick, InStr returns 0 and the whole text is used.
                            For i As Integer = 1 To LstMetal.Items.Count - 1
                                If LstMetal.Items(i).Checked = True Then
                                    If Trim(Pc) <> "" Then Pc = Pc & ","
                                    Pc = Pc & "'" & Replace(Trim(Mid(LstMetal.Items(i).Text, InStr(Trim(LstMetal.Items(i).Text), "`") + 1)), "'", "''") & "'"
                                End If
                            Next
                            ' ALL is unchecked but no other item is checked, so the handler stops
                            ' instead of querying with an empty IN list.
                            If Trim(Pc) = "" Then MsgBox("Please Select Any Metal") : Exit Sub
                            ' Metal codes reach product groups through nested lookups: Metal to
                            ' StockType, StockType to active StockGroup, and StockGroup to active
                            ' ProductGroup in the MAINDB database.
                            Pc = " and isnull(P.ProductGroupCode,0) in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where isnull(Active,'')<>'N' and StockGroupCode in(Select StockGroupCode from StockGroup where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType where Metal_Code in(select Metal_Code from Metal where MetalCode in(" & Trim(Pc) & "))))) "
                        End If
                    Else
                        For i As Integer = 1 To LstStockGroup.Items.Count - 1
                            If LstStockGroup.Items(i).Checked = True Then
                                If Trim(Pc) <> "" Then Pc = Pc & ","
                                Pc = Pc & "'" & Replace(Trim(Mid(LstStockGroup.Items(i).Text, InStr(Trim(LstStockGroup.Items(i).Text), "`") + 1)), "'", "''") & "'"
                            End If
                        Next
                        If Trim(Pc) = "" Then MsgBox("Please Select Any Stock Group") : Exit Sub
                        Pc = " and isnull(P.ProductGroupCode,0) in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode in(" & Trim(Pc) & ")) "
                    End If
                Else
                    For i As Integer = 1 To LstProductGroup.Items.Count - 1
                        If LstProductGroup.Items(i).Checked = True Then
                            If Trim(Pc) <> "" Then Pc = Pc & ","
                            Pc = Pc & "'" & Replace(Trim(Mid(LstProductGroup.Items(i).Text, InStr(Trim(LstProductGroup.Items(i).Text), "`") + 1)), "'", "''") & "'"
                        End If
                    Next
                    If Trim(Pc) = "" Then MsgBox("Please Select Any Product Group") : Exit Sub
                    Pc = " and isnull(P.ProductGroupCode,0) in(" & Trim(Pc) & ") "
                End If
            Else
                For i As Integer = 1 To LstProduct.Items.Count - 1
                    If LstProduct.Items(i).Checked = True Then
                        If Trim(Pc) <> "" Then Pc = Pc & ","
                        ' Product codes go in unquoted as numbers. Val takes the leading number of
                        ' the text after the backtick, so Ring`105 gives 105, and non-numeric text
                        ' gives 0.
                        Pc = Pc & Val(Trim(Mid(LstProduct.Items(i).Text, InStr(Trim(LstProduct.Items(i).Text), "`") + 1)))
                    End If
                Next
                If Trim(Pc) = "" Then MsgBox("Please Select Any Product") : Exit Sub
                Pc = " and isnull(P.Procode,0) in(" & Trim(Pc) & ") "
            End If

            Pc = Pc & Pr
            Pr = ""

            ' Only active sub-products of active products are listed. Pc, which is empty or starts
            ' with " and", and then ProductfilterP are appended before the ORDER BY.
            StrStr = "select SubProName Name,SubCode Code from SubProduct S inner join Product P on P.Procode=S.ProCode where isnull(S.active,'')<>'N' and isnull(P.active,'')<>'N' "
            StrStr = StrStr & Pc & ProductfilterP
            StrStr = StrStr & " order by SubProName"
            ' The list that FillListView returns replaces LstSubProduct and takes focus,
            ' continuing the cascade one level down.
            LstSubProduct = FillListView(LstSubProduct, 220, StrStr, MainCon, "ALL")
            LstSubProduct.Focus()
        ElseIf e.KeyCode = Keys.A AndAlso e.Modifiers = Keys.Control Then
            With LstProduct
                ' Checking ALL together with other items still means no product filter, because
                ' Enter tests index 0 first.
                For i As Integer = 0 To .Items.Count - 1
                    .Items(i).Checked = True
                Next
            End With
        ElseIf e.KeyCode = Keys.R AndAlso e.Modifiers = Keys.Control Then
            With LstProduct
                For i As Integer = 0 To .Items.Count - 1
                    .Items(i).Checked = False
                Next
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 repeats the filter logic one level higher, using product groups, then stock
            ' groups, then metals, to refill the product list itself. LstProduct is not prepared
            ' here because it is the list being rebuilt.
            Dim P As String, M As String
            P = "" : M = ""
            With LstMetal
                If .Items.Count <= 0 Then
                    .Columns.Add("", 125, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then
                    .Items(0).Checked = True
                End If
            End With
            With LstStockGroup
                If .Items.Count <= 0 Then
                    .Columns.Add("", 220, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then
                    .Items(0).Checked = True
                End If
            End With
            With LstProductGroup
                If .Items.Count <= 0 Then
                    .Columns.Add("", 220, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then
                    .Items(0).Checked = True
                End If
            End With
            If LstProductGroup.Items(0).Checked = True Then
                If LstStockGroup.Items(0).Checked = True Then
                    If LstMetal.Items(0).Checked = True Then
                    Else
                        For i As Integer = 1 To LstMetal.Items.Count - 1
                            If LstMetal.Items(i).Checked = True Then
                                If Trim(M) <> "" Then M = M & ","
                                M = M & "'" & Replace(Trim(Mid(LstMetal.Items(i).Text, InStr(Trim(LstMetal.Items(i).Text), "`") + 1)), "'", "''") & "'"
                            End If
                        Next
                        If Trim(M) = "" Then MsgBox("Please Select Any Metal") : Exit Sub
                        M = " and isnull(P.ProductGroupCode,0) in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where isnull(Active,'')<>'N' and StockGroupCode in(Select StockGroupCode from StockGroup where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType where Metal_Code in(select Metal_Code from Metal where MetalCode in(" & Trim(M) & "))))) "
                    End If
                Else
                    For i As Integer = 1 To LstStockGroup.Items.Count - 1
                        If LstStockGroup.Items(i).Checked = True Then
                            If Trim(M) <> "" Then M = M & ","
                            M = M & "'" & Replace(Trim(Mid(LstStockGroup.Items(i).Text, InStr(Trim(LstStockGroup.Items(i).Text), "`") + 1)), "'", "''") & "'"
                        End If
                    Next
                    If Trim(M) = "" Then MsgBox("Please Select Any Stock Group") : Exit Sub
                    M = " and isnull(P.ProductGroupCode,0) in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode in(" & Trim(M) & ")) "
                End If
            Else
                For i As Integer = 1 To LstProductGroup.Items.Count - 1
                    If LstProductGroup.Items(i).Checked = True Then
                        If Trim(M) <> "" Then M = M & ","
                        M = M & "'" & Replace(Trim(Mid(LstProductGroup.Items(i).Text, InStr(Trim(LstProductGroup.Items(i).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(M) = "" Then MsgBox("Please Select Any Product Group") : Exit Sub
                M = " and isnull(P.ProductGroupCode,0) in(" & Trim(M) & ") "
            End If
            ' Productfilter is appended here, while the sub-product query uses ProductfilterP.
            ' Both follow a Product table aliased as P.
            P = P & M & Productfilter
            M = ""
            LstProduct = FillListView(LstProduct, 220, "select ProName Name,Procode Code from Product P where isnull(active,'')<>'N' " & P & " order by Name", MainCon, "ALL")
        End If
    End Sub
    ''' <summary>
    ''' Leave handlers pass 0 and Enter handlers pass 1 to BackColorSk for the same control, marking
    ''' focus on and off.
    ''' </summary>
    Private Sub LstProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProduct.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        With Msf
            If e.KeyCode = Keys.Delete Then
                ' The default button is No, so pressing Enter on the prompt cancels. The question
                ' is asked before checking whether the row has a record number.
                If MsgBox("Are You Confirm Delete", vbCritical + vbYesNo + vbDefaultButton2, "R.Anand") = vbNo Then Exit Sub
                ' Rows whose Rno is blank or not positive are never sent to the database, since
                ' Val of a blank gives 0.
                If Val(Trim(.Item(.Row, "Rno") & "")) <= 0 Then Exit Sub
                ' The row is soft-deleted: de='Y' is stored with the user code, the date as
                ' dd/MMM/yyyy and the time as hour:minute:second without zero padding, for example
                ' 9:5:7. The grid row is removed only when SKCREATE returns True, so on failure it
                ' stays visible.
                If SKCREATE("Update IncentiveMaster set de='Y',destaff='" & Replace(Trim(frmSKSUNMAIN.lblusercode.Text), "'", "''") & "',dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where rno=" & Val(Trim(.Item(.Row, "Rno") & "")) & "", MainCon) = True Then
                    .Rows.Remove(.Row)
                Else
                    MsgBox("Fail Kindly Retry")
                End If
            End If
        End With
    End Sub
    Private Sub LstMetal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstMetal.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter filters the stock group list by the checked metals, F1 loads the metal list, and
    ''' Ctrl+A or Ctrl+R check or uncheck all items.
    ''' </summary>
    Private Sub LstMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstMetal.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim P As String, M As String
            P = "" : M = ""
            With LstMetal
                If .Items.Count <= 0 Then
                    .Columns.Add("", 125, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then
                    .Items(0).Checked = True
                End If
            End With

            ' With ALL checked, M stays empty, so every active stock group is listed.
            If LstMetal.Items(0).Checked = True Then
            Else
                For i As Integer = 1 To LstMetal.Items.Count - 1
                    If LstMetal.Items(i).Checked = True Then
                        If Trim(M) <> "" Then M = M & ","
                        M = M & "'" & Replace(Trim(Mid(LstMetal.Items(i).Text, InStr(Trim(LstMetal.Items(i).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(M) = "" Then MsgBox("Please Select Any Metal") : Exit Sub
                ' Here the metal codes filter StockGroup directly by its StockTypeCode, one lookup
                ' shorter than the product-level queries.
                M = " and stocktypecode in(select StockTypeCode from StockType where Metal_Code in(select Metal_Code from Metal where MetalCode in(" & Trim(M) & "))) "
            End If
            P = M
            LstStockGroup = FillListView(LstStockGroup, 220, "select StockGroup Name,StockGroupCode Code from StockGroup where isnull(active,'')<>'N' " & P & " order by Name", MainCon, "ALL")
            LstStockGroup.Focus()
        ElseIf e.KeyCode = Keys.A AndAlso e.Modifiers = Keys.Control Then
            With LstMetal
                For i As Integer = 0 To .Items.Count - 1
                    .Items(i).Checked = True
                Next
            End With
        ElseIf e.KeyCode = Keys.R AndAlso e.Modifiers = Keys.Control Then
            With LstMetal
                For i As Integer = 0 To .Items.Count - 1
                    .Items(i).Checked = False
                Next
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 loads all active metals, sorted by name, with a 550-wide column.
            LstMetal = FillListView(LstMetal, 550, "select MetalName Name,MetalCode Code from Metal where isnull(active,'')<>'N' order by Name", MainCon, "ALL")
        End If
    End Sub
    Private Sub LstMetal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstMetal.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub LstMetal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstMetal.SelectedIndexChanged

    End Sub

    Private Sub LstStockGroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstStockGroup.SelectedIndexChanged

    End Sub

    Private Sub LstProduct_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstProduct.SelectedIndexChanged

    End Sub

    Private Sub CboType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboType.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboType.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter from the type box only requires some text; the text is not checked against the
            ' box's items.
            If Trim(CboType.Text) = "" Then MsgBox("Invalid Type") : Exit Sub
            TxtValue.Focus()
        End If
    End Sub
    Private Sub CboType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboType.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboType.SelectedIndexChanged

    End Sub
    Private Sub TxtValue_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValue.Enter
        ' Selecting the whole value on entry lets new typing replace the old amount.
        BackColorSk(sender, 1) : TxtValue.SelectionStart = 0 : TxtValue.SelectionLength = Len(TxtValue.Text)
    End Sub
    Private Sub TxtValue_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtValue.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Val reads the leading number, so a blank, non-numeric text or 0 is rejected, while
            ' negative values pass. The type is rechecked because leaving CboType by other means
            ' skips its Enter check.
            If Val(TxtValue.Text) = 0 Then MsgBox("Invalid Amount") : Exit Sub
            If Trim(CboType.Text) = "" Then MsgBox("Invalid Type") : Exit Sub
            Save()
        End If
    End Sub
    Private Sub TxtValue_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValue.Leave
        BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' HoCon is cleared first and set True only after both connections reopen. Any failure jumps to
    ''' ErrHand, shows the error and leaves HoCon False. The tran connection is tried only once the
    ''' main one has opened.
    ''' </summary>
    Private Sub HoConChk()
        On Error GoTo ErrHand
        HoCon = False
        ' A State other than 0 (Closed) means the connection is in use, so it is closed before its
        ' ConnectionString is replaced and it is reopened.
        If HeadMainCon.State <> 0 Then HeadMainCon.Close()
        HeadMainCon.ConnectionString = HeadMainStr : HeadMainCon.Open()
        If HeadTranCon.State <> 0 Then HeadTranCon.Close()
        HeadTranCon.ConnectionString = HeadTranStr : HeadTranCon.Open()
        HoCon = True
        Exit Sub
ErrHand:
        MsgBox(Err.Description)
    End Sub
End Class
