Partial Class FrmRepairDelivery
    Inherits System.Windows.Forms.Form

    Public WithEvents TxtPanNoE As System.Windows.Forms.TextBox
    Public WithEvents TxtCusCodeE As System.Windows.Forms.TextBox
    Public WithEvents Label132 As System.Windows.Forms.Label
    Public WithEvents Label133 As System.Windows.Forms.Label
    Public WithEvents TxtPhoneE As System.Windows.Forms.TextBox
    Public WithEvents TxtAdd3E As System.Windows.Forms.TextBox
    Public WithEvents TxtAdd2E As System.Windows.Forms.TextBox
    Public WithEvents CboCityE As System.Windows.Forms.ComboBox
    Public WithEvents CboAreaE As System.Windows.Forms.ComboBox
    Public WithEvents TxtAdd1E As System.Windows.Forms.TextBox
    Public WithEvents TxtDoorNoE As System.Windows.Forms.TextBox
    Public WithEvents TxtCoE As System.Windows.Forms.TextBox
    Public WithEvents TxtNameE As System.Windows.Forms.TextBox
    Public WithEvents TxtPinCodeE As System.Windows.Forms.TextBox
    Public WithEvents TxtCellE As System.Windows.Forms.TextBox
    Public WithEvents Label134 As System.Windows.Forms.Label
    Public WithEvents Label193 As System.Windows.Forms.Label
    Public WithEvents Label194 As System.Windows.Forms.Label
    Public WithEvents Label195 As System.Windows.Forms.Label
    Public WithEvents Label196 As System.Windows.Forms.Label
    Public WithEvents Label197 As System.Windows.Forms.Label
    Public WithEvents Label198 As System.Windows.Forms.Label
    Public WithEvents Label199 As System.Windows.Forms.Label
    Public WithEvents Label200 As System.Windows.Forms.Label
    Public WithEvents Label201 As System.Windows.Forms.Label
End Class
