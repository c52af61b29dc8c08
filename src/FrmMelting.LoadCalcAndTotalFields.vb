' Records a melting entry: on load it fills the metal, branch and cash-counter lists for this node
' and simulates a click on RadioNew, and activating it minimises the other open forms. Calc sums
' the barcode grid columns and the selected separating rows into the total boxes, then derives the
' melted weight. Save first checks the metal, reruns Calc, requires a positive melted weight and
' looks up MetalCode, and only then calls Save. The total boxes block all typing, so their text
' changes only through Calc.
Partial Public Class FrmMelting
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every activation resets the size and restores the window, so a minimised or resized form
    ''' comes back at 1250 by 650.
    ''' </summary>
    Private Sub FrmMelting_Activated(sender As System.Object, e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub

    Private Sub FrmMelting_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    End Sub

    ''' <summary>
    ''' Shows MainForm.Picture1 again and calls ViewSet as this form closes.
    ''' </summary>
    Private Sub FrmMelting_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub

    Private Sub FrmMelting_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650
        CboMetal = conset.FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal Order by Name", MainCon, "")
        ' Only the branch that owns this node's active cash counter is listed; quotes in Node_ID
        ' are doubled before it goes into the query text.
        CboBranch = conset.FillComboBox(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_ID), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
        CboCashCounter = conset.FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_ID), "'", "''") & "'", MainCon, "")

        ' The first entry is preselected only when the list has any; an empty list leaves the box
        ' blank.
        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items(0)
        End If

        If CboCashCounter.Items.Count > 0 Then
            CboCashCounter.Text = CboCashCounter.Items(0)
        End If
        SkTimer.Enabled = True
        RadioNew.PerformClick()
    End Sub

    Dim r As Integer = 0

    ''' <summary>
    ''' Making MainForm the MDI parent and showing it means this form always opens as a child inside
    ''' MainForm.
    ''' </summary>
    Public Sub New()
        ''' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.MdiParent = MainForm
        MainForm.Show()

        ''' Add any initialization after the InitializeComponent() call.
    End Sub
    ''' <summary>
    ''' A form stays open only if its trimmed Tag is "mainform" or its Name matches this form's
    ''' Name, so other instances of FrmMelting are also kept.
    ''' </summary>
    Private Sub VisibleSep()

        For Each Frm As Form In Application.OpenForms
            If Not Trim(Frm.Tag) = "mainform" And Not Trim(Frm.Name) = Me.Name Then
                Frm.WindowState = FormWindowState.Minimized
            End If
        Next

    End Sub


    ''' <summary>
    ''' Any key pressed in the metal box, or any change of metal, calls cls.
    ''' </summary>
    Private Sub CboMetal_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles CboMetal.KeyDown
        Call cls()
    End Sub

    Private Sub CboMetal_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CboMetal.SelectedIndexChanged
        Call cls()
    End Sub
    Private Sub Calc()
        TxtTotalSepGrsWt.Text = ""
        TxtTotalSepNetWt.Text = ""
        TxtTotalSepPureWt.Text = ""
        TxtTotalSepStnWt.Text = ""
        TxtMeltables.Text = ""

        ' Summing starts at row 1, so row 0 of MsfBarCode is never counted. Val reads a blank cell
        ' as 0. Columns 2, 3, 4 and 6 feed gross, stone, net and pure.
        For i = 1 To MsfBarCode.Rows.Count - 1

            TxtTotalSepGrsWt.Text = Format(Val(TxtTotalSepGrsWt.Text) + Val(MsfBarCode.Item(i, 2) & ""), "0.000")
            TxtTotalSepStnWt.Text = Format(Val(TxtTotalSepStnWt.Text) + Val(MsfBarCode.Item(i, 3) & ""), "0.000")
            TxtTotalSepNetWt.Text = Format(Val(TxtTotalSepNetWt.Text) + Val(MsfBarCode.Item(i, 4) & ""), "0.000")
            TxtTotalSepPureWt.Text = Format(Val(TxtTotalSepPureWt.Text) + Val(MsfBarCode.Item(i, 6) & ""), "0.000")
        Next

        For i = 1 To MsfSeperating.Rows.Count - 1
            ' Only rows whose trimmed Sele is "Y", in any case, add their Weight. TxtTotalP is
            ' written only inside this test, so with no selected row it keeps its earlier text.
            If UCase(Trim(MsfSeperating.Item(i, "Sele") & "")) = "Y" Then
                TxtMeltables.Text = Format((Val(TxtMeltables.Text) + Val(MsfSeperating.Item(i, "Weight") & "")), "0.000")
                TxtTotalP.Text = TxtMeltables.Text
            End If
        Next

        ' The barcode gross total is added to the selected weight. For example, selected weights
        ' of 4.5 plus barcode gross 5.250 and 3.000 give 4.5 + 8.25 = 12.75. This sum is not
        ' formatted, so it can show fewer than three decimals.
        TxtMeltables.Text = Val(TxtMeltables.Text) + Val(TxtTotalSepGrsWt.Text)

        ' Melted equals meltable minus wastage, loss and old weight, where an empty box counts as
        ' 0. TxtOldWeight keeps the weight the user entered. For example, 12.75 -
        ' (0.300 + 0.050) = 12.400.
        TxtMelted.Text = Format(Val(TxtMeltables.Text) - Val(Val(TxtWastage.Text) + Val(TxtLoss.Text) + Val(TxtOldWeight.Text)), "0.000")
    End Sub

    ''' <summary>
    ''' Despite the name, these handlers are bound to TxtMeltables, and together they block every
    ''' keystroke so only Calc sets that box.
    ''' </summary>
    Private Sub TxtOldWeight_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMeltables.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtOldWeight_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMeltables.KeyPress
        e.Handled = True
    End Sub


    Private Sub TxtOldWeight_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtMeltables.TextChanged
    End Sub


    Private Sub TxtLoss_Enter(sender As Object, e As System.EventArgs) Handles TxtLoss.Enter
    End Sub


    ''' <summary>
    ''' Bound to TxtLoss: pressing Enter moves the focus to TxtOldItem.
    ''' </summary>
    Private Sub TxtMeltable_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtLoss.KeyDown
        If e.KeyCode = Keys.Enter Then TxtOldItem.Focus()
    End Sub

    Private Sub TxtMeltable_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtLoss.KeyPress

    End Sub

    ''' <summary>
    ''' Setting Handled in both KeyDown and KeyPress makes each total box read-only to the keyboard.
    ''' </summary>
    Private Sub TxtTotalP_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtTotalP.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTotalP_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotalP.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTotalSepGrsWt_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtTotalSepGrsWt.KeyDown
        e.Handled = True

    End Sub

    Private Sub TxtTotalSepGrsWt_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotalSepGrsWt.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTotalSepNetWt_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtTotalSepNetWt.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTotalSepNetWt_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotalSepNetWt.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTotalSepPureWt_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtTotalSepPureWt.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTotalSepPureWt_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotalSepPureWt.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTotalSepStnWt_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtTotalSepStnWt.KeyDown
        e.Handled = True

    End Sub

    Private Sub TxtTotalSepStnWt_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotalSepStnWt.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTotalSR_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtTotalSR.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTotalSR_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotalSR.KeyPress
        e.Handled = True
    End Sub

    Private Sub cmdSave_Click(sender As System.Object, e As System.EventArgs) Handles cmdSave.Click
        If Trim(CboMetal.Text) = "" Then
            MsgBox("Invalid Metal")
            CboMetal.Focus()
            Exit Sub
        End If

        ' Calc runs again before the check, so the melted weight being tested reflects the current
        ' grid and boxes, not earlier values.
        Call Calc()

        If Val(TxtMelted.Text) <= 0 Then
            MsgBox("Invalid Meltable Weight")

            Exit Sub
        End If



        ' MetalCode is cleared first, so a code left over from an earlier save cannot pass the
        ' blank check when the lookup finds no row.
        MetalCode = ""
        Dim RsTemp As SqlClient.SqlDataReader
        RsTemp = conset.SKDATA("Select * from metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "'", MainCon)
        If RsTemp.Read Then
            MetalCode = Trim(RsTemp("MetalCode") & "")
        End If
        ' The reader is closed before Save runs, whether or not a row was found.
        RsTemp.Close()
        If Trim(MetalCode) = "" Then
            MsgBox("Invalid Metal")

            Exit Sub
        End If
        Call Save()
    End Sub

End Class
