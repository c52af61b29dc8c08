' Declares the controls of a Windows Forms window as fields and handles two of its events. Each
' time the form is activated it resets its size to 1020 by 730 and turns on key preview. When the
' combo box CboBank gains focus, it passes that control and the value 1 to BackColorSk.
Partial Public Class FrmSuperMarketOutStanding
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The controls are declared WithEvents so that procedures can attach to their events through
    ''' Handles clauses, as the two handlers below do.
    ''' </summary>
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
    Friend WithEvents MsfSpecial As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents ChkRecdBy As System.Windows.Forms.CheckBox
    Friend WithEvents MsfView As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TxtPartySearch As System.Windows.Forms.TextBox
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
    Friend WithEvents TxtCardDet As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label

    Private Sub FrmSuperMarketOutStanding_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' This handler runs on every activation, not only the first, so any size the user gave the
        ' window is replaced with 1020 by 730 whenever the form becomes active again.
        Me.Width = 1020
        Me.Height = 730
        ' With KeyPreview on, the form receives key events before the focused control does, so
        ' form-level key handlers can act on them first.
        KeyPreview = True
    End Sub

    ''' <summary>
    ''' Enter fires when the combo box gets focus by mouse or keyboard. The sender is that combo
    ''' box, and it is passed on unchanged with 1 as the second argument.
    ''' </summary>
    Private Sub CboBank_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBank.Enter
        BackColorSk(sender, 1)
    End Sub

End Class
