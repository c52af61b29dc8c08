Partial Class frmSavNewSavings
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtOper_Pass As System.Windows.Forms.TextBox
    Friend WithEvents TxtRecNo As System.Windows.Forms.TextBox
    Friend WithEvents PhotoPicture1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents cboAgent As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TxtHeight As System.Windows.Forms.TextBox
    Friend WithEvents TxtWidth As System.Windows.Forms.TextBox
    Friend WithEvents TxtLeft As System.Windows.Forms.TextBox
    Friend WithEvents TxtTop As System.Windows.Forms.TextBox
    Friend WithEvents cmdphotoprint As System.Windows.Forms.Button
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents RadioOnline As System.Windows.Forms.RadioButton
    Friend WithEvents RadioCredit As System.Windows.Forms.RadioButton
    Friend WithEvents RadioMO As System.Windows.Forms.RadioButton
    Friend WithEvents RadioDD As System.Windows.Forms.RadioButton
    Friend WithEvents DtpMaturity As System.Windows.Forms.DateTimePicker
    Friend WithEvents FrameColl As System.Windows.Forms.Panel
    Friend WithEvents TxtToDay As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents TxtFromDay As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents CboCollDay As System.Windows.Forms.ComboBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents RadioCheque As System.Windows.Forms.RadioButton
    Friend WithEvents RadioCash As System.Windows.Forms.RadioButton
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents TxtNo_Ins As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents CboSavNo As System.Windows.Forms.ComboBox
    Friend WithEvents TxtWeight As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label

End Class
