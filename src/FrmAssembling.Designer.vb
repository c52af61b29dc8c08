Partial Class FrmAssembling
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAssembling))
        Me.MsfSaProduct = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TxtOthers = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.cmdlogin = New System.Windows.Forms.Button()
        Me.TxtMeltable = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtSeperated = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtOldWeight = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CboMetal = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.MsfOldItem = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.MsfNonTaged = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.DtpBillDate = New System.Windows.Forms.DateTimePicker()
        Me.TxtEstTime = New System.Windows.Forms.TextBox()
        Me.TxtRecIssNo = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.RadioShow = New System.Windows.Forms.RadioButton()
        Me.RadioModify = New System.Windows.Forms.RadioButton()
        Me.RadioNew = New System.Windows.Forms.RadioButton()
        Me.MsfTaged = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.CboSASubName = New System.Windows.Forms.ComboBox()
        Me.CboCashCounter = New System.Windows.Forms.ComboBox()
        Me.CboBranch = New System.Windows.Forms.ComboBox()
        Me.MsfTransfer = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Smith = New System.Windows.Forms.Label()
        Me.CmbParty = New System.Windows.Forms.ComboBox()
        Me.LstAddress = New System.Windows.Forms.ListView()
        Me.MsfShow = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TxtTransferQty = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtTransferWeight = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.TxtTagWt = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TxtTagQty = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxtTagNo = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.RadioBarNo = New System.Windows.Forms.RadioButton()
        Me.RadioBarYes = New System.Windows.Forms.RadioButton()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TxtNonTagWt = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TxtNonTagQty = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtOldWt = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TxtOldQty = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.MsfNonTagProduct = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.CboSaNonTaged = New System.Windows.Forms.ComboBox()
        Me.CboBranchS = New System.Windows.Forms.ComboBox()
        Me.PanelFind = New System.Windows.Forms.Panel()
        Me.CboFind = New System.Windows.Forms.ComboBox()
        Me.CboPaSubName = New System.Windows.Forms.ComboBox()
        Me.MsfPaProduct = New C1.Win.C1FlexGrid.C1FlexGrid()
        CType(Me.MsfSaProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfOldItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfNonTaged, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfTaged, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfTransfer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfShow, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.MsfNonTagProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelFind.SuspendLayout()
        CType(Me.MsfPaProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MsfSaProduct
        '
        Me.MsfSaProduct.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfSaProduct.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfSaProduct.ForeColor = System.Drawing.Color.Black
        Me.MsfSaProduct.Location = New System.Drawing.Point(572, 267)
        Me.MsfSaProduct.Name = "MsfSaProduct"
        Me.MsfSaProduct.Rows.DefaultSize = 19
        Me.MsfSaProduct.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfSaProduct.Size = New System.Drawing.Size(91, 90)
        Me.MsfSaProduct.StyleInfo = resources.GetString("MsfSaProduct.StyleInfo")
        Me.MsfSaProduct.TabIndex = 762
        Me.MsfSaProduct.Visible = False
        '
        'TxtOthers
        '
        Me.TxtOthers.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtOthers.Location = New System.Drawing.Point(477, 44)
        Me.TxtOthers.Name = "TxtOthers"
        Me.TxtOthers.Size = New System.Drawing.Size(117, 26)
        Me.TxtOthers.TabIndex = 758
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(415, 48)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(50, 19)
        Me.Label8.TabIndex = 757
        Me.Label8.Text = "Others"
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
        Me.Button3.Location = New System.Drawing.Point(1064, 42)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(84, 30)
        Me.Button3.TabIndex = 746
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
        Me.Button4.Location = New System.Drawing.Point(1064, 81)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(84, 30)
        Me.Button4.TabIndex = 747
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
        Me.Button5.Location = New System.Drawing.Point(1149, 82)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(84, 30)
        Me.Button5.TabIndex = 748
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
        Me.cmdSave.Location = New System.Drawing.Point(1149, 42)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(84, 30)
        Me.cmdSave.TabIndex = 745
        Me.cmdSave.Text = "&Save"
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.Blue
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(1149, 3)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(84, 30)
        Me.Button1.TabIndex = 744
        Me.Button1.Text = "Preview"
        Me.Button1.UseVisualStyleBackColor = False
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
        Me.cmdlogin.Location = New System.Drawing.Point(1064, 3)
        Me.cmdlogin.Name = "cmdlogin"
        Me.cmdlogin.Size = New System.Drawing.Size(84, 30)
        Me.cmdlogin.TabIndex = 743
        Me.cmdlogin.Text = "Print"
        Me.cmdlogin.UseVisualStyleBackColor = False
        '
        'TxtMeltable
        '
        Me.TxtMeltable.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtMeltable.Location = New System.Drawing.Point(477, 158)
        Me.TxtMeltable.Name = "TxtMeltable"
        Me.TxtMeltable.Size = New System.Drawing.Size(117, 26)
        Me.TxtMeltable.TabIndex = 742
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(415, 169)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(62, 19)
        Me.Label6.TabIndex = 741
        Me.Label6.Text = "Meltable"
        '
        'TxtSeperated
        '
        Me.TxtSeperated.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtSeperated.Location = New System.Drawing.Point(298, 152)
        Me.TxtSeperated.Name = "TxtSeperated"
        Me.TxtSeperated.Size = New System.Drawing.Size(117, 26)
        Me.TxtSeperated.TabIndex = 740
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(227, 153)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(71, 19)
        Me.Label4.TabIndex = 739
        Me.Label4.Text = "Seperated"
        '
        'TxtOldWeight
        '
        Me.TxtOldWeight.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtOldWeight.Location = New System.Drawing.Point(110, 154)
        Me.TxtOldWeight.Name = "TxtOldWeight"
        Me.TxtOldWeight.Size = New System.Drawing.Size(117, 26)
        Me.TxtOldWeight.TabIndex = 738
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(32, 165)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 19)
        Me.Label2.TabIndex = 737
        Me.Label2.Text = "Old Weight"
        '
        'CboMetal
        '
        Me.CboMetal.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboMetal.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboMetal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboMetal.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.CboMetal.FormattingEnabled = True
        Me.CboMetal.Location = New System.Drawing.Point(110, 44)
        Me.CboMetal.Name = "CboMetal"
        Me.CboMetal.Size = New System.Drawing.Size(117, 27)
        Me.CboMetal.TabIndex = 736
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(17, 48)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(44, 19)
        Me.Label7.TabIndex = 735
        Me.Label7.Text = "Metal"
        '
        'MsfOldItem
        '
        Me.MsfOldItem.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfOldItem.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfOldItem.ForeColor = System.Drawing.Color.Black
        Me.MsfOldItem.Location = New System.Drawing.Point(746, 152)
        Me.MsfOldItem.Name = "MsfOldItem"
        Me.MsfOldItem.Rows.DefaultSize = 19
        Me.MsfOldItem.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.MsfOldItem.Size = New System.Drawing.Size(486, 210)
        Me.MsfOldItem.StyleInfo = resources.GetString("MsfOldItem.StyleInfo")
        Me.MsfOldItem.TabIndex = 734
        '
        'MsfNonTaged
        '
        Me.MsfNonTaged.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfNonTaged.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfNonTaged.ForeColor = System.Drawing.Color.Black
        Me.MsfNonTaged.Location = New System.Drawing.Point(2, 396)
        Me.MsfNonTaged.Name = "MsfNonTaged"
        Me.MsfNonTaged.Rows.DefaultSize = 19
        Me.MsfNonTaged.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.MsfNonTaged.Size = New System.Drawing.Size(738, 154)
        Me.MsfNonTaged.StyleInfo = resources.GetString("MsfNonTaged.StyleInfo")
        Me.MsfNonTaged.TabIndex = 733
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(415, 9)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(38, 19)
        Me.Label5.TabIndex = 729
        Me.Label5.Text = "Time"
        '
        'DtpBillDate
        '
        Me.DtpBillDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpBillDate.Enabled = False
        Me.DtpBillDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpBillDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpBillDate.Location = New System.Drawing.Point(298, 7)
        Me.DtpBillDate.Name = "DtpBillDate"
        Me.DtpBillDate.Size = New System.Drawing.Size(117, 22)
        Me.DtpBillDate.TabIndex = 732
        '
        'TxtEstTime
        '
        Me.TxtEstTime.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtEstTime.Location = New System.Drawing.Point(477, 5)
        Me.TxtEstTime.Name = "TxtEstTime"
        Me.TxtEstTime.Size = New System.Drawing.Size(117, 26)
        Me.TxtEstTime.TabIndex = 731
        '
        'TxtRecIssNo
        '
        Me.TxtRecIssNo.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtRecIssNo.Location = New System.Drawing.Point(110, 5)
        Me.TxtRecIssNo.Name = "TxtRecIssNo"
        Me.TxtRecIssNo.Size = New System.Drawing.Size(117, 26)
        Me.TxtRecIssNo.TabIndex = 730
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(227, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 19)
        Me.Label3.TabIndex = 728
        Me.Label3.Text = "Date"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(17, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 19)
        Me.Label1.TabIndex = 727
        Me.Label1.Text = "No"
        '
        'RadioShow
        '
        Me.RadioShow.AutoSize = True
        Me.RadioShow.BackColor = System.Drawing.Color.Transparent
        Me.RadioShow.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.RadioShow.ForeColor = System.Drawing.Color.Blue
        Me.RadioShow.Location = New System.Drawing.Point(989, 84)
        Me.RadioShow.Name = "RadioShow"
        Me.RadioShow.Size = New System.Drawing.Size(62, 23)
        Me.RadioShow.TabIndex = 726
        Me.RadioShow.Text = "Show"
        Me.RadioShow.UseVisualStyleBackColor = False
        '
        'RadioModify
        '
        Me.RadioModify.AutoSize = True
        Me.RadioModify.BackColor = System.Drawing.Color.Transparent
        Me.RadioModify.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.RadioModify.ForeColor = System.Drawing.Color.Blue
        Me.RadioModify.Location = New System.Drawing.Point(989, 45)
        Me.RadioModify.Name = "RadioModify"
        Me.RadioModify.Size = New System.Drawing.Size(71, 23)
        Me.RadioModify.TabIndex = 725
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
        Me.RadioNew.Location = New System.Drawing.Point(989, 6)
        Me.RadioNew.Name = "RadioNew"
        Me.RadioNew.Size = New System.Drawing.Size(57, 23)
        Me.RadioNew.TabIndex = 724
        Me.RadioNew.TabStop = True
        Me.RadioNew.Text = "New"
        Me.RadioNew.UseVisualStyleBackColor = False
        '
        'MsfTaged
        '
        Me.MsfTaged.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfTaged.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfTaged.ForeColor = System.Drawing.Color.Black
        Me.MsfTaged.Location = New System.Drawing.Point(2, 152)
        Me.MsfTaged.Name = "MsfTaged"
        Me.MsfTaged.Rows.DefaultSize = 19
        Me.MsfTaged.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.MsfTaged.Size = New System.Drawing.Size(738, 210)
        Me.MsfTaged.StyleInfo = resources.GetString("MsfTaged.StyleInfo")
        Me.MsfTaged.TabIndex = 723
        '
        'CboSASubName
        '
        Me.CboSASubName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSASubName.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboSASubName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSASubName.FormattingEnabled = True
        Me.CboSASubName.Location = New System.Drawing.Point(584, 302)
        Me.CboSASubName.Name = "CboSASubName"
        Me.CboSASubName.Size = New System.Drawing.Size(67, 21)
        Me.CboSASubName.TabIndex = 759
        Me.CboSASubName.Visible = False
        '
        'CboCashCounter
        '
        Me.CboCashCounter.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCashCounter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCashCounter.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboCashCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCashCounter.FormattingEnabled = True
        Me.CboCashCounter.Location = New System.Drawing.Point(505, 302)
        Me.CboCashCounter.Name = "CboCashCounter"
        Me.CboCashCounter.Size = New System.Drawing.Size(225, 21)
        Me.CboCashCounter.TabIndex = 760
        Me.CboCashCounter.Visible = False
        '
        'CboBranch
        '
        Me.CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboBranch.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranch.FormattingEnabled = True
        Me.CboBranch.Location = New System.Drawing.Point(584, 298)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(67, 28)
        Me.CboBranch.TabIndex = 761
        Me.CboBranch.Visible = False
        '
        'MsfTransfer
        '
        Me.MsfTransfer.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfTransfer.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfTransfer.ForeColor = System.Drawing.Color.Black
        Me.MsfTransfer.Location = New System.Drawing.Point(747, 396)
        Me.MsfTransfer.Name = "MsfTransfer"
        Me.MsfTransfer.Rows.DefaultSize = 19
        Me.MsfTransfer.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.MsfTransfer.Size = New System.Drawing.Size(486, 154)
        Me.MsfTransfer.StyleInfo = resources.GetString("MsfTransfer.StyleInfo")
        Me.MsfTransfer.TabIndex = 763
        '
        'Smith
        '
        Me.Smith.AutoSize = True
        Me.Smith.BackColor = System.Drawing.Color.Transparent
        Me.Smith.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Smith.ForeColor = System.Drawing.Color.Blue
        Me.Smith.Location = New System.Drawing.Point(17, 85)
        Me.Smith.Name = "Smith"
        Me.Smith.Size = New System.Drawing.Size(84, 19)
        Me.Smith.TabIndex = 764
        Me.Smith.Text = "Smith Name"
        '
        'CmbParty
        '
        Me.CmbParty.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbParty.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmbParty.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.CmbParty.FormattingEnabled = True
        Me.CmbParty.Location = New System.Drawing.Point(110, 81)
        Me.CmbParty.Name = "CmbParty"
        Me.CmbParty.Size = New System.Drawing.Size(484, 27)
        Me.CmbParty.TabIndex = 765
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
        Me.LstAddress.Location = New System.Drawing.Point(600, 3)
        Me.LstAddress.MultiSelect = False
        Me.LstAddress.Name = "LstAddress"
        Me.LstAddress.Size = New System.Drawing.Size(386, 143)
        Me.LstAddress.TabIndex = 766
        Me.LstAddress.UseCompatibleStateImageBehavior = False
        Me.LstAddress.View = System.Windows.Forms.View.Details
        '
        'MsfShow
        '
        Me.MsfShow.AllowEditing = False
        Me.MsfShow.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfShow.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfShow.ForeColor = System.Drawing.Color.Black
        Me.MsfShow.Location = New System.Drawing.Point(419, 5)
        Me.MsfShow.Name = "MsfShow"
        Me.MsfShow.Rows.DefaultSize = 19
        Me.MsfShow.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfShow.Size = New System.Drawing.Size(567, 144)
        Me.MsfShow.StyleInfo = resources.GetString("MsfShow.StyleInfo")
        Me.MsfShow.TabIndex = 767
        Me.MsfShow.Visible = False
        '
        'TxtTransferQty
        '
        Me.TxtTransferQty.Enabled = False
        Me.TxtTransferQty.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTransferQty.Location = New System.Drawing.Point(1094, 552)
        Me.TxtTransferQty.Name = "TxtTransferQty"
        Me.TxtTransferQty.Size = New System.Drawing.Size(117, 26)
        Me.TxtTransferQty.TabIndex = 769
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(858, 556)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(51, 19)
        Me.Label9.TabIndex = 768
        Me.Label9.Text = "Weight"
        '
        'TxtTransferWeight
        '
        Me.TxtTransferWeight.Enabled = False
        Me.TxtTransferWeight.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTransferWeight.Location = New System.Drawing.Point(915, 552)
        Me.TxtTransferWeight.Name = "TxtTransferWeight"
        Me.TxtTransferWeight.Size = New System.Drawing.Size(117, 26)
        Me.TxtTransferWeight.TabIndex = 771
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(1038, 556)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(32, 19)
        Me.Label10.TabIndex = 770
        Me.Label10.Text = "Qty"
        '
        'SkTimer
        '
        Me.SkTimer.Enabled = True
        Me.SkTimer.Interval = 1000
        '
        'TxtTagWt
        '
        Me.TxtTagWt.Enabled = False
        Me.TxtTagWt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTagWt.Location = New System.Drawing.Point(242, 364)
        Me.TxtTagWt.Name = "TxtTagWt"
        Me.TxtTagWt.Size = New System.Drawing.Size(117, 26)
        Me.TxtTagWt.TabIndex = 775
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(365, 368)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(32, 19)
        Me.Label11.TabIndex = 774
        Me.Label11.Text = "Qty"
        '
        'TxtTagQty
        '
        Me.TxtTagQty.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTagQty.Location = New System.Drawing.Point(421, 364)
        Me.TxtTagQty.Name = "TxtTagQty"
        Me.TxtTagQty.Size = New System.Drawing.Size(117, 26)
        Me.TxtTagQty.TabIndex = 773
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(185, 368)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(51, 19)
        Me.Label12.TabIndex = 772
        Me.Label12.Text = "Weight"
        '
        'TxtTagNo
        '
        Me.TxtTagNo.Location = New System.Drawing.Point(43, 187)
        Me.TxtTagNo.Name = "TxtTagNo"
        Me.TxtTagNo.Size = New System.Drawing.Size(73, 20)
        Me.TxtTagNo.TabIndex = 776
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.RadioBarNo)
        Me.Panel1.Controls.Add(Me.RadioBarYes)
        Me.Panel1.Location = New System.Drawing.Point(110, 114)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(305, 32)
        Me.Panel1.TabIndex = 777
        '
        'RadioBarNo
        '
        Me.RadioBarNo.AutoSize = True
        Me.RadioBarNo.BackColor = System.Drawing.Color.Transparent
        Me.RadioBarNo.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.RadioBarNo.ForeColor = System.Drawing.Color.Blue
        Me.RadioBarNo.Location = New System.Drawing.Point(117, 5)
        Me.RadioBarNo.Name = "RadioBarNo"
        Me.RadioBarNo.Size = New System.Drawing.Size(47, 23)
        Me.RadioBarNo.TabIndex = 727
        Me.RadioBarNo.Text = "No"
        Me.RadioBarNo.UseVisualStyleBackColor = False
        '
        'RadioBarYes
        '
        Me.RadioBarYes.AutoSize = True
        Me.RadioBarYes.BackColor = System.Drawing.Color.Transparent
        Me.RadioBarYes.Checked = True
        Me.RadioBarYes.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.RadioBarYes.ForeColor = System.Drawing.Color.Blue
        Me.RadioBarYes.Location = New System.Drawing.Point(18, 5)
        Me.RadioBarYes.Name = "RadioBarYes"
        Me.RadioBarYes.Size = New System.Drawing.Size(49, 23)
        Me.RadioBarYes.TabIndex = 726
        Me.RadioBarYes.TabStop = True
        Me.RadioBarYes.Text = "Yes"
        Me.RadioBarYes.UseVisualStyleBackColor = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(17, 121)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(61, 19)
        Me.Label13.TabIndex = 778
        Me.Label13.Text = "Barcode"
        '
        'TxtNonTagWt
        '
        Me.TxtNonTagWt.Enabled = False
        Me.TxtNonTagWt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtNonTagWt.Location = New System.Drawing.Point(242, 552)
        Me.TxtNonTagWt.Name = "TxtNonTagWt"
        Me.TxtNonTagWt.Size = New System.Drawing.Size(117, 26)
        Me.TxtNonTagWt.TabIndex = 782
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(365, 556)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(32, 19)
        Me.Label14.TabIndex = 781
        Me.Label14.Text = "Qty"
        '
        'TxtNonTagQty
        '
        Me.TxtNonTagQty.Enabled = False
        Me.TxtNonTagQty.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtNonTagQty.Location = New System.Drawing.Point(421, 552)
        Me.TxtNonTagQty.Name = "TxtNonTagQty"
        Me.TxtNonTagQty.Size = New System.Drawing.Size(117, 26)
        Me.TxtNonTagQty.TabIndex = 780
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(185, 556)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(51, 19)
        Me.Label15.TabIndex = 779
        Me.Label15.Text = "Weight"
        '
        'TxtOldWt
        '
        Me.TxtOldWt.Enabled = False
        Me.TxtOldWt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtOldWt.Location = New System.Drawing.Point(915, 364)
        Me.TxtOldWt.Name = "TxtOldWt"
        Me.TxtOldWt.Size = New System.Drawing.Size(117, 26)
        Me.TxtOldWt.TabIndex = 786
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(1038, 368)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(32, 19)
        Me.Label16.TabIndex = 785
        Me.Label16.Text = "Qty"
        '
        'TxtOldQty
        '
        Me.TxtOldQty.Enabled = False
        Me.TxtOldQty.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtOldQty.Location = New System.Drawing.Point(1094, 364)
        Me.TxtOldQty.Name = "TxtOldQty"
        Me.TxtOldQty.Size = New System.Drawing.Size(117, 26)
        Me.TxtOldQty.TabIndex = 784
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(858, 368)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(51, 19)
        Me.Label17.TabIndex = 783
        Me.Label17.Text = "Weight"
        '
        'MsfNonTagProduct
        '
        Me.MsfNonTagProduct.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfNonTagProduct.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfNonTagProduct.ForeColor = System.Drawing.Color.Black
        Me.MsfNonTagProduct.Location = New System.Drawing.Point(362, 267)
        Me.MsfNonTagProduct.Name = "MsfNonTagProduct"
        Me.MsfNonTagProduct.Rows.DefaultSize = 19
        Me.MsfNonTagProduct.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfNonTagProduct.Size = New System.Drawing.Size(91, 90)
        Me.MsfNonTagProduct.StyleInfo = resources.GetString("MsfNonTagProduct.StyleInfo")
        Me.MsfNonTagProduct.TabIndex = 787
        Me.MsfNonTagProduct.Visible = False
        '
        'CboSaNonTaged
        '
        Me.CboSaNonTaged.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSaNonTaged.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboSaNonTaged.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSaNonTaged.FormattingEnabled = True
        Me.CboSaNonTaged.Location = New System.Drawing.Point(147, 436)
        Me.CboSaNonTaged.Name = "CboSaNonTaged"
        Me.CboSaNonTaged.Size = New System.Drawing.Size(67, 21)
        Me.CboSaNonTaged.TabIndex = 788
        Me.CboSaNonTaged.Visible = False
        '
        'CboBranchS
        '
        Me.CboBranchS.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranchS.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.CboBranchS.FormattingEnabled = True
        Me.CboBranchS.Location = New System.Drawing.Point(227, 44)
        Me.CboBranchS.Name = "CboBranchS"
        Me.CboBranchS.Size = New System.Drawing.Size(188, 27)
        Me.CboBranchS.TabIndex = 789
        '
        'PanelFind
        '
        Me.PanelFind.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelFind.Controls.Add(Me.CboFind)
        Me.PanelFind.Location = New System.Drawing.Point(851, 7)
        Me.PanelFind.Name = "PanelFind"
        Me.PanelFind.Size = New System.Drawing.Size(381, 144)
        Me.PanelFind.TabIndex = 790
        Me.PanelFind.Visible = False
        '
        'CboFind
        '
        Me.CboFind.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboFind.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboFind.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CboFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboFind.FormattingEnabled = True
        Me.CboFind.Location = New System.Drawing.Point(2, 0)
        Me.CboFind.Name = "CboFind"
        Me.CboFind.Size = New System.Drawing.Size(378, 23)
        Me.CboFind.TabIndex = 11
        '
        'CboPaSubName
        '
        Me.CboPaSubName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboPaSubName.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboPaSubName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboPaSubName.FormattingEnabled = True
        Me.CboPaSubName.Location = New System.Drawing.Point(584, 260)
        Me.CboPaSubName.Name = "CboPaSubName"
        Me.CboPaSubName.Size = New System.Drawing.Size(67, 21)
        Me.CboPaSubName.TabIndex = 791
        Me.CboPaSubName.Visible = False
        '
        'MsfPaProduct
        '
        Me.MsfPaProduct.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfPaProduct.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfPaProduct.ForeColor = System.Drawing.Color.Black
        Me.MsfPaProduct.Location = New System.Drawing.Point(572, 241)
        Me.MsfPaProduct.Name = "MsfPaProduct"
        Me.MsfPaProduct.Rows.DefaultSize = 19
        Me.MsfPaProduct.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfPaProduct.Size = New System.Drawing.Size(91, 90)
        Me.MsfPaProduct.StyleInfo = resources.GetString("MsfPaProduct.StyleInfo")
        Me.MsfPaProduct.TabIndex = 792
        Me.MsfPaProduct.Visible = False
        '
        'FrmAssembling
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1234, 611)
        Me.Controls.Add(Me.MsfPaProduct)
        Me.Controls.Add(Me.PanelFind)
        Me.Controls.Add(Me.MsfNonTagProduct)
        Me.Controls.Add(Me.TxtOldWt)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.TxtOldQty)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.TxtNonTagWt)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.TxtNonTagQty)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.MsfSaProduct)
        Me.Controls.Add(Me.TxtTagWt)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.TxtTagQty)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.TxtTransferWeight)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.TxtTransferQty)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.MsfShow)
        Me.Controls.Add(Me.LstAddress)
        Me.Controls.Add(Me.CmbParty)
        Me.Controls.Add(Me.Smith)
        Me.Controls.Add(Me.MsfTransfer)
        Me.Controls.Add(Me.TxtOthers)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.cmdlogin)
        Me.Controls.Add(Me.CboMetal)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.MsfOldItem)
        Me.Controls.Add(Me.MsfNonTaged)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.DtpBillDate)
        Me.Controls.Add(Me.TxtEstTime)
        Me.Controls.Add(Me.TxtRecIssNo)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.RadioShow)
        Me.Controls.Add(Me.RadioModify)
        Me.Controls.Add(Me.RadioNew)
        Me.Controls.Add(Me.MsfTaged)
        Me.Controls.Add(Me.CboSASubName)
        Me.Controls.Add(Me.CboCashCounter)
        Me.Controls.Add(Me.CboBranch)
        Me.Controls.Add(Me.TxtMeltable)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TxtSeperated)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TxtOldWeight)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxtTagNo)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.CboSaNonTaged)
        Me.Controls.Add(Me.CboBranchS)
        Me.Controls.Add(Me.CboPaSubName)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmAssembling"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ASSEMBLING"
        CType(Me.MsfSaProduct, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfOldItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfNonTaged, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfTaged, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfTransfer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfShow, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.MsfNonTagProduct, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelFind.ResumeLayout(False)
        CType(Me.MsfPaProduct, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
