Partial Class FrmDiscountMaster
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDiscountMaster))
        Me.LstTagType = New System.Windows.Forms.CheckedListBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.DtpDueDate = New System.Windows.Forms.DateTimePicker
        Me.TxtSmith = New System.Windows.Forms.TextBox
        Me.TxtMaxAmt = New System.Windows.Forms.TextBox
        Me.TxtMinAmt = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.TxtMaxDWt = New System.Windows.Forms.TextBox
        Me.TxtMaxDPcs = New System.Windows.Forms.TextBox
        Me.TxtMinDWt = New System.Windows.Forms.TextBox
        Me.TxtMinDpcs = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.TxtMaxPcs = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.TxtMaxWt = New System.Windows.Forms.TextBox
        Me.TxtMinWt = New System.Windows.Forms.TextBox
        Me.TxtMinPcs = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.cmdMain = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdView = New System.Windows.Forms.Button
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.CmdExit = New System.Windows.Forms.Button
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.LstAdd = New System.Windows.Forms.ListView
        Me.TxtFrWt = New System.Windows.Forms.TextBox
        Me.TxtToWt = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.LstProductGroup = New System.Windows.Forms.ListView
        Me.LstSubProduct = New System.Windows.Forms.ListView
        Me.LstBranch = New System.Windows.Forms.ListView
        Me.ChkFilter = New System.Windows.Forms.CheckBox
        Me.TxtRange = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.CmdReport = New System.Windows.Forms.Button
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.LstDesigner = New System.Windows.Forms.ListView
        Me.LstSize = New System.Windows.Forms.ListView
        Me.LstBrand = New System.Windows.Forms.ListView
        Me.Label25 = New System.Windows.Forms.Label
        Me.LstDesign = New System.Windows.Forms.ListView
        Me.Label26 = New System.Windows.Forms.Label
        Me.LstStyle = New System.Windows.Forms.ListView
        Me.Label27 = New System.Windows.Forms.Label
        Me.LstColour = New System.Windows.Forms.ListView
        Me.Label28 = New System.Windows.Forms.Label
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.MsfReport = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.ChkMaxPcs = New System.Windows.Forms.CheckBox
        Me.ChkMinPcs = New System.Windows.Forms.CheckBox
        Me.LstStockGroup = New System.Windows.Forms.ListView
        Me.Label29 = New System.Windows.Forms.Label
        Me.CboDisc = New System.Windows.Forms.ComboBox
        Me.LstProduct = New System.Windows.Forms.ListView
        Me.Label30 = New System.Windows.Forms.Label
        Me.GroupBox4.SuspendLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfReport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LstTagType
        '
        Me.LstTagType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstTagType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstTagType.FormattingEnabled = True
        Me.LstTagType.Location = New System.Drawing.Point(348, 473)
        Me.LstTagType.Name = "LstTagType"
        Me.LstTagType.Size = New System.Drawing.Size(517, 21)
        Me.LstTagType.TabIndex = 224
        Me.LstTagType.Visible = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(326, 508)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(61, 17)
        Me.Label21.TabIndex = 225
        Me.Label21.Text = "Designer"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label21.Visible = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Blue
        Me.Label20.Location = New System.Drawing.Point(326, 474)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(59, 17)
        Me.Label20.TabIndex = 223
        Me.Label20.Text = "TagType"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label20.Visible = False
        '
        'DtpDueDate
        '
        Me.DtpDueDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpDueDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpDueDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpDueDate.Location = New System.Drawing.Point(759, 531)
        Me.DtpDueDate.Name = "DtpDueDate"
        Me.DtpDueDate.Size = New System.Drawing.Size(107, 21)
        Me.DtpDueDate.TabIndex = 221
        Me.DtpDueDate.Visible = False
        '
        'TxtSmith
        '
        Me.TxtSmith.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtSmith.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSmith.Location = New System.Drawing.Point(672, 531)
        Me.TxtSmith.Name = "TxtSmith"
        Me.TxtSmith.Size = New System.Drawing.Size(72, 20)
        Me.TxtSmith.TabIndex = 216
        Me.TxtSmith.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtSmith.Visible = False
        '
        'TxtMaxAmt
        '
        Me.TxtMaxAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMaxAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMaxAmt.Location = New System.Drawing.Point(531, 531)
        Me.TxtMaxAmt.Name = "TxtMaxAmt"
        Me.TxtMaxAmt.Size = New System.Drawing.Size(72, 20)
        Me.TxtMaxAmt.TabIndex = 215
        Me.TxtMaxAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMaxAmt.Visible = False
        '
        'TxtMinAmt
        '
        Me.TxtMinAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMinAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMinAmt.Location = New System.Drawing.Point(401, 531)
        Me.TxtMinAmt.Name = "TxtMinAmt"
        Me.TxtMinAmt.Size = New System.Drawing.Size(72, 20)
        Me.TxtMinAmt.TabIndex = 214
        Me.TxtMinAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMinAmt.Visible = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(746, 533)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(66, 17)
        Me.Label16.TabIndex = 220
        Me.Label16.Text = "Due Date"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label16.Visible = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(606, 532)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(41, 17)
        Me.Label17.TabIndex = 219
        Me.Label17.Text = "Smith"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label17.Visible = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(474, 532)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(61, 17)
        Me.Label18.TabIndex = 218
        Me.Label18.Text = "MaxAmt"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label18.Visible = False
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Blue
        Me.Label19.Location = New System.Drawing.Point(326, 532)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(57, 17)
        Me.Label19.TabIndex = 217
        Me.Label19.Text = "MinAmt"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label19.Visible = False
        '
        'TxtMaxDWt
        '
        Me.TxtMaxDWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMaxDWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMaxDWt.Location = New System.Drawing.Point(759, 496)
        Me.TxtMaxDWt.Name = "TxtMaxDWt"
        Me.TxtMaxDWt.Size = New System.Drawing.Size(107, 20)
        Me.TxtMaxDWt.TabIndex = 209
        Me.TxtMaxDWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMaxDWt.Visible = False
        '
        'TxtMaxDPcs
        '
        Me.TxtMaxDPcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMaxDPcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMaxDPcs.Location = New System.Drawing.Point(672, 496)
        Me.TxtMaxDPcs.Name = "TxtMaxDPcs"
        Me.TxtMaxDPcs.Size = New System.Drawing.Size(72, 20)
        Me.TxtMaxDPcs.TabIndex = 208
        Me.TxtMaxDPcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMaxDPcs.Visible = False
        '
        'TxtMinDWt
        '
        Me.TxtMinDWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMinDWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMinDWt.Location = New System.Drawing.Point(531, 496)
        Me.TxtMinDWt.Name = "TxtMinDWt"
        Me.TxtMinDWt.Size = New System.Drawing.Size(72, 20)
        Me.TxtMinDWt.TabIndex = 207
        Me.TxtMinDWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMinDWt.Visible = False
        '
        'TxtMinDpcs
        '
        Me.TxtMinDpcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMinDpcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMinDpcs.Location = New System.Drawing.Point(401, 496)
        Me.TxtMinDpcs.Name = "TxtMinDpcs"
        Me.TxtMinDpcs.Size = New System.Drawing.Size(72, 20)
        Me.TxtMinDpcs.TabIndex = 206
        Me.TxtMinDpcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMinDpcs.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(748, 498)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(64, 17)
        Me.Label10.TabIndex = 213
        Me.Label10.Text = "MaxDWt"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label10.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(606, 496)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(68, 17)
        Me.Label11.TabIndex = 212
        Me.Label11.Text = "MaxDPcs"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label11.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(474, 496)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(57, 17)
        Me.Label14.TabIndex = 211
        Me.Label14.Text = "MinDwt"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label14.Visible = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(326, 496)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(64, 17)
        Me.Label15.TabIndex = 210
        Me.Label15.Text = "MinDPcs"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label15.Visible = False
        '
        'TxtMaxPcs
        '
        Me.TxtMaxPcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMaxPcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtMaxPcs.Location = New System.Drawing.Point(926, 329)
        Me.TxtMaxPcs.Name = "TxtMaxPcs"
        Me.TxtMaxPcs.Size = New System.Drawing.Size(112, 26)
        Me.TxtMaxPcs.TabIndex = 14
        Me.TxtMaxPcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(329, -33)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(590, 24)
        Me.Label9.TabIndex = 198
        Me.Label9.Text = "REPORDER MASTER"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxtMaxWt
        '
        Me.TxtMaxWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMaxWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMaxWt.Location = New System.Drawing.Point(759, 461)
        Me.TxtMaxWt.Name = "TxtMaxWt"
        Me.TxtMaxWt.Size = New System.Drawing.Size(107, 20)
        Me.TxtMaxWt.TabIndex = 188
        Me.TxtMaxWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMaxWt.Visible = False
        '
        'TxtMinWt
        '
        Me.TxtMinWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMinWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMinWt.Location = New System.Drawing.Point(531, 461)
        Me.TxtMinWt.Name = "TxtMinWt"
        Me.TxtMinWt.Size = New System.Drawing.Size(72, 20)
        Me.TxtMinWt.TabIndex = 186
        Me.TxtMinWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMinWt.Visible = False
        '
        'TxtMinPcs
        '
        Me.TxtMinPcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMinPcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtMinPcs.Location = New System.Drawing.Point(438, 296)
        Me.TxtMinPcs.Name = "TxtMinPcs"
        Me.TxtMinPcs.Size = New System.Drawing.Size(115, 26)
        Me.TxtMinPcs.TabIndex = 13
        Me.TxtMinPcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMinPcs.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(748, 461)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(53, 17)
        Me.Label8.TabIndex = 197
        Me.Label8.Text = "MaxWt"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label8.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(780, 334)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(84, 17)
        Me.Label7.TabIndex = 196
        Me.Label7.Text = "DISCOUNT"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(474, 461)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(49, 17)
        Me.Label6.TabIndex = 195
        Me.Label6.Text = "MinWt"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label6.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(295, 301)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(133, 17)
        Me.Label5.TabIndex = 194
        Me.Label5.Text = "MINIMUM PIECES"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label5.Visible = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(462, 120)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(312, 17)
        Me.Label4.TabIndex = 193
        Me.Label4.Text = "BRANCH"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(326, 496)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 17)
        Me.Label3.TabIndex = 192
        Me.Label3.Text = "Size"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label3.Visible = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(780, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(460, 17)
        Me.Label2.TabIndex = 191
        Me.Label2.Text = "SUBPRODUCT"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(200, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(256, 17)
        Me.Label1.TabIndex = 190
        Me.Label1.Text = "PRODUCT GROUP"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox4
        '
        Me.GroupBox4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.GroupBox4.Controls.Add(Me.cmdMain)
        Me.GroupBox4.Location = New System.Drawing.Point(329, -52)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(590, 33)
        Me.GroupBox4.TabIndex = 184
        Me.GroupBox4.TabStop = False
        '
        'cmdMain
        '
        Me.cmdMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdMain.AutoEllipsis = True
        Me.cmdMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdMain.BackColor = System.Drawing.Color.Transparent
        Me.cmdMain.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdMain.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdMain.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.cmdMain.FlatAppearance.BorderSize = 0
        Me.cmdMain.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.cmdMain.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdMain.Location = New System.Drawing.Point(109, 8)
        Me.cmdMain.Name = "cmdMain"
        Me.cmdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMain.Size = New System.Drawing.Size(0, 0)
        Me.cmdMain.TabIndex = 98
        Me.cmdMain.Text = "Main"
        Me.cmdMain.UseVisualStyleBackColor = False
        '
        'CmdSave
        '
        Me.CmdSave.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdSave.AutoEllipsis = True
        Me.CmdSave.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdSave.BackColor = System.Drawing.Color.Transparent
        Me.CmdSave.BackgroundImage = CType(resources.GetObject("CmdSave.BackgroundImage"), System.Drawing.Image)
        Me.CmdSave.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdSave.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdSave.FlatAppearance.BorderSize = 0
        Me.CmdSave.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.CmdSave.ForeColor = System.Drawing.Color.Blue
        Me.CmdSave.Location = New System.Drawing.Point(1143, 277)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdSave.Size = New System.Drawing.Size(97, 34)
        Me.CmdSave.TabIndex = 1
        Me.CmdSave.Text = "&SAVE"
        Me.CmdSave.UseVisualStyleBackColor = False
        '
        'CmdView
        '
        Me.CmdView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdView.AutoEllipsis = True
        Me.CmdView.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdView.BackColor = System.Drawing.Color.Transparent
        Me.CmdView.BackgroundImage = CType(resources.GetObject("CmdView.BackgroundImage"), System.Drawing.Image)
        Me.CmdView.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdView.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdView.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdView.FlatAppearance.BorderSize = 0
        Me.CmdView.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdView.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.CmdView.ForeColor = System.Drawing.Color.Blue
        Me.CmdView.Location = New System.Drawing.Point(1040, 319)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(97, 34)
        Me.CmdView.TabIndex = 2
        Me.CmdView.Text = "&VIEW"
        Me.CmdView.UseVisualStyleBackColor = False
        '
        'CmdAdd
        '
        Me.CmdAdd.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdAdd.AutoEllipsis = True
        Me.CmdAdd.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdAdd.BackColor = System.Drawing.Color.Transparent
        Me.CmdAdd.BackgroundImage = CType(resources.GetObject("CmdAdd.BackgroundImage"), System.Drawing.Image)
        Me.CmdAdd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdAdd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdAdd.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdAdd.FlatAppearance.BorderSize = 0
        Me.CmdAdd.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAdd.ForeColor = System.Drawing.Color.Blue
        Me.CmdAdd.Location = New System.Drawing.Point(1040, 277)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdAdd.Size = New System.Drawing.Size(97, 34)
        Me.CmdAdd.TabIndex = 0
        Me.CmdAdd.Text = "&ADD"
        Me.CmdAdd.UseVisualStyleBackColor = False
        '
        'CmdEdit
        '
        Me.CmdEdit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdEdit.AutoEllipsis = True
        Me.CmdEdit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdEdit.BackColor = System.Drawing.Color.Transparent
        Me.CmdEdit.BackgroundImage = CType(resources.GetObject("CmdEdit.BackgroundImage"), System.Drawing.Image)
        Me.CmdEdit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdEdit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdEdit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdEdit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdEdit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.ForeColor = System.Drawing.Color.Blue
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(984, 79)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdEdit.Size = New System.Drawing.Size(96, 26)
        Me.CmdEdit.TabIndex = 2
        Me.CmdEdit.Text = "&EDIT"
        Me.CmdEdit.UseVisualStyleBackColor = False
        Me.CmdEdit.Visible = False
        '
        'CmdDelete
        '
        Me.CmdDelete.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdDelete.AutoEllipsis = True
        Me.CmdDelete.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdDelete.BackColor = System.Drawing.Color.Transparent
        Me.CmdDelete.BackgroundImage = CType(resources.GetObject("CmdDelete.BackgroundImage"), System.Drawing.Image)
        Me.CmdDelete.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdDelete.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdDelete.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.ForeColor = System.Drawing.Color.Blue
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(984, 79)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdDelete.Size = New System.Drawing.Size(96, 26)
        Me.CmdDelete.TabIndex = 4
        Me.CmdDelete.Text = "&DELETE"
        Me.CmdDelete.UseVisualStyleBackColor = False
        Me.CmdDelete.Visible = False
        '
        'CmdExit
        '
        Me.CmdExit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdExit.AutoEllipsis = True
        Me.CmdExit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdExit.BackColor = System.Drawing.Color.Transparent
        Me.CmdExit.BackgroundImage = CType(resources.GetObject("CmdExit.BackgroundImage"), System.Drawing.Image)
        Me.CmdExit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdExit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdExit.FlatAppearance.BorderSize = 0
        Me.CmdExit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.CmdExit.ForeColor = System.Drawing.Color.Blue
        Me.CmdExit.Location = New System.Drawing.Point(1143, 319)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(97, 34)
        Me.CmdExit.TabIndex = 4
        Me.CmdExit.Text = "E&XIT"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'LstAdd
        '
        Me.LstAdd.AllowColumnReorder = True
        Me.LstAdd.AllowDrop = True
        Me.LstAdd.AutoArrange = False
        Me.LstAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstAdd.BackgroundImageTiled = True
        Me.LstAdd.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstAdd.ForeColor = System.Drawing.Color.Black
        Me.LstAdd.FullRowSelect = True
        Me.LstAdd.GridLines = True
        Me.LstAdd.LabelEdit = True
        Me.LstAdd.Location = New System.Drawing.Point(276, 400)
        Me.LstAdd.MultiSelect = False
        Me.LstAdd.Name = "LstAdd"
        Me.LstAdd.Size = New System.Drawing.Size(588, 153)
        Me.LstAdd.TabIndex = 189
        Me.LstAdd.UseCompatibleStateImageBehavior = False
        Me.LstAdd.View = System.Windows.Forms.View.Details
        Me.LstAdd.Visible = False
        '
        'TxtFrWt
        '
        Me.TxtFrWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtFrWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtFrWt.Location = New System.Drawing.Point(926, 267)
        Me.TxtFrWt.Name = "TxtFrWt"
        Me.TxtFrWt.Size = New System.Drawing.Size(112, 26)
        Me.TxtFrWt.TabIndex = 11
        Me.TxtFrWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtToWt
        '
        Me.TxtToWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtToWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtToWt.Location = New System.Drawing.Point(926, 298)
        Me.TxtToWt.Name = "TxtToWt"
        Me.TxtToWt.Size = New System.Drawing.Size(112, 26)
        Me.TxtToWt.TabIndex = 12
        Me.TxtToWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Times New Roman", 11.25!)
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(780, 272)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(112, 17)
        Me.Label13.TabIndex = 204
        Me.Label13.Text = "FROM WEIGHT"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Times New Roman", 11.25!)
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(780, 303)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(90, 17)
        Me.Label12.TabIndex = 205
        Me.Label12.Text = "TO WEIGHT"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LstProductGroup
        '
        Me.LstProductGroup.AllowColumnReorder = True
        Me.LstProductGroup.AllowDrop = True
        Me.LstProductGroup.AutoArrange = False
        Me.LstProductGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstProductGroup.BackgroundImageTiled = True
        Me.LstProductGroup.CheckBoxes = True
        Me.LstProductGroup.Font = New System.Drawing.Font("Lucida Console", 11.25!)
        Me.LstProductGroup.ForeColor = System.Drawing.Color.Blue
        Me.LstProductGroup.FullRowSelect = True
        Me.LstProductGroup.GridLines = True
        Me.LstProductGroup.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstProductGroup.LabelEdit = True
        Me.LstProductGroup.Location = New System.Drawing.Point(200, 25)
        Me.LstProductGroup.Name = "LstProductGroup"
        Me.LstProductGroup.Size = New System.Drawing.Size(256, 93)
        Me.LstProductGroup.TabIndex = 6
        Me.LstProductGroup.UseCompatibleStateImageBehavior = False
        Me.LstProductGroup.View = System.Windows.Forms.View.Details
        '
        'LstSubProduct
        '
        Me.LstSubProduct.AllowColumnReorder = True
        Me.LstSubProduct.AllowDrop = True
        Me.LstSubProduct.AutoArrange = False
        Me.LstSubProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstSubProduct.BackgroundImageTiled = True
        Me.LstSubProduct.CheckBoxes = True
        Me.LstSubProduct.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstSubProduct.ForeColor = System.Drawing.Color.Blue
        Me.LstSubProduct.FullRowSelect = True
        Me.LstSubProduct.GridLines = True
        Me.LstSubProduct.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstSubProduct.LabelEdit = True
        Me.LstSubProduct.Location = New System.Drawing.Point(780, 25)
        Me.LstSubProduct.Name = "LstSubProduct"
        Me.LstSubProduct.Size = New System.Drawing.Size(460, 93)
        Me.LstSubProduct.TabIndex = 7
        Me.LstSubProduct.UseCompatibleStateImageBehavior = False
        Me.LstSubProduct.View = System.Windows.Forms.View.Details
        '
        'LstBranch
        '
        Me.LstBranch.AllowColumnReorder = True
        Me.LstBranch.AllowDrop = True
        Me.LstBranch.AutoArrange = False
        Me.LstBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstBranch.BackgroundImageTiled = True
        Me.LstBranch.CheckBoxes = True
        Me.LstBranch.Font = New System.Drawing.Font("Lucida Console", 11.25!)
        Me.LstBranch.ForeColor = System.Drawing.Color.Blue
        Me.LstBranch.FullRowSelect = True
        Me.LstBranch.GridLines = True
        Me.LstBranch.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstBranch.LabelEdit = True
        Me.LstBranch.Location = New System.Drawing.Point(462, 142)
        Me.LstBranch.Name = "LstBranch"
        Me.LstBranch.Size = New System.Drawing.Size(312, 93)
        Me.LstBranch.TabIndex = 9
        Me.LstBranch.UseCompatibleStateImageBehavior = False
        Me.LstBranch.View = System.Windows.Forms.View.Details
        '
        'ChkFilter
        '
        Me.ChkFilter.AutoSize = True
        Me.ChkFilter.BackColor = System.Drawing.Color.Transparent
        Me.ChkFilter.ForeColor = System.Drawing.Color.Blue
        Me.ChkFilter.Location = New System.Drawing.Point(1146, 242)
        Me.ChkFilter.Name = "ChkFilter"
        Me.ChkFilter.Size = New System.Drawing.Size(94, 17)
        Me.ChkFilter.TabIndex = 5
        Me.ChkFilter.Text = "FILTER VIEW"
        Me.ChkFilter.UseVisualStyleBackColor = False
        '
        'TxtRange
        '
        Me.TxtRange.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRange.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtRange.Location = New System.Drawing.Point(926, 237)
        Me.TxtRange.Name = "TxtRange"
        Me.TxtRange.Size = New System.Drawing.Size(112, 26)
        Me.TxtRange.TabIndex = 15
        Me.TxtRange.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Blue
        Me.Label22.Location = New System.Drawing.Point(780, 242)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(59, 17)
        Me.Label22.TabIndex = 229
        Me.Label22.Text = "RANGE"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CmdReport
        '
        Me.CmdReport.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdReport.AutoEllipsis = True
        Me.CmdReport.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdReport.BackColor = System.Drawing.Color.Transparent
        Me.CmdReport.BackgroundImage = CType(resources.GetObject("CmdReport.BackgroundImage"), System.Drawing.Image)
        Me.CmdReport.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdReport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdReport.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdReport.FlatAppearance.BorderSize = 0
        Me.CmdReport.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdReport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.CmdReport.ForeColor = System.Drawing.Color.Blue
        Me.CmdReport.Location = New System.Drawing.Point(1121, 143)
        Me.CmdReport.Name = "CmdReport"
        Me.CmdReport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdReport.Size = New System.Drawing.Size(120, 34)
        Me.CmdReport.TabIndex = 6
        Me.CmdReport.Text = "&REPORT"
        Me.CmdReport.UseVisualStyleBackColor = False
        Me.CmdReport.Visible = False
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(780, 120)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(460, 17)
        Me.Label23.TabIndex = 232
        Me.Label23.Text = "STAFF"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Blue
        Me.Label24.Location = New System.Drawing.Point(9, 120)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(185, 17)
        Me.Label24.TabIndex = 233
        Me.Label24.Text = "SIZE"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LstDesigner
        '
        Me.LstDesigner.AllowColumnReorder = True
        Me.LstDesigner.AllowDrop = True
        Me.LstDesigner.AutoArrange = False
        Me.LstDesigner.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstDesigner.BackgroundImageTiled = True
        Me.LstDesigner.CheckBoxes = True
        Me.LstDesigner.Font = New System.Drawing.Font("Lucida Console", 11.25!)
        Me.LstDesigner.ForeColor = System.Drawing.Color.Blue
        Me.LstDesigner.FullRowSelect = True
        Me.LstDesigner.GridLines = True
        Me.LstDesigner.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstDesigner.LabelEdit = True
        Me.LstDesigner.Location = New System.Drawing.Point(780, 142)
        Me.LstDesigner.Name = "LstDesigner"
        Me.LstDesigner.Size = New System.Drawing.Size(460, 93)
        Me.LstDesigner.TabIndex = 10
        Me.LstDesigner.UseCompatibleStateImageBehavior = False
        Me.LstDesigner.View = System.Windows.Forms.View.Details
        '
        'LstSize
        '
        Me.LstSize.AllowColumnReorder = True
        Me.LstSize.AllowDrop = True
        Me.LstSize.AutoArrange = False
        Me.LstSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstSize.BackgroundImageTiled = True
        Me.LstSize.CheckBoxes = True
        Me.LstSize.Font = New System.Drawing.Font("Lucida Console", 11.25!)
        Me.LstSize.ForeColor = System.Drawing.Color.Blue
        Me.LstSize.FullRowSelect = True
        Me.LstSize.GridLines = True
        Me.LstSize.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstSize.LabelEdit = True
        Me.LstSize.Location = New System.Drawing.Point(9, 142)
        Me.LstSize.Name = "LstSize"
        Me.LstSize.Size = New System.Drawing.Size(185, 93)
        Me.LstSize.TabIndex = 8
        Me.LstSize.UseCompatibleStateImageBehavior = False
        Me.LstSize.View = System.Windows.Forms.View.Details
        '
        'LstBrand
        '
        Me.LstBrand.AllowColumnReorder = True
        Me.LstBrand.AllowDrop = True
        Me.LstBrand.AutoArrange = False
        Me.LstBrand.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstBrand.BackgroundImageTiled = True
        Me.LstBrand.CheckBoxes = True
        Me.LstBrand.Font = New System.Drawing.Font("Lucida Console", 11.25!)
        Me.LstBrand.ForeColor = System.Drawing.Color.Blue
        Me.LstBrand.FullRowSelect = True
        Me.LstBrand.GridLines = True
        Me.LstBrand.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstBrand.LabelEdit = True
        Me.LstBrand.Location = New System.Drawing.Point(200, 142)
        Me.LstBrand.Name = "LstBrand"
        Me.LstBrand.Size = New System.Drawing.Size(256, 93)
        Me.LstBrand.TabIndex = 234
        Me.LstBrand.UseCompatibleStateImageBehavior = False
        Me.LstBrand.View = System.Windows.Forms.View.Details
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Blue
        Me.Label25.Location = New System.Drawing.Point(200, 120)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(256, 17)
        Me.Label25.TabIndex = 235
        Me.Label25.Text = "BRAND"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LstDesign
        '
        Me.LstDesign.AllowColumnReorder = True
        Me.LstDesign.AllowDrop = True
        Me.LstDesign.AutoArrange = False
        Me.LstDesign.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstDesign.BackgroundImageTiled = True
        Me.LstDesign.CheckBoxes = True
        Me.LstDesign.Font = New System.Drawing.Font("Lucida Console", 11.25!)
        Me.LstDesign.ForeColor = System.Drawing.Color.Blue
        Me.LstDesign.FullRowSelect = True
        Me.LstDesign.GridLines = True
        Me.LstDesign.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstDesign.LabelEdit = True
        Me.LstDesign.Location = New System.Drawing.Point(9, 260)
        Me.LstDesign.Name = "LstDesign"
        Me.LstDesign.Size = New System.Drawing.Size(185, 93)
        Me.LstDesign.TabIndex = 236
        Me.LstDesign.UseCompatibleStateImageBehavior = False
        Me.LstDesign.View = System.Windows.Forms.View.Details
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Blue
        Me.Label26.Location = New System.Drawing.Point(9, 238)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(185, 17)
        Me.Label26.TabIndex = 237
        Me.Label26.Text = "DESIGN"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LstStyle
        '
        Me.LstStyle.AllowColumnReorder = True
        Me.LstStyle.AllowDrop = True
        Me.LstStyle.AutoArrange = False
        Me.LstStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstStyle.BackgroundImageTiled = True
        Me.LstStyle.CheckBoxes = True
        Me.LstStyle.Font = New System.Drawing.Font("Lucida Console", 11.25!)
        Me.LstStyle.ForeColor = System.Drawing.Color.Blue
        Me.LstStyle.FullRowSelect = True
        Me.LstStyle.GridLines = True
        Me.LstStyle.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstStyle.LabelEdit = True
        Me.LstStyle.Location = New System.Drawing.Point(200, 260)
        Me.LstStyle.Name = "LstStyle"
        Me.LstStyle.Size = New System.Drawing.Size(256, 93)
        Me.LstStyle.TabIndex = 238
        Me.LstStyle.UseCompatibleStateImageBehavior = False
        Me.LstStyle.View = System.Windows.Forms.View.Details
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Blue
        Me.Label27.Location = New System.Drawing.Point(200, 238)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(256, 17)
        Me.Label27.TabIndex = 239
        Me.Label27.Text = "STYLE"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LstColour
        '
        Me.LstColour.AllowColumnReorder = True
        Me.LstColour.AllowDrop = True
        Me.LstColour.AutoArrange = False
        Me.LstColour.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstColour.BackgroundImageTiled = True
        Me.LstColour.CheckBoxes = True
        Me.LstColour.Font = New System.Drawing.Font("Lucida Console", 11.25!)
        Me.LstColour.ForeColor = System.Drawing.Color.Blue
        Me.LstColour.FullRowSelect = True
        Me.LstColour.GridLines = True
        Me.LstColour.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstColour.LabelEdit = True
        Me.LstColour.Location = New System.Drawing.Point(462, 260)
        Me.LstColour.Name = "LstColour"
        Me.LstColour.Size = New System.Drawing.Size(312, 93)
        Me.LstColour.TabIndex = 240
        Me.LstColour.UseCompatibleStateImageBehavior = False
        Me.LstColour.View = System.Windows.Forms.View.Details
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Blue
        Me.Label28.Location = New System.Drawing.Point(462, 238)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(312, 17)
        Me.Label28.TabIndex = 241
        Me.Label28.Text = "COLOUR"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DtpToDate
        '
        Me.DtpToDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(1041, 37)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(120, 22)
        Me.DtpToDate.TabIndex = 256
        Me.DtpToDate.Visible = False
        '
        'Msf
        '
        Me.Msf.ColumnInfo = "10,0,0,0,0,110,Columns:"
        Me.Msf.Font = New System.Drawing.Font("Arial Unicode MS", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Msf.ForeColor = System.Drawing.Color.Black
        Me.Msf.Location = New System.Drawing.Point(6, 361)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 22
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.Msf.Size = New System.Drawing.Size(1234, 220)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 257
        '
        'MsfReport
        '
        Me.MsfReport.ColumnInfo = "10,0,0,0,0,120,Columns:"
        Me.MsfReport.Font = New System.Drawing.Font("Arial Unicode MS", 11.0!, System.Drawing.FontStyle.Bold)
        Me.MsfReport.ForeColor = System.Drawing.Color.Black
        Me.MsfReport.Location = New System.Drawing.Point(4, 37)
        Me.MsfReport.Name = "MsfReport"
        Me.MsfReport.Rows.DefaultSize = 24
        Me.MsfReport.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.MsfReport.Size = New System.Drawing.Size(12, 57)
        Me.MsfReport.StyleInfo = resources.GetString("MsfReport.StyleInfo")
        Me.MsfReport.TabIndex = 258
        Me.MsfReport.Visible = False
        '
        'ChkMaxPcs
        '
        Me.ChkMaxPcs.AutoSize = True
        Me.ChkMaxPcs.BackColor = System.Drawing.Color.Transparent
        Me.ChkMaxPcs.ForeColor = System.Drawing.Color.Blue
        Me.ChkMaxPcs.Location = New System.Drawing.Point(1119, 93)
        Me.ChkMaxPcs.Name = "ChkMaxPcs"
        Me.ChkMaxPcs.Size = New System.Drawing.Size(110, 17)
        Me.ChkMaxPcs.TabIndex = 259
        Me.ChkMaxPcs.Text = "MAX PCS SHOW"
        Me.ChkMaxPcs.UseVisualStyleBackColor = False
        Me.ChkMaxPcs.Visible = False
        '
        'ChkMinPcs
        '
        Me.ChkMinPcs.AutoSize = True
        Me.ChkMinPcs.BackColor = System.Drawing.Color.Transparent
        Me.ChkMinPcs.ForeColor = System.Drawing.Color.Blue
        Me.ChkMinPcs.Location = New System.Drawing.Point(1119, 65)
        Me.ChkMinPcs.Name = "ChkMinPcs"
        Me.ChkMinPcs.Size = New System.Drawing.Size(107, 17)
        Me.ChkMinPcs.TabIndex = 260
        Me.ChkMinPcs.Text = "MIN PCS SHOW"
        Me.ChkMinPcs.UseVisualStyleBackColor = False
        Me.ChkMinPcs.Visible = False
        '
        'LstStockGroup
        '
        Me.LstStockGroup.AllowColumnReorder = True
        Me.LstStockGroup.AllowDrop = True
        Me.LstStockGroup.AutoArrange = False
        Me.LstStockGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstStockGroup.BackgroundImageTiled = True
        Me.LstStockGroup.CheckBoxes = True
        Me.LstStockGroup.Font = New System.Drawing.Font("Lucida Console", 11.25!)
        Me.LstStockGroup.ForeColor = System.Drawing.Color.Blue
        Me.LstStockGroup.FullRowSelect = True
        Me.LstStockGroup.GridLines = True
        Me.LstStockGroup.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstStockGroup.LabelEdit = True
        Me.LstStockGroup.Location = New System.Drawing.Point(9, 25)
        Me.LstStockGroup.Name = "LstStockGroup"
        Me.LstStockGroup.Size = New System.Drawing.Size(185, 93)
        Me.LstStockGroup.TabIndex = 0
        Me.LstStockGroup.UseCompatibleStateImageBehavior = False
        Me.LstStockGroup.View = System.Windows.Forms.View.Details
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Blue
        Me.Label29.Location = New System.Drawing.Point(9, 5)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(185, 17)
        Me.Label29.TabIndex = 262
        Me.Label29.Text = "STOCK GROUP"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CboDisc
        '
        Me.CboDisc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboDisc.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboDisc.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboDisc.FormattingEnabled = True
        Me.CboDisc.Location = New System.Drawing.Point(861, 330)
        Me.CboDisc.Name = "CboDisc"
        Me.CboDisc.Size = New System.Drawing.Size(63, 24)
        Me.CboDisc.TabIndex = 263
        '
        'LstProduct
        '
        Me.LstProduct.AllowColumnReorder = True
        Me.LstProduct.AllowDrop = True
        Me.LstProduct.AutoArrange = False
        Me.LstProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstProduct.BackgroundImageTiled = True
        Me.LstProduct.CheckBoxes = True
        Me.LstProduct.Font = New System.Drawing.Font("Lucida Console", 11.25!)
        Me.LstProduct.ForeColor = System.Drawing.Color.Blue
        Me.LstProduct.FullRowSelect = True
        Me.LstProduct.GridLines = True
        Me.LstProduct.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstProduct.LabelEdit = True
        Me.LstProduct.Location = New System.Drawing.Point(462, 25)
        Me.LstProduct.Name = "LstProduct"
        Me.LstProduct.Size = New System.Drawing.Size(312, 93)
        Me.LstProduct.TabIndex = 264
        Me.LstProduct.UseCompatibleStateImageBehavior = False
        Me.LstProduct.View = System.Windows.Forms.View.Details
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.Blue
        Me.Label30.Location = New System.Drawing.Point(462, 5)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(312, 17)
        Me.Label30.TabIndex = 265
        Me.Label30.Text = "PRODUCT"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrmDiscountMaster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1244, 622)
        Me.Controls.Add(Me.LstProduct)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.MsfReport)
        Me.Controls.Add(Me.Msf)
        Me.Controls.Add(Me.LstColour)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.LstStyle)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.LstDesign)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.LstBrand)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.CmdView)
        Me.Controls.Add(Me.CmdSave)
        Me.Controls.Add(Me.CmdAdd)
        Me.Controls.Add(Me.LstSize)
        Me.Controls.Add(Me.LstDesigner)
        Me.Controls.Add(Me.CmdReport)
        Me.Controls.Add(Me.TxtRange)
        Me.Controls.Add(Me.ChkFilter)
        Me.Controls.Add(Me.LstBranch)
        Me.Controls.Add(Me.LstSubProduct)
        Me.Controls.Add(Me.LstProductGroup)
        Me.Controls.Add(Me.LstTagType)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.DtpDueDate)
        Me.Controls.Add(Me.TxtSmith)
        Me.Controls.Add(Me.TxtMaxAmt)
        Me.Controls.Add(Me.TxtMinAmt)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.TxtMaxDWt)
        Me.Controls.Add(Me.TxtMaxDPcs)
        Me.Controls.Add(Me.TxtMinDWt)
        Me.Controls.Add(Me.TxtMinDpcs)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.TxtMaxPcs)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TxtMaxWt)
        Me.Controls.Add(Me.TxtMinWt)
        Me.Controls.Add(Me.TxtMinPcs)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.LstAdd)
        Me.Controls.Add(Me.TxtFrWt)
        Me.Controls.Add(Me.TxtToWt)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.CmdDelete)
        Me.Controls.Add(Me.CmdEdit)
        Me.Controls.Add(Me.LstStockGroup)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.CboDisc)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.ChkMinPcs)
        Me.Controls.Add(Me.ChkMaxPcs)
        Me.Controls.Add(Me.DtpToDate)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmDiscountMaster"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DISCOUNT MASTER"
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfReport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
