Partial Class FrmSavClosing
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSavClosing))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.cmdChangeScheme = New System.Windows.Forms.Button
        Me.TxtEstNo = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdView = New System.Windows.Forms.Button
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.LblTrans = New System.Windows.Forms.Label
        Me.CmdExit = New System.Windows.Forms.Button
        Me.cmdMain = New System.Windows.Forms.Button
        Me.CmdBack = New System.Windows.Forms.Button
        Me.DataGrid = New System.Windows.Forms.DataGridView
        Me.DtpMaturity = New System.Windows.Forms.DateTimePicker
        Me.TxtAdjtAmt = New System.Windows.Forms.TextBox
        Me.LstCloseDetails = New System.Windows.Forms.ListView
        Me.SKPrint = New System.Drawing.Printing.PrintDocument
        Me.PanelChange = New System.Windows.Forms.Panel
        Me.CboChangeScheme = New System.Windows.Forms.ComboBox
        Me.CmbCSavNo = New System.Windows.Forms.ComboBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.cbohome = New System.Windows.Forms.ComboBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.TxtCRemarks = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.TxtcIntAmount = New System.Windows.Forms.TextBox
        Me.TxtcAmount = New System.Windows.Forms.TextBox
        Me.TxtcInterestPer = New System.Windows.Forms.TextBox
        Me.TxtcMonths = New System.Windows.Forms.TextBox
        Me.txtinterest = New System.Windows.Forms.TextBox
        Me.lblUserCode = New System.Windows.Forms.Label
        Me.lblUserName = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.TxtTotalAmt = New System.Windows.Forms.TextBox
        Me.TxtTotalWt = New System.Windows.Forms.TextBox
        Me.LblDubReason1 = New System.Windows.Forms.Label
        Me.PhotoPicture = New System.Windows.Forms.PictureBox
        Me.cmdPwdClear = New System.Windows.Forms.Button
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.DataProduct = New System.Windows.Forms.DataGridView
        Me.Label12 = New System.Windows.Forms.Label
        Me.TxtBonusAmt = New System.Windows.Forms.TextBox
        Me.CboScheme = New System.Windows.Forms.ComboBox
        Me.LstView = New System.Windows.Forms.ListView
        Me.TxtBonusWt = New System.Windows.Forms.TextBox
        Me.TxtNo_Ins = New System.Windows.Forms.TextBox
        Me.TxtWeight = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.TxtOper_Pass = New System.Windows.Forms.TextBox
        Me.LstAdd = New System.Windows.Forms.ListView
        Me.TxtGRate = New System.Windows.Forms.TextBox
        Me.CboSavNo = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.DtpRecDate = New System.Windows.Forms.DateTimePicker
        Me.PanelSavMast = New System.Windows.Forms.Panel
        Me.TxtTotalWtSAllow = New System.Windows.Forms.TextBox
        Me.LblBonusWtApp = New System.Windows.Forms.Label
        Me.TxtRemarks = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.TxtAmount = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.CboBranch = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.CboCashCounter = New System.Windows.Forms.ComboBox
        Me.Txtmonths = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.TxtDiff = New System.Windows.Forms.TextBox
        Me.LinklblPwdClear = New System.Windows.Forms.LinkLabel
        Me.TxtSRate = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.ChkRestrict = New System.Windows.Forms.CheckBox
        Me.Label50 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.ChkCash = New System.Windows.Forms.CheckBox
        Me.TxtRecNo = New System.Windows.Forms.TextBox
        Me.Label40 = New System.Windows.Forms.Label
        Me.CboStaff = New System.Windows.Forms.ComboBox
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.PhotoSignature = New System.Windows.Forms.PictureBox
        Me.DataBranch = New System.Windows.Forms.DataGridView
        Me.GroupBox4.SuspendLayout()
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelChange.SuspendLayout()
        CType(Me.PhotoPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSavMast.SuspendLayout()
        CType(Me.PhotoSignature, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataBranch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox4
        '
        Me.GroupBox4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.GroupBox4.Controls.Add(Me.CmdDelete)
        Me.GroupBox4.Controls.Add(Me.cmdChangeScheme)
        Me.GroupBox4.Controls.Add(Me.TxtEstNo)
        Me.GroupBox4.Controls.Add(Me.Label22)
        Me.GroupBox4.Controls.Add(Me.CmdSave)
        Me.GroupBox4.Controls.Add(Me.CmdView)
        Me.GroupBox4.Controls.Add(Me.CmdAdd)
        Me.GroupBox4.Controls.Add(Me.CmdEdit)
        Me.GroupBox4.Controls.Add(Me.LblTrans)
        Me.GroupBox4.Controls.Add(Me.CmdExit)
        Me.GroupBox4.Controls.Add(Me.cmdMain)
        Me.GroupBox4.Controls.Add(Me.CmdBack)
        Me.GroupBox4.Location = New System.Drawing.Point(3, 2)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(590, 49)
        Me.GroupBox4.TabIndex = 269
        Me.GroupBox4.TabStop = False
        '
        'CmdDelete
        '
        Me.CmdDelete.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdDelete.AutoEllipsis = True
        Me.CmdDelete.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdDelete.BackColor = System.Drawing.Color.Transparent
        Me.CmdDelete.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdDelete.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdDelete.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.ForeColor = System.Drawing.Color.Blue
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(238, 24)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdDelete.Size = New System.Drawing.Size(78, 25)
        Me.CmdDelete.TabIndex = 3
        Me.CmdDelete.Text = "&Delete"
        Me.CmdDelete.UseVisualStyleBackColor = False
        '
        'cmdChangeScheme
        '
        Me.cmdChangeScheme.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdChangeScheme.AutoEllipsis = True
        Me.cmdChangeScheme.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdChangeScheme.BackColor = System.Drawing.Color.Transparent
        Me.cmdChangeScheme.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdChangeScheme.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdChangeScheme.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdChangeScheme.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdChangeScheme.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdChangeScheme.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdChangeScheme.ForeColor = System.Drawing.Color.Blue
        Me.cmdChangeScheme.Image = CType(resources.GetObject("cmdChangeScheme.Image"), System.Drawing.Image)
        Me.cmdChangeScheme.Location = New System.Drawing.Point(396, 24)
        Me.cmdChangeScheme.Name = "cmdChangeScheme"
        Me.cmdChangeScheme.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdChangeScheme.Size = New System.Drawing.Size(115, 25)
        Me.cmdChangeScheme.TabIndex = 112
        Me.cmdChangeScheme.Text = "C&hangeScheme"
        Me.cmdChangeScheme.UseVisualStyleBackColor = False
        '
        'TxtEstNo
        '
        Me.TxtEstNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtEstNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEstNo.Location = New System.Drawing.Point(68, 1)
        Me.TxtEstNo.Name = "TxtEstNo"
        Me.TxtEstNo.Size = New System.Drawing.Size(84, 20)
        Me.TxtEstNo.TabIndex = 175
        Me.TxtEstNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Blue
        Me.Label22.Location = New System.Drawing.Point(7, 4)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(42, 13)
        Me.Label22.TabIndex = 174
        Me.Label22.Text = "Est_No"
        '
        'CmdSave
        '
        Me.CmdSave.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdSave.AutoEllipsis = True
        Me.CmdSave.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdSave.BackColor = System.Drawing.Color.Transparent
        Me.CmdSave.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdSave.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdSave.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.ForeColor = System.Drawing.Color.Blue
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(80, 24)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdSave.Size = New System.Drawing.Size(78, 25)
        Me.CmdSave.TabIndex = 1
        Me.CmdSave.Text = "&Save"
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
        Me.CmdView.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdView.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdView.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdView.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdView.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdView.ForeColor = System.Drawing.Color.Blue
        Me.CmdView.Image = CType(resources.GetObject("CmdView.Image"), System.Drawing.Image)
        Me.CmdView.Location = New System.Drawing.Point(317, 24)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(78, 25)
        Me.CmdView.TabIndex = 4
        Me.CmdView.Text = "&View"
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
        Me.CmdAdd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdAdd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdAdd.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdAdd.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAdd.ForeColor = System.Drawing.Color.Blue
        Me.CmdAdd.Image = CType(resources.GetObject("CmdAdd.Image"), System.Drawing.Image)
        Me.CmdAdd.Location = New System.Drawing.Point(1, 24)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdAdd.Size = New System.Drawing.Size(78, 25)
        Me.CmdAdd.TabIndex = 0
        Me.CmdAdd.Text = "&Add"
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
        Me.CmdEdit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdEdit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdEdit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdEdit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdEdit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.ForeColor = System.Drawing.Color.Blue
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(159, 24)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdEdit.Size = New System.Drawing.Size(78, 25)
        Me.CmdEdit.TabIndex = 2
        Me.CmdEdit.Text = "&Edit"
        Me.CmdEdit.UseVisualStyleBackColor = False
        '
        'LblTrans
        '
        Me.LblTrans.BackColor = System.Drawing.Color.Transparent
        Me.LblTrans.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTrans.ForeColor = System.Drawing.Color.Blue
        Me.LblTrans.Location = New System.Drawing.Point(0, 0)
        Me.LblTrans.Name = "LblTrans"
        Me.LblTrans.Size = New System.Drawing.Size(386, 25)
        Me.LblTrans.TabIndex = 170
        Me.LblTrans.Text = "                               SAVINGS CLOSING"
        Me.LblTrans.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        Me.CmdExit.Location = New System.Drawing.Point(512, 24)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(76, 25)
        Me.CmdExit.TabIndex = 5
        Me.CmdExit.Text = "E&xit"
        Me.CmdExit.UseVisualStyleBackColor = False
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
        Me.cmdMain.Location = New System.Drawing.Point(0, 10)
        Me.cmdMain.Name = "cmdMain"
        Me.cmdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMain.Size = New System.Drawing.Size(0, 0)
        Me.cmdMain.TabIndex = 98
        Me.cmdMain.Text = "&Main"
        Me.cmdMain.UseVisualStyleBackColor = False
        Me.cmdMain.Visible = False
        '
        'CmdBack
        '
        Me.CmdBack.Location = New System.Drawing.Point(30, 9)
        Me.CmdBack.Name = "CmdBack"
        Me.CmdBack.Size = New System.Drawing.Size(23, 17)
        Me.CmdBack.TabIndex = 99
        Me.CmdBack.Text = "&Back"
        Me.CmdBack.UseVisualStyleBackColor = True
        Me.CmdBack.Visible = False
        '
        'DataGrid
        '
        Me.DataGrid.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.PowderBlue
        Me.DataGrid.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGrid.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGrid.Location = New System.Drawing.Point(631, 6)
        Me.DataGrid.Name = "DataGrid"
        Me.DataGrid.ReadOnly = True
        Me.DataGrid.RowHeadersVisible = False
        Me.DataGrid.Size = New System.Drawing.Size(23, 16)
        Me.DataGrid.TabIndex = 154
        Me.DataGrid.Visible = False
        '
        'DtpMaturity
        '
        Me.DtpMaturity.CustomFormat = "dd/MMM/yyyy"
        Me.DtpMaturity.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpMaturity.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpMaturity.Location = New System.Drawing.Point(6, 99)
        Me.DtpMaturity.Name = "DtpMaturity"
        Me.DtpMaturity.Size = New System.Drawing.Size(53, 21)
        Me.DtpMaturity.TabIndex = 253
        Me.DtpMaturity.Visible = False
        '
        'TxtAdjtAmt
        '
        Me.TxtAdjtAmt.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TxtAdjtAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAdjtAmt.Location = New System.Drawing.Point(510, 116)
        Me.TxtAdjtAmt.Name = "TxtAdjtAmt"
        Me.TxtAdjtAmt.Size = New System.Drawing.Size(77, 20)
        Me.TxtAdjtAmt.TabIndex = 269
        Me.TxtAdjtAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LstCloseDetails
        '
        Me.LstCloseDetails.AllowColumnReorder = True
        Me.LstCloseDetails.AllowDrop = True
        Me.LstCloseDetails.AutoArrange = False
        Me.LstCloseDetails.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstCloseDetails.BackgroundImageTiled = True
        Me.LstCloseDetails.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstCloseDetails.ForeColor = System.Drawing.Color.Black
        Me.LstCloseDetails.FullRowSelect = True
        Me.LstCloseDetails.GridLines = True
        Me.LstCloseDetails.LabelEdit = True
        Me.LstCloseDetails.Location = New System.Drawing.Point(341, 174)
        Me.LstCloseDetails.MultiSelect = False
        Me.LstCloseDetails.Name = "LstCloseDetails"
        Me.LstCloseDetails.Size = New System.Drawing.Size(614, 263)
        Me.LstCloseDetails.TabIndex = 175
        Me.LstCloseDetails.UseCompatibleStateImageBehavior = False
        Me.LstCloseDetails.View = System.Windows.Forms.View.Details
        Me.LstCloseDetails.Visible = False
        '
        'PanelChange
        '
        Me.PanelChange.BackColor = System.Drawing.Color.Transparent
        Me.PanelChange.Controls.Add(Me.CboChangeScheme)
        Me.PanelChange.Controls.Add(Me.CmbCSavNo)
        Me.PanelChange.Controls.Add(Me.Label23)
        Me.PanelChange.Controls.Add(Me.cbohome)
        Me.PanelChange.Controls.Add(Me.Label15)
        Me.PanelChange.Controls.Add(Me.Label16)
        Me.PanelChange.Controls.Add(Me.TxtCRemarks)
        Me.PanelChange.Controls.Add(Me.Label17)
        Me.PanelChange.Controls.Add(Me.Label18)
        Me.PanelChange.Controls.Add(Me.Label19)
        Me.PanelChange.Controls.Add(Me.TxtcIntAmount)
        Me.PanelChange.Controls.Add(Me.TxtcAmount)
        Me.PanelChange.Controls.Add(Me.TxtcInterestPer)
        Me.PanelChange.Controls.Add(Me.TxtcMonths)
        Me.PanelChange.Location = New System.Drawing.Point(341, -20)
        Me.PanelChange.Name = "PanelChange"
        Me.PanelChange.Size = New System.Drawing.Size(24, 19)
        Me.PanelChange.TabIndex = 174
        Me.PanelChange.Visible = False
        '
        'CboChangeScheme
        '
        Me.CboChangeScheme.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboChangeScheme.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboChangeScheme.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboChangeScheme.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboChangeScheme.FormattingEnabled = True
        Me.CboChangeScheme.Location = New System.Drawing.Point(5, 22)
        Me.CboChangeScheme.Name = "CboChangeScheme"
        Me.CboChangeScheme.Size = New System.Drawing.Size(237, 23)
        Me.CboChangeScheme.TabIndex = 151
        '
        'CmbCSavNo
        '
        Me.CmbCSavNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmbCSavNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCSavNo.FormattingEnabled = True
        Me.CmbCSavNo.Location = New System.Drawing.Point(57, 52)
        Me.CmbCSavNo.Name = "CmbCSavNo"
        Me.CmbCSavNo.Size = New System.Drawing.Size(184, 21)
        Me.CmbCSavNo.TabIndex = 164
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(2, 56)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(46, 13)
        Me.Label23.TabIndex = 163
        Me.Label23.Text = "Sav_No"
        '
        'cbohome
        '
        Me.cbohome.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cbohome.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbohome.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cbohome.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbohome.FormattingEnabled = True
        Me.cbohome.Location = New System.Drawing.Point(58, 134)
        Me.cbohome.Name = "cbohome"
        Me.cbohome.Size = New System.Drawing.Size(124, 23)
        Me.cbohome.TabIndex = 162
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(141, 83)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(53, 13)
        Me.Label15.TabIndex = 161
        Me.Label15.Text = "Interest %"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(2, 83)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(42, 13)
        Me.Label16.TabIndex = 160
        Me.Label16.Text = "Interest"
        '
        'TxtCRemarks
        '
        Me.TxtCRemarks.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCRemarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCRemarks.Location = New System.Drawing.Point(58, 164)
        Me.TxtCRemarks.Name = "TxtCRemarks"
        Me.TxtCRemarks.Size = New System.Drawing.Size(180, 20)
        Me.TxtCRemarks.TabIndex = 159
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(2, 167)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(49, 13)
        Me.Label17.TabIndex = 158
        Me.Label17.Text = "Remarks"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(2, 110)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(43, 13)
        Me.Label18.TabIndex = 157
        Me.Label18.Text = "Amount"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Blue
        Me.Label19.Location = New System.Drawing.Point(2, 138)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(35, 13)
        Me.Label19.TabIndex = 156
        Me.Label19.Text = "Home"
        '
        'TxtcIntAmount
        '
        Me.TxtcIntAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtcIntAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtcIntAmount.Location = New System.Drawing.Point(58, 80)
        Me.TxtcIntAmount.Name = "TxtcIntAmount"
        Me.TxtcIntAmount.Size = New System.Drawing.Size(79, 20)
        Me.TxtcIntAmount.TabIndex = 154
        Me.TxtcIntAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtcAmount
        '
        Me.TxtcAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtcAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtcAmount.Location = New System.Drawing.Point(58, 107)
        Me.TxtcAmount.Name = "TxtcAmount"
        Me.TxtcAmount.Size = New System.Drawing.Size(180, 20)
        Me.TxtcAmount.TabIndex = 153
        Me.TxtcAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtcInterestPer
        '
        Me.TxtcInterestPer.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TxtcInterestPer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtcInterestPer.Location = New System.Drawing.Point(205, 80)
        Me.TxtcInterestPer.Name = "TxtcInterestPer"
        Me.TxtcInterestPer.Size = New System.Drawing.Size(34, 20)
        Me.TxtcInterestPer.TabIndex = 152
        Me.TxtcInterestPer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtcMonths
        '
        Me.TxtcMonths.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtcMonths.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtcMonths.Location = New System.Drawing.Point(185, 135)
        Me.TxtcMonths.Name = "TxtcMonths"
        Me.TxtcMonths.Size = New System.Drawing.Size(53, 20)
        Me.TxtcMonths.TabIndex = 155
        Me.TxtcMonths.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtinterest
        '
        Me.txtinterest.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtinterest.Enabled = False
        Me.txtinterest.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtinterest.Location = New System.Drawing.Point(254, 58)
        Me.txtinterest.Name = "txtinterest"
        Me.txtinterest.Size = New System.Drawing.Size(84, 20)
        Me.txtinterest.TabIndex = 173
        Me.txtinterest.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblUserCode
        '
        Me.lblUserCode.BackColor = System.Drawing.Color.Transparent
        Me.lblUserCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserCode.ForeColor = System.Drawing.Color.Blue
        Me.lblUserCode.Location = New System.Drawing.Point(292, 502)
        Me.lblUserCode.Name = "lblUserCode"
        Me.lblUserCode.Size = New System.Drawing.Size(43, 21)
        Me.lblUserCode.TabIndex = 271
        Me.lblUserCode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblUserName
        '
        Me.lblUserName.BackColor = System.Drawing.Color.Transparent
        Me.lblUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserName.ForeColor = System.Drawing.Color.Blue
        Me.lblUserName.Location = New System.Drawing.Point(10, 502)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(265, 21)
        Me.lblUserName.TabIndex = 270
        Me.lblUserName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(195, 60)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(50, 13)
        Me.Label10.TabIndex = 172
        Me.Label10.Text = "Interest%"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(338, 120)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(47, 13)
        Me.Label9.TabIndex = 171
        Me.Label9.Text = "Tot_Amt"
        '
        'TxtTotalAmt
        '
        Me.TxtTotalAmt.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TxtTotalAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotalAmt.Location = New System.Drawing.Point(397, 116)
        Me.TxtTotalAmt.Name = "TxtTotalAmt"
        Me.TxtTotalAmt.Size = New System.Drawing.Size(107, 20)
        Me.TxtTotalAmt.TabIndex = 170
        Me.TxtTotalAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotalWt
        '
        Me.TxtTotalWt.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TxtTotalWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotalWt.Location = New System.Drawing.Point(397, 145)
        Me.TxtTotalWt.Name = "TxtTotalWt"
        Me.TxtTotalWt.Size = New System.Drawing.Size(104, 20)
        Me.TxtTotalWt.TabIndex = 169
        Me.TxtTotalWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblDubReason1
        '
        Me.LblDubReason1.BackColor = System.Drawing.Color.Transparent
        Me.LblDubReason1.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblDubReason1.ForeColor = System.Drawing.Color.Red
        Me.LblDubReason1.Location = New System.Drawing.Point(3, 528)
        Me.LblDubReason1.Name = "LblDubReason1"
        Me.LblDubReason1.Size = New System.Drawing.Size(1005, 20)
        Me.LblDubReason1.TabIndex = 281
        Me.LblDubReason1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PhotoPicture
        '
        Me.PhotoPicture.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PhotoPicture.Image = CType(resources.GetObject("PhotoPicture.Image"), System.Drawing.Image)
        Me.PhotoPicture.Location = New System.Drawing.Point(797, 232)
        Me.PhotoPicture.Name = "PhotoPicture"
        Me.PhotoPicture.Size = New System.Drawing.Size(132, 131)
        Me.PhotoPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PhotoPicture.TabIndex = 280
        Me.PhotoPicture.TabStop = False
        '
        'cmdPwdClear
        '
        Me.cmdPwdClear.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPwdClear.AutoEllipsis = True
        Me.cmdPwdClear.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdPwdClear.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPwdClear.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdPwdClear.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdPwdClear.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.cmdPwdClear.FlatAppearance.BorderSize = 0
        Me.cmdPwdClear.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdPwdClear.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPwdClear.ForeColor = System.Drawing.Color.Black
        Me.cmdPwdClear.Location = New System.Drawing.Point(510, 86)
        Me.cmdPwdClear.Name = "cmdPwdClear"
        Me.cmdPwdClear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPwdClear.Size = New System.Drawing.Size(10, 11)
        Me.cmdPwdClear.TabIndex = 155
        Me.cmdPwdClear.Text = "ClearPwd"
        Me.cmdPwdClear.UseVisualStyleBackColor = False
        Me.cmdPwdClear.Visible = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(195, 118)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(50, 13)
        Me.Label13.TabIndex = 168
        Me.Label13.Text = "Bon_Amt"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(195, 146)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(46, 13)
        Me.Label14.TabIndex = 167
        Me.Label14.Text = "Bon_Wt"
        '
        'DataProduct
        '
        Me.DataProduct.AllowUserToDeleteRows = False
        Me.DataProduct.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DataProduct.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataProduct.Location = New System.Drawing.Point(4, 173)
        Me.DataProduct.Name = "DataProduct"
        Me.DataProduct.ReadOnly = True
        Me.DataProduct.RowHeadersVisible = False
        Me.DataProduct.Size = New System.Drawing.Size(334, 265)
        Me.DataProduct.TabIndex = 153
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(6, 31)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(46, 13)
        Me.Label12.TabIndex = 151
        Me.Label12.Text = "Scheme"
        '
        'TxtBonusAmt
        '
        Me.TxtBonusAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBonusAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBonusAmt.Location = New System.Drawing.Point(254, 116)
        Me.TxtBonusAmt.Name = "TxtBonusAmt"
        Me.TxtBonusAmt.Size = New System.Drawing.Size(84, 20)
        Me.TxtBonusAmt.TabIndex = 165
        Me.TxtBonusAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CboScheme
        '
        Me.CboScheme.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboScheme.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboScheme.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboScheme.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboScheme.FormattingEnabled = True
        Me.CboScheme.Location = New System.Drawing.Point(68, 27)
        Me.CboScheme.Name = "CboScheme"
        Me.CboScheme.Size = New System.Drawing.Size(270, 23)
        Me.CboScheme.TabIndex = 150
        '
        'LstView
        '
        Me.LstView.AllowColumnReorder = True
        Me.LstView.AllowDrop = True
        Me.LstView.AutoArrange = False
        Me.LstView.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstView.BackgroundImageTiled = True
        Me.LstView.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstView.ForeColor = System.Drawing.Color.Black
        Me.LstView.FullRowSelect = True
        Me.LstView.GridLines = True
        Me.LstView.LabelEdit = True
        Me.LstView.Location = New System.Drawing.Point(588, 19)
        Me.LstView.MultiSelect = False
        Me.LstView.Name = "LstView"
        Me.LstView.Size = New System.Drawing.Size(240, 82)
        Me.LstView.TabIndex = 149
        Me.LstView.UseCompatibleStateImageBehavior = False
        Me.LstView.View = System.Windows.Forms.View.Details
        Me.LstView.Visible = False
        '
        'TxtBonusWt
        '
        Me.TxtBonusWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBonusWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBonusWt.Location = New System.Drawing.Point(254, 144)
        Me.TxtBonusWt.Name = "TxtBonusWt"
        Me.TxtBonusWt.Size = New System.Drawing.Size(84, 20)
        Me.TxtBonusWt.TabIndex = 164
        Me.TxtBonusWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtNo_Ins
        '
        Me.TxtNo_Ins.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtNo_Ins.Enabled = False
        Me.TxtNo_Ins.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNo_Ins.Location = New System.Drawing.Point(254, 87)
        Me.TxtNo_Ins.Name = "TxtNo_Ins"
        Me.TxtNo_Ins.Size = New System.Drawing.Size(84, 20)
        Me.TxtNo_Ins.TabIndex = 148
        Me.TxtNo_Ins.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtWeight
        '
        Me.TxtWeight.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWeight.Location = New System.Drawing.Point(68, 144)
        Me.TxtWeight.Name = "TxtWeight"
        Me.TxtWeight.Size = New System.Drawing.Size(125, 20)
        Me.TxtWeight.TabIndex = 146
        Me.TxtWeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(195, 89)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(41, 13)
        Me.Label11.TabIndex = 147
        Me.Label11.Text = "No_Ins"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(472, 34)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(38, 13)
        Me.Label8.TabIndex = 158
        Me.Label8.Text = "GRate"
        '
        'TxtOper_Pass
        '
        Me.TxtOper_Pass.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TxtOper_Pass.Enabled = False
        Me.TxtOper_Pass.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOper_Pass.Location = New System.Drawing.Point(510, -37)
        Me.TxtOper_Pass.Name = "TxtOper_Pass"
        Me.TxtOper_Pass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(43)
        Me.TxtOper_Pass.Size = New System.Drawing.Size(77, 20)
        Me.TxtOper_Pass.TabIndex = 160
        Me.TxtOper_Pass.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtOper_Pass.Visible = False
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
        Me.LstAdd.Location = New System.Drawing.Point(592, 30)
        Me.LstAdd.MultiSelect = False
        Me.LstAdd.Name = "LstAdd"
        Me.LstAdd.Size = New System.Drawing.Size(366, 203)
        Me.LstAdd.TabIndex = 268
        Me.LstAdd.UseCompatibleStateImageBehavior = False
        Me.LstAdd.View = System.Windows.Forms.View.Details
        '
        'TxtGRate
        '
        Me.TxtGRate.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TxtGRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtGRate.Location = New System.Drawing.Point(513, 31)
        Me.TxtGRate.Name = "TxtGRate"
        Me.TxtGRate.Size = New System.Drawing.Size(74, 20)
        Me.TxtGRate.TabIndex = 159
        Me.TxtGRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CboSavNo
        '
        Me.CboSavNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSavNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSavNo.FormattingEnabled = True
        Me.CboSavNo.Location = New System.Drawing.Point(68, 87)
        Me.CboSavNo.Name = "CboSavNo"
        Me.CboSavNo.Size = New System.Drawing.Size(125, 21)
        Me.CboSavNo.TabIndex = 145
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(5, 59)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(51, 13)
        Me.Label7.TabIndex = 157
        Me.Label7.Text = "Clo_Date"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(6, 146)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 13)
        Me.Label6.TabIndex = 144
        Me.Label6.Text = "Weight"
        '
        'DtpRecDate
        '
        Me.DtpRecDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpRecDate.Enabled = False
        Me.DtpRecDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpRecDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpRecDate.Location = New System.Drawing.Point(68, 57)
        Me.DtpRecDate.Name = "DtpRecDate"
        Me.DtpRecDate.Size = New System.Drawing.Size(125, 21)
        Me.DtpRecDate.TabIndex = 156
        '
        'PanelSavMast
        '
        Me.PanelSavMast.BackColor = System.Drawing.Color.Transparent
        Me.PanelSavMast.Controls.Add(Me.TxtTotalWtSAllow)
        Me.PanelSavMast.Controls.Add(Me.LblBonusWtApp)
        Me.PanelSavMast.Controls.Add(Me.PanelChange)
        Me.PanelSavMast.Controls.Add(Me.TxtAdjtAmt)
        Me.PanelSavMast.Controls.Add(Me.DtpMaturity)
        Me.PanelSavMast.Controls.Add(Me.LstCloseDetails)
        Me.PanelSavMast.Controls.Add(Me.txtinterest)
        Me.PanelSavMast.Controls.Add(Me.Label10)
        Me.PanelSavMast.Controls.Add(Me.Label9)
        Me.PanelSavMast.Controls.Add(Me.TxtTotalAmt)
        Me.PanelSavMast.Controls.Add(Me.TxtTotalWt)
        Me.PanelSavMast.Controls.Add(Me.Label13)
        Me.PanelSavMast.Controls.Add(Me.Label14)
        Me.PanelSavMast.Controls.Add(Me.DataProduct)
        Me.PanelSavMast.Controls.Add(Me.Label12)
        Me.PanelSavMast.Controls.Add(Me.TxtBonusAmt)
        Me.PanelSavMast.Controls.Add(Me.CboScheme)
        Me.PanelSavMast.Controls.Add(Me.LstView)
        Me.PanelSavMast.Controls.Add(Me.TxtBonusWt)
        Me.PanelSavMast.Controls.Add(Me.TxtNo_Ins)
        Me.PanelSavMast.Controls.Add(Me.Label11)
        Me.PanelSavMast.Controls.Add(Me.TxtWeight)
        Me.PanelSavMast.Controls.Add(Me.Label8)
        Me.PanelSavMast.Controls.Add(Me.TxtOper_Pass)
        Me.PanelSavMast.Controls.Add(Me.TxtGRate)
        Me.PanelSavMast.Controls.Add(Me.CboSavNo)
        Me.PanelSavMast.Controls.Add(Me.Label7)
        Me.PanelSavMast.Controls.Add(Me.Label6)
        Me.PanelSavMast.Controls.Add(Me.DtpRecDate)
        Me.PanelSavMast.Controls.Add(Me.TxtRemarks)
        Me.PanelSavMast.Controls.Add(Me.Label4)
        Me.PanelSavMast.Controls.Add(Me.Label5)
        Me.PanelSavMast.Controls.Add(Me.TxtAmount)
        Me.PanelSavMast.Controls.Add(Me.Label3)
        Me.PanelSavMast.Controls.Add(Me.Label2)
        Me.PanelSavMast.Controls.Add(Me.Label26)
        Me.PanelSavMast.Controls.Add(Me.CboBranch)
        Me.PanelSavMast.Controls.Add(Me.Label1)
        Me.PanelSavMast.Controls.Add(Me.CboCashCounter)
        Me.PanelSavMast.Controls.Add(Me.Txtmonths)
        Me.PanelSavMast.Controls.Add(Me.Label21)
        Me.PanelSavMast.Controls.Add(Me.TxtDiff)
        Me.PanelSavMast.Controls.Add(Me.LinklblPwdClear)
        Me.PanelSavMast.Controls.Add(Me.TxtSRate)
        Me.PanelSavMast.Controls.Add(Me.Label20)
        Me.PanelSavMast.Controls.Add(Me.ChkRestrict)
        Me.PanelSavMast.Controls.Add(Me.Label50)
        Me.PanelSavMast.Controls.Add(Me.Label24)
        Me.PanelSavMast.Controls.Add(Me.ChkCash)
        Me.PanelSavMast.Controls.Add(Me.TxtRecNo)
        Me.PanelSavMast.Controls.Add(Me.Label40)
        Me.PanelSavMast.Controls.Add(Me.CboStaff)
        Me.PanelSavMast.Controls.Add(Me.cmdPwdClear)
        Me.PanelSavMast.Location = New System.Drawing.Point(3, 58)
        Me.PanelSavMast.Name = "PanelSavMast"
        Me.PanelSavMast.Size = New System.Drawing.Size(788, 467)
        Me.PanelSavMast.TabIndex = 272
        '
        'TxtTotalWtSAllow
        '
        Me.TxtTotalWtSAllow.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TxtTotalWtSAllow.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotalWtSAllow.Location = New System.Drawing.Point(510, 145)
        Me.TxtTotalWtSAllow.Name = "TxtTotalWtSAllow"
        Me.TxtTotalWtSAllow.Size = New System.Drawing.Size(77, 20)
        Me.TxtTotalWtSAllow.TabIndex = 499
        Me.TxtTotalWtSAllow.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblBonusWtApp
        '
        Me.LblBonusWtApp.AutoSize = True
        Me.LblBonusWtApp.BackColor = System.Drawing.Color.Transparent
        Me.LblBonusWtApp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblBonusWtApp.ForeColor = System.Drawing.Color.Blue
        Me.LblBonusWtApp.Location = New System.Drawing.Point(341, 448)
        Me.LblBonusWtApp.Name = "LblBonusWtApp"
        Me.LblBonusWtApp.Size = New System.Drawing.Size(82, 13)
        Me.LblBonusWtApp.TabIndex = 498
        Me.LblBonusWtApp.Text = "App.BonusWt : "
        '
        'TxtRemarks
        '
        Me.TxtRemarks.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TxtRemarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRemarks.Location = New System.Drawing.Point(397, 85)
        Me.TxtRemarks.Name = "TxtRemarks"
        Me.TxtRemarks.Size = New System.Drawing.Size(143, 20)
        Me.TxtRemarks.TabIndex = 143
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(338, 88)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 13)
        Me.Label4.TabIndex = 142
        Me.Label4.Text = "Narration"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(338, 148)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 13)
        Me.Label5.TabIndex = 155
        Me.Label5.Text = "Total_Wt"
        '
        'TxtAmount
        '
        Me.TxtAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAmount.Location = New System.Drawing.Point(68, 116)
        Me.TxtAmount.Name = "TxtAmount"
        Me.TxtAmount.Size = New System.Drawing.Size(125, 20)
        Me.TxtAmount.TabIndex = 141
        Me.TxtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(6, 118)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 13)
        Me.Label3.TabIndex = 140
        Me.Label3.Text = "Amount"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(6, 89)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 13)
        Me.Label2.TabIndex = 139
        Me.Label2.Text = "Sav_No"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Blue
        Me.Label26.Location = New System.Drawing.Point(338, 7)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(41, 13)
        Me.Label26.TabIndex = 70
        Me.Label26.Text = "Branch"
        '
        'CboBranch
        '
        Me.CboBranch.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CboBranch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboBranch.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranch.FormattingEnabled = True
        Me.CboBranch.Location = New System.Drawing.Point(396, 2)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(192, 23)
        Me.CboBranch.TabIndex = 69
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(6, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 68
        Me.Label1.Text = "Counter"
        '
        'CboCashCounter
        '
        Me.CboCashCounter.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCashCounter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCashCounter.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboCashCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCashCounter.FormattingEnabled = True
        Me.CboCashCounter.Location = New System.Drawing.Point(68, -1)
        Me.CboCashCounter.Name = "CboCashCounter"
        Me.CboCashCounter.Size = New System.Drawing.Size(270, 21)
        Me.CboCashCounter.TabIndex = 67
        '
        'Txtmonths
        '
        Me.Txtmonths.BackColor = System.Drawing.Color.White
        Me.Txtmonths.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Txtmonths.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Txtmonths.Location = New System.Drawing.Point(229, -1)
        Me.Txtmonths.Name = "Txtmonths"
        Me.Txtmonths.Size = New System.Drawing.Size(84, 20)
        Me.Txtmonths.TabIndex = 137
        Me.Txtmonths.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(687, 448)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(23, 13)
        Me.Label21.TabIndex = 185
        Me.Label21.Text = "Diff"
        '
        'TxtDiff
        '
        Me.TxtDiff.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDiff.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDiff.Location = New System.Drawing.Point(716, 445)
        Me.TxtDiff.Name = "TxtDiff"
        Me.TxtDiff.Size = New System.Drawing.Size(69, 20)
        Me.TxtDiff.TabIndex = 186
        Me.TxtDiff.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LinklblPwdClear
        '
        Me.LinklblPwdClear.ActiveLinkColor = System.Drawing.Color.Red
        Me.LinklblPwdClear.AutoSize = True
        Me.LinklblPwdClear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinklblPwdClear.ForeColor = System.Drawing.Color.Blue
        Me.LinklblPwdClear.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinklblPwdClear.LinkColor = System.Drawing.Color.Blue
        Me.LinklblPwdClear.Location = New System.Drawing.Point(518, -13)
        Me.LinklblPwdClear.Name = "LinklblPwdClear"
        Me.LinklblPwdClear.Size = New System.Drawing.Size(52, 13)
        Me.LinklblPwdClear.TabIndex = 187
        Me.LinklblPwdClear.TabStop = True
        Me.LinklblPwdClear.Text = "ClearPwd"
        Me.LinklblPwdClear.Visible = False
        '
        'TxtSRate
        '
        Me.TxtSRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtSRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSRate.Location = New System.Drawing.Point(397, 31)
        Me.TxtSRate.Name = "TxtSRate"
        Me.TxtSRate.Size = New System.Drawing.Size(74, 20)
        Me.TxtSRate.TabIndex = 184
        Me.TxtSRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Blue
        Me.Label20.Location = New System.Drawing.Point(339, 35)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(37, 13)
        Me.Label20.TabIndex = 183
        Me.Label20.Text = "SRate"
        '
        'ChkRestrict
        '
        Me.ChkRestrict.AutoSize = True
        Me.ChkRestrict.Enabled = False
        Me.ChkRestrict.Location = New System.Drawing.Point(150, 261)
        Me.ChkRestrict.Name = "ChkRestrict"
        Me.ChkRestrict.Size = New System.Drawing.Size(62, 17)
        Me.ChkRestrict.TabIndex = 268
        Me.ChkRestrict.Text = "Restrict"
        Me.ChkRestrict.UseVisualStyleBackColor = True
        Me.ChkRestrict.Visible = False
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.BackColor = System.Drawing.Color.Transparent
        Me.Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.Color.Blue
        Me.Label50.Location = New System.Drawing.Point(515, -53)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(56, 13)
        Me.Label50.TabIndex = 153
        Me.Label50.Text = "PassWord"
        Me.Label50.Visible = False
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Blue
        Me.Label24.Location = New System.Drawing.Point(511, 103)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(78, 13)
        Me.Label24.TabIndex = 270
        Me.Label24.Text = "Remaining Amt"
        '
        'ChkCash
        '
        Me.ChkCash.AutoSize = True
        Me.ChkCash.ForeColor = System.Drawing.Color.Blue
        Me.ChkCash.Location = New System.Drawing.Point(545, 87)
        Me.ChkCash.Name = "ChkCash"
        Me.ChkCash.Size = New System.Drawing.Size(50, 17)
        Me.ChkCash.TabIndex = 271
        Me.ChkCash.Text = "Cash"
        Me.ChkCash.UseVisualStyleBackColor = True
        '
        'TxtRecNo
        '
        Me.TxtRecNo.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TxtRecNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtRecNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRecNo.Location = New System.Drawing.Point(602, 86)
        Me.TxtRecNo.Name = "TxtRecNo"
        Me.TxtRecNo.Size = New System.Drawing.Size(77, 20)
        Me.TxtRecNo.TabIndex = 154
        Me.TxtRecNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtRecNo.Visible = False
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.Blue
        Me.Label40.Location = New System.Drawing.Point(339, 62)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(29, 13)
        Me.Label40.TabIndex = 496
        Me.Label40.Text = "Staff"
        '
        'CboStaff
        '
        Me.CboStaff.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboStaff.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboStaff.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboStaff.FormattingEnabled = True
        Me.CboStaff.Location = New System.Drawing.Point(397, 58)
        Me.CboStaff.Name = "CboStaff"
        Me.CboStaff.Size = New System.Drawing.Size(190, 21)
        Me.CboStaff.TabIndex = 497
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'PhotoSignature
        '
        Me.PhotoSignature.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PhotoSignature.Image = CType(resources.GetObject("PhotoSignature.Image"), System.Drawing.Image)
        Me.PhotoSignature.Location = New System.Drawing.Point(797, 369)
        Me.PhotoSignature.Name = "PhotoSignature"
        Me.PhotoSignature.Size = New System.Drawing.Size(132, 131)
        Me.PhotoSignature.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PhotoSignature.TabIndex = 282
        Me.PhotoSignature.TabStop = False
        '
        'DataBranch
        '
        Me.DataBranch.AllowUserToDeleteRows = False
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.PowderBlue
        Me.DataBranch.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
        Me.DataBranch.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DataBranch.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataBranch.Location = New System.Drawing.Point(797, 231)
        Me.DataBranch.Name = "DataBranch"
        Me.DataBranch.ReadOnly = True
        Me.DataBranch.RowHeadersVisible = False
        Me.DataBranch.Size = New System.Drawing.Size(218, 222)
        Me.DataBranch.TabIndex = 288
        Me.DataBranch.Visible = False
        '
        'FrmSavClosing
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1020, 622)
        Me.Controls.Add(Me.DataGrid)
        Me.Controls.Add(Me.DataBranch)
        Me.Controls.Add(Me.PhotoSignature)
        Me.Controls.Add(Me.lblUserCode)
        Me.Controls.Add(Me.lblUserName)
        Me.Controls.Add(Me.LstAdd)
        Me.Controls.Add(Me.PanelSavMast)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.LblDubReason1)
        Me.Controls.Add(Me.PhotoPicture)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmSavClosing"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SAVINGS CLOSING"
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelChange.ResumeLayout(False)
        Me.PanelChange.PerformLayout()
        CType(Me.PhotoPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataProduct, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSavMast.ResumeLayout(False)
        Me.PanelSavMast.PerformLayout()
        CType(Me.PhotoSignature, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataBranch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
