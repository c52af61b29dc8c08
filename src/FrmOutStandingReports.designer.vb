Partial Class FrmOutStandingReports
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmOutStandingReports))
        Me.LblTrans = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.chkOrder = New System.Windows.Forms.CheckBox()
        Me.CmbParty = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CboProject = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CboDays = New System.Windows.Forms.ComboBox()
        Me.TxtDays = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.MsfDetailExcel = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.CboStaff = New System.Windows.Forms.ComboBox()
        Me.MsfRange = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TxtRange = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CboBranch = New System.Windows.Forms.ComboBox()
        Me.RadioDays = New System.Windows.Forms.RadioButton()
        Me.RadioName = New System.Windows.Forms.RadioButton()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.CboCategory = New System.Windows.Forms.ComboBox()
        Me.ChkRange = New System.Windows.Forms.CheckBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.ChkSummary = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CboMetal = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.CboAmt = New System.Windows.Forms.ComboBox()
        Me.TxtAmount = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxtName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CboTranType = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.CboMSME = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.MsfDetail = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.MsfTrans = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.SKPrint = New System.Drawing.Printing.PrintDocument()
        Me.SKPrintPreviewDialog = New System.Windows.Forms.PrintPreviewDialog()
        Me.SKPrintDialog = New System.Windows.Forms.PrintDialog()
        Me.SKSaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.SKOpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.Panel2.SuspendLayout()
        CType(Me.MsfDetailExcel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfRange, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfTrans, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LblTrans
        '
        Me.LblTrans.BackColor = System.Drawing.Color.Transparent
        Me.LblTrans.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTrans.ForeColor = System.Drawing.Color.Blue
        Me.LblTrans.Location = New System.Drawing.Point(3, 9)
        Me.LblTrans.Name = "LblTrans"
        Me.LblTrans.Size = New System.Drawing.Size(1006, 29)
        Me.LblTrans.TabIndex = 214
        Me.LblTrans.Text = "OUTSTANDING REPORT"
        Me.LblTrans.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.chkOrder)
        Me.Panel2.Controls.Add(Me.CmbParty)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.CboProject)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.CboDays)
        Me.Panel2.Controls.Add(Me.TxtDays)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.MsfDetailExcel)
        Me.Panel2.Controls.Add(Me.CboStaff)
        Me.Panel2.Controls.Add(Me.MsfRange)
        Me.Panel2.Controls.Add(Me.TxtRange)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.CboBranch)
        Me.Panel2.Controls.Add(Me.RadioDays)
        Me.Panel2.Controls.Add(Me.RadioName)
        Me.Panel2.Controls.Add(Me.CmdView)
        Me.Panel2.Controls.Add(Me.CmdExit)
        Me.Panel2.Controls.Add(Me.CboCategory)
        Me.Panel2.Controls.Add(Me.ChkRange)
        Me.Panel2.Controls.Add(Me.DtpToDate)
        Me.Panel2.Controls.Add(Me.ChkSummary)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.CboMetal)
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Controls.Add(Me.CboAmt)
        Me.Panel2.Controls.Add(Me.TxtAmount)
        Me.Panel2.Controls.Add(Me.Label10)
        Me.Panel2.Controls.Add(Me.TxtName)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.CboTranType)
        Me.Panel2.Controls.Add(Me.Label11)
        Me.Panel2.Controls.Add(Me.CboMSME)
        Me.Panel2.Controls.Add(Me.Label12)
        Me.Panel2.Controls.Add(Me.Label21)
        Me.Panel2.Location = New System.Drawing.Point(7, 41)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(989, 211)
        Me.Panel2.TabIndex = 215
        '
        'chkOrder
        '
        Me.chkOrder.AutoSize = True
        Me.chkOrder.BackColor = System.Drawing.Color.Transparent
        Me.chkOrder.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.chkOrder.ForeColor = System.Drawing.Color.Blue
        Me.chkOrder.Location = New System.Drawing.Point(27, 180)
        Me.chkOrder.Name = "chkOrder"
        Me.chkOrder.Size = New System.Drawing.Size(90, 20)
        Me.chkOrder.TabIndex = 778
        Me.chkOrder.Text = "With Order"
        Me.chkOrder.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.chkOrder.UseVisualStyleBackColor = False
        '
        'CmbParty
        '
        Me.CmbParty.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmbParty.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmbParty.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbParty.FormattingEnabled = True
        Me.CmbParty.Location = New System.Drawing.Point(218, 112)
        Me.CmbParty.Name = "CmbParty"
        Me.CmbParty.Size = New System.Drawing.Size(407, 26)
        Me.CmbParty.TabIndex = 233
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(131, 119)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(83, 15)
        Me.Label8.TabIndex = 234
        Me.Label8.Text = "PARTY NAME"
        '
        'CboProject
        '
        Me.CboProject.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboProject.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboProject.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboProject.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboProject.FormattingEnabled = True
        Me.CboProject.Location = New System.Drawing.Point(217, 44)
        Me.CboProject.Name = "CboProject"
        Me.CboProject.Size = New System.Drawing.Size(177, 26)
        Me.CboProject.TabIndex = 231
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(130, 50)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(62, 15)
        Me.Label7.TabIndex = 232
        Me.Label7.Text = "PROJECT"
        '
        'CboDays
        '
        Me.CboDays.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboDays.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboDays.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboDays.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboDays.FormattingEnabled = True
        Me.CboDays.Location = New System.Drawing.Point(671, 177)
        Me.CboDays.Name = "CboDays"
        Me.CboDays.Size = New System.Drawing.Size(47, 26)
        Me.CboDays.TabIndex = 230
        '
        'TxtDays
        '
        Me.TxtDays.AcceptsReturn = True
        Me.TxtDays.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDays.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtDays.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDays.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtDays.Location = New System.Drawing.Point(724, 177)
        Me.TxtDays.MaxLength = 0
        Me.TxtDays.Name = "TxtDays"
        Me.TxtDays.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtDays.Size = New System.Drawing.Size(94, 26)
        Me.TxtDays.TabIndex = 229
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(627, 181)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(38, 15)
        Me.Label6.TabIndex = 228
        Me.Label6.Text = "DAYS"
        '
        'MsfDetailExcel
        '
        Me.MsfDetailExcel.AllowEditing = False
        Me.MsfDetailExcel.BackColor = System.Drawing.Color.White
        Me.MsfDetailExcel.ColumnInfo = "7,0,0,0,0,95,Columns:"
        Me.MsfDetailExcel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfDetailExcel.Location = New System.Drawing.Point(0, -104)
        Me.MsfDetailExcel.Name = "MsfDetailExcel"
        Me.MsfDetailExcel.Rows.DefaultSize = 19
        Me.MsfDetailExcel.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfDetailExcel.Size = New System.Drawing.Size(101, 260)
        Me.MsfDetailExcel.StyleInfo = resources.GetString("MsfDetailExcel.StyleInfo")
        Me.MsfDetailExcel.TabIndex = 227
        Me.MsfDetailExcel.Visible = False
        '
        'CboStaff
        '
        Me.CboStaff.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboStaff.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboStaff.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboStaff.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboStaff.FormattingEnabled = True
        Me.CboStaff.Location = New System.Drawing.Point(218, 112)
        Me.CboStaff.Name = "CboStaff"
        Me.CboStaff.Size = New System.Drawing.Size(407, 28)
        Me.CboStaff.TabIndex = 225
        Me.CboStaff.Visible = False
        '
        'MsfRange
        '
        Me.MsfRange.AllowEditing = False
        Me.MsfRange.BackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.MsfRange.ColumnInfo = "1,0,0,150,150,95,Columns:"
        Me.MsfRange.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfRange.Location = New System.Drawing.Point(645, 44)
        Me.MsfRange.Name = "MsfRange"
        Me.MsfRange.Rows.DefaultSize = 19
        Me.MsfRange.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfRange.Size = New System.Drawing.Size(176, 96)
        Me.MsfRange.StyleInfo = resources.GetString("MsfRange.StyleInfo")
        Me.MsfRange.TabIndex = 223
        '
        'TxtRange
        '
        Me.TxtRange.AcceptsReturn = True
        Me.TxtRange.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRange.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtRange.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRange.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtRange.Location = New System.Drawing.Point(694, 12)
        Me.TxtRange.MaxLength = 0
        Me.TxtRange.Name = "TxtRange"
        Me.TxtRange.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtRange.Size = New System.Drawing.Size(124, 26)
        Me.TxtRange.TabIndex = 220
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(642, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(49, 15)
        Me.Label4.TabIndex = 219
        Me.Label4.Text = "RANGE"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(129, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 15)
        Me.Label3.TabIndex = 195
        Me.Label3.Text = "BRANCH"
        '
        'CboBranch
        '
        Me.CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboBranch.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranch.FormattingEnabled = True
        Me.CboBranch.Location = New System.Drawing.Point(217, 10)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(407, 26)
        Me.CboBranch.TabIndex = 0
        '
        'RadioDays
        '
        Me.RadioDays.AutoSize = True
        Me.RadioDays.Location = New System.Drawing.Point(543, 151)
        Me.RadioDays.Name = "RadioDays"
        Me.RadioDays.Size = New System.Drawing.Size(85, 17)
        Me.RadioDays.TabIndex = 193
        Me.RadioDays.Text = "DAYS WISE"
        Me.RadioDays.UseVisualStyleBackColor = True
        '
        'RadioName
        '
        Me.RadioName.AutoSize = True
        Me.RadioName.Checked = True
        Me.RadioName.Location = New System.Drawing.Point(447, 151)
        Me.RadioName.Name = "RadioName"
        Me.RadioName.Size = New System.Drawing.Size(87, 17)
        Me.RadioName.TabIndex = 192
        Me.RadioName.TabStop = True
        Me.RadioName.Text = "NAME WISE"
        Me.RadioName.UseVisualStyleBackColor = True
        '
        'CmdView
        '
        Me.CmdView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdView.AutoEllipsis = True
        Me.CmdView.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdView.BackColor = System.Drawing.Color.Transparent
        Me.CmdView.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdView.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdView.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdView.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdView.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdView.ForeColor = System.Drawing.Color.Blue
        Me.CmdView.Image = CType(resources.GetObject("CmdView.Image"), System.Drawing.Image)
        Me.CmdView.Location = New System.Drawing.Point(428, 176)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(95, 28)
        Me.CmdView.TabIndex = 3
        Me.CmdView.Text = "&VIEW"
        Me.CmdView.UseVisualStyleBackColor = False
        '
        'CmdExit
        '
        Me.CmdExit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdExit.AutoEllipsis = True
        Me.CmdExit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdExit.BackColor = System.Drawing.Color.Transparent
        Me.CmdExit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdExit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdExit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdExit.ForeColor = System.Drawing.Color.Blue
        Me.CmdExit.Image = CType(resources.GetObject("CmdExit.Image"), System.Drawing.Image)
        Me.CmdExit.Location = New System.Drawing.Point(529, 176)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(95, 28)
        Me.CmdExit.TabIndex = 4
        Me.CmdExit.Text = "E&XIT"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'CboCategory
        '
        Me.CboCategory.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCategory.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboCategory.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCategory.FormattingEnabled = True
        Me.CboCategory.Location = New System.Drawing.Point(468, 44)
        Me.CboCategory.Name = "CboCategory"
        Me.CboCategory.Size = New System.Drawing.Size(156, 26)
        Me.CboCategory.TabIndex = 1
        '
        'ChkRange
        '
        Me.ChkRange.AutoSize = True
        Me.ChkRange.ForeColor = System.Drawing.Color.Blue
        Me.ChkRange.Location = New System.Drawing.Point(217, 182)
        Me.ChkRange.Name = "ChkRange"
        Me.ChkRange.Size = New System.Drawing.Size(177, 17)
        Me.ChkRange.TabIndex = 173
        Me.ChkRange.Text = "RANGE WISE OUTSTANDING"
        Me.ChkRange.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(129, 152)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(77, 15)
        Me.Label21.TabIndex = 172
        Me.Label21.Text = "AS ON DATE"
        '
        'DtpToDate
        '
        Me.DtpToDate.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DtpToDate.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(217, 146)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(150, 26)
        Me.DtpToDate.TabIndex = 2
        '
        'ChkSummary
        '
        Me.ChkSummary.AutoSize = True
        Me.ChkSummary.ForeColor = System.Drawing.Color.Blue
        Me.ChkSummary.Location = New System.Drawing.Point(129, 182)
        Me.ChkSummary.Name = "ChkSummary"
        Me.ChkSummary.Size = New System.Drawing.Size(81, 17)
        Me.ChkSummary.TabIndex = 3
        Me.ChkSummary.Text = "SUMMARY"
        Me.ChkSummary.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(369, 152)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 15)
        Me.Label2.TabIndex = 191
        Me.Label2.Text = "ORDER BY"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(131, 119)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(81, 15)
        Me.Label5.TabIndex = 226
        Me.Label5.Text = "STAFF NAME"
        Me.Label5.Visible = False
        '
        'CboMetal
        '
        Me.CboMetal.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboMetal.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboMetal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboMetal.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.CboMetal.FormattingEnabled = True
        Me.CboMetal.Location = New System.Drawing.Point(468, 78)
        Me.CboMetal.Name = "CboMetal"
        Me.CboMetal.Size = New System.Drawing.Size(156, 27)
        Me.CboMetal.TabIndex = 720
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(395, 84)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(47, 15)
        Me.Label9.TabIndex = 719
        Me.Label9.Text = "METAL"
        '
        'CboAmt
        '
        Me.CboAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboAmt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboAmt.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboAmt.FormattingEnabled = True
        Me.CboAmt.Location = New System.Drawing.Point(671, 146)
        Me.CboAmt.Name = "CboAmt"
        Me.CboAmt.Size = New System.Drawing.Size(47, 26)
        Me.CboAmt.TabIndex = 723
        '
        'TxtAmount
        '
        Me.TxtAmount.AcceptsReturn = True
        Me.TxtAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAmount.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAmount.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAmount.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAmount.Location = New System.Drawing.Point(724, 146)
        Me.TxtAmount.MaxLength = 0
        Me.TxtAmount.Name = "TxtAmount"
        Me.TxtAmount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAmount.Size = New System.Drawing.Size(94, 26)
        Me.TxtAmount.TabIndex = 722
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(627, 152)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(32, 15)
        Me.Label10.TabIndex = 721
        Me.Label10.Text = "AMT"
        '
        'TxtName
        '
        Me.TxtName.AcceptsReturn = True
        Me.TxtName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtName.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtName.Location = New System.Drawing.Point(489, 44)
        Me.TxtName.MaxLength = 0
        Me.TxtName.Name = "TxtName"
        Me.TxtName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtName.Size = New System.Drawing.Size(10, 26)
        Me.TxtName.TabIndex = 224
        Me.TxtName.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(395, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 15)
        Me.Label1.TabIndex = 189
        Me.Label1.Text = "CATEGORY"
        '
        'CboTranType
        '
        Me.CboTranType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboTranType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboTranType.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboTranType.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboTranType.FormattingEnabled = True
        Me.CboTranType.Location = New System.Drawing.Point(217, 78)
        Me.CboTranType.Name = "CboTranType"
        Me.CboTranType.Size = New System.Drawing.Size(177, 26)
        Me.CboTranType.TabIndex = 724
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(130, 84)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(72, 15)
        Me.Label11.TabIndex = 725
        Me.Label11.Text = "TRAN TYPE"
        '
        'CboMSME
        '
        Me.CboMSME.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboMSME.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboMSME.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboMSME.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboMSME.FormattingEnabled = True
        Me.CboMSME.Location = New System.Drawing.Point(3, 146)
        Me.CboMSME.Name = "CboMSME"
        Me.CboMSME.Size = New System.Drawing.Size(128, 26)
        Me.CboMSME.TabIndex = 780
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(45, 119)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(45, 15)
        Me.Label12.TabIndex = 779
        Me.Label12.Text = "MSME"
        '
        'Msf
        '
        Me.Msf.AllowEditing = False
        Me.Msf.BackColor = System.Drawing.Color.White
        Me.Msf.ColumnInfo = "7,0,0,0,0,95,Columns:"
        Me.Msf.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.Location = New System.Drawing.Point(7, 258)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 19
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.Msf.Size = New System.Drawing.Size(989, 418)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 216
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'MsfDetail
        '
        Me.MsfDetail.AllowEditing = False
        Me.MsfDetail.BackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.MsfDetail.ColumnInfo = "7,0,0,0,0,95,Columns:"
        Me.MsfDetail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfDetail.Location = New System.Drawing.Point(7, 258)
        Me.MsfDetail.Name = "MsfDetail"
        Me.MsfDetail.Rows.DefaultSize = 19
        Me.MsfDetail.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfDetail.Size = New System.Drawing.Size(989, 418)
        Me.MsfDetail.StyleInfo = resources.GetString("MsfDetail.StyleInfo")
        Me.MsfDetail.TabIndex = 217
        Me.MsfDetail.Visible = False
        '
        'MsfTrans
        '
        Me.MsfTrans.AllowEditing = False
        Me.MsfTrans.BackColor = System.Drawing.Color.White
        Me.MsfTrans.ColumnInfo = "7,0,0,0,0,95,Columns:"
        Me.MsfTrans.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfTrans.Location = New System.Drawing.Point(7, 258)
        Me.MsfTrans.Name = "MsfTrans"
        Me.MsfTrans.Rows.DefaultSize = 19
        Me.MsfTrans.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfTrans.Size = New System.Drawing.Size(989, 418)
        Me.MsfTrans.StyleInfo = resources.GetString("MsfTrans.StyleInfo")
        Me.MsfTrans.TabIndex = 218
        Me.MsfTrans.Visible = False
        '
        'SKPrintPreviewDialog
        '
        Me.SKPrintPreviewDialog.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.SKPrintPreviewDialog.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.SKPrintPreviewDialog.ClientSize = New System.Drawing.Size(400, 300)
        Me.SKPrintPreviewDialog.Enabled = True
        Me.SKPrintPreviewDialog.Icon = CType(resources.GetObject("SKPrintPreviewDialog.Icon"), System.Drawing.Icon)
        Me.SKPrintPreviewDialog.Name = "SKPrintPreviewDialog"
        Me.SKPrintPreviewDialog.Visible = False
        '
        'SKPrintDialog
        '
        Me.SKPrintDialog.UseEXDialog = True
        '
        'SKOpenFileDialog
        '
        Me.SKOpenFileDialog.FileName = "OpenFileDialog1"
        '
        'FrmOutStandingReports
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1008, 730)
        Me.Controls.Add(Me.MsfTrans)
        Me.Controls.Add(Me.Msf)
        Me.Controls.Add(Me.MsfDetail)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.LblTrans)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmOutStandingReports"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "OUTSTANDING REPORTS"
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.MsfDetailExcel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfRange, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfDetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfTrans, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
