' Declares the form's buttons, grids, list views, filter boxes and print and file dialogs as
' WithEvents fields so handlers can attach with Handles clauses. Two handlers are added: one
' resets the window size whenever the form is activated, and the other passes the CboBank combo
' box to BackColorSk when it gains focus.
Partial Public Class FrmOutStandingsTransfer
    Inherits System.Windows.Forms.Form

    Public WithEvents CmdDelete As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents cmdMain As System.Windows.Forms.Button
    Friend WithEvents DataAll As System.Windows.Forms.DataGridView
    Friend WithEvents LstName As System.Windows.Forms.ListView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents LblTrans As System.Windows.Forms.Label
    Friend WithEvents TxtTDS As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents CboFilter As System.Windows.Forms.ComboBox
    Friend WithEvents TxtFilter As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TxtOthers As System.Windows.Forms.TextBox
    Friend WithEvents CboOthers As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    ''' <summary>
    ''' MsfSpecial and MsfView are C1FlexGrid grids from the C1 library, while DataAll is a standard
    ''' DataGridView.
    ''' </summary>
    Friend WithEvents MsfSpecial As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents ChkRecdBy As System.Windows.Forms.CheckBox
    Friend WithEvents MsfView As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TxtPartySearch As System.Windows.Forms.TextBox
    ''' <summary>
    ''' SKPrint1 and SKPrint are separate PrintDocument objects sharing one PrintDialog, and each
    ''' raises its own PrintPage events.
    ''' </summary>
    Friend WithEvents SKPrint1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents SKSaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents SKOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents TxtRecIssNo As System.Windows.Forms.TextBox
    Friend WithEvents FrameChit As System.Windows.Forms.GroupBox
    Friend WithEvents TxtSavNo As System.Windows.Forms.TextBox
    Friend WithEvents TxtChitTotNos As System.Windows.Forms.TextBox
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents LstChit As System.Windows.Forms.ListView
    Friend WithEvents TxtSlipNo As System.Windows.Forms.TextBox
    Friend WithEvents TxtChitTotAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents TxtChitCard As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents CboBranchTo As System.Windows.Forms.ComboBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents CboCollTo As System.Windows.Forms.ComboBox
    Friend WithEvents CboOrderNo As System.Windows.Forms.ComboBox
    Friend WithEvents Label23 As System.Windows.Forms.Label

    ''' <summary>
    ''' Activated fires every time focus returns to the form, so the size is forced back to 1020 by
    ''' 730 each time and any resize the user made in between is undone.
    ''' </summary>
    Private Sub FrmOutStandingsTransfer_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1020
        Me.Height = 730
        ' With KeyPreview on, key events reach the form's own handlers before the focused control
        ' receives them.
        Me.KeyPreview = True
    End Sub

    Private Sub CboBank_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBank.Enter
        ' The sender is the combo box that just received focus, and it is passed to BackColorSk
        ' together with the argument 1.
        BackColorSk(sender, 1)
    End Sub

End Class
