' Colours the TDS box and the category combo while they have focus, by calling BackColorSk with 1
' on entry and 0 on leaving. Enter in the TDS box prepares the entry grids and moves the user to
' the amount grid. Enter in the category combo reloads the party list for that category and the
' chosen metal, then focuses the party combo.
Imports C1.Win.C1FlexGrid

Partial Public Class FrmSmithIssue
    Inherits System.Windows.Forms.Form

    Private Sub MsfSeperate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfSeperate.Click

    End Sub

    Private Sub TxtTDS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTDS.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTDS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTDS.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A grid holding just one row gets a second row, which becomes current, so the amount
            ' entry that follows has a row to edit; grids that already have more rows are left
            ' untouched.
            If MsfSeperate.Rows.Count = 1 Then MsfSeperate.Rows.Count += 1 : MsfSeperate.Row = MsfSeperate.Rows.Count - 1
            If MsfAmount.Rows.Count = 1 Then MsfAmount.Rows.Count += 1 : MsfAmount.Row = MsfAmount.Rows.Count - 1
            If MsfTagNonTag.Rows.Count = 1 Then MsfTagNonTag.Rows.Count += 1 : MsfTagNonTag.Row = MsfTagNonTag.Rows.Count - 1
            ' Index 2 is the third tab page; switching to it before focusing makes MsfAmount
            ' visible to receive the focus.
            TabControl1.SelectedIndex = 2 : MsfAmount.Focus()
        End If
    End Sub

    Private Sub TxtTDS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTDS.Leave
        BackColorSk(sender, 0)

    End Sub
    Private Sub CboCategory_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboCategory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCategory.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The category filter is added only when the trimmed category text is not blank.
            ' Single quotes in the category and metal names are doubled so they stay inside the
            ' SQL string literals. The metal code is the first one whose name matches.
            CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' " & IIf(Trim(CboCategory.Text) = "", "", " and isnull(B.Category,'')='" & Replace(Trim(CboCategory.Text), "'", "''") & "'") & " and isnull(A.Metals,'')=(Select Top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') Order By B.CusName", TranCon, "", 1)
            CmbParty.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 lists distinct categories of undeleted customers that also have an undeleted
            ' account head in the transaction database.
            CboCategory = FillComboBoxNormal(CboCategory, "Select Distinct Category Name from Customer where isnull(de,'')<>'Y' and CusCode in(Select CusCode from " & TRANDB & ".Dbo.AcHeadMaster where isnull(de,'')<>'Y') Order by Name", MainCon, "")
        End If
    End Sub
    Private Sub CboCategory_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboCategory_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.SelectedIndexChanged

    End Sub

    Private Sub MsfAmount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfAmount.Click

    End Sub
    Private Sub MsfAmount_KeyDownEdit(ByVal sender As Object, ByVal e As KeyEditEventArgs) Handles MsfAmount.KeyDownEdit
        ' Key code 13 is Enter, so pressing Enter while editing a cell runs the grid's KeyDown
        ' handling, passing E1 instead of e.
        If e.KeyCode = 13 Then Call MsfAmount_KeyDown(MsfAmount, E1)
    End Sub


End Class
