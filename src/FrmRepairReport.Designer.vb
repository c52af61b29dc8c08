Partial Class FrmRepairReport
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.DataBal = New System.Windows.Forms.DataGridView()
        Me.DataAll = New System.Windows.Forms.DataGridView()
        Me.LstName = New System.Windows.Forms.ListView()
        Me.DtpIssueDate = New System.Windows.Forms.DateTimePicker()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.DtpDueDate = New System.Windows.Forms.DateTimePicker()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.RadioWOReady = New System.Windows.Forms.RadioButton()
        Me.RadioReady = New System.Windows.Forms.RadioButton()
        Me.RadioWOSmithReceipt = New System.Windows.Forms.RadioButton()
        Me.RadioSmithReceipt = New System.Windows.Forms.RadioButton()
        Me.RadioSmithIssue = New System.Windows.Forms.RadioButton()
        Me.RadioWOSmithIssue = New System.Windows.Forms.RadioButton()
        Me.RadioAll = New System.Windows.Forms.RadioButton()
        Me.RadioWODelivered = New System.Windows.Forms.RadioButton()
        Me.RadioDelivered = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CmbParty = New System.Windows.Forms.ComboBox()
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker()
        Me.CmdOK = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TxtAmount = New System.Windows.Forms.TextBox()
        Me.SKPrintDialog = New System.Windows.Forms.PrintDialog()
        Me.SKPrint = New System.Drawing.Printing.PrintDocument()
        Me.LblTrans = New System.Windows.Forms.Label()
        Me.imgFish = New System.Windows.Forms.PictureBox()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.TxtX = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.TxtY = New System.Windows.Forms.TextBox()
        Me.TxtAmount1 = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.ChkOpening = New System.Windows.Forms.CheckBox()
        Me.CboBranch = New System.Windows.Forms.ListView()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.cboMetal = New System.Windows.Forms.ComboBox()
        Me.ChkPL = New System.Windows.Forms.CheckBox()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.DataBal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataAll, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.imgFish, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.Add(Me.DtpIssueDate)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.DtpDueDate)
        Me.GroupBox2.Controls.Add(Me.Panel1)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Location = New System.Drawing.Point(6, -16)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(662, 164)
        Me.GroupBox2.TabIndex = 415
        Me.GroupBox2.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.DataBal)
        Me.GroupBox3.Controls.Add(Me.DataAll)
        Me.GroupBox3.Controls.Add(Me.LstName)
        Me.GroupBox3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(8, Byte), Integer))
        Me.GroupBox3.Location = New System.Drawing.Point(295, 13)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(364, 153)
        Me.GroupBox3.TabIndex = 431
        Me.GroupBox3.TabStop = False
        '
        'DataBal
        '
        Me.DataBal.AllowUserToDeleteRows = False
        Me.DataBal.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.DataBal.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataBal.Location = New System.Drawing.Point(794, 16)
        Me.DataBal.Name = "DataBal"
        Me.DataBal.ReadOnly = True
        Me.DataBal.RowHeadersVisible = False
        Me.DataBal.Size = New System.Drawing.Size(193, 281)
        Me.DataBal.TabIndex = 168
        Me.DataBal.Visible = False
        '
        'DataAll
        '
        Me.DataAll.AllowUserToDeleteRows = False
        Me.DataAll.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.DataAll.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataAll.Location = New System.Drawing.Point(794, 16)
        Me.DataAll.Name = "DataAll"
        Me.DataAll.ReadOnly = True
        Me.DataAll.RowHeadersVisible = False
        Me.DataAll.Size = New System.Drawing.Size(193, 281)
        Me.DataAll.TabIndex = 162
        Me.DataAll.Visible = False
        '
        'LstName
        '
        Me.LstName.AllowColumnReorder = True
        Me.LstName.AllowDrop = True
        Me.LstName.AutoArrange = False
        Me.LstName.BackColor = System.Drawing.Color.White
        Me.LstName.BackgroundImageTiled = True
        Me.LstName.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstName.ForeColor = System.Drawing.Color.Black
        Me.LstName.FullRowSelect = True
        Me.LstName.GridLines = True
        Me.LstName.LabelEdit = True
        Me.LstName.Location = New System.Drawing.Point(6, 9)
        Me.LstName.MultiSelect = False
        Me.LstName.Name = "LstName"
        Me.LstName.Size = New System.Drawing.Size(353, 140)
        Me.LstName.TabIndex = 139
        Me.LstName.UseCompatibleStateImageBehavior = False
        Me.LstName.View = System.Windows.Forms.View.Details
        '
        'DtpIssueDate
        '
        Me.DtpIssueDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpIssueDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpIssueDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpIssueDate.Location = New System.Drawing.Point(275, 206)
        Me.DtpIssueDate.Name = "DtpIssueDate"
        Me.DtpIssueDate.Size = New System.Drawing.Size(115, 22)
        Me.DtpIssueDate.TabIndex = 430
        Me.DtpIssueDate.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(194, 210)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 16)
        Me.Label5.TabIndex = 429
        Me.Label5.Text = "Issue Date"
        Me.Label5.Visible = False
        '
        'DtpDueDate
        '
        Me.DtpDueDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpDueDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpDueDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpDueDate.Location = New System.Drawing.Point(475, 206)
        Me.DtpDueDate.Name = "DtpDueDate"
        Me.DtpDueDate.Size = New System.Drawing.Size(115, 22)
        Me.DtpDueDate.TabIndex = 428
        Me.DtpDueDate.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.RadioWOReady)
        Me.Panel1.Controls.Add(Me.RadioReady)
        Me.Panel1.Controls.Add(Me.RadioWOSmithReceipt)
        Me.Panel1.Controls.Add(Me.RadioSmithReceipt)
        Me.Panel1.Controls.Add(Me.RadioSmithIssue)
        Me.Panel1.Controls.Add(Me.RadioWOSmithIssue)
        Me.Panel1.Controls.Add(Me.RadioAll)
        Me.Panel1.Controls.Add(Me.RadioWODelivered)
        Me.Panel1.Controls.Add(Me.RadioDelivered)
        Me.Panel1.Location = New System.Drawing.Point(6, 22)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(284, 140)
        Me.Panel1.TabIndex = 419
        '
        'RadioWOReady
        '
        Me.RadioWOReady.AutoSize = True
        Me.RadioWOReady.ForeColor = System.Drawing.Color.Blue
        Me.RadioWOReady.Location = New System.Drawing.Point(124, 112)
        Me.RadioWOReady.Name = "RadioWOReady"
        Me.RadioWOReady.Size = New System.Drawing.Size(157, 17)
        Me.RadioWOReady.TabIndex = 8
        Me.RadioWOReady.Text = "With Out Ready for Delivery"
        Me.RadioWOReady.UseVisualStyleBackColor = True
        '
        'RadioReady
        '
        Me.RadioReady.AutoSize = True
        Me.RadioReady.ForeColor = System.Drawing.Color.Blue
        Me.RadioReady.Location = New System.Drawing.Point(7, 112)
        Me.RadioReady.Name = "RadioReady"
        Me.RadioReady.Size = New System.Drawing.Size(112, 17)
        Me.RadioReady.TabIndex = 4
        Me.RadioReady.Text = "Ready for Delivery"
        Me.RadioReady.UseVisualStyleBackColor = True
        '
        'RadioWOSmithReceipt
        '
        Me.RadioWOSmithReceipt.AutoSize = True
        Me.RadioWOSmithReceipt.ForeColor = System.Drawing.Color.Blue
        Me.RadioWOSmithReceipt.Location = New System.Drawing.Point(124, 58)
        Me.RadioWOSmithReceipt.Name = "RadioWOSmithReceipt"
        Me.RadioWOSmithReceipt.Size = New System.Drawing.Size(136, 17)
        Me.RadioWOSmithReceipt.TabIndex = 6
        Me.RadioWOSmithReceipt.Text = "With Out Simth Receipt"
        Me.RadioWOSmithReceipt.UseVisualStyleBackColor = True
        '
        'RadioSmithReceipt
        '
        Me.RadioSmithReceipt.AutoSize = True
        Me.RadioSmithReceipt.ForeColor = System.Drawing.Color.Blue
        Me.RadioSmithReceipt.Location = New System.Drawing.Point(7, 58)
        Me.RadioSmithReceipt.Name = "RadioSmithReceipt"
        Me.RadioSmithReceipt.Size = New System.Drawing.Size(91, 17)
        Me.RadioSmithReceipt.TabIndex = 2
        Me.RadioSmithReceipt.Text = "Smith Receipt"
        Me.RadioSmithReceipt.UseVisualStyleBackColor = True
        '
        'RadioSmithIssue
        '
        Me.RadioSmithIssue.AutoSize = True
        Me.RadioSmithIssue.ForeColor = System.Drawing.Color.Blue
        Me.RadioSmithIssue.Location = New System.Drawing.Point(7, 85)
        Me.RadioSmithIssue.Name = "RadioSmithIssue"
        Me.RadioSmithIssue.Size = New System.Drawing.Size(79, 17)
        Me.RadioSmithIssue.TabIndex = 3
        Me.RadioSmithIssue.Text = "Smith Issue"
        Me.RadioSmithIssue.UseVisualStyleBackColor = True
        '
        'RadioWOSmithIssue
        '
        Me.RadioWOSmithIssue.AutoSize = True
        Me.RadioWOSmithIssue.ForeColor = System.Drawing.Color.Blue
        Me.RadioWOSmithIssue.Location = New System.Drawing.Point(124, 85)
        Me.RadioWOSmithIssue.Name = "RadioWOSmithIssue"
        Me.RadioWOSmithIssue.Size = New System.Drawing.Size(124, 17)
        Me.RadioWOSmithIssue.TabIndex = 7
        Me.RadioWOSmithIssue.Text = "With Out Simth Issue"
        Me.RadioWOSmithIssue.UseVisualStyleBackColor = True
        '
        'RadioAll
        '
        Me.RadioAll.AutoSize = True
        Me.RadioAll.Checked = True
        Me.RadioAll.ForeColor = System.Drawing.Color.Blue
        Me.RadioAll.Location = New System.Drawing.Point(7, 4)
        Me.RadioAll.Name = "RadioAll"
        Me.RadioAll.Size = New System.Drawing.Size(36, 17)
        Me.RadioAll.TabIndex = 0
        Me.RadioAll.TabStop = True
        Me.RadioAll.Text = "All"
        Me.RadioAll.UseVisualStyleBackColor = True
        '
        'RadioWODelivered
        '
        Me.RadioWODelivered.AutoSize = True
        Me.RadioWODelivered.ForeColor = System.Drawing.Color.Blue
        Me.RadioWODelivered.Location = New System.Drawing.Point(124, 31)
        Me.RadioWODelivered.Name = "RadioWODelivered"
        Me.RadioWODelivered.Size = New System.Drawing.Size(115, 17)
        Me.RadioWODelivered.TabIndex = 5
        Me.RadioWODelivered.Text = "With Out Delivered"
        Me.RadioWODelivered.UseVisualStyleBackColor = True
        '
        'RadioDelivered
        '
        Me.RadioDelivered.AutoSize = True
        Me.RadioDelivered.ForeColor = System.Drawing.Color.Blue
        Me.RadioDelivered.Location = New System.Drawing.Point(7, 31)
        Me.RadioDelivered.Name = "RadioDelivered"
        Me.RadioDelivered.Size = New System.Drawing.Size(70, 17)
        Me.RadioDelivered.TabIndex = 1
        Me.RadioDelivered.Text = "Delivered"
        Me.RadioDelivered.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(402, 210)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 16)
        Me.Label4.TabIndex = 427
        Me.Label4.Text = "Due Date"
        Me.Label4.Visible = False
        '
        'CmbParty
        '
        Me.CmbParty.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmbParty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbParty.FormattingEnabled = True
        Me.CmbParty.Location = New System.Drawing.Point(776, 124)
        Me.CmbParty.Name = "CmbParty"
        Me.CmbParty.Size = New System.Drawing.Size(258, 23)
        Me.CmbParty.Sorted = True
        Me.CmbParty.TabIndex = 5
        '
        'DtpToDate
        '
        Me.DtpToDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(1089, 28)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(152, 22)
        Me.DtpToDate.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(1040, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(25, 16)
        Me.Label1.TabIndex = 418
        Me.Label1.Text = "To"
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
        Me.CmdExit.Location = New System.Drawing.Point(1157, 116)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(69, 31)
        Me.CmdExit.TabIndex = 11
        Me.CmdExit.Text = "Exit"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(1089, 4)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(152, 22)
        Me.DtpFrDate.TabIndex = 6
        '
        'CmdOK
        '
        Me.CmdOK.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdOK.AutoEllipsis = True
        Me.CmdOK.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdOK.BackColor = System.Drawing.Color.Transparent
        Me.CmdOK.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdOK.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdOK.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdOK.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdOK.ForeColor = System.Drawing.Color.Blue
        Me.CmdOK.Location = New System.Drawing.Point(1086, 116)
        Me.CmdOK.Name = "CmdOK"
        Me.CmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdOK.Size = New System.Drawing.Size(69, 31)
        Me.CmdOK.TabIndex = 10
        Me.CmdOK.Text = "Run"
        Me.CmdOK.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(1040, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 16)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "From"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(674, 127)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(81, 16)
        Me.Label2.TabIndex = 426
        Me.Label2.Text = "Smith Name"
        '
        'Msf
        '
        Me.Msf.AllowEditing = False
        Me.Msf.BackColor = System.Drawing.Color.White
        Me.Msf.ColumnInfo = "15,0,0,0,0,85,Columns:"
        Me.Msf.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.Msf.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.Location = New System.Drawing.Point(0, 2)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 17
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.Msf.Size = New System.Drawing.Size(1226, 358)
        Me.Msf.TabIndex = 12
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.Msf)
        Me.GroupBox1.Controls.Add(Me.TxtAmount)
        Me.GroupBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(8, Byte), Integer))
        Me.GroupBox1.Location = New System.Drawing.Point(6, 151)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1231, 367)
        Me.GroupBox1.TabIndex = 416
        Me.GroupBox1.TabStop = False
        '
        'TxtAmount
        '
        Me.TxtAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAmount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAmount.Location = New System.Drawing.Point(440, 193)
        Me.TxtAmount.Name = "TxtAmount"
        Me.TxtAmount.Size = New System.Drawing.Size(125, 20)
        Me.TxtAmount.TabIndex = 174
        Me.TxtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SKPrintDialog
        '
        Me.SKPrintDialog.UseEXDialog = True
        '
        'LblTrans
        '
        Me.LblTrans.BackColor = System.Drawing.Color.Transparent
        Me.LblTrans.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTrans.ForeColor = System.Drawing.Color.Blue
        Me.LblTrans.Location = New System.Drawing.Point(-1, -51)
        Me.LblTrans.Name = "LblTrans"
        Me.LblTrans.Size = New System.Drawing.Size(1018, 32)
        Me.LblTrans.TabIndex = 423
        Me.LblTrans.Text = "REPAIR REPORT"
        Me.LblTrans.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'imgFish
        '
        Me.imgFish.BackColor = System.Drawing.Color.Transparent
        Me.imgFish.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.imgFish.Location = New System.Drawing.Point(868, 582)
        Me.imgFish.Name = "imgFish"
        Me.imgFish.Size = New System.Drawing.Size(120, 114)
        Me.imgFish.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgFish.TabIndex = 417
        Me.imgFish.TabStop = False
        Me.imgFish.Visible = False
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'TxtX
        '
        Me.TxtX.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtX.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtX.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtX.Location = New System.Drawing.Point(113, 635)
        Me.TxtX.Name = "TxtX"
        Me.TxtX.Size = New System.Drawing.Size(131, 20)
        Me.TxtX.TabIndex = 419
        Me.TxtX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label32.Location = New System.Drawing.Point(69, 666)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(25, 13)
        Me.Label32.TabIndex = 422
        Me.Label32.Text = "Left"
        '
        'TxtY
        '
        Me.TxtY.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtY.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtY.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtY.Location = New System.Drawing.Point(113, 663)
        Me.TxtY.Name = "TxtY"
        Me.TxtY.Size = New System.Drawing.Size(132, 20)
        Me.TxtY.TabIndex = 420
        Me.TxtY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtAmount1
        '
        Me.TxtAmount1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAmount1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtAmount1.Font = New System.Drawing.Font("Lucida Console", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAmount1.Location = New System.Drawing.Point(470, 360)
        Me.TxtAmount1.Name = "TxtAmount1"
        Me.TxtAmount1.Size = New System.Drawing.Size(84, 23)
        Me.TxtAmount1.TabIndex = 418
        Me.TxtAmount1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtAmount1.Visible = False
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label31.Location = New System.Drawing.Point(68, 638)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(26, 13)
        Me.Label31.TabIndex = 421
        Me.Label31.Text = "Top"
        '
        '
        '
        'ChkOpening
        '
        Me.ChkOpening.AutoSize = True
        Me.ChkOpening.BackColor = System.Drawing.Color.Transparent
        Me.ChkOpening.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.ChkOpening.ForeColor = System.Drawing.Color.Blue
        Me.ChkOpening.Location = New System.Drawing.Point(1089, 86)
        Me.ChkOpening.Name = "ChkOpening"
        Me.ChkOpening.Size = New System.Drawing.Size(78, 20)
        Me.ChkOpening.TabIndex = 9
        Me.ChkOpening.Text = "Opening"
        Me.ChkOpening.UseVisualStyleBackColor = False
        '
        'CboBranch
        '
        Me.CboBranch.AllowColumnReorder = True
        Me.CboBranch.AllowDrop = True
        Me.CboBranch.AutoArrange = False
        Me.CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch.BackgroundImageTiled = True
        Me.CboBranch.CheckBoxes = True
        Me.CboBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.CboBranch.ForeColor = System.Drawing.Color.Blue
        Me.CboBranch.FullRowSelect = True
        Me.CboBranch.GridLines = True
        Me.CboBranch.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.CboBranch.LabelEdit = True
        Me.CboBranch.Location = New System.Drawing.Point(776, 4)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(258, 23)
        Me.CboBranch.TabIndex = 0
        Me.CboBranch.UseCompatibleStateImageBehavior = False
        Me.CboBranch.View = System.Windows.Forms.View.Details
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Blue
        Me.Label28.Location = New System.Drawing.Point(674, 32)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(38, 15)
        Me.Label28.TabIndex = 624
        Me.Label28.Text = "Metal"
        '
        'cboMetal
        '
        Me.cboMetal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboMetal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cboMetal.FormattingEnabled = True
        Me.cboMetal.Location = New System.Drawing.Point(776, 28)
        Me.cboMetal.Name = "cboMetal"
        Me.cboMetal.Size = New System.Drawing.Size(258, 23)
        Me.cboMetal.TabIndex = 1
        '
        'ChkPL
        '
        Me.ChkPL.AutoSize = True
        Me.ChkPL.BackColor = System.Drawing.Color.Transparent
        Me.ChkPL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.ChkPL.ForeColor = System.Drawing.Color.Blue
        Me.ChkPL.Location = New System.Drawing.Point(1089, 110)
        Me.ChkPL.Name = "ChkPL"
        Me.ChkPL.Size = New System.Drawing.Size(78, 20)
        Me.ChkPL.TabIndex = 10
        Me.ChkPL.Text = "P && L"
        Me.ChkPL.UseVisualStyleBackColor = False
        '
        'FrmRepairReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1244, 572)
        Me.Controls.Add(Me.CboBranch)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.cboMetal)
        Me.Controls.Add(Me.ChkPL)
        Me.Controls.Add(Me.CmbParty)
        Me.Controls.Add(Me.ChkOpening)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.LblTrans)
        Me.Controls.Add(Me.imgFish)
        Me.Controls.Add(Me.DtpToDate)
        Me.Controls.Add(Me.TxtX)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.TxtY)
        Me.Controls.Add(Me.DtpFrDate)
        Me.Controls.Add(Me.CmdOK)
        Me.Controls.Add(Me.TxtAmount1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.Label2)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmRepairReport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "REPAIR REPORT"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.DataBal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataAll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.imgFish, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
