Partial Class frmTagedPCUpDate
    Inherits System.Windows.Forms.Form

    Public WithEvents cmdphotoclear As System.Windows.Forms.Button
    Public WithEvents cmdCamara As System.Windows.Forms.Button
    Public WithEvents cmdCloseCamara As System.Windows.Forms.Button
    Friend WithEvents TxtPictName As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents CboStTagType As System.Windows.Forms.ComboBox
    Friend WithEvents CboStSize As System.Windows.Forms.ComboBox
    Friend WithEvents DtpDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents CboMC As System.Windows.Forms.ComboBox
    Friend WithEvents CboHm As System.Windows.Forms.ComboBox
    Friend WithEvents CboWas As System.Windows.Forms.ComboBox
    Friend WithEvents CboStSubcode As System.Windows.Forms.ComboBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents CboSize As System.Windows.Forms.ComboBox
    Friend WithEvents TxtWasPcs As System.Windows.Forms.TextBox
    Friend WithEvents TxtWasFix As System.Windows.Forms.TextBox
    Friend WithEvents TxtWasPer As System.Windows.Forms.TextBox
    Friend WithEvents TxtWasgm As System.Windows.Forms.TextBox
    Friend WithEvents TxtHMpcs As System.Windows.Forms.TextBox
    Friend WithEvents TxtHMfix As System.Windows.Forms.TextBox
    Friend WithEvents SKOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents TxtPrintFormat As System.Windows.Forms.TextBox
    Friend WithEvents TxtPurCost1 As System.Windows.Forms.TextBox
    Friend WithEvents CboPRG As System.Windows.Forms.ComboBox
    Friend WithEvents TxtSalRate As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Public WithEvents cmdLot As System.Windows.Forms.Button
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Public WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents ChkMultyTag As System.Windows.Forms.CheckBox
    Friend WithEvents MsfTaged As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TxtOrdLine As System.Windows.Forms.TextBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
End Class
