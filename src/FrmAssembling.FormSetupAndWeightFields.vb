' Sets up the assembling screen as an MDI child of MainForm, fills its metal, branch and cash
' counter lists from the database, and reloads the party list whenever the metal changes. Each
' time the form is activated it resizes itself and minimizes the other open windows. Calc clears
' eight summary text boxes, then totals quantity and weight columns from four grids into them.
' Some text boxes reject all keystrokes, so they only show values set in code. Closing brings
' MainForm's picture and view back, and may reopen lot closing.
Imports C1.Win.C1FlexGrid

Partial Public Class FrmAssembling
    Inherits System.Windows.Forms.Form

    Private r As Integer = 0

    ''' <summary>
    ''' Activated fires every time the form regains focus, so the size is reset and the other
    ''' windows are minimized again on each return.
    ''' </summary>
    Private Sub FrmAssembling_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        Me.WindowState = FormWindowState.Normal
        Call VisibleSep()
    End Sub

    Private Sub FrmAssembling_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' When this screen was opened from lot closing, closing it returns the user there through
        ' that menu item's handler.
        If RetformID = "LOTCLOSING" Then
            MainForm.MnuLotClosing_Click(MainForm.MnuLotClosing, SKClick)
        End If
    End Sub

    ''' <summary>
    ''' FormClosing runs before FormClosed, so MainForm's picture and view are restored before the
    ''' lot-closing handler can run.
    ''' </summary>
    Private Sub FrmAssembling_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub

    Private Sub FrmAssembling_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650
        ' Only metal names are loaded; the first letter of the chosen name later filters the party
        ' list.
        CboMetal = FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal Order by Name", MainCon, "")
        ' Limited to the branch of this node's active cash counter; single quotes in Node_ID are
        ' doubled so the value stays inside the SQL literal.
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_ID), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
        ' The node's own branch gets Sno 0 and every other active branch gets Sno 1, so ordering
        ' by Sno puts the local branch at item 0, which becomes the default below.
        CboBranchS = FillComboBox(CboBranchS, "select Branch Name,BranchCode Code,0 Sno from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_ID), "'", "''") & "' and isnull(active,'')<>'N') union " & _
         "select Branch Name,BranchCode Code,1 Sno from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode not in(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_ID), "'", "''") & "' and isnull(active,'')<>'N') Order by Sno", MainCon, "")
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_ID), "'", "''") & "'", MainCon, "")
        ' A default is picked only when the query returned rows, so an empty list leaves the text
        ' blank.
        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items(0)
        End If
        If CboCashCounter.Items.Count > 0 Then
            CboCashCounter.Text = CboCashCounter.Items(0)
        End If
        If CboBranchS.Items.Count > 0 Then
            CboBranchS.Text = CboBranchS.Items(0)
        End If
        SkTimer.Enabled = True
        ' PerformClick raises RadioNew's Click handler as if the user had chosen it, running its
        ' setup during load.
        RadioNew.PerformClick()
    End Sub

    ''' <summary>
    ''' Setting MdiParent requires MainForm to be an MDI container; MainForm is shown so the child
    ''' has a visible parent.
    ''' </summary>
    Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub VisibleSep()
        Dim frm As Form
        For Each frm In Application.OpenForms
            ' Skips the form tagged "mainform" and any form sharing this form's Name, minimizing
            ' all the others.
            If Not Trim(frm.Tag) = "mainform" And Not Trim(frm.Name) = Me.Name Then
                frm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub

    Private Sub CboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMetal.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            ' Example: metal "Gold" filters AcHeadMaster rows to Metals = 'G'; deleted rows (de =
            ' 'Y') in either table are excluded.
            CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'')='" & Replace(Mid(Trim(CboMetal.Text), 1, 1), "'", "''") & "' Order By B.CusName", tranCon, "", 1)
            CmbParty.Focus()
            Call cls()
        End If
    End Sub

    Private Sub CboMetal_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.SelectedIndexChanged
        Call cls()
        CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'')='" & Replace(Mid(Trim(CboMetal.Text), 1, 1), "'", "''") & "' Order By B.CusName", tranCon, "", 1)
    End Sub

    Private Sub Calc()
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim l As Integer
        ' All totals are cleared first so each call sums from zero rather than adding onto earlier
        ' results.
        TxtTransferQty.Text = ""
        TxtTransferWeight.Text = ""
        TxtTagWt.Text = ""
        TxtNonTagQty.Text = ""
        TxtNonTagWt.Text = ""
        TxtOldQty.Text = ""
        TxtOldWt.Text = ""
        TxtTagQty.Text = ""

        With MsfOldItem
            For i = 1 To .Rows.Count - 1
                If i = 1 Then
                    TxtOldQty.Text = Val(TxtOldQty.Text) + Val(.Rows(i).Item(13) & "")
                    TxtOldWt.Text = Val(TxtOldWt.Text) + Val(.Rows(i).Item(5) & "")
                End If
            Next
        End With

        ' Loops start at row 1, skipping row 0; Val on the cell text joined with "" turns empty or
        ' null cells into 0.
        With MsfTransfer
            For j = 1 To .Rows.Count - 1
                TxtTransferQty.Text = Val(TxtTransferQty.Text) + Val(.Rows(j).Item(3) & "")
                TxtTransferWeight.Text = Val(TxtTransferWeight.Text) + Val(.Rows(j).Item(2) & "")
            Next
        End With

        With MsfTaged
            For k = 1 To .Rows.Count - 1
                ' Only rows flagged "Y" in column 1 count, in any letter case; column 4 is summed
                ' as quantity and column 5 as weight.
                If UCase(Trim(.Rows(k).Item(1) & "")) = "Y" Then
                    TxtTagQty.Text = Val(.Rows(k).Item(4) & "") + Val(TxtTagQty.Text)
                    TxtTagWt.Text = Val(.Rows(k).Item(5) & "") + Val(TxtTagWt.Text)
                End If
            Next
        End With

        With MsfNonTaged
            For l = 1 To .Rows.Count - 1
                ' A row counts only when its column 4 weight is positive, so a row with a quantity
                ' but zero weight adds nothing to either total.
                If Val(Trim(.Rows(l).Item(4) & "")) > 0 Then
                    TxtNonTagWt.Text = Val(.Rows(l).Item(4) & "") + Val(TxtNonTagWt.Text)
                    TxtNonTagQty.Text = Val(.Rows(l).Item(3) & "") + Val(TxtNonTagQty.Text)
                End If
            Next
        End With
    End Sub


    ''' <summary>
    ''' Handling both KeyDown and KeyPress keeps typed keys from reaching the box, so its value
    ''' comes only from code.
    ''' </summary>
    Private Sub TxtOldWeight_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOldWeight.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtOldWeight_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtOldWeight.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtOldWeight_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtOldWeight.TextChanged

    End Sub

    ''' <summary>
    ''' TxtMeltable blocks typing the same way, so it only shows values set in code.
    ''' </summary>
    Private Sub TxtMeltable_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMeltable.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtMeltable_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMeltable.KeyPress
        e.Handled = True
    End Sub

End Class
