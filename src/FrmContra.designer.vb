Partial Class FrmContra
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmContra))
        Me.MsfStaff = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.MsfSaProduct = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.RadioShow = New System.Windows.Forms.RadioButton()
        Me.RadioModify = New System.Windows.Forms.RadioButton()
        Me.RadioNew = New System.Windows.Forms.RadioButton()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtCusBalance = New System.Windows.Forms.TextBox()
        Me.TxtRemarks = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CmdAdd = New System.Windows.Forms.Button()
        Me.TxtEstTime = New System.Windows.Forms.TextBox()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.TxtRecIssNo = New System.Windows.Forms.TextBox()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.LstAdd = New System.Windows.Forms.ListView()
        Me.cmdlogin = New System.Windows.Forms.Button()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.CboBank = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TxtBOpAmt = New System.Windows.Forms.TextBox()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.DtpDate = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtAmount = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CboCashCounter = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.DtpChqDate = New System.Windows.Forms.MaskedTextBox()
        Me.DtpDueDate = New System.Windows.Forms.MaskedTextBox()
        Me.CboSASubName = New System.Windows.Forms.ComboBox()
        Me.CboStaff = New System.Windows.Forms.ComboBox()
        Me.CboBranch = New System.Windows.Forms.ComboBox()
        Me.TxtOtherRemarks = New System.Windows.Forms.TextBox()
        Me.CboPoNo = New System.Windows.Forms.ComboBox()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.PanelFind = New System.Windows.Forms.Panel()
        Me.CboFind = New System.Windows.Forms.ComboBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.TxtBCrDr = New System.Windows.Forms.TextBox()
        Me.TxtCrDr = New System.Windows.Forms.TextBox()
        Me.LstAddress = New System.Windows.Forms.ListView()
        Me.LinklblEdit = New System.Windows.Forms.LinkLabel()
        Me.CboReverse = New System.Windows.Forms.ComboBox()
        Me.ChkOfferRate = New System.Windows.Forms.CheckBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.TxtOPWt = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.CmdSales = New System.Windows.Forms.Button()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxtOpAmt = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cboProject = New System.Windows.Forms.ComboBox()
        Me.ChkPettyCash = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtTotal = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CmbParty = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CboTranType = New System.Windows.Forms.ComboBox()
        Me.PanMain = New System.Windows.Forms.Panel()
        Me.cmdMaster = New System.Windows.Forms.Button()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.MsfShow = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Label16 = New System.Windows.Forms.Label()
        CType(Me.MsfStaff, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfSaProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelFind.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanMain.SuspendLayout()
        CType(Me.MsfShow, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MsfStaff
        '
        Me.MsfStaff.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfStaff.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfStaff.ForeColor = System.Drawing.Color.Black
        Me.MsfStaff.Location = New System.Drawing.Point(653, 421)
        Me.MsfStaff.Name = "MsfStaff"
        Me.MsfStaff.Rows.DefaultSize = 19
        Me.MsfStaff.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfStaff.Size = New System.Drawing.Size(25, 55)
        Me.MsfStaff.StyleInfo = resources.GetString("MsfStaff.StyleInfo")
        Me.MsfStaff.TabIndex = 753
        Me.MsfStaff.Visible = False
        '
        'MsfSaProduct
        '
        Me.MsfSaProduct.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfSaProduct.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfSaProduct.ForeColor = System.Drawing.Color.Black
        Me.MsfSaProduct.Location = New System.Drawing.Point(573, 247)
        Me.MsfSaProduct.Name = "MsfSaProduct"
        Me.MsfSaProduct.Rows.DefaultSize = 19
        Me.MsfSaProduct.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfSaProduct.Size = New System.Drawing.Size(91, 90)
        Me.MsfSaProduct.StyleInfo = resources.GetString("MsfSaProduct.StyleInfo")
        Me.MsfSaProduct.TabIndex = 751
        Me.MsfSaProduct.Visible = False
        '
        'RadioShow
        '
        Me.RadioShow.AutoSize = True
        Me.RadioShow.BackColor = System.Drawing.Color.Transparent
        Me.RadioShow.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.RadioShow.ForeColor = System.Drawing.Color.Blue
        Me.RadioShow.Location = New System.Drawing.Point(567, 94)
        Me.RadioShow.Name = "RadioShow"
        Me.RadioShow.Size = New System.Drawing.Size(62, 23)
        Me.RadioShow.TabIndex = 747
        Me.RadioShow.Text = "Show"
        Me.RadioShow.UseVisualStyleBackColor = False
        '
        'RadioModify
        '
        Me.RadioModify.AutoSize = True
        Me.RadioModify.BackColor = System.Drawing.Color.Transparent
        Me.RadioModify.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.RadioModify.ForeColor = System.Drawing.Color.Blue
        Me.RadioModify.Location = New System.Drawing.Point(459, 94)
        Me.RadioModify.Name = "RadioModify"
        Me.RadioModify.Size = New System.Drawing.Size(71, 23)
        Me.RadioModify.TabIndex = 746
        Me.RadioModify.Text = "Modify"
        Me.RadioModify.UseVisualStyleBackColor = False
        '
        'RadioNew
        '
        Me.RadioNew.AutoSize = True
        Me.RadioNew.BackColor = System.Drawing.Color.Transparent
        Me.RadioNew.Checked = True
        Me.RadioNew.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.RadioNew.ForeColor = System.Drawing.Color.Blue
        Me.RadioNew.Location = New System.Drawing.Point(365, 94)
        Me.RadioNew.Name = "RadioNew"
        Me.RadioNew.Size = New System.Drawing.Size(57, 23)
        Me.RadioNew.TabIndex = 745
        Me.RadioNew.TabStop = True
        Me.RadioNew.Text = "&New"
        Me.RadioNew.UseVisualStyleBackColor = False
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(1018, 92)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(31, 26)
        Me.TextBox2.TabIndex = 744
        Me.TextBox2.Text = "CR"
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox2.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(636, 99)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(56, 13)
        Me.Label9.TabIndex = 743
        Me.Label9.Text = "OPENING"
        '
        'TxtCusBalance
        '
        Me.TxtCusBalance.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCusBalance.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCusBalance.Location = New System.Drawing.Point(708, 92)
        Me.TxtCusBalance.Name = "TxtCusBalance"
        Me.TxtCusBalance.Size = New System.Drawing.Size(307, 26)
        Me.TxtCusBalance.TabIndex = 742
        Me.TxtCusBalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtRemarks
        '
        Me.TxtRemarks.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRemarks.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtRemarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRemarks.Location = New System.Drawing.Point(100, 281)
        Me.TxtRemarks.Name = "TxtRemarks"
        Me.TxtRemarks.Size = New System.Drawing.Size(750, 24)
        Me.TxtRemarks.TabIndex = 163
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(1018, 53)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(31, 26)
        Me.TextBox1.TabIndex = 741
        Me.TextBox1.Text = "CR"
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox1.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(899, 18)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(38, 19)
        Me.Label6.TabIndex = 738
        Me.Label6.Text = "Time"
        '
        'CmdAdd
        '
        Me.CmdAdd.BackColor = System.Drawing.Color.Transparent
        Me.CmdAdd.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAdd.ForeColor = System.Drawing.Color.Blue
        Me.CmdAdd.Image = CType(resources.GetObject("CmdAdd.Image"), System.Drawing.Image)
        Me.CmdAdd.Location = New System.Drawing.Point(3, 11)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(92, 28)
        Me.CmdAdd.TabIndex = 0
        Me.CmdAdd.Text = "&ADD"
        Me.CmdAdd.UseVisualStyleBackColor = False
        '
        'TxtEstTime
        '
        Me.TxtEstTime.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtEstTime.Location = New System.Drawing.Point(943, 14)
        Me.TxtEstTime.Name = "TxtEstTime"
        Me.TxtEstTime.Size = New System.Drawing.Size(106, 26)
        Me.TxtEstTime.TabIndex = 740
        '
        'CmdExit
        '
        Me.CmdExit.BackColor = System.Drawing.Color.Transparent
        Me.CmdExit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdExit.ForeColor = System.Drawing.Color.Blue
        Me.CmdExit.Image = CType(resources.GetObject("CmdExit.Image"), System.Drawing.Image)
        Me.CmdExit.Location = New System.Drawing.Point(282, 11)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(92, 28)
        Me.CmdExit.TabIndex = 3
        Me.CmdExit.Text = "E&XIT"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'TxtRecIssNo
        '
        Me.TxtRecIssNo.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtRecIssNo.Location = New System.Drawing.Point(459, 14)
        Me.TxtRecIssNo.Name = "TxtRecIssNo"
        Me.TxtRecIssNo.Size = New System.Drawing.Size(171, 26)
        Me.TxtRecIssNo.TabIndex = 739
        '
        'CmdView
        '
        Me.CmdView.BackColor = System.Drawing.Color.Transparent
        Me.CmdView.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdView.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdView.ForeColor = System.Drawing.Color.Blue
        Me.CmdView.Image = CType(resources.GetObject("CmdView.Image"), System.Drawing.Image)
        Me.CmdView.Location = New System.Drawing.Point(189, 11)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.Size = New System.Drawing.Size(92, 28)
        Me.CmdView.TabIndex = 2
        Me.CmdView.Text = "&VIEW"
        Me.CmdView.UseVisualStyleBackColor = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(365, 18)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(79, 19)
        Me.Label8.TabIndex = 737
        Me.Label8.Text = "Receipt No"
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button3.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.ForeColor = System.Drawing.Color.Blue
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(1064, 51)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(84, 30)
        Me.Button3.TabIndex = 734
        Me.Button3.Text = "Delete"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button4.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button4.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.ForeColor = System.Drawing.Color.Blue
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.Location = New System.Drawing.Point(1064, 90)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(84, 30)
        Me.Button4.TabIndex = 735
        Me.Button4.Text = "Clear"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button5.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button5.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.ForeColor = System.Drawing.Color.Blue
        Me.Button5.Image = CType(resources.GetObject("Button5.Image"), System.Drawing.Image)
        Me.Button5.Location = New System.Drawing.Point(1149, 91)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(84, 30)
        Me.Button5.TabIndex = 736
        Me.Button5.Text = "Close"
        Me.Button5.UseVisualStyleBackColor = False
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSave.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSave.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.ForeColor = System.Drawing.Color.Blue
        Me.cmdSave.Image = CType(resources.GetObject("cmdSave.Image"), System.Drawing.Image)
        Me.cmdSave.Location = New System.Drawing.Point(1149, 51)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(84, 30)
        Me.cmdSave.TabIndex = 733
        Me.cmdSave.Text = "&Save"
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button2.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.Blue
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(1149, 12)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(84, 30)
        Me.Button2.TabIndex = 732
        Me.Button2.Text = "Preview"
        Me.Button2.UseVisualStyleBackColor = False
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
        Me.LstAdd.Location = New System.Drawing.Point(40, 207)
        Me.LstAdd.MultiSelect = False
        Me.LstAdd.Name = "LstAdd"
        Me.LstAdd.Size = New System.Drawing.Size(10, 115)
        Me.LstAdd.TabIndex = 54
        Me.LstAdd.UseCompatibleStateImageBehavior = False
        Me.LstAdd.View = System.Windows.Forms.View.Details
        Me.LstAdd.Visible = False
        '
        'cmdlogin
        '
        Me.cmdlogin.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdlogin.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdlogin.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdlogin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdlogin.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdlogin.ForeColor = System.Drawing.Color.Blue
        Me.cmdlogin.Image = CType(resources.GetObject("cmdlogin.Image"), System.Drawing.Image)
        Me.cmdlogin.Location = New System.Drawing.Point(1064, 12)
        Me.cmdlogin.Name = "cmdlogin"
        Me.cmdlogin.Size = New System.Drawing.Size(84, 30)
        Me.cmdlogin.TabIndex = 731
        Me.cmdlogin.Text = "Print"
        Me.cmdlogin.UseVisualStyleBackColor = False
        '
        'Msf
        '
        Me.Msf.ColumnInfo = "10,0,0,0,0,105,Columns:0{Format:""###.##"";}" & Global.Microsoft.VisualBasic.ChrW(9)
        Me.Msf.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.ForeColor = System.Drawing.Color.Black
        Me.Msf.Location = New System.Drawing.Point(11, 131)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 21
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.Msf.Size = New System.Drawing.Size(1221, 402)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 727
        '
        'CboBank
        '
        Me.CboBank.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBank.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBank.FormattingEnabled = True
        Me.CboBank.Location = New System.Drawing.Point(90, 52)
        Me.CboBank.Name = "CboBank"
        Me.CboBank.Size = New System.Drawing.Size(540, 28)
        Me.CboBank.TabIndex = 719
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(636, 60)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(56, 13)
        Me.Label17.TabIndex = 730
        Me.Label17.Text = "OPENING"
        Me.Label17.Visible = False
        '
        'TxtBOpAmt
        '
        Me.TxtBOpAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBOpAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBOpAmt.Location = New System.Drawing.Point(708, 53)
        Me.TxtBOpAmt.Name = "TxtBOpAmt"
        Me.TxtBOpAmt.Size = New System.Drawing.Size(307, 26)
        Me.TxtBOpAmt.TabIndex = 729
        Me.TxtBOpAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtBOpAmt.Visible = False
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'DtpDate
        '
        Me.DtpDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpDate.Location = New System.Drawing.Point(708, 14)
        Me.DtpDate.Name = "DtpDate"
        Me.DtpDate.Size = New System.Drawing.Size(181, 26)
        Me.DtpDate.TabIndex = 722
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(636, 21)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(66, 13)
        Me.Label4.TabIndex = 721
        Me.Label4.Text = "TRANDATE"
        '
        'TxtAmount
        '
        Me.TxtAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAmount.Location = New System.Drawing.Point(90, 92)
        Me.TxtAmount.Name = "TxtAmount"
        Me.TxtAmount.Size = New System.Drawing.Size(256, 26)
        Me.TxtAmount.TabIndex = 723
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(11, 99)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 13)
        Me.Label1.TabIndex = 720
        Me.Label1.Text = "AMOUNT"
        '
        'CboCashCounter
        '
        Me.CboCashCounter.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCashCounter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCashCounter.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboCashCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCashCounter.FormattingEnabled = True
        Me.CboCashCounter.Location = New System.Drawing.Point(90, 13)
        Me.CboCashCounter.Name = "CboCashCounter"
        Me.CboCashCounter.Size = New System.Drawing.Size(256, 28)
        Me.CboCashCounter.TabIndex = 724
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(11, 21)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(36, 13)
        Me.Label12.TabIndex = 725
        Me.Label12.Text = "CASH"
        '
        'DtpChqDate
        '
        Me.DtpChqDate.Font = New System.Drawing.Font("Times New Roman", 11.0!)
        Me.DtpChqDate.Location = New System.Drawing.Point(194, 158)
        Me.DtpChqDate.Mask = "##-##-####"
        Me.DtpChqDate.Name = "DtpChqDate"
        Me.DtpChqDate.Size = New System.Drawing.Size(88, 24)
        Me.DtpChqDate.TabIndex = 749
        '
        'DtpDueDate
        '
        Me.DtpDueDate.Font = New System.Drawing.Font("Times New Roman", 11.0!)
        Me.DtpDueDate.Location = New System.Drawing.Point(50, 153)
        Me.DtpDueDate.Mask = "##-##-####"
        Me.DtpDueDate.Name = "DtpDueDate"
        Me.DtpDueDate.Size = New System.Drawing.Size(88, 24)
        Me.DtpDueDate.TabIndex = 748
        '
        'CboSASubName
        '
        Me.CboSASubName.FormattingEnabled = True
        Me.CboSASubName.Location = New System.Drawing.Point(558, 282)
        Me.CboSASubName.Name = "CboSASubName"
        Me.CboSASubName.Size = New System.Drawing.Size(121, 21)
        Me.CboSASubName.TabIndex = 750
        '
        'CboStaff
        '
        Me.CboStaff.FormattingEnabled = True
        Me.CboStaff.Location = New System.Drawing.Point(566, 290)
        Me.CboStaff.Name = "CboStaff"
        Me.CboStaff.Size = New System.Drawing.Size(121, 21)
        Me.CboStaff.TabIndex = 752
        '
        'CboBranch
        '
        Me.CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboBranch.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranch.FormattingEnabled = True
        Me.CboBranch.Location = New System.Drawing.Point(100, 135)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(371, 28)
        Me.CboBranch.TabIndex = 58
        '
        'TxtOtherRemarks
        '
        Me.TxtOtherRemarks.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOtherRemarks.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtOtherRemarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOtherRemarks.Location = New System.Drawing.Point(850, 281)
        Me.TxtOtherRemarks.Name = "TxtOtherRemarks"
        Me.TxtOtherRemarks.Size = New System.Drawing.Size(140, 24)
        Me.TxtOtherRemarks.TabIndex = 623
        '
        'CboPoNo
        '
        Me.CboPoNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboPoNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboPoNo.FormattingEnabled = True
        Me.CboPoNo.Location = New System.Drawing.Point(11, 54)
        Me.CboPoNo.Name = "CboPoNo"
        Me.CboPoNo.Size = New System.Drawing.Size(204, 24)
        Me.CboPoNo.TabIndex = 541
        Me.CboPoNo.Visible = False
        '
        'TextBox10
        '
        Me.TextBox10.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox10.ForeColor = System.Drawing.Color.Black
        Me.TextBox10.Location = New System.Drawing.Point(541, 19)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(68, 21)
        Me.TextBox10.TabIndex = 1
        Me.TextBox10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBox10.Visible = False
        '
        'PanelFind
        '
        Me.PanelFind.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelFind.Controls.Add(Me.CboFind)
        Me.PanelFind.Location = New System.Drawing.Point(481, 159)
        Me.PanelFind.Name = "PanelFind"
        Me.PanelFind.Size = New System.Drawing.Size(58, 41)
        Me.PanelFind.TabIndex = 622
        Me.PanelFind.Visible = False
        '
        'CboFind
        '
        Me.CboFind.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CboFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboFind.FormattingEnabled = True
        Me.CboFind.Location = New System.Drawing.Point(2, 8)
        Me.CboFind.Name = "CboFind"
        Me.CboFind.Size = New System.Drawing.Size(521, 23)
        Me.CboFind.TabIndex = 11
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.Location = New System.Drawing.Point(519, 22)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(41, 13)
        Me.Label46.TabIndex = 10
        Me.Label46.Text = "Weight"
        Me.Label46.Visible = False
        '
        'TxtBCrDr
        '
        Me.TxtBCrDr.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBCrDr.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBCrDr.Location = New System.Drawing.Point(957, 174)
        Me.TxtBCrDr.Name = "TxtBCrDr"
        Me.TxtBCrDr.Size = New System.Drawing.Size(31, 26)
        Me.TxtBCrDr.TabIndex = 621
        Me.TxtBCrDr.Text = "CR"
        Me.TxtBCrDr.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TxtCrDr
        '
        Me.TxtCrDr.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCrDr.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCrDr.Location = New System.Drawing.Point(957, 209)
        Me.TxtCrDr.Name = "TxtCrDr"
        Me.TxtCrDr.Size = New System.Drawing.Size(31, 26)
        Me.TxtCrDr.TabIndex = 612
        Me.TxtCrDr.Text = "CR"
        Me.TxtCrDr.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LstAddress
        '
        Me.LstAddress.AllowColumnReorder = True
        Me.LstAddress.AllowDrop = True
        Me.LstAddress.AutoArrange = False
        Me.LstAddress.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstAddress.BackgroundImageTiled = True
        Me.LstAddress.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstAddress.ForeColor = System.Drawing.Color.Black
        Me.LstAddress.FullRowSelect = True
        Me.LstAddress.GridLines = True
        Me.LstAddress.LabelEdit = True
        Me.LstAddress.Location = New System.Drawing.Point(6, 8)
        Me.LstAddress.MultiSelect = False
        Me.LstAddress.Name = "LstAddress"
        Me.LstAddress.Size = New System.Drawing.Size(502, 150)
        Me.LstAddress.TabIndex = 139
        Me.LstAddress.UseCompatibleStateImageBehavior = False
        Me.LstAddress.View = System.Windows.Forms.View.Details
        '
        'LinklblEdit
        '
        Me.LinklblEdit.BackColor = System.Drawing.Color.Transparent
        Me.LinklblEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinklblEdit.Image = CType(resources.GetObject("LinklblEdit.Image"), System.Drawing.Image)
        Me.LinklblEdit.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinklblEdit.LinkColor = System.Drawing.Color.Blue
        Me.LinklblEdit.Location = New System.Drawing.Point(124, 89)
        Me.LinklblEdit.Name = "LinklblEdit"
        Me.LinklblEdit.Size = New System.Drawing.Size(49, 18)
        Me.LinklblEdit.TabIndex = 198
        Me.LinklblEdit.TabStop = True
        Me.LinklblEdit.Text = "&Edit"
        Me.LinklblEdit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LinklblEdit.Visible = False
        Me.LinklblEdit.VisitedLinkColor = System.Drawing.Color.Red
        '
        'CboReverse
        '
        Me.CboReverse.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboReverse.Enabled = False
        Me.CboReverse.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboReverse.FormattingEnabled = True
        Me.CboReverse.Location = New System.Drawing.Point(720, 320)
        Me.CboReverse.Name = "CboReverse"
        Me.CboReverse.Size = New System.Drawing.Size(268, 28)
        Me.CboReverse.TabIndex = 611
        Me.CboReverse.Visible = False
        '
        'ChkOfferRate
        '
        Me.ChkOfferRate.BackColor = System.Drawing.Color.Transparent
        Me.ChkOfferRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkOfferRate.ForeColor = System.Drawing.Color.Blue
        Me.ChkOfferRate.Location = New System.Drawing.Point(325, 161)
        Me.ChkOfferRate.Name = "ChkOfferRate"
        Me.ChkOfferRate.Size = New System.Drawing.Size(49, 33)
        Me.ChkOfferRate.TabIndex = 110
        Me.ChkOfferRate.Text = "Spl Rate"
        Me.ChkOfferRate.UseVisualStyleBackColor = False
        Me.ChkOfferRate.Visible = False
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox5.Controls.Add(Me.LstAddress)
        Me.GroupBox5.Controls.Add(Me.TextBox10)
        Me.GroupBox5.Controls.Add(Me.Label46)
        Me.GroupBox5.Controls.Add(Me.LinklblEdit)
        Me.GroupBox5.Controls.Add(Me.ChkOfferRate)
        Me.GroupBox5.Controls.Add(Me.CboPoNo)
        Me.GroupBox5.Controls.Add(Me.LinkLabel2)
        Me.GroupBox5.Controls.Add(Me.TxtOPWt)
        Me.GroupBox5.Controls.Add(Me.Label11)
        Me.GroupBox5.Controls.Add(Me.Label65)
        Me.GroupBox5.Controls.Add(Me.CmdSales)
        Me.GroupBox5.Controls.Add(Me.ComboBox1)
        Me.GroupBox5.Location = New System.Drawing.Point(476, 18)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(514, 150)
        Me.GroupBox5.TabIndex = 608
        Me.GroupBox5.TabStop = False
        '
        'LinkLabel2
        '
        Me.LinkLabel2.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel2.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel2.LinkColor = System.Drawing.Color.Blue
        Me.LinkLabel2.Location = New System.Drawing.Point(13, 64)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(53, 18)
        Me.LinkLabel2.TabIndex = 549
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "PO_NO"
        Me.LinkLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LinkLabel2.Visible = False
        Me.LinkLabel2.VisitedLinkColor = System.Drawing.Color.Red
        '
        'TxtOPWt
        '
        Me.TxtOPWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOPWt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtOPWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOPWt.ForeColor = System.Drawing.Color.Black
        Me.TxtOPWt.Location = New System.Drawing.Point(147, 149)
        Me.TxtOPWt.Name = "TxtOPWt"
        Me.TxtOPWt.Size = New System.Drawing.Size(68, 21)
        Me.TxtOPWt.TabIndex = 1
        Me.TxtOPWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtOPWt.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(33, 42)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(30, 13)
        Me.Label11.TabIndex = 7
        Me.Label11.Text = "Date"
        Me.Label11.Visible = False
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.ForeColor = System.Drawing.Color.Blue
        Me.Label65.Location = New System.Drawing.Point(47, 92)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(44, 13)
        Me.Label65.TabIndex = 43
        Me.Label65.Text = "Counter"
        Me.Label65.Visible = False
        '
        'CmdSales
        '
        Me.CmdSales.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdSales.AutoEllipsis = True
        Me.CmdSales.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdSales.BackColor = System.Drawing.Color.PowderBlue
        Me.CmdSales.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdSales.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdSales.Enabled = False
        Me.CmdSales.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdSales.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdSales.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.CmdSales.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdSales.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSales.ForeColor = System.Drawing.Color.Blue
        Me.CmdSales.Image = My.Resources.Resources.GodLostFocusButtonNew
        Me.CmdSales.Location = New System.Drawing.Point(111, 51)
        Me.CmdSales.Name = "CmdSales"
        Me.CmdSales.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdSales.Size = New System.Drawing.Size(195, 0)
        Me.CmdSales.TabIndex = 1
        Me.CmdSales.Text = "Go Sales"
        Me.CmdSales.UseVisualStyleBackColor = False
        Me.CmdSales.Visible = False
        '
        'ComboBox1
        '
        Me.ComboBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(35, 110)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(240, 21)
        Me.ComboBox1.TabIndex = 42
        Me.ComboBox1.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.TxtOtherRemarks)
        Me.Panel1.Controls.Add(Me.PanelFind)
        Me.Panel1.Controls.Add(Me.TxtBCrDr)
        Me.Panel1.Controls.Add(Me.TxtCrDr)
        Me.Panel1.Controls.Add(Me.CboReverse)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.GroupBox5)
        Me.Panel1.Controls.Add(Me.TxtOpAmt)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.cboProject)
        Me.Panel1.Controls.Add(Me.ChkPettyCash)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.TxtTotal)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.CmbParty)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.CboTranType)
        Me.Panel1.Controls.Add(Me.PanMain)
        Me.Panel1.Controls.Add(Me.Label26)
        Me.Panel1.Controls.Add(Me.CboBranch)
        Me.Panel1.Controls.Add(Me.LstAdd)
        Me.Panel1.Controls.Add(Me.TxtRemarks)
        Me.Panel1.Location = New System.Drawing.Point(50, 148)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(999, 288)
        Me.Panel1.TabIndex = 726
        Me.Panel1.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(608, 329)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(106, 13)
        Me.Label14.TabIndex = 610
        Me.Label14.Text = "REVERSE BRANCH"
        Me.Label14.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(608, 216)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 13)
        Me.Label10.TabIndex = 609
        Me.Label10.Text = "OPENING"
        '
        'TxtOpAmt
        '
        Me.TxtOpAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOpAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOpAmt.Location = New System.Drawing.Point(667, 209)
        Me.TxtOpAmt.Name = "TxtOpAmt"
        Me.TxtOpAmt.Size = New System.Drawing.Size(290, 26)
        Me.TxtOpAmt.TabIndex = 169
        Me.TxtOpAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(7, 67)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(56, 13)
        Me.Label13.TabIndex = 166
        Me.Label13.Text = "PROJECT"
        '
        'cboProject
        '
        Me.cboProject.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboProject.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProject.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboProject.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboProject.FormattingEnabled = True
        Me.cboProject.Location = New System.Drawing.Point(100, 61)
        Me.cboProject.Name = "cboProject"
        Me.cboProject.Size = New System.Drawing.Size(371, 28)
        Me.cboProject.TabIndex = 165
        '
        'ChkPettyCash
        '
        Me.ChkPettyCash.AutoSize = True
        Me.ChkPettyCash.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPettyCash.ForeColor = System.Drawing.Color.Blue
        Me.ChkPettyCash.Location = New System.Drawing.Point(855, 251)
        Me.ChkPettyCash.Name = "ChkPettyCash"
        Me.ChkPettyCash.Size = New System.Drawing.Size(133, 17)
        Me.ChkPettyCash.TabIndex = 164
        Me.ChkPettyCash.Text = "PETTY CASH ENTRY"
        Me.ChkPettyCash.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(7, 288)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 13)
        Me.Label5.TabIndex = 162
        Me.Label5.Text = "REMARKS"
        '
        'TxtTotal
        '
        Me.TxtTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotal.Location = New System.Drawing.Point(40, 301)
        Me.TxtTotal.Name = "TxtTotal"
        Me.TxtTotal.Size = New System.Drawing.Size(80, 22)
        Me.TxtTotal.TabIndex = 158
        Me.TxtTotal.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(105, 315)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(31, 13)
        Me.Label3.TabIndex = 157
        Me.Label3.Text = "Total"
        Me.Label3.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(7, 216)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(93, 13)
        Me.Label2.TabIndex = 156
        Me.Label2.Text = "ACCOUNT NAME"
        '
        'CmbParty
        '
        Me.CmbParty.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmbParty.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbParty.FormattingEnabled = True
        Me.CmbParty.Location = New System.Drawing.Point(100, 209)
        Me.CmbParty.Name = "CmbParty"
        Me.CmbParty.Size = New System.Drawing.Size(507, 28)
        Me.CmbParty.Sorted = True
        Me.CmbParty.TabIndex = 155
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(7, 252)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(71, 13)
        Me.Label7.TabIndex = 63
        Me.Label7.Text = "TRAN_TYPE"
        '
        'CboTranType
        '
        Me.CboTranType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboTranType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboTranType.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboTranType.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboTranType.FormattingEnabled = True
        Me.CboTranType.Location = New System.Drawing.Point(100, 245)
        Me.CboTranType.Name = "CboTranType"
        Me.CboTranType.Size = New System.Drawing.Size(262, 28)
        Me.CboTranType.TabIndex = 62
        '
        'PanMain
        '
        Me.PanMain.BackColor = System.Drawing.Color.Transparent
        Me.PanMain.Controls.Add(Me.CmdAdd)
        Me.PanMain.Controls.Add(Me.CmdExit)
        Me.PanMain.Controls.Add(Me.CmdView)
        Me.PanMain.Controls.Add(Me.cmdMaster)
        Me.PanMain.Location = New System.Drawing.Point(4, 16)
        Me.PanMain.Name = "PanMain"
        Me.PanMain.Size = New System.Drawing.Size(471, 39)
        Me.PanMain.TabIndex = 41
        '
        'cmdMaster
        '
        Me.cmdMaster.BackColor = System.Drawing.Color.Transparent
        Me.cmdMaster.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdMaster.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdMaster.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMaster.ForeColor = System.Drawing.Color.Blue
        Me.cmdMaster.Image = CType(resources.GetObject("cmdMaster.Image"), System.Drawing.Image)
        Me.cmdMaster.Location = New System.Drawing.Point(375, 11)
        Me.cmdMaster.Name = "cmdMaster"
        Me.cmdMaster.Size = New System.Drawing.Size(92, 28)
        Me.cmdMaster.TabIndex = 159
        Me.cmdMaster.Text = "MASTER"
        Me.cmdMaster.UseVisualStyleBackColor = False
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Blue
        Me.Label26.Location = New System.Drawing.Point(7, 144)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(52, 13)
        Me.Label26.TabIndex = 59
        Me.Label26.Text = "BRANCH"
        '
        'MsfShow
        '
        Me.MsfShow.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfShow.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfShow.ForeColor = System.Drawing.Color.Black
        Me.MsfShow.Location = New System.Drawing.Point(639, 5)
        Me.MsfShow.Name = "MsfShow"
        Me.MsfShow.Rows.DefaultSize = 19
        Me.MsfShow.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfShow.Size = New System.Drawing.Size(593, 123)
        Me.MsfShow.StyleInfo = resources.GetString("MsfShow.StyleInfo")
        Me.MsfShow.TabIndex = 754
        Me.MsfShow.Visible = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(11, 60)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(61, 13)
        Me.Label16.TabIndex = 728
        Me.Label16.Text = "DEBIT A/C"
        '
        'FrmContra
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1244, 572)
        Me.Controls.Add(Me.MsfShow)
        Me.Controls.Add(Me.MsfStaff)
        Me.Controls.Add(Me.MsfSaProduct)
        Me.Controls.Add(Me.RadioShow)
        Me.Controls.Add(Me.RadioModify)
        Me.Controls.Add(Me.RadioNew)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TxtCusBalance)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TxtEstTime)
        Me.Controls.Add(Me.TxtRecIssNo)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.cmdlogin)
        Me.Controls.Add(Me.Msf)
        Me.Controls.Add(Me.CboBank)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.TxtBOpAmt)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.DtpDate)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TxtAmount)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CboCashCounter)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.DtpChqDate)
        Me.Controls.Add(Me.DtpDueDate)
        Me.Controls.Add(Me.CboSASubName)
        Me.Controls.Add(Me.CboStaff)
        Me.Controls.Add(Me.Panel1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmContra"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CONTRA"
        CType(Me.MsfStaff, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfSaProduct, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelFind.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.PanMain.ResumeLayout(False)
        CType(Me.MsfShow, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
