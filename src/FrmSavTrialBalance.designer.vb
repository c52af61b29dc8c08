Partial Class FrmSavTrialBalance
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSavTrialBalance))
        Me.CmdOk = New System.Windows.Forms.Button
        Me.TxtCurRAmt = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.TxtCurIAmt = New System.Windows.Forms.TextBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TxtCurIWt = New System.Windows.Forms.TextBox
        Me.TxtCurRWt = New System.Windows.Forms.TextBox
        Me.TxtBalIAmt = New System.Windows.Forms.TextBox
        Me.TxtOpIAmt = New System.Windows.Forms.TextBox
        Me.TxtBalRAmt = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.TxtOpIwt = New System.Windows.Forms.TextBox
        Me.TxtBalIWt = New System.Windows.Forms.TextBox
        Me.TxtOpRAmt = New System.Windows.Forms.TextBox
        Me.TxtBalRWt = New System.Windows.Forms.TextBox
        Me.TxtOpRWt = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.SKPrint = New System.Drawing.Printing.PrintDocument
        Me.SKPrintDialog = New System.Windows.Forms.PrintDialog
        Me.Button2 = New System.Windows.Forms.Button
        Me.TxtAmount = New System.Windows.Forms.TextBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.TxtQuery = New System.Windows.Forms.TextBox
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.CboProject = New System.Windows.Forms.ListView
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.MsfReport = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.LstReport = New System.Windows.Forms.ListView
        Me.ChkSchemeBreakUp = New System.Windows.Forms.CheckBox
        Me.chkbetweendateonly = New System.Windows.Forms.CheckBox
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker
        Me.CmdExit = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.ChkTransaction = New System.Windows.Forms.CheckBox
        Me.Button4 = New System.Windows.Forms.Button
        Me.ChkSubGroup = New System.Windows.Forms.CheckBox
        Me.Button3 = New System.Windows.Forms.Button
        Me.CboSubGroup = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.CboGroup = New System.Windows.Forms.ComboBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.ChkGroupWiseBreakUp = New System.Windows.Forms.CheckBox
        Me.CboBranch = New System.Windows.Forms.ListView
        Me.ChkSavBreakUp = New System.Windows.Forms.CheckBox
        Me.chkweight = New System.Windows.Forms.CheckBox
        Me.LblHelp = New System.Windows.Forms.Label
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.MsfReport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'CmdOk
        '
        Me.CmdOk.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdOk.AutoEllipsis = True
        Me.CmdOk.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdOk.BackColor = System.Drawing.Color.Transparent
        Me.CmdOk.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdOk.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdOk.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdOk.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdOk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdOk.ForeColor = System.Drawing.Color.Blue
        Me.CmdOk.Location = New System.Drawing.Point(573, 114)
        Me.CmdOk.Name = "CmdOk"
        Me.CmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdOk.Size = New System.Drawing.Size(96, 26)
        Me.CmdOk.TabIndex = 11
        Me.CmdOk.Text = "&Run"
        Me.CmdOk.UseVisualStyleBackColor = False
        '
        'TxtCurRAmt
        '
        Me.TxtCurRAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCurRAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCurRAmt.ForeColor = System.Drawing.Color.Black
        Me.TxtCurRAmt.Location = New System.Drawing.Point(181, 34)
        Me.TxtCurRAmt.Name = "TxtCurRAmt"
        Me.TxtCurRAmt.Size = New System.Drawing.Size(104, 20)
        Me.TxtCurRAmt.TabIndex = 46
        Me.TxtCurRAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(7, 5)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(1231, 24)
        Me.Label9.TabIndex = 148
        Me.Label9.Text = "TRIAL BALANCE"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxtCurIAmt
        '
        Me.TxtCurIAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCurIAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCurIAmt.ForeColor = System.Drawing.Color.Black
        Me.TxtCurIAmt.Location = New System.Drawing.Point(285, 34)
        Me.TxtCurIAmt.Name = "TxtCurIAmt"
        Me.TxtCurIAmt.Size = New System.Drawing.Size(104, 20)
        Me.TxtCurIAmt.TabIndex = 45
        Me.TxtCurIAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.TxtCurRAmt)
        Me.GroupBox3.Controls.Add(Me.TxtCurIAmt)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.TxtCurIWt)
        Me.GroupBox3.Controls.Add(Me.TxtCurRWt)
        Me.GroupBox3.Controls.Add(Me.TxtBalIAmt)
        Me.GroupBox3.Controls.Add(Me.TxtOpIAmt)
        Me.GroupBox3.Controls.Add(Me.TxtBalRAmt)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.TxtOpIwt)
        Me.GroupBox3.Controls.Add(Me.TxtBalIWt)
        Me.GroupBox3.Controls.Add(Me.TxtOpRAmt)
        Me.GroupBox3.Controls.Add(Me.TxtBalRWt)
        Me.GroupBox3.Controls.Add(Me.TxtOpRWt)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Location = New System.Drawing.Point(129, 616)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(780, 24)
        Me.GroupBox3.TabIndex = 147
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(71, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 13)
        Me.Label2.TabIndex = 44
        Me.Label2.Text = "Current Total"
        '
        'TxtCurIWt
        '
        Me.TxtCurIWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCurIWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCurIWt.ForeColor = System.Drawing.Color.Black
        Me.TxtCurIWt.Location = New System.Drawing.Point(482, 34)
        Me.TxtCurIWt.Name = "TxtCurIWt"
        Me.TxtCurIWt.Size = New System.Drawing.Size(91, 20)
        Me.TxtCurIWt.TabIndex = 43
        Me.TxtCurIWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtCurRWt
        '
        Me.TxtCurRWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCurRWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCurRWt.ForeColor = System.Drawing.Color.Black
        Me.TxtCurRWt.Location = New System.Drawing.Point(390, 34)
        Me.TxtCurRWt.Name = "TxtCurRWt"
        Me.TxtCurRWt.Size = New System.Drawing.Size(91, 20)
        Me.TxtCurRWt.TabIndex = 42
        Me.TxtCurRWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtBalIAmt
        '
        Me.TxtBalIAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBalIAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBalIAmt.ForeColor = System.Drawing.Color.Black
        Me.TxtBalIAmt.Location = New System.Drawing.Point(285, 57)
        Me.TxtBalIAmt.Name = "TxtBalIAmt"
        Me.TxtBalIAmt.Size = New System.Drawing.Size(104, 20)
        Me.TxtBalIAmt.TabIndex = 40
        Me.TxtBalIAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtOpIAmt
        '
        Me.TxtOpIAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOpIAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOpIAmt.ForeColor = System.Drawing.Color.Black
        Me.TxtOpIAmt.Location = New System.Drawing.Point(285, 11)
        Me.TxtOpIAmt.Name = "TxtOpIAmt"
        Me.TxtOpIAmt.Size = New System.Drawing.Size(104, 20)
        Me.TxtOpIAmt.TabIndex = 39
        Me.TxtOpIAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtBalRAmt
        '
        Me.TxtBalRAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBalRAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBalRAmt.ForeColor = System.Drawing.Color.Black
        Me.TxtBalRAmt.Location = New System.Drawing.Point(181, 57)
        Me.TxtBalRAmt.Name = "TxtBalRAmt"
        Me.TxtBalRAmt.Size = New System.Drawing.Size(104, 20)
        Me.TxtBalRAmt.TabIndex = 35
        Me.TxtBalRAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(71, 60)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(83, 13)
        Me.Label18.TabIndex = 33
        Me.Label18.Text = "Closing Balance"
        '
        'TxtOpIwt
        '
        Me.TxtOpIwt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOpIwt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOpIwt.ForeColor = System.Drawing.Color.Black
        Me.TxtOpIwt.Location = New System.Drawing.Point(482, 11)
        Me.TxtOpIwt.Name = "TxtOpIwt"
        Me.TxtOpIwt.Size = New System.Drawing.Size(91, 20)
        Me.TxtOpIwt.TabIndex = 31
        Me.TxtOpIwt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtBalIWt
        '
        Me.TxtBalIWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBalIWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBalIWt.ForeColor = System.Drawing.Color.Black
        Me.TxtBalIWt.Location = New System.Drawing.Point(482, 57)
        Me.TxtBalIWt.Name = "TxtBalIWt"
        Me.TxtBalIWt.Size = New System.Drawing.Size(91, 20)
        Me.TxtBalIWt.TabIndex = 22
        Me.TxtBalIWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtOpRAmt
        '
        Me.TxtOpRAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOpRAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOpRAmt.ForeColor = System.Drawing.Color.Black
        Me.TxtOpRAmt.Location = New System.Drawing.Point(181, 11)
        Me.TxtOpRAmt.Name = "TxtOpRAmt"
        Me.TxtOpRAmt.Size = New System.Drawing.Size(104, 20)
        Me.TxtOpRAmt.TabIndex = 20
        Me.TxtOpRAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtBalRWt
        '
        Me.TxtBalRWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBalRWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBalRWt.ForeColor = System.Drawing.Color.Black
        Me.TxtBalRWt.Location = New System.Drawing.Point(390, 57)
        Me.TxtBalRWt.Name = "TxtBalRWt"
        Me.TxtBalRWt.Size = New System.Drawing.Size(91, 20)
        Me.TxtBalRWt.TabIndex = 19
        Me.TxtBalRWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtOpRWt
        '
        Me.TxtOpRWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOpRWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOpRWt.ForeColor = System.Drawing.Color.Black
        Me.TxtOpRWt.Location = New System.Drawing.Point(390, 11)
        Me.TxtOpRWt.Name = "TxtOpRWt"
        Me.TxtOpRWt.Size = New System.Drawing.Size(91, 20)
        Me.TxtOpRWt.TabIndex = 17
        Me.TxtOpRWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(71, 14)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(89, 13)
        Me.Label15.TabIndex = 13
        Me.Label15.Text = "Opening Balance"
        '
        'SKPrintDialog
        '
        Me.SKPrintDialog.UseEXDialog = True
        '
        'Button2
        '
        Me.Button2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.AutoEllipsis = True
        Me.Button2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Button2.BackColor = System.Drawing.Color.Transparent
        Me.Button2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button2.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.Button2.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.Blue
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(905, 43)
        Me.Button2.Name = "Button2"
        Me.Button2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button2.Size = New System.Drawing.Size(0, 0)
        Me.Button2.TabIndex = 199
        Me.Button2.Text = "&Run"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'TxtAmount
        '
        Me.TxtAmount.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TxtAmount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtAmount.Font = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAmount.Location = New System.Drawing.Point(356, 285)
        Me.TxtAmount.Name = "TxtAmount"
        Me.TxtAmount.Size = New System.Drawing.Size(84, 18)
        Me.TxtAmount.TabIndex = 149
        Me.TxtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.Controls.Add(Me.Button2)
        Me.GroupBox4.Controls.Add(Me.Button1)
        Me.GroupBox4.Controls.Add(Me.TxtQuery)
        Me.GroupBox4.Controls.Add(Me.Msf)
        Me.GroupBox4.Location = New System.Drawing.Point(11, 185)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(82, 180)
        Me.GroupBox4.TabIndex = 150
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Visible = False
        '
        'Button1
        '
        Me.Button1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.AutoEllipsis = True
        Me.Button1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Button1.BackColor = System.Drawing.Color.Transparent
        Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.Button1.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.Blue
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(905, 99)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button1.Size = New System.Drawing.Size(0, 0)
        Me.Button1.TabIndex = 198
        Me.Button1.Text = "E&xit"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'TxtQuery
        '
        Me.TxtQuery.Location = New System.Drawing.Point(16, 19)
        Me.TxtQuery.Multiline = True
        Me.TxtQuery.Name = "TxtQuery"
        Me.TxtQuery.Size = New System.Drawing.Size(882, 119)
        Me.TxtQuery.TabIndex = 197
        '
        'Msf
        '
        Me.Msf.AllowEditing = False
        Me.Msf.BackColor = System.Drawing.Color.PowderBlue
        Me.Msf.ColumnInfo = "7,1,0,0,0,115,Columns:"
        Me.Msf.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.Msf.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.Location = New System.Drawing.Point(16, 144)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 23
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.Msf.Size = New System.Drawing.Size(976, 341)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 196
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'CboProject
        '
        Me.CboProject.AllowColumnReorder = True
        Me.CboProject.AllowDrop = True
        Me.CboProject.AutoArrange = False
        Me.CboProject.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboProject.BackgroundImageTiled = True
        Me.CboProject.CheckBoxes = True
        Me.CboProject.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboProject.ForeColor = System.Drawing.Color.Black
        Me.CboProject.FullRowSelect = True
        Me.CboProject.GridLines = True
        Me.CboProject.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.CboProject.LabelEdit = True
        Me.CboProject.Location = New System.Drawing.Point(3, 8)
        Me.CboProject.Name = "CboProject"
        Me.CboProject.Size = New System.Drawing.Size(306, 102)
        Me.CboProject.TabIndex = 0
        Me.CboProject.UseCompatibleStateImageBehavior = False
        Me.CboProject.View = System.Windows.Forms.View.Details
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(84, 114)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(225, 26)
        Me.DtpFrDate.TabIndex = 2
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.MsfReport)
        Me.GroupBox1.Controls.Add(Me.LstReport)
        Me.GroupBox1.Controls.Add(Me.ChkSchemeBreakUp)
        Me.GroupBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(8, Byte), Integer))
        Me.GroupBox1.Location = New System.Drawing.Point(2, 215)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1242, 372)
        Me.GroupBox1.TabIndex = 146
        Me.GroupBox1.TabStop = False
        '
        'MsfReport
        '
        Me.MsfReport.AllowEditing = False
        Me.MsfReport.BackColor = System.Drawing.Color.White
        Me.MsfReport.ColumnInfo = "5,0,0,0,0,105,Columns:"
        Me.MsfReport.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.MsfReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfReport.Location = New System.Drawing.Point(4, 8)
        Me.MsfReport.Name = "MsfReport"
        Me.MsfReport.Rows.DefaultSize = 21
        Me.MsfReport.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfReport.Size = New System.Drawing.Size(1232, 358)
        Me.MsfReport.StyleInfo = resources.GetString("MsfReport.StyleInfo")
        Me.MsfReport.TabIndex = 312
        '
        'LstReport
        '
        Me.LstReport.AllowColumnReorder = True
        Me.LstReport.AllowDrop = True
        Me.LstReport.AutoArrange = False
        Me.LstReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstReport.BackgroundImageTiled = True
        Me.LstReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstReport.ForeColor = System.Drawing.Color.Black
        Me.LstReport.FullRowSelect = True
        Me.LstReport.GridLines = True
        Me.LstReport.LabelEdit = True
        Me.LstReport.Location = New System.Drawing.Point(3, 8)
        Me.LstReport.MultiSelect = False
        Me.LstReport.Name = "LstReport"
        Me.LstReport.Size = New System.Drawing.Size(757, 358)
        Me.LstReport.TabIndex = 36
        Me.LstReport.UseCompatibleStateImageBehavior = False
        Me.LstReport.View = System.Windows.Forms.View.Details
        Me.LstReport.Visible = False
        '
        'ChkSchemeBreakUp
        '
        Me.ChkSchemeBreakUp.AutoSize = True
        Me.ChkSchemeBreakUp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkSchemeBreakUp.ForeColor = System.Drawing.Color.Blue
        Me.ChkSchemeBreakUp.Location = New System.Drawing.Point(806, 37)
        Me.ChkSchemeBreakUp.Name = "ChkSchemeBreakUp"
        Me.ChkSchemeBreakUp.Size = New System.Drawing.Size(125, 17)
        Me.ChkSchemeBreakUp.TabIndex = 227
        Me.ChkSchemeBreakUp.Text = "SCHEME BREAKUP"
        Me.ChkSchemeBreakUp.UseVisualStyleBackColor = True
        Me.ChkSchemeBreakUp.Visible = False
        '
        'chkbetweendateonly
        '
        Me.chkbetweendateonly.AutoSize = True
        Me.chkbetweendateonly.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkbetweendateonly.ForeColor = System.Drawing.Color.Blue
        Me.chkbetweendateonly.Location = New System.Drawing.Point(778, 47)
        Me.chkbetweendateonly.Name = "chkbetweendateonly"
        Me.chkbetweendateonly.Size = New System.Drawing.Size(151, 17)
        Me.chkbetweendateonly.TabIndex = 12
        Me.chkbetweendateonly.Text = "BETWEEN DATES ONLY"
        Me.chkbetweendateonly.UseVisualStyleBackColor = True
        '
        'DtpToDate
        '
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(385, 114)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(186, 26)
        Me.DtpToDate.TabIndex = 3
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
        Me.CmdExit.Location = New System.Drawing.Point(675, 114)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(96, 26)
        Me.CmdExit.TabIndex = 10
        Me.CmdExit.Text = "E&xit"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(313, 121)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(54, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "TO DATE"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(8, 120)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "FROM DATE"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.ChkTransaction)
        Me.GroupBox2.Controls.Add(Me.Button4)
        Me.GroupBox2.Controls.Add(Me.ChkSubGroup)
        Me.GroupBox2.Controls.Add(Me.Button3)
        Me.GroupBox2.Controls.Add(Me.CboSubGroup)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.CboGroup)
        Me.GroupBox2.Controls.Add(Me.Label32)
        Me.GroupBox2.Controls.Add(Me.ChkGroupWiseBreakUp)
        Me.GroupBox2.Controls.Add(Me.CboBranch)
        Me.GroupBox2.Controls.Add(Me.ChkSavBreakUp)
        Me.GroupBox2.Controls.Add(Me.chkweight)
        Me.GroupBox2.Controls.Add(Me.chkbetweendateonly)
        Me.GroupBox2.Controls.Add(Me.CboProject)
        Me.GroupBox2.Controls.Add(Me.CmdOk)
        Me.GroupBox2.Controls.Add(Me.CmdExit)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.DtpToDate)
        Me.GroupBox2.Controls.Add(Me.DtpFrDate)
        Me.GroupBox2.Location = New System.Drawing.Point(2, 32)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1236, 185)
        Me.GroupBox2.TabIndex = 145
        Me.GroupBox2.TabStop = False
        '
        'ChkTransaction
        '
        Me.ChkTransaction.AutoSize = True
        Me.ChkTransaction.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkTransaction.ForeColor = System.Drawing.Color.Blue
        Me.ChkTransaction.Location = New System.Drawing.Point(778, 155)
        Me.ChkTransaction.Name = "ChkTransaction"
        Me.ChkTransaction.Size = New System.Drawing.Size(103, 17)
        Me.ChkTransaction.TabIndex = 232
        Me.ChkTransaction.Text = "TRANSACTION"
        Me.ChkTransaction.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button4.AutoEllipsis = True
        Me.Button4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Button4.BackColor = System.Drawing.Color.Transparent
        Me.Button4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button4.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.Button4.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.ForeColor = System.Drawing.Color.Blue
        Me.Button4.Location = New System.Drawing.Point(935, 94)
        Me.Button4.Name = "Button4"
        Me.Button4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button4.Size = New System.Drawing.Size(301, 83)
        Me.Button4.TabIndex = 153
        Me.Button4.Text = "OutStanding Export to Next Year"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'ChkSubGroup
        '
        Me.ChkSubGroup.AutoSize = True
        Me.ChkSubGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkSubGroup.ForeColor = System.Drawing.Color.Blue
        Me.ChkSubGroup.Location = New System.Drawing.Point(778, 119)
        Me.ChkSubGroup.Name = "ChkSubGroup"
        Me.ChkSubGroup.Size = New System.Drawing.Size(121, 17)
        Me.ChkSubGroup.TabIndex = 230
        Me.ChkSubGroup.Text = "SUB GROUP WISE"
        Me.ChkSubGroup.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button3.AutoEllipsis = True
        Me.Button3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Button3.BackColor = System.Drawing.Color.Transparent
        Me.Button3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button3.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.Button3.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.ForeColor = System.Drawing.Color.Blue
        Me.Button3.Location = New System.Drawing.Point(935, 8)
        Me.Button3.Name = "Button3"
        Me.Button3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button3.Size = New System.Drawing.Size(301, 83)
        Me.Button3.TabIndex = 151
        Me.Button3.Text = "Accounts Export to Next Year"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'CboSubGroup
        '
        Me.CboSubGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSubGroup.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboSubGroup.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSubGroup.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboSubGroup.Location = New System.Drawing.Point(385, 153)
        Me.CboSubGroup.Name = "CboSubGroup"
        Me.CboSubGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboSubGroup.Size = New System.Drawing.Size(386, 24)
        Me.CboSubGroup.TabIndex = 228
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(313, 159)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(71, 13)
        Me.Label1.TabIndex = 229
        Me.Label1.Text = "SUB GROUP"
        '
        'CboGroup
        '
        Me.CboGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboGroup.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboGroup.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboGroup.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboGroup.Location = New System.Drawing.Point(84, 153)
        Me.CboGroup.Name = "CboGroup"
        Me.CboGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboGroup.Size = New System.Drawing.Size(225, 24)
        Me.CboGroup.TabIndex = 225
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label32.ForeColor = System.Drawing.Color.Blue
        Me.Label32.Location = New System.Drawing.Point(8, 159)
        Me.Label32.Name = "Label32"
        Me.Label32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label32.Size = New System.Drawing.Size(46, 13)
        Me.Label32.TabIndex = 226
        Me.Label32.Text = "GROUP"
        '
        'ChkGroupWiseBreakUp
        '
        Me.ChkGroupWiseBreakUp.AutoSize = True
        Me.ChkGroupWiseBreakUp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkGroupWiseBreakUp.ForeColor = System.Drawing.Color.Blue
        Me.ChkGroupWiseBreakUp.Location = New System.Drawing.Point(778, 83)
        Me.ChkGroupWiseBreakUp.Name = "ChkGroupWiseBreakUp"
        Me.ChkGroupWiseBreakUp.Size = New System.Drawing.Size(96, 17)
        Me.ChkGroupWiseBreakUp.TabIndex = 153
        Me.ChkGroupWiseBreakUp.Text = "GROUP WISE"
        Me.ChkGroupWiseBreakUp.UseVisualStyleBackColor = True
        '
        'CboBranch
        '
        Me.CboBranch.AllowColumnReorder = True
        Me.CboBranch.AllowDrop = True
        Me.CboBranch.AutoArrange = False
        Me.CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch.BackgroundImageTiled = True
        Me.CboBranch.CheckBoxes = True
        Me.CboBranch.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranch.ForeColor = System.Drawing.Color.Blue
        Me.CboBranch.FullRowSelect = True
        Me.CboBranch.GridLines = True
        Me.CboBranch.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.CboBranch.LabelEdit = True
        Me.CboBranch.Location = New System.Drawing.Point(315, 8)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(456, 102)
        Me.CboBranch.TabIndex = 152
        Me.CboBranch.UseCompatibleStateImageBehavior = False
        Me.CboBranch.View = System.Windows.Forms.View.Details
        '
        'ChkSavBreakUp
        '
        Me.ChkSavBreakUp.AutoSize = True
        Me.ChkSavBreakUp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkSavBreakUp.ForeColor = System.Drawing.Color.Blue
        Me.ChkSavBreakUp.Location = New System.Drawing.Point(778, 11)
        Me.ChkSavBreakUp.Name = "ChkSavBreakUp"
        Me.ChkSavBreakUp.Size = New System.Drawing.Size(128, 17)
        Me.ChkSavBreakUp.TabIndex = 14
        Me.ChkSavBreakUp.Text = "BRANCH BREAK UP"
        Me.ChkSavBreakUp.UseVisualStyleBackColor = True
        '
        'chkweight
        '
        Me.chkweight.AutoSize = True
        Me.chkweight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkweight.ForeColor = System.Drawing.Color.Blue
        Me.chkweight.Location = New System.Drawing.Point(899, 67)
        Me.chkweight.Name = "chkweight"
        Me.chkweight.Size = New System.Drawing.Size(102, 17)
        Me.chkweight.TabIndex = 13
        Me.chkweight.Text = "WITH WEIGHT"
        Me.chkweight.UseVisualStyleBackColor = True
        Me.chkweight.Visible = False
        '
        'LblHelp
        '
        Me.LblHelp.BackColor = System.Drawing.Color.Transparent
        Me.LblHelp.Font = New System.Drawing.Font("Times New Roman", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblHelp.ForeColor = System.Drawing.Color.Blue
        Me.LblHelp.Location = New System.Drawing.Point(130, 590)
        Me.LblHelp.Name = "LblHelp"
        Me.LblHelp.Size = New System.Drawing.Size(757, 23)
        Me.LblHelp.TabIndex = 314
        Me.LblHelp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrmSavTrialBalance
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1244, 621)
        Me.Controls.Add(Me.LblHelp)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.TxtAmount)
        Me.Controls.Add(Me.GroupBox3)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmSavTrialBalance"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "TRIAL BALANCE"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.MsfReport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
