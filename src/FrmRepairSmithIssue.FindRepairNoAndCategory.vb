' Event handlers for a staff-name lookup panel, a repair-number box and a category box on the
' repair issue form. Double-clicking the staff name opens a panel with an operator list, where
' Enter copies the chosen code back and Escape cancels. Enter on the repair number loads its
' products and moves focus into the product grid. On the category box, F1 loads the category list
' and Enter reloads the party list filtered by that category.
Imports ADODB
Partial Public Class FrmRepairSmithIssue
    Inherits System.Windows.Forms.Form

    Private Sub CboFind_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFind.Enter
        ' The focus handlers call BackColorSk with 1 on entry and 0 on leave.
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboFind_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboFind.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Escape Then
            ' Escape clears FindResult, so no earlier pick stays set.
            FindResult = ""
            PanelFind.Visible = False
            TxtStaffName.Focus()
        ElseIf e.KeyCode = Windows.Forms.Keys.Enter Then
            FindResult = CboFind.Text
            ' Takes the trimmed text after the first backtick, so "Name`Code" gives "Code". With
            ' no backtick, InStr returns 0 and Mid starts at 1, so the whole text is used.
            PanelFind.Visible = False : TxtStaffName.Text = Trim(Mid(CboFind.Text, InStr(CboFind.Text, "`") + 1))
            TxtStaffName.Focus()

        End If
    End Sub

    Private Sub CboFind_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFind.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub TxtStaffName_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TxtStaffName.MouseDoubleClick
        With PanelFind
            .Width = 380 : .Height = 200 : .Top = 96 : .Left = 332

            .Visible = True : .Refresh()
            ' The list is reloaded each time the panel opens, leaving out operators whose de or
            ' Retd is 'Y'.
            CboFind = FillComboBox(CboFind, "Select OperName Name,Oper_ShName code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' order by OperName", MainCon, "")
            CboFind.Focus()
        End With
    End Sub



    Private Sub TxtRepairNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRepairNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRepairNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRepairNo.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            ' A grid with 0 or 1 rows gets one more row, so the target row lies past row 0. For
            ' example, a count of 1 becomes 2 and row 1 is selected.
            If MsfSA.Rows.Count <= 1 Then
                MsfSA.Rows.Count = MsfSA.Rows.Count + 1
            End If
            MsfSA.Row = MsfSA.Rows.Count - 1

            MsfSA.Col = 1
            Call FillProduct(TxtRepairNo.Text)
            ' Row 1 is selected only if FillProduct added data rows.
            If MsfSaProduct.Rows.Count > 1 Then MsfSaProduct.Row = 1
            MsfSaProduct.Col = 2
            MsfSaProduct.Focus()

        End If
    End Sub



    Private Sub TxtRepairNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRepairNo.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub CboCategory_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Enter
        BackColorSk(sender, 1)
    End Sub



    Private Sub CboCategory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCategory.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            ' A blank category gives the unfiltered list. Single quotes are doubled so the typed
            ' text stays inside the SQL string literal.
            CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y'  and isnull(A.Metals,'') in('G','S','P','O','D')  " & IIf(Trim(CboCategory.Text) = "", "", " and isnull(B.Category,'')='" & Trim(CboCategory.Text).Replace("'", "''") & "'") & " Order By B.CusName", TranCon, "", 1)

            CmbParty.Focus()
        ElseIf e.KeyCode = Windows.Forms.Keys.F1 Then
            ' F1 lists distinct categories of non-deleted customers that have a non-deleted
            ' account head.
            CboCategory = FillComboBoxNormal(CboCategory, "Select Distinct Category Name from Customer where isnull(de,'')<>'Y' and CusCode in(Select CusCode from " & TRANDB & ".Dbo.AcHeadMaster where isnull(de,'')<>'Y') Order by Name", MainCon, "")

        End If
    End Sub

    Private Sub CboCategory_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboCategory_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.SelectedIndexChanged

    End Sub
End Class
