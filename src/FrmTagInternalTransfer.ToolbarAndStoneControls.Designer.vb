Partial Class FrmTagInternalTransfer
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblSave As System.Windows.Forms.Label
    Friend WithEvents lbldelete As System.Windows.Forms.Label
    Friend WithEvents imgSave As System.Windows.Forms.PictureBox
    Friend WithEvents lbledit As System.Windows.Forms.Label
    Friend WithEvents imgDelete As System.Windows.Forms.PictureBox
    Friend WithEvents lblnew As System.Windows.Forms.Label
    Friend WithEvents lblExit As System.Windows.Forms.Label
    Friend WithEvents lblView As System.Windows.Forms.Label
    Friend WithEvents imgView As System.Windows.Forms.PictureBox
    Friend WithEvents imgExit As System.Windows.Forms.PictureBox
    Friend WithEvents imgEdit As System.Windows.Forms.PictureBox
    Friend WithEvents imgAdd As System.Windows.Forms.PictureBox
    Public WithEvents cmdMain As System.Windows.Forms.Button
    Public WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents lblUserCode As System.Windows.Forms.Label
    Friend WithEvents LblTrans As System.Windows.Forms.Label
    Friend WithEvents LBLPROCESS As System.Windows.Forms.Label
    Friend WithEvents TxtHMfix As System.Windows.Forms.TextBox
    Friend WithEvents FrameWastage As System.Windows.Forms.GroupBox
    Friend WithEvents TxtHMper As System.Windows.Forms.TextBox
    Friend WithEvents TxtHMgm As System.Windows.Forms.TextBox
    Friend WithEvents TxtMCpcs As System.Windows.Forms.TextBox
    Friend WithEvents TxtMCfix As System.Windows.Forms.TextBox
    Friend WithEvents TxtMCper As System.Windows.Forms.TextBox
    Friend WithEvents TxtMCgm As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents FramePieceChange As System.Windows.Forms.Panel
    Friend WithEvents TxtRemarks As System.Windows.Forms.ComboBox
    Friend WithEvents TxtDealerTagID As System.Windows.Forms.TextBox
    Friend WithEvents TxtBarTagNo As System.Windows.Forms.TextBox
    Friend WithEvents TxtPictName As System.Windows.Forms.TextBox
    Friend WithEvents CboStTagType As System.Windows.Forms.ComboBox
    Friend WithEvents CboStSize As System.Windows.Forms.ComboBox
    Friend WithEvents CboStSubcode As System.Windows.Forms.ComboBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents CboSize As System.Windows.Forms.ComboBox
    Friend WithEvents TxtPurCost As System.Windows.Forms.TextBox
    Friend WithEvents TxtStAmt As System.Windows.Forms.TextBox
End Class
