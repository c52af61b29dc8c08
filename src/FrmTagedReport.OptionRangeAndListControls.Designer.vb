Partial Class FrmTagedReport
    Inherits System.Windows.Forms.Form

    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents ChkSummary As System.Windows.Forms.CheckBox
    Friend WithEvents ChkHome As System.Windows.Forms.CheckBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox
    Friend WithEvents ChkRange As System.Windows.Forms.CheckBox
    Friend WithEvents ChkSizeWise As System.Windows.Forms.CheckBox
    Friend WithEvents MsfReport As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents MsfRange As C1.Win.C1FlexGrid.C1FlexGrid
    Public WithEvents TxtRange As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents ChkDesigner As System.Windows.Forms.CheckBox
    Friend WithEvents DtpAgeAnalize As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents TxtAge As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents RadioNonTaged As System.Windows.Forms.RadioButton
    Friend WithEvents RadioTaged As System.Windows.Forms.RadioButton
    Friend WithEvents RadioAllTag As System.Windows.Forms.RadioButton
    Friend WithEvents FrameHUID As System.Windows.Forms.Panel
    Friend WithEvents RadioWOHUID As System.Windows.Forms.RadioButton
    Friend WithEvents RadioHUID As System.Windows.Forms.RadioButton
    Friend WithEvents RadioHUIDAll As System.Windows.Forms.RadioButton
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents CboOrderNo As System.Windows.Forms.ComboBox
    Friend WithEvents CboBranch As System.Windows.Forms.ListView
    Friend WithEvents ChkPCDetails As System.Windows.Forms.CheckBox
    Friend WithEvents LstSubProName As System.Windows.Forms.ListView
    Friend WithEvents LstProName As System.Windows.Forms.ListView
    Friend WithEvents LstMetal As System.Windows.Forms.ListView
    Friend WithEvents LstProductGroup As System.Windows.Forms.ListView
    Friend WithEvents LstStockGroup As System.Windows.Forms.ListView
    Friend WithEvents Tbl1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Tbl2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents DtpTmpDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents LblOperator As System.Windows.Forms.Label
    Friend WithEvents PhotoPicture As System.Windows.Forms.PictureBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel

End Class
