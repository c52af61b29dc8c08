Partial Class FrmTagInternalTransfer
    Inherits System.Windows.Forms.Form

    Friend WithEvents CboHm As System.Windows.Forms.ComboBox
    Friend WithEvents CboWas As System.Windows.Forms.ComboBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Public WithEvents cmdFile As System.Windows.Forms.Button
    Public WithEvents cmdSnap As System.Windows.Forms.Button
    Public WithEvents cmdphotoclear As System.Windows.Forms.Button
    Public WithEvents cmdCamara As System.Windows.Forms.Button
    Public WithEvents cmdCloseCamara As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents CboMC As System.Windows.Forms.ComboBox
    Friend WithEvents TxtWasPcs As System.Windows.Forms.TextBox
    Friend WithEvents TxtWasFix As System.Windows.Forms.TextBox
    Friend WithEvents TxtWasPer As System.Windows.Forms.TextBox
    Public WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents PhotoPicture1 As System.Windows.Forms.PictureBox
    Friend WithEvents PhotoPicture As System.Windows.Forms.PictureBox
    Friend WithEvents TxtWasgm As System.Windows.Forms.TextBox
    Friend WithEvents TxtHMpcs As System.Windows.Forms.TextBox
    Friend WithEvents FrameWeightAuto As System.Windows.Forms.Panel
    Friend WithEvents TxtResultWtMachine As System.Windows.Forms.TextBox
    Friend WithEvents TxtDetails As System.Windows.Forms.TextBox
    Friend WithEvents TxtPort As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents MsfTagedShow As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents MsfTaged As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents CboDesiner As System.Windows.Forms.ComboBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents CboCertificate As System.Windows.Forms.ComboBox
    Public WithEvents CmdStart As System.Windows.Forms.Button
    Friend WithEvents CboSettings As System.Windows.Forms.ComboBox
    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents SKBar As System.Windows.Forms.ProgressBar
    Friend WithEvents TxtOper_Pass As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Public WithEvents CmdEdit As System.Windows.Forms.Button
    Public WithEvents CmdSave As System.Windows.Forms.Button
    Public WithEvents CmdAdd As System.Windows.Forms.Button
End Class
