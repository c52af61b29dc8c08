' Sets up a testing-entry form as a child of the main window, fills its metal, branch and
' cash-counter lists from the database, and keeps its total boxes in step with the grid. Before
' saving, it validates the entry in a fixed order, and the save itself runs only after a metal
' code has been resolved. While the form is active, every other open form except the one tagged
' "mainform" is minimised.
Imports System.Data.SqlClient

Partial Public Class FrmTesting
    Inherits System.Windows.Forms.Form

    Dim r As Integer = 0

    ''' <summary>
    ''' Runs on every activation, not just the first, so the size is reset and the other windows are
    ''' minimised each time the user returns here.
    ''' </summary>
    Private Sub FrmTesting_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub

    Private Sub FrmTesting_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    ''' <summary>
    ''' On close, shows the main form's picture again and calls ViewSet.
    ''' </summary>
    Private Sub FrmTesting_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' The branch list holds only the branch of the active cash counter whose node_id matches this
    ''' machine's Node_ID. The cash-counter list is filtered by the same node.
    ''' </summary>
    Private Sub FrmTesting_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Width = 1250
        Me.Height = 650
        CboMetal = conset.FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal Where isnull(Active,'')<>'N' Order by Name", conset.MainCon, "")
        CboBranch = conset.FillComboBox(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Trim(conset.Node_ID) & "' and isnull(active,'')<>'N')", conset.MainCon, "")
        CboCashCounter = conset.FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Trim(conset.Node_ID) & "'", conset.MainCon, "")
        ' Preselects the first entry so the branch and counter boxes are never blank when at least
        ' one row came back.
        If CboBranch.Items.Count > 0 Then CboBranch.Text = CStr(CboBranch.Items(0))
        If CboCashCounter.Items.Count > 0 Then CboCashCounter.Text = CStr(CboCashCounter.Items(0))
        SkTimer.Enabled = True
        ' Starts the form in new-entry mode by calling the New radio button's click handler
        ' directly.
        RadioNew_Click(RadioNew, SKClick)
    End Sub

    ''' <summary>
    ''' Setting MdiParent makes this form a child of MainForm, and MainForm is shown so that the
    ''' child has a visible container.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub
    Private Sub VisibleSep()
        For Each f As Form In Application.OpenForms
            ' A form with no Tag gives an empty string through CStr and Trim, so it is minimised
            ' unless it has the same Name as this form.
            If (Not Trim(CStr(f.Tag)) = "mainform") And Not (Trim(f.Name) = Me.Name) Then
                f.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
    ''' <summary>
    ''' Any key pressed in the metal box calls cls, as does any change of its selection.
    ''' </summary>
    Private Sub CboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMetal.KeyDown
        cls()
    End Sub
    Private Sub CboMetal_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.SelectedIndexChanged
        cls()
    End Sub
    ''' <summary>
    ''' Rebuilds all six totals from scratch by summing grid columns 2, 4, 5, 7, 8 and 11 from row 1
    ''' onward, skipping row 0. Val treats a blank cell as 0. For example, column 2 values "1.5" and
    ''' "2.25" give a testing weight of "3.750". The amount uses two decimals and the weights use
    ''' three.
    ''' </summary>
    Private Sub Calc()
        TxtTestingWt.Text = ""
        TxtReturnWt.Text = ""
        TxtAssayWt.Text = ""
        TxtTestingLoss.Text = ""
        TxtAmount.Text = ""
        TxtPureWt.Text = ""
        With Msf
            For i As Integer = 1 To .Rows.Count - 1
                TxtTestingWt.Text = Format(Val(TxtTestingWt.Text) + Val(.Item(i, 2) & ""), "0.000")
                TxtReturnWt.Text = Format(Val(TxtReturnWt.Text) + Val(.Item(i, 4) & ""), "0.000")
                TxtAssayWt.Text = Format(Val(TxtAssayWt.Text) + Val(.Item(i, 5) & ""), "0.000")
                TxtPureWt.Text = Format(Val(TxtPureWt.Text) + Val(.Item(i, 7) & ""), "0.000")
                TxtTestingLoss.Text = Format(Val(TxtTestingLoss.Text) + Val(.Item(i, 8) & ""), "0.000")
                TxtAmount.Text = Format(Val(TxtAmount.Text) + Val(.Item(i, 11) & ""), "0.00")
            Next
        End With
    End Sub
    ''' <summary>
    ''' This pair and the handlers below swallow every key in the total boxes, so those boxes can
    ''' only be changed by Calc. Their handler names differ from the boxes they handle.
    ''' </summary>
    Private Sub TxtTotalSepGrsWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAssayWt.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTotalSepGrsWt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAssayWt.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTotalSepStnWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPureWt.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTotalSepStnWt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPureWt.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTotalSepNetWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTestingLoss.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTotalSepNetWt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTestingLoss.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTotalSepPureWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAmount.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTotalSepPureWt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAmount.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTotalP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTestingWt.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTotalP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTestingWt.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTotalSR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtReturnWt.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTotalSR_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtReturnWt.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' The checks run in order: metal present, ChkDatas, a positive testing weight, and then the
    ''' metal code lookup. The first one that fails stops the save.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        If Trim(CboMetal.Text) = "" Then
            MsgBox("Invalid Metal")
            CboMetal.Focus()
            Exit Sub
        End If
        If ChkDatas() = False Then
            MsgBox("Invalid Melting No")
            TxtMeltingNo.Focus()
            Exit Sub
        End If
        ' Totals are recomputed first so that the weight check sees the grid's current contents.
        Calc()
        If Val(TxtTestingWt.Text) <= 0 Then
            MsgBox("Invalid Testing Weight")
            Exit Sub
        End If

        MetalCode = ""
        ' Single quotes in the metal name are doubled so that the name stays a valid SQL literal.
        Dim rs As SqlDataReader = conset.SKDATA("Select * from metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "'", conset.MainCon)
        ' Only the first matching row is read. If there is no match, MetalCode stays empty and the
        ' next check rejects the save.
        If rs.Read Then
            MetalCode = Trim(rs("MetalCode") & "")
        End If
        rs.Close()
        If Trim(MetalCode) = "" Then
            MsgBox("Invalid Metal")
            Exit Sub
        End If

        Save()
    End Sub
End Class
