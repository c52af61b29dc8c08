Partial Class FrmSavNameWiseReport
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSavNameWiseReport))
        Me.cusflx = New System.Windows.Forms.ListView
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.FrameReport = New System.Windows.Forms.Panel
        Me.LstMaster = New System.Windows.Forms.ListView
        Me.LstAll = New System.Windows.Forms.ListView
        Me.FrameMain = New System.Windows.Forms.Panel
        Me.LstAgent = New System.Windows.Forms.ListView
        Me.TxtBetweenDates = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.ChkMaster = New System.Windows.Forms.CheckBox
        Me.ChkAddress = New System.Windows.Forms.CheckBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.CmdHandMachineReport = New System.Windows.Forms.Button
        Me.CmdExit = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.CmdOk = New System.Windows.Forms.Button
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker
        Me.CboScheme = New System.Windows.Forms.ListView
        Me.CboBranch = New System.Windows.Forms.ListView
        Me.LstCell = New System.Windows.Forms.ListView
        Me.LstSavName = New System.Windows.Forms.ListView
        Me.LstSavNo = New System.Windows.Forms.ListView
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.TxtPendingMonths = New System.Windows.Forms.TextBox
        Me.Label43 = New System.Windows.Forms.Label
        Me.chkSavings = New System.Windows.Forms.CheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.TxtPendTo = New System.Windows.Forms.TextBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.RadioAll = New System.Windows.Forms.RadioButton
        Me.RadioClosed = New System.Windows.Forms.RadioButton
        Me.RadioWithoutClosed = New System.Windows.Forms.RadioButton
        Me.TxtFont = New System.Windows.Forms.TextBox
        Me.CboFilter = New System.Windows.Forms.ComboBox
        Me.CboEqual = New System.Windows.Forms.ComboBox
        Me.ChkAreaWise = New System.Windows.Forms.CheckBox
        Me.ChkPreYearAbstructCompare = New System.Windows.Forms.CheckBox
        Me.chkWOMaturity = New System.Windows.Forms.CheckBox
        Me.TxtAmount = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.SKPrint = New System.Drawing.Printing.PrintDocument
        Me.SKPrintDialog = New System.Windows.Forms.PrintDialog
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.FrameReport.SuspendLayout()
        Me.FrameMain.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cusflx
        '
        Me.cusflx.AllowColumnReorder = True
        Me.cusflx.AllowDrop = True
        Me.cusflx.AutoArrange = False
        Me.cusflx.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cusflx.BackgroundImageTiled = True
        Me.cusflx.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cusflx.ForeColor = System.Drawing.Color.Black
        Me.cusflx.FullRowSelect = True
        Me.cusflx.GridLines = True
        Me.cusflx.LabelEdit = True
        Me.cusflx.Location = New System.Drawing.Point(4, 5)
        Me.cusflx.MultiSelect = False
        Me.cusflx.Name = "cusflx"
        Me.cusflx.Size = New System.Drawing.Size(159, 27)
        Me.cusflx.TabIndex = 145
        Me.cusflx.UseCompatibleStateImageBehavior = False
        Me.cusflx.View = System.Windows.Forms.View.Details
        Me.cusflx.Visible = False
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Font = New System.Drawing.Font("Bamini", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox1.Location = New System.Drawing.Point(8, 202)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(846, 258)
        Me.RichTextBox1.TabIndex = 402
        Me.RichTextBox1.Text = resources.GetString("RichTextBox1.Text")
        Me.RichTextBox1.Visible = False
        '
        'FrameReport
        '
        Me.FrameReport.BackColor = System.Drawing.Color.Transparent
        Me.FrameReport.Controls.Add(Me.LstMaster)
        Me.FrameReport.Controls.Add(Me.LstAll)
        Me.FrameReport.Location = New System.Drawing.Point(3, 3)
        Me.FrameReport.Name = "FrameReport"
        Me.FrameReport.Size = New System.Drawing.Size(91, 30)
        Me.FrameReport.TabIndex = 138
        Me.FrameReport.Visible = False
        '
        'LstMaster
        '
        Me.LstMaster.AllowColumnReorder = True
        Me.LstMaster.AllowDrop = True
        Me.LstMaster.AutoArrange = False
        Me.LstMaster.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstMaster.BackgroundImageTiled = True
        Me.LstMaster.Font = New System.Drawing.Font("Lucida Console", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstMaster.ForeColor = System.Drawing.Color.Black
        Me.LstMaster.FullRowSelect = True
        Me.LstMaster.GridLines = True
        Me.LstMaster.LabelEdit = True
        Me.LstMaster.Location = New System.Drawing.Point(10, 19)
        Me.LstMaster.MultiSelect = False
        Me.LstMaster.Name = "LstMaster"
        Me.LstMaster.Size = New System.Drawing.Size(847, 665)
        Me.LstMaster.TabIndex = 139
        Me.LstMaster.UseCompatibleStateImageBehavior = False
        Me.LstMaster.View = System.Windows.Forms.View.Details
        Me.LstMaster.Visible = False
        '
        'LstAll
        '
        Me.LstAll.AllowColumnReorder = True
        Me.LstAll.AllowDrop = True
        Me.LstAll.AutoArrange = False
        Me.LstAll.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstAll.BackgroundImageTiled = True
        Me.LstAll.Font = New System.Drawing.Font("Lucida Console", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstAll.ForeColor = System.Drawing.Color.Black
        Me.LstAll.FullRowSelect = True
        Me.LstAll.GridLines = True
        Me.LstAll.LabelEdit = True
        Me.LstAll.Location = New System.Drawing.Point(3, 3)
        Me.LstAll.MultiSelect = False
        Me.LstAll.Name = "LstAll"
        Me.LstAll.Size = New System.Drawing.Size(847, 665)
        Me.LstAll.TabIndex = 138
        Me.LstAll.UseCompatibleStateImageBehavior = False
        Me.LstAll.View = System.Windows.Forms.View.Details
        '
        'FrameMain
        '
        Me.FrameMain.BackColor = System.Drawing.Color.Transparent
        Me.FrameMain.Controls.Add(Me.RichTextBox1)
        Me.FrameMain.Controls.Add(Me.FrameReport)
        Me.FrameMain.Controls.Add(Me.LstAgent)
        Me.FrameMain.Controls.Add(Me.TxtBetweenDates)
        Me.FrameMain.Controls.Add(Me.Label2)
        Me.FrameMain.Controls.Add(Me.ChkMaster)
        Me.FrameMain.Controls.Add(Me.ChkAddress)
        Me.FrameMain.Controls.Add(Me.Panel1)
        Me.FrameMain.Controls.Add(Me.cusflx)
        Me.FrameMain.Controls.Add(Me.CboScheme)
        Me.FrameMain.Controls.Add(Me.CboBranch)
        Me.FrameMain.Controls.Add(Me.LstCell)
        Me.FrameMain.Controls.Add(Me.LstSavName)
        Me.FrameMain.Controls.Add(Me.LstSavNo)
        Me.FrameMain.Controls.Add(Me.Label1)
        Me.FrameMain.Controls.Add(Me.Label12)
        Me.FrameMain.Controls.Add(Me.Label26)
        Me.FrameMain.Controls.Add(Me.Label13)
        Me.FrameMain.Controls.Add(Me.TxtPendingMonths)
        Me.FrameMain.Controls.Add(Me.Label43)
        Me.FrameMain.Controls.Add(Me.chkSavings)
        Me.FrameMain.Controls.Add(Me.Label5)
        Me.FrameMain.Controls.Add(Me.TxtPendTo)
        Me.FrameMain.Controls.Add(Me.Panel2)
        Me.FrameMain.Controls.Add(Me.TxtFont)
        Me.FrameMain.Controls.Add(Me.CboFilter)
        Me.FrameMain.Controls.Add(Me.CboEqual)
        Me.FrameMain.Controls.Add(Me.ChkAreaWise)
        Me.FrameMain.Controls.Add(Me.ChkPreYearAbstructCompare)
        Me.FrameMain.Controls.Add(Me.chkWOMaturity)
        Me.FrameMain.Location = New System.Drawing.Point(6, 6)
        Me.FrameMain.Name = "FrameMain"
        Me.FrameMain.Size = New System.Drawing.Size(1009, 672)
        Me.FrameMain.TabIndex = 405
        '
        'LstAgent
        '
        Me.LstAgent.AllowColumnReorder = True
        Me.LstAgent.AllowDrop = True
        Me.LstAgent.AutoArrange = False
        Me.LstAgent.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstAgent.BackgroundImageTiled = True
        Me.LstAgent.CheckBoxes = True
        Me.LstAgent.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstAgent.ForeColor = System.Drawing.Color.Blue
        Me.LstAgent.FullRowSelect = True
        Me.LstAgent.GridLines = True
        Me.LstAgent.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstAgent.LabelEdit = True
        Me.LstAgent.Location = New System.Drawing.Point(672, 3)
        Me.LstAgent.Name = "LstAgent"
        Me.LstAgent.Size = New System.Drawing.Size(327, 166)
        Me.LstAgent.TabIndex = 412
        Me.LstAgent.UseCompatibleStateImageBehavior = False
        Me.LstAgent.View = System.Windows.Forms.View.Details
        '
        'TxtBetweenDates
        '
        Me.TxtBetweenDates.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBetweenDates.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtBetweenDates.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBetweenDates.Location = New System.Drawing.Point(859, 171)
        Me.TxtBetweenDates.Name = "TxtBetweenDates"
        Me.TxtBetweenDates.Size = New System.Drawing.Size(139, 26)
        Me.TxtBetweenDates.TabIndex = 410
        Me.TxtBetweenDates.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(676, 178)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 14)
        Me.Label2.TabIndex = 411
        Me.Label2.Text = "No_Ins Between Dates"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ChkMaster
        '
        Me.ChkMaster.AutoSize = True
        Me.ChkMaster.ForeColor = System.Drawing.Color.Blue
        Me.ChkMaster.Location = New System.Drawing.Point(885, 467)
        Me.ChkMaster.Name = "ChkMaster"
        Me.ChkMaster.Size = New System.Drawing.Size(93, 17)
        Me.ChkMaster.TabIndex = 409
        Me.ChkMaster.Text = "Master Details"
        Me.ChkMaster.UseVisualStyleBackColor = True
        '
        'ChkAddress
        '
        Me.ChkAddress.AutoSize = True
        Me.ChkAddress.ForeColor = System.Drawing.Color.Blue
        Me.ChkAddress.Location = New System.Drawing.Point(885, 434)
        Me.ChkAddress.Name = "ChkAddress"
        Me.ChkAddress.Size = New System.Drawing.Size(113, 17)
        Me.ChkAddress.TabIndex = 407
        Me.ChkAddress.Text = "Print With Address"
        Me.ChkAddress.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.CmdHandMachineReport)
        Me.Panel1.Controls.Add(Me.CmdExit)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.CmdOk)
        Me.Panel1.Controls.Add(Me.DtpToDate)
        Me.Panel1.Controls.Add(Me.DtpFrDate)
        Me.Panel1.Location = New System.Drawing.Point(859, 202)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(139, 223)
        Me.Panel1.TabIndex = 405
        '
        'CmdHandMachineReport
        '
        Me.CmdHandMachineReport.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdHandMachineReport.AutoEllipsis = True
        Me.CmdHandMachineReport.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdHandMachineReport.BackColor = System.Drawing.Color.Transparent
        Me.CmdHandMachineReport.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdHandMachineReport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdHandMachineReport.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdHandMachineReport.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdHandMachineReport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdHandMachineReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdHandMachineReport.ForeColor = System.Drawing.Color.Blue
        Me.CmdHandMachineReport.Image = CType(resources.GetObject("CmdHandMachineReport.Image"), System.Drawing.Image)
        Me.CmdHandMachineReport.Location = New System.Drawing.Point(22, 185)
        Me.CmdHandMachineReport.Name = "CmdHandMachineReport"
        Me.CmdHandMachineReport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdHandMachineReport.Size = New System.Drawing.Size(96, 26)
        Me.CmdHandMachineReport.TabIndex = 148
        Me.CmdHandMachineReport.Text = "&H Machine"
        Me.CmdHandMachineReport.UseVisualStyleBackColor = False
        '
        'CmdExit
        '
        Me.CmdExit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdExit.AutoEllipsis = True
        Me.CmdExit.BackColor = System.Drawing.Color.Transparent
        Me.CmdExit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdExit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdExit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdExit.ForeColor = System.Drawing.Color.Blue
        Me.CmdExit.Image = CType(resources.GetObject("CmdExit.Image"), System.Drawing.Image)
        Me.CmdExit.Location = New System.Drawing.Point(22, 148)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(96, 26)
        Me.CmdExit.TabIndex = 146
        Me.CmdExit.Text = "E&xit"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(35, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 13)
        Me.Label3.TabIndex = 143
        Me.Label3.Text = "From Date"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(39, 58)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 13)
        Me.Label4.TabIndex = 145
        Me.Label4.Text = "To Date"
        '
        'CmdOk
        '
        Me.CmdOk.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdOk.BackColor = System.Drawing.Color.Transparent
        Me.CmdOk.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdOk.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdOk.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdOk.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdOk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdOk.ForeColor = System.Drawing.Color.Blue
        Me.CmdOk.Image = CType(resources.GetObject("CmdOk.Image"), System.Drawing.Image)
        Me.CmdOk.Location = New System.Drawing.Point(22, 110)
        Me.CmdOk.Name = "CmdOk"
        Me.CmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdOk.Size = New System.Drawing.Size(96, 26)
        Me.CmdOk.TabIndex = 147
        Me.CmdOk.Text = "&Run"
        Me.CmdOk.UseVisualStyleBackColor = False
        '
        'DtpToDate
        '
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(7, 80)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(124, 24)
        Me.DtpToDate.TabIndex = 144
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(7, 28)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(124, 24)
        Me.DtpFrDate.TabIndex = 142
        '
        'CboScheme
        '
        Me.CboScheme.AllowColumnReorder = True
        Me.CboScheme.AllowDrop = True
        Me.CboScheme.AutoArrange = False
        Me.CboScheme.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboScheme.BackgroundImageTiled = True
        Me.CboScheme.CheckBoxes = True
        Me.CboScheme.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboScheme.ForeColor = System.Drawing.Color.Blue
        Me.CboScheme.FullRowSelect = True
        Me.CboScheme.GridLines = True
        Me.CboScheme.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.CboScheme.LabelEdit = True
        Me.CboScheme.Location = New System.Drawing.Point(4, 4)
        Me.CboScheme.Name = "CboScheme"
        Me.CboScheme.Size = New System.Drawing.Size(357, 77)
        Me.CboScheme.TabIndex = 0
        Me.CboScheme.UseCompatibleStateImageBehavior = False
        Me.CboScheme.View = System.Windows.Forms.View.Details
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
        Me.CboBranch.Location = New System.Drawing.Point(4, 85)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(357, 85)
        Me.CboBranch.TabIndex = 136
        Me.CboBranch.UseCompatibleStateImageBehavior = False
        Me.CboBranch.View = System.Windows.Forms.View.Details
        '
        'LstCell
        '
        Me.LstCell.AllowColumnReorder = True
        Me.LstCell.AllowDrop = True
        Me.LstCell.AutoArrange = False
        Me.LstCell.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstCell.BackgroundImageTiled = True
        Me.LstCell.CheckBoxes = True
        Me.LstCell.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstCell.ForeColor = System.Drawing.Color.Blue
        Me.LstCell.FullRowSelect = True
        Me.LstCell.GridLines = True
        Me.LstCell.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstCell.LabelEdit = True
        Me.LstCell.Location = New System.Drawing.Point(365, 31)
        Me.LstCell.Name = "LstCell"
        Me.LstCell.Size = New System.Drawing.Size(301, 138)
        Me.LstCell.TabIndex = 402
        Me.LstCell.UseCompatibleStateImageBehavior = False
        Me.LstCell.View = System.Windows.Forms.View.Details
        '
        'LstSavName
        '
        Me.LstSavName.AllowColumnReorder = True
        Me.LstSavName.AllowDrop = True
        Me.LstSavName.AutoArrange = False
        Me.LstSavName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstSavName.BackgroundImageTiled = True
        Me.LstSavName.CheckBoxes = True
        Me.LstSavName.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstSavName.ForeColor = System.Drawing.Color.Blue
        Me.LstSavName.FullRowSelect = True
        Me.LstSavName.GridLines = True
        Me.LstSavName.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstSavName.LabelEdit = True
        Me.LstSavName.Location = New System.Drawing.Point(4, 202)
        Me.LstSavName.Name = "LstSavName"
        Me.LstSavName.Size = New System.Drawing.Size(849, 158)
        Me.LstSavName.TabIndex = 128
        Me.LstSavName.UseCompatibleStateImageBehavior = False
        Me.LstSavName.View = System.Windows.Forms.View.Details
        '
        'LstSavNo
        '
        Me.LstSavNo.AllowColumnReorder = True
        Me.LstSavNo.AllowDrop = True
        Me.LstSavNo.AutoArrange = False
        Me.LstSavNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstSavNo.BackgroundImageTiled = True
        Me.LstSavNo.CheckBoxes = True
        Me.LstSavNo.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstSavNo.ForeColor = System.Drawing.Color.Blue
        Me.LstSavNo.FullRowSelect = True
        Me.LstSavNo.GridLines = True
        Me.LstSavNo.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstSavNo.LabelEdit = True
        Me.LstSavNo.Location = New System.Drawing.Point(4, 364)
        Me.LstSavNo.Name = "LstSavNo"
        Me.LstSavNo.Size = New System.Drawing.Size(849, 308)
        Me.LstSavNo.TabIndex = 134
        Me.LstSavNo.UseCompatibleStateImageBehavior = False
        Me.LstSavNo.View = System.Windows.Forms.View.Details
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(250, 317)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 13)
        Me.Label1.TabIndex = 133
        Me.Label1.Text = "Savings_No"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(261, 6)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(52, 13)
        Me.Label12.TabIndex = 132
        Me.Label12.Text = "Scheme"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(264, 85)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(47, 13)
        Me.Label26.TabIndex = 130
        Me.Label26.Text = "Branch"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(268, 158)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(39, 13)
        Me.Label13.TabIndex = 127
        Me.Label13.Text = "Name"
        '
        'TxtPendingMonths
        '
        Me.TxtPendingMonths.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPendingMonths.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtPendingMonths.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPendingMonths.Location = New System.Drawing.Point(306, 176)
        Me.TxtPendingMonths.Name = "TxtPendingMonths"
        Me.TxtPendingMonths.Size = New System.Drawing.Size(55, 20)
        Me.TxtPendingMonths.TabIndex = 397
        Me.TxtPendingMonths.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.Color.Blue
        Me.Label43.Location = New System.Drawing.Point(221, 179)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(78, 14)
        Me.Label43.TabIndex = 398
        Me.Label43.Text = "Pending   From"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkSavings
        '
        Me.chkSavings.AutoSize = True
        Me.chkSavings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSavings.ForeColor = System.Drawing.Color.Blue
        Me.chkSavings.Location = New System.Drawing.Point(464, 178)
        Me.chkSavings.Name = "chkSavings"
        Me.chkSavings.Size = New System.Drawing.Size(85, 17)
        Me.chkSavings.TabIndex = 399
        Me.chkSavings.Text = "OutStanding"
        Me.chkSavings.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(371, 180)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(20, 14)
        Me.Label5.TabIndex = 404
        Me.Label5.Text = "To"
        '
        'TxtPendTo
        '
        Me.TxtPendTo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPendTo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtPendTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPendTo.Location = New System.Drawing.Point(397, 176)
        Me.TxtPendTo.Name = "TxtPendTo"
        Me.TxtPendTo.Size = New System.Drawing.Size(55, 20)
        Me.TxtPendTo.TabIndex = 403
        Me.TxtPendTo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.RadioAll)
        Me.Panel2.Controls.Add(Me.RadioClosed)
        Me.Panel2.Controls.Add(Me.RadioWithoutClosed)
        Me.Panel2.Location = New System.Drawing.Point(5, 175)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(216, 21)
        Me.Panel2.TabIndex = 405
        '
        'RadioAll
        '
        Me.RadioAll.AutoSize = True
        Me.RadioAll.ForeColor = System.Drawing.Color.Blue
        Me.RadioAll.Location = New System.Drawing.Point(172, 3)
        Me.RadioAll.Name = "RadioAll"
        Me.RadioAll.Size = New System.Drawing.Size(36, 17)
        Me.RadioAll.TabIndex = 2
        Me.RadioAll.Text = "All"
        Me.RadioAll.UseVisualStyleBackColor = True
        '
        'RadioClosed
        '
        Me.RadioClosed.AutoSize = True
        Me.RadioClosed.ForeColor = System.Drawing.Color.Blue
        Me.RadioClosed.Location = New System.Drawing.Point(108, 3)
        Me.RadioClosed.Name = "RadioClosed"
        Me.RadioClosed.Size = New System.Drawing.Size(57, 17)
        Me.RadioClosed.TabIndex = 1
        Me.RadioClosed.Text = "Closed"
        Me.RadioClosed.UseVisualStyleBackColor = True
        '
        'RadioWithoutClosed
        '
        Me.RadioWithoutClosed.AutoSize = True
        Me.RadioWithoutClosed.Checked = True
        Me.RadioWithoutClosed.ForeColor = System.Drawing.Color.Blue
        Me.RadioWithoutClosed.Location = New System.Drawing.Point(5, 3)
        Me.RadioWithoutClosed.Name = "RadioWithoutClosed"
        Me.RadioWithoutClosed.Size = New System.Drawing.Size(99, 17)
        Me.RadioWithoutClosed.TabIndex = 0
        Me.RadioWithoutClosed.TabStop = True
        Me.RadioWithoutClosed.Text = "WithOut Closed"
        Me.RadioWithoutClosed.UseVisualStyleBackColor = True
        '
        'TxtFont
        '
        Me.TxtFont.Location = New System.Drawing.Point(476, 137)
        Me.TxtFont.Name = "TxtFont"
        Me.TxtFont.Size = New System.Drawing.Size(71, 20)
        Me.TxtFont.TabIndex = 406
        Me.TxtFont.Visible = False
        '
        'CboFilter
        '
        Me.CboFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboFilter.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboFilter.FormattingEnabled = True
        Me.CboFilter.Location = New System.Drawing.Point(365, 4)
        Me.CboFilter.Name = "CboFilter"
        Me.CboFilter.Size = New System.Drawing.Size(301, 21)
        Me.CboFilter.TabIndex = 408
        '
        'CboEqual
        '
        Me.CboEqual.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboEqual.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboEqual.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboEqual.FormattingEnabled = True
        Me.CboEqual.Location = New System.Drawing.Point(792, 172)
        Me.CboEqual.Name = "CboEqual"
        Me.CboEqual.Size = New System.Drawing.Size(65, 24)
        Me.CboEqual.TabIndex = 413
        '
        'ChkAreaWise
        '
        Me.ChkAreaWise.AutoSize = True
        Me.ChkAreaWise.ForeColor = System.Drawing.Color.Blue
        Me.ChkAreaWise.Location = New System.Drawing.Point(885, 502)
        Me.ChkAreaWise.Name = "ChkAreaWise"
        Me.ChkAreaWise.Size = New System.Drawing.Size(72, 17)
        Me.ChkAreaWise.TabIndex = 414
        Me.ChkAreaWise.Text = "AreaWise"
        Me.ChkAreaWise.UseVisualStyleBackColor = True
        Me.ChkAreaWise.Visible = False
        '
        'ChkPreYearAbstructCompare
        '
        Me.ChkPreYearAbstructCompare.AutoSize = True
        Me.ChkPreYearAbstructCompare.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPreYearAbstructCompare.ForeColor = System.Drawing.Color.Blue
        Me.ChkPreYearAbstructCompare.Location = New System.Drawing.Point(556, 178)
        Me.ChkPreYearAbstructCompare.Name = "ChkPreYearAbstructCompare"
        Me.ChkPreYearAbstructCompare.Size = New System.Drawing.Size(111, 17)
        Me.ChkPreYearAbstructCompare.TabIndex = 415
        Me.ChkPreYearAbstructCompare.Text = "Previous Year Diff"
        Me.ChkPreYearAbstructCompare.UseVisualStyleBackColor = True
        '
        'chkWOMaturity
        '
        Me.chkWOMaturity.AutoSize = True
        Me.chkWOMaturity.ForeColor = System.Drawing.Color.Blue
        Me.chkWOMaturity.Location = New System.Drawing.Point(885, 534)
        Me.chkWOMaturity.Name = "chkWOMaturity"
        Me.chkWOMaturity.Size = New System.Drawing.Size(85, 17)
        Me.chkWOMaturity.TabIndex = 416
        Me.chkWOMaturity.Text = "WO Maturity"
        Me.chkWOMaturity.UseVisualStyleBackColor = True
        '
        'TxtAmount
        '
        Me.TxtAmount.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TxtAmount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtAmount.Font = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAmount.Location = New System.Drawing.Point(362, 260)
        Me.TxtAmount.Name = "TxtAmount"
        Me.TxtAmount.Size = New System.Drawing.Size(84, 18)
        Me.TxtAmount.TabIndex = 407
        Me.TxtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtAmount.Visible = False
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Times New Roman", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(124, 257)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(561, 24)
        Me.Label9.TabIndex = 406
        Me.Label9.Text = "DayBook"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label9.Visible = False
        '
        'SKPrintDialog
        '
        Me.SKPrintDialog.UseEXDialog = True
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'FrmSavNameWiseReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1020, 685)
        Me.Controls.Add(Me.FrameMain)
        Me.Controls.Add(Me.TxtAmount)
        Me.Controls.Add(Me.Label9)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FrmSavNameWiseReport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmSavNameWiseReport"
        Me.FrameReport.ResumeLayout(False)
        Me.FrameMain.ResumeLayout(False)
        Me.FrameMain.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
