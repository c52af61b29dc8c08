Partial Class FrmTagedPlusReport
    Inherits System.Windows.Forms.Form

    Friend WithEvents LstMetal As System.Windows.Forms.ListView
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TxtBarTagNo As System.Windows.Forms.TextBox
    Friend WithEvents TxtNode_Id As System.Windows.Forms.TextBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents TxtFrTagNo As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents CboSize As System.Windows.Forms.ComboBox
    Friend WithEvents TxtWasPcs As System.Windows.Forms.TextBox
    Friend WithEvents TxtWasFix As System.Windows.Forms.TextBox
    Friend WithEvents TxtWasPer As System.Windows.Forms.TextBox
    Friend WithEvents TxtWasgm As System.Windows.Forms.TextBox
    Friend WithEvents TxtHMpcs As System.Windows.Forms.TextBox
    Friend WithEvents TxtHMfix As System.Windows.Forms.TextBox
    Friend WithEvents TxtHMper As System.Windows.Forms.TextBox
    Friend WithEvents TxtHMgm As System.Windows.Forms.TextBox
    Friend WithEvents Tbl2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FrameView As System.Windows.Forms.Panel
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TxtPictPath As System.Windows.Forms.TextBox
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents LblOperator As System.Windows.Forms.Label
    Friend WithEvents PhotoPicture As System.Windows.Forms.PictureBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents TxtMCpcs As System.Windows.Forms.TextBox
    Friend WithEvents TxtMCfix As System.Windows.Forms.TextBox
    Friend WithEvents TxtMCper As System.Windows.Forms.TextBox
    Friend WithEvents TxtMCgm As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotStWt As System.Windows.Forms.TextBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents TxtTotDiaWt As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtPurCost As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents ChkBranchWise As System.Windows.Forms.CheckBox
    Friend WithEvents ChkProductWiseSummary As System.Windows.Forms.CheckBox
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Private components As System.ComponentModel.IContainer
End Class
