Partial Class FrmSavNameWiseReport
    Inherits System.Windows.Forms.Form

    Friend WithEvents cusflx As System.Windows.Forms.ListView
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents FrameReport As System.Windows.Forms.Panel
    Friend WithEvents LstAll As System.Windows.Forms.ListView
    Friend WithEvents FrameMain As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents CmdHandMachineReport As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents CmdOk As System.Windows.Forms.Button
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents CboScheme As System.Windows.Forms.ListView
    Friend WithEvents CboBranch As System.Windows.Forms.ListView
    Friend WithEvents LstCell As System.Windows.Forms.ListView
    Friend WithEvents LstSavName As System.Windows.Forms.ListView
    Friend WithEvents LstSavNo As System.Windows.Forms.ListView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TxtPendingMonths As System.Windows.Forms.TextBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents chkSavings As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtPendTo As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents RadioAll As System.Windows.Forms.RadioButton
    Friend WithEvents RadioClosed As System.Windows.Forms.RadioButton
    Friend WithEvents RadioWithoutClosed As System.Windows.Forms.RadioButton
    Friend WithEvents TxtFont As System.Windows.Forms.TextBox
    Friend WithEvents TxtAmount As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents ChkAddress As System.Windows.Forms.CheckBox
    Friend WithEvents CboFilter As System.Windows.Forms.ComboBox
    Friend WithEvents ChkMaster As System.Windows.Forms.CheckBox
    Friend WithEvents LstMaster As System.Windows.Forms.ListView
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
