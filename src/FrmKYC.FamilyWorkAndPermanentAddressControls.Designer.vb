Partial Class FrmKYC
    Inherits System.Windows.Forms.Form

    Public WithEvents Label43 As System.Windows.Forms.Label
    Public WithEvents Label42 As System.Windows.Forms.Label
    Public WithEvents TxtEmployerName As System.Windows.Forms.TextBox
    Public WithEvents CboSalaryType As System.Windows.Forms.ComboBox
    Public WithEvents Label41 As System.Windows.Forms.Label
    Public WithEvents Label40 As System.Windows.Forms.Label
    Public WithEvents Label39 As System.Windows.Forms.Label
    Public WithEvents TxtOthers As System.Windows.Forms.TextBox
    Public WithEvents CboOccupations As System.Windows.Forms.ComboBox
    Public WithEvents CboAnnualIncome As System.Windows.Forms.ComboBox
    Public WithEvents CboQualification As System.Windows.Forms.ComboBox
    Public WithEvents CboCaste As System.Windows.Forms.ComboBox
    Public WithEvents CboStateP As System.Windows.Forms.ComboBox
    Public WithEvents Label30 As System.Windows.Forms.Label
    Public WithEvents TxtAddress3P As System.Windows.Forms.TextBox
    Public WithEvents TxtAddress2P As System.Windows.Forms.TextBox
    Public WithEvents CboCityP As System.Windows.Forms.ComboBox
    Public WithEvents CboAreaP As System.Windows.Forms.ComboBox
    Public WithEvents TxtAddress1P As System.Windows.Forms.TextBox
    Public WithEvents TxtDoorNoP As System.Windows.Forms.TextBox
    Public WithEvents TxtPincodeP As System.Windows.Forms.TextBox
    Public WithEvents Label31 As System.Windows.Forms.Label
    Public WithEvents Label32 As System.Windows.Forms.Label
    Public WithEvents Label33 As System.Windows.Forms.Label
    Public WithEvents Label35 As System.Windows.Forms.Label
    Public WithEvents Label36 As System.Windows.Forms.Label
    Public WithEvents CboDistrictP As System.Windows.Forms.ComboBox
    Public WithEvents Label37 As System.Windows.Forms.Label
    Public WithEvents CboTalucaP As System.Windows.Forms.ComboBox
    Public WithEvents Label38 As System.Windows.Forms.Label
    Public WithEvents TxtWhatsappNo As System.Windows.Forms.TextBox
    Public WithEvents TxtGuardianRelationShip As System.Windows.Forms.TextBox
    Public WithEvents TxtGuardianName As System.Windows.Forms.TextBox
    Public WithEvents TxtChildrens As System.Windows.Forms.TextBox
    Public WithEvents TxtSpouseName As System.Windows.Forms.TextBox
End Class
