' Event handlers for the order-report form that drive the party picker, smith-issue date stamping
' and a cascading product filter. On F1 the party combo is reloaded from the account-head and
' customer tables, and each entry reads name, backtick, code. When SmithIssue is set, pressing
' Enter in the due-date picker checks the current grid row's order and stone line for an existing
' issue date and, if none is found, stamps the issue and due dates on both JewelOrderStone and
' JewelOrder. The product list's handler turns checked items in the metal, stock-group,
' product-group and product lists into an SQL IN clause and refills either the sub-product list
' (Enter) or the product list itself (F1).
Imports System.Data.SqlClient
Partial Public Class FrmOrderReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Highlights the combo through BackColorSk with flag 1 (Leave resets it with 0) and opens its
    ''' drop-down by sending F4 to the focused combo.
    ''' </summary>
    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        Call BackColorSk(sender, 1)
        SendKeys.Send("{F4}")
    End Sub
    ''' <summary>
    ''' Enter moves on to the from-date, Escape returns to the grid, and F1 reloads the party list
    ''' from the database.
    ''' </summary>
    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        Dim cuscode As Double = 0
        Dim cusname As String = ""
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            Msf.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            With CmbParty
                .Items.Clear()
                ' Lists customers that also have an account head, skipping rows flagged de='Y' in
                ' either table, sorted by name; the customer table is read from the database named
                ' in MAINDB.
                My.Forms.MainForm.StrSql = New SqlCommand("select B.CUSNAME,A.CusCode from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' Order By B.CusName", TranCon)
                ' Connection.State is a ConnectionState value whose Closed member is zero, so any
                ' non-closed state counts as true and the connection is closed before being
                ' reopened.
                If My.Forms.MainForm.StrSql.Connection.State Then My.Forms.MainForm.StrSql.Connection.Close()
                My.Forms.MainForm.StrSql.Connection.Open()
                My.Forms.MainForm.StrSql.ExecuteNonQuery()
                ' The reader is kept on MainForm.RSS, so it is shared with any other code that
                ' uses that member.
                My.Forms.MainForm.RSS = My.Forms.MainForm.StrSql.ExecuteReader
                r = 0

                While My.Forms.MainForm.RSS.Read
                    ' Each item is built as "NAME`CODE", and the text after the backtick is read
                    ' back as the code. For example, name " GOLD CO " with code 12 gives "GOLD
                    ' CO`12". A blank name gives an empty item with no code.
                    .Items.Add(IIf(Trim(My.Forms.MainForm.RSS("CusName") & "") = "", "", Trim(My.Forms.MainForm.RSS("CusName") & "") + "`" & IIf((My.Forms.MainForm.RSS("CusCode") & "") = "", "", My.Forms.MainForm.RSS("CusCode") & "")))
                    r = r + 1
                End While
                ' r counts the rows loaded; when there is at least one, the first party is
                ' preselected and the combo keeps focus.
                If r > 0 Then
                    .Text = .Items(0)
                    .Focus()
                Else
                    MsgBox("Party Name Empty")
                End If
            End With
        End If
    End Sub

    Private Sub CmbParty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbParty.KeyPress
        ' Forces every typed character to upper case before the combo receives it.
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub

    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        Call BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Only Enter does anything, and only while SmithIssue is true; the target is the order and
    ''' stone line in the grid's current row.
    ''' </summary>
    Private Sub DtpDueDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpDueDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            If SmithIssue = True Then
                Dim gridrow As C1.Win.C1FlexGrid.C1FlexGrid = Msf
                ' The order number is trimmed and its single quotes are doubled for the SQL
                ' literal. StoneLine goes through Val, so non-numeric text becomes 0. Only the
                ' first matching non-deleted row is examined.
                Dim RdrOrder As SqlDataReader = SKDATA("Select * from JewelOrder where OrderNo='" & Replace(Trim(gridrow.Item(gridrow.Row, "OrderNo")), "'", "''") & "' and isnull(de,'')<>'Y' and Stoneline=" & Val(gridrow.Item(gridrow.Row, "StoneLine")) & " ", TranCon)
                If RdrOrder.Read Then
                    ' An existing issue date on the order header is copied into the grid and
                    ' reported, and the handler stops without updating anything.
                    If Trim(RdrOrder("SIDate") & "") <> "" Then
                        Msf.Item(Msf.Row, "SIDate") = Format(RdrOrder("SIDate"), "dd/MMM/yyyy")
                        MsgBox("This Order Already Issued On " & Format(RdrOrder("SIDate"), "dd/MMM/yyyy"))
                        Exit Sub
                    End If
                End If
                ' Runs the same already-issued check against the stone table, so an issue date
                ' recorded in either table blocks the update.
                Dim RdrStone As SqlDataReader = SKDATA("Select * from JewelOrderStone where OrderNo='" & Replace(Trim(gridrow.Item(gridrow.Row, "OrderNo")), "'", "''") & "' and isnull(de,'')<>'Y' and Stoneline=" & Val(gridrow.Item(gridrow.Row, "StoneLine")) & " ", TranCon)
                If RdrStone.Read Then
                    If Trim(RdrStone("SIDate") & "") <> "" Then
                        Msf.Item(Msf.Row, "SIDate") = Format(RdrStone("SIDate"), "dd/MMM/yyyy")
                        MsgBox("This Order Already Issued On " & Format(RdrStone("SIDate"), "dd/MMM/yyyy"))
                        Exit Sub
                    End If
                End If
                ' The stone row is updated first, with dates formatted as dd/MMM/yyyy. The WHERE
                ' clause repeats the empty-SIDate condition, so a row that gained an issue date
                ' after the check above is not overwritten.
                If SKCREATE("Update JewelOrderStone Set SIDate='" & Format(DtpIssueDate.Value, "dd/MMM/yyyy") & "',SDueDate='" & Format(DtpDueDate.Value, "dd/MMM/yyyy") & "' where OrderNo='" & Replace(Trim(gridrow.Item(gridrow.Row, "OrderNo")), "'", "''") & "' and isnull(de,'')<>'Y' and Stoneline=" & Val(gridrow.Item(gridrow.Row, "StoneLine")) & " and isnull(SIDate,'')='' ", TranCon) = True Then
                    ' The header update runs only when the stone update reports success. If the
                    ' header update fails, the stone row that was already stamped is not reverted
                    ' by this code.
                    If SKCREATE("Update JewelOrder Set SIDate='" & Format(DtpIssueDate.Value, "dd/MMM/yyyy") & "',SDueDate='" & Format(DtpDueDate.Value, "dd/MMM/yyyy") & "' where OrderNo='" & Replace(Trim(gridrow.Item(gridrow.Row, "OrderNo")), "'", "''") & "' and isnull(de,'')<>'Y' and Stoneline=" & Val(gridrow.Item(gridrow.Row, "StoneLine")) & " and isnull(SIDate,'')='' ", TranCon) = True Then
                        ' Shows the new issue date in the grid so the row reads as issued without
                        ' a reload.
                        gridrow.Item(gridrow.Row, "SIDate") = Format(DtpIssueDate.Value, "dd/MMM/yyyy")
                        MsgBox("Smith Issue Success")
                        gridrow.Focus()
                    Else
                        MsgBox("Fail")
                    End If
                Else
                    MsgBox("Fail")
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Handles Enter on RadioWOSmithIssue by moving to the from-date picker.
    ''' </summary>
    Private Sub RadioSmith_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioWOSmithIssue.KeyDown
        If e.KeyCode = Keys.Enter Then DtpFrDate.Focus()
    End Sub
    ''' <summary>
    ''' Enlarges the list and widens its first column while it has focus.
    ''' </summary>
    Private Sub LstProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProName.Enter
        Call BackColorSk(sender, 1)
        LstProName.Height = 216
        LstProName.Columns(0).Width = 550
    End Sub
    ''' <summary>
    ''' Enter builds a filter and fills the sub-product list, Ctrl+A and Ctrl+R check or uncheck
    ''' every product (the ALL item included), and F1 reloads the product list from the higher-level
    ''' filters.
    ''' </summary>
    Private Sub LstProName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstProName.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim chitemcode, chitemname As String : chitemcode = "" : chitemname = ""
            ' Each filter list gets a column and an "ALL" item when it is empty, and ALL is
            ' checked when nothing is checked. This guarantees Items(0) exists for the tests
            ' below.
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
            ' The narrowest list with a specific choice decides the filter: products first, then
            ' product groups, then stock groups, then metals. A list counts as specific only when
            ' its ALL item at index 0 is unchecked. For example, with ALL checked for products and
            ' product groups but only two stock groups checked, the stock-group clause is used.
            ' When ALL is checked everywhere, no clause is added.
            If LstProName.Items(0).Checked = True Then
                If LstProductGroup.Items(0).Checked = True Then
                    If LstStockGroup.Items(0).Checked = True Then
                        If LstMetal.Items(0).Checked = True Then
                        Else
                            ' Starting at 1 skips the ALL item.
                            For i As Integer = 1 To LstMetal.Items.Count - 1
                                If LstMetal.Items(i).Checked = True Then
                                    If Trim(chitemcode) <> "" Then chitemcode = chitemcode & ","
                                    ' The code is the text after the first backtick, quoted and
                                    ' comma-joined. For example, "GOLD`G1" has the backtick at
                                    ' position 5, Mid starts at 6, and this appends 'G1'.
                                    chitemcode = chitemcode & "'" & Replace(Trim(Mid(LstMetal.Items(i).Text, InStr(Trim(LstMetal.Items(i).Text), "`") + 1)), "'", "''") & "'"
                                End If
                            Next
                            ' Stops with a message instead of emitting an empty IN list, which
                            ' would make the SQL invalid.
                            If Trim(chitemcode) = "" Then MsgBox("Please Select Any Metal") : Exit Sub
                            ' Metal codes reach products through Metal, StockType, StockGroup and
                            ' ProductGroup, keeping only stock and product groups not marked
                            ' inactive.
                            chitemcode = " and isnull(P.ProductGroupCode,0) in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where isnull(Active,'')<>'N' and StockGroupCode in(Select StockGroupCode from StockGroup where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType where Metal_Code in(select Metal_Code from Metal where MetalCode in(" & Trim(chitemcode) & "))))) "
                        End If
                    Else
                        For i As Integer = 1 To LstStockGroup.Items.Count - 1
                            If LstStockGroup.Items(i).Checked = True Then
                                If Trim(chitemcode) <> "" Then chitemcode = chitemcode & ","
                                chitemcode = chitemcode & "'" & Replace(Trim(Mid(LstStockGroup.Items(i).Text, InStr(Trim(LstStockGroup.Items(i).Text), "`") + 1)), "'", "''") & "'"
                            End If
                        Next
                        If Trim(chitemcode) = "" Then MsgBox("Please Select Any Stock Group") : Exit Sub
                        ' Unlike the metal path, this subquery does not check the Active flag on
                        ' product groups.
                        chitemcode = " and isnull(P.ProductGroupCode,0) in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode in(" & Trim(chitemcode) & ")) "
                    End If
                Else
                    For i As Integer = 1 To LstProductGroup.Items.Count - 1
                        If LstProductGroup.Items(i).Checked = True Then
                            If Trim(chitemcode) <> "" Then chitemcode = chitemcode & ","
                            chitemcode = chitemcode & "'" & Replace(Trim(Mid(LstProductGroup.Items(i).Text, InStr(Trim(LstProductGroup.Items(i).Text), "`") + 1)), "'", "''") & "'"
                        End If
                    Next
                    If Trim(chitemcode) = "" Then MsgBox("Please Select Any Product Group") : Exit Sub
                    chitemcode = " and isnull(P.ProductGroupCode,0) in(" & Trim(chitemcode) & ") "
                End If
            Else
                For i As Integer = 1 To LstProName.Items.Count - 1
                    If LstProName.Items(i).Checked = True Then
                        If Trim(chitemcode) <> "" Then chitemcode = chitemcode & ","
                        ' Product codes are numeric: Val turns "RING`15" into 15, which is
                        ' appended unquoted.
                        chitemcode = chitemcode & Val(Trim(Mid(LstProName.Items(i).Text, InStr(Trim(LstProName.Items(i).Text), "`") + 1)))
                    End If
                Next
                If Trim(chitemcode) = "" Then MsgBox("Please Select Any Product") : Exit Sub
                chitemcode = " and isnull(P.Procode,0) in(" & Trim(chitemcode) & ") "
            End If
            ' chitemname now holds the finished clause, or nothing when everything was ALL.
            chitemname = chitemname & chitemcode
            chitemcode = ""

            ' Selects sub-products of active products. Productfilter, a form-level string, is
            ' appended unchanged after the built clause.
            StrStr = "select SubProName Name,SubCode Code from SubProduct S inner join Product P on P.Procode=S.ProCode where isnull(S.active,'')<>'N' and isnull(P.active,'')<>'N' "
            StrStr = StrStr & chitemname & Productfilter
            StrStr = StrStr & " order by SubProName"
            ' The filled list is assigned back to LstSubProName, and focus moves there for the
            ' next selection step.
            LstSubProName = FillListView(LstSubProName, 220, StrStr, MainCon, "ALL")
            LstSubProName.Focus()
        ElseIf e.KeyCode = Keys.A AndAlso e.Modifiers = Keys.Control Then
            With LstProName
                For i As Integer = 0 To .Items.Count - 1
                    .Items(i).Checked = True
                Next
            End With
        ElseIf e.KeyCode = Keys.R AndAlso e.Modifiers = Keys.Control Then
            With LstProName
                For i As Integer = 0 To .Items.Count - 1
                    .Items(i).Checked = False
                Next
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 runs the same cascade without the product level, because the product list itself
            ' is being rebuilt and its current checks are discarded.
            Dim chitemcode, chitemname As String : chitemcode = "" : chitemname = ""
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
            If LstProductGroup.Items(0).Checked = True Then
                If LstStockGroup.Items(0).Checked = True Then
                    If LstMetal.Items(0).Checked = True Then
                    Else
                        For i As Integer = 1 To LstMetal.Items.Count - 1
                            If LstMetal.Items(i).Checked = True Then
                                If Trim(chitemcode) <> "" Then chitemcode = chitemcode & ","
                                chitemcode = chitemcode & "'" & Replace(Trim(Mid(LstMetal.Items(i).Text, InStr(Trim(LstMetal.Items(i).Text), "`") + 1)), "'", "''") & "'"
                            End If
                        Next
                        If Trim(chitemcode) = "" Then MsgBox("Please Select Any Metal") : Exit Sub
                        chitemcode = " and isnull(P.ProductGroupCode,0) in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where isnull(Active,'')<>'N' and StockGroupCode in(Select StockGroupCode from StockGroup where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType where Metal_Code in(select Metal_Code from Metal where MetalCode in(" & Trim(chitemcode) & "))))) "
                    End If
                Else
                    For i As Integer = 1 To LstStockGroup.Items.Count - 1
                        If LstStockGroup.Items(i).Checked = True Then
                            If Trim(chitemcode) <> "" Then chitemcode = chitemcode & ","
                            chitemcode = chitemcode & "'" & Replace(Trim(Mid(LstStockGroup.Items(i).Text, InStr(Trim(LstStockGroup.Items(i).Text), "`") + 1)), "'", "''") & "'"
                        End If
                    Next
                    If Trim(chitemcode) = "" Then MsgBox("Please Select Any Stock Group") : Exit Sub
                    chitemcode = " and isnull(P.ProductGroupCode,0) in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode in(" & Trim(chitemcode) & ")) "
                End If
            Else
                For i As Integer = 1 To LstProductGroup.Items.Count - 1
                    If LstProductGroup.Items(i).Checked = True Then
                        If Trim(chitemcode) <> "" Then chitemcode = chitemcode & ","
                        chitemcode = chitemcode & "'" & Replace(Trim(Mid(LstProductGroup.Items(i).Text, InStr(Trim(LstProductGroup.Items(i).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(chitemcode) = "" Then MsgBox("Please Select Any Product Group") : Exit Sub
                chitemcode = " and isnull(P.ProductGroupCode,0) in(" & Trim(chitemcode) & ") "
            End If
            ' Here Productfilter is folded into the clause before the query is built, whereas the
            ' Enter path appends it separately.
            chitemname = chitemname & chitemcode & Productfilter
            chitemcode = ""

            ' Refills the product list, ordered by the Name alias, with "ALL" passed to
            ' FillListView as for the sub-product list.
            LstProName = FillListView(LstProName, 220, "select ProName Name,Procode Code from Product P where isnull(active,'')<>'N' " & chitemname & " order by Name", MainCon, "ALL")
        End If
    End Sub
End Class
