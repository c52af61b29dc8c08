Partial Class frmSavTransaction
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents CboBankOld As System.Windows.Forms.ComboBox
    Friend WithEvents TxtBankcharges As System.Windows.Forms.TextBox
    Friend WithEvents LinklblTxtFileImport As System.Windows.Forms.LinkLabel
    Friend WithEvents PanelFind As System.Windows.Forms.Panel
    Friend WithEvents CboFind As System.Windows.Forms.ComboBox
    Friend WithEvents LinklblHandExport As System.Windows.Forms.LinkLabel
    Friend WithEvents LinklblHandImport As System.Windows.Forms.LinkLabel
    Friend WithEvents LinklblPwdClear As System.Windows.Forms.LinkLabel
    Friend WithEvents LstView As System.Windows.Forms.ListView
    Public WithEvents cmdtxtfileimport As System.Windows.Forms.Button
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents DtpChDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtChDDNo As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents RadioOnline As System.Windows.Forms.RadioButton
    Friend WithEvents RadioCredit As System.Windows.Forms.RadioButton
    Friend WithEvents RadioMO As System.Windows.Forms.RadioButton
    Friend WithEvents RadioDD As System.Windows.Forms.RadioButton
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents RadioCheque As System.Windows.Forms.RadioButton
    Friend WithEvents RadioCash As System.Windows.Forms.RadioButton
    Public WithEvents cmdPwdClear As System.Windows.Forms.Button
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents TxtTotNos As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TxtTotAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents TxtAutoUpdatedNo As System.Windows.Forms.TextBox
    Friend WithEvents LstAutoUpdate As System.Windows.Forms.ListBox
    Friend WithEvents SKSaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents PanelAutoUpdate As System.Windows.Forms.Panel
    Friend WithEvents LblProcessing As System.Windows.Forms.Label
    Friend WithEvents TxtTotAmount As System.Windows.Forms.TextBox
    Friend WithEvents TxtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotWeight As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
