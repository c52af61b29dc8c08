' Event handlers for the repair receipt form's lookup fields. Double-clicking the staff name box
' shows PanelFind with a combo of operators, and Escape or Enter in that combo closes the panel
' and sets FindResult. Enter in the repair number box loads products into MsfSaProduct and focuses
' it. Enter in the category box loads the party combo filtered by category. Each field calls
' BackColorSk with 1 on entry and 0 on leave.
Imports System
Imports System.Data.OleDb
Imports System.Drawing.Graphics
Imports System.Drawing.Color

Partial Public Class FrmRepairSmithReceipt
    Inherits System.Windows.Forms.Form

    Private Sub CboFind_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFind.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboFind_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboFind.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape cancels the lookup: FindResult is emptied and TxtStaffName keeps its current
            ' text.
            FindResult = ""
            PanelFind.Visible = False
            TxtStaffName.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            FindResult = CboFind.Text
            PanelFind.Visible = False
            ' Keeps only the text after the first backtick, so "ABC ` X1" gives "X1"; with no
            ' backtick InStr returns 0 and the whole text is used.
            TxtStaffName.Text = Trim(Mid(CboFind.Text, InStr(CboFind.Text, "`") + 1))
            TxtStaffName.Focus()
        End If
    End Sub

    Private Sub CboFind_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFind.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtStaffName_MouseDoubleClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles TxtStaffName.MouseDoubleClick
        With PanelFind
            .Width = 380
            .Height = 200
            .Top = 96
            .Left = 332
            .Visible = True
            .Refresh()
            ' Lists operators whose de and Retd flags are both not 'Y', in name order, after the
            ' panel is placed and shown.
            CboFind = FillComboBox(CboFind, "Select OperName Name,Oper_ShName code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' order by OperName", MainCon, "")
            CboFind.Focus()
        End With
    End Sub

    Private Sub TxtRepairNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRepairNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRepairNo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRepairNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Grows the grid only when it has at most one row, so a count of 1 becomes 2 and Row
            ' below becomes 1.
            If MsfSA.Rows.Count <= 1 Then MsfSA.Rows.Count = MsfSA.Rows.Count + 1
            MsfSA.Row = MsfSA.Rows.Count - 1
            MsfSA.Col = 1

            FillProduct(TxtRepairNo.Text)

            ' Row 1 is selected only when a product row exists; Col 2 is set either way.
            If MsfSaProduct.Rows.Count > 1 Then MsfSaProduct.Row = 1
            MsfSaProduct.Col = 2
            MsfSaProduct.Focus()
        End If
    End Sub

    Private Sub TxtRepairNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRepairNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRepairNo_MouseDoubleClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles TxtRepairNo.MouseDoubleClick


    End Sub

    Private Sub CboCategory_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboCategory_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCategory.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Single quotes in the category are doubled for the SQL literal, and a blank category
            ' drops the filter. Parties are limited to Metals G, S, P, O or D, and customer names
            ' are joined in from MAINDB.
            CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y'  and isnull(A.Metals,'') in('G','S','P','O','D')  " & IIf(Trim(CboCategory.Text) = "", "", " and isnull(B.Category,'')='" & Replace(Trim(CboCategory.Text), "'", "''") & "'") & " Order By B.CusName", TranCon, "", 1)
            CmbParty.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 refills the category list with distinct categories of customers that have an
            ' active AcHeadMaster row in TRANDB.
            CboCategory = FillComboBoxNormal(CboCategory, "Select Distinct Category Name from Customer where isnull(de,'')<>'Y' and CusCode in(Select CusCode from " & TRANDB & ".Dbo.AcHeadMaster where isnull(de,'')<>'Y') Order by Name", MainCon, "")
        End If
    End Sub

    Private Sub CboCategory_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
