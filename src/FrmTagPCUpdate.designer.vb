Partial Class FrmTagPCUpdate
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmTagPCUpdate))
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SKPrintB = New System.Drawing.Printing.PrintDocument()
        Me.SKPrint = New System.Drawing.Printing.PrintDocument()
        Me.SKPrintDialog = New System.Windows.Forms.PrintDialog()
        Me.SKOpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.FrameLot = New System.Windows.Forms.Panel()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.MsfPurchaseDetails = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TxtLotTotAmountSele = New System.Windows.Forms.TextBox()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.TxtLotTotAmount = New System.Windows.Forms.TextBox()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.TxtLotTotWeightSele = New System.Windows.Forms.TextBox()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.TxtLotTotPcsSele = New System.Windows.Forms.TextBox()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.TxtLotTotWeight = New System.Windows.Forms.TextBox()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.TxtLotTotPcs = New System.Windows.Forms.TextBox()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.MsfTaged = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.CboTypeLot = New System.Windows.Forms.ComboBox()
        Me.TxtRateLot = New System.Windows.Forms.TextBox()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.TxtPurityLot = New System.Windows.Forms.TextBox()
        Me.TxtHMLot = New System.Windows.Forms.TextBox()
        Me.TxtMCLot = New System.Windows.Forms.TextBox()
        Me.TxtWasLot = New System.Windows.Forms.TextBox()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.CboMCLot = New System.Windows.Forms.ComboBox()
        Me.CboWasLot = New System.Windows.Forms.ComboBox()
        Me.CboHMLot = New System.Windows.Forms.ComboBox()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.CboSubProduct = New System.Windows.Forms.ComboBox()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.CboProduct = New System.Windows.Forms.ComboBox()
        Me.RadioWOFixLot = New System.Windows.Forms.RadioButton()
        Me.RadioFixLot = New System.Windows.Forms.RadioButton()
        Me.RadioAllLot = New System.Windows.Forms.RadioButton()
        Me.CmdAdd = New System.Windows.Forms.Button()
        Me.TxtTagNoLot = New System.Windows.Forms.TextBox()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.CboCategory = New System.Windows.Forms.ComboBox()
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CboMetal = New System.Windows.Forms.ComboBox()
        Me.CmbParty = New System.Windows.Forms.ComboBox()
        Me.cmdShow = New System.Windows.Forms.Button()
        Me.ChkLotDate = New System.Windows.Forms.CheckBox()
        Me.ChkTagDate = New System.Windows.Forms.CheckBox()
        Me.TxtTotPc = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtTotPCSele = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.FrameLot.SuspendLayout()
        CType(Me.MsfPurchaseDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfTaged, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'Timer1
        Me.Timer1.Enabled = True
        'SkTimer
        Me.SkTimer.Interval = 1000
        'SKPrintDialog
        Me.SKPrintDialog.UseEXDialog = True
        'SKOpenFileDialog
        Me.SKOpenFileDialog.FileName = "OpenFileDialog1"
        'FrameLot
        Me.FrameLot.BackColor = System.Drawing.Color.Transparent
        Me.FrameLot.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FrameLot.Controls.Add(Me.TxtTotPCSele)
        Me.FrameLot.Controls.Add(Me.Label3)
        Me.FrameLot.Controls.Add(Me.TxtTotPc)
        Me.FrameLot.Controls.Add(Me.Label2)
        Me.FrameLot.Controls.Add(Me.CmdSave)
        Me.FrameLot.Controls.Add(Me.MsfPurchaseDetails)
        Me.FrameLot.Controls.Add(Me.TxtLotTotAmountSele)
        Me.FrameLot.Controls.Add(Me.Label86)
        Me.FrameLot.Controls.Add(Me.TxtLotTotAmount)
        Me.FrameLot.Controls.Add(Me.Label85)
        Me.FrameLot.Controls.Add(Me.TxtLotTotWeightSele)
        Me.FrameLot.Controls.Add(Me.Label84)
        Me.FrameLot.Controls.Add(Me.TxtLotTotPcsSele)
        Me.FrameLot.Controls.Add(Me.Label83)
        Me.FrameLot.Controls.Add(Me.TxtLotTotWeight)
        Me.FrameLot.Controls.Add(Me.Label80)
        Me.FrameLot.Controls.Add(Me.TxtLotTotPcs)
        Me.FrameLot.Controls.Add(Me.Label78)
        Me.FrameLot.Controls.Add(Me.MsfTaged)
        Me.FrameLot.Controls.Add(Me.Label82)
        Me.FrameLot.Controls.Add(Me.CboTypeLot)
        Me.FrameLot.Controls.Add(Me.TxtRateLot)
        Me.FrameLot.Controls.Add(Me.Label81)
        Me.FrameLot.Controls.Add(Me.Label79)
        Me.FrameLot.Controls.Add(Me.TxtPurityLot)
        Me.FrameLot.Controls.Add(Me.TxtHMLot)
        Me.FrameLot.Controls.Add(Me.TxtMCLot)
        Me.FrameLot.Controls.Add(Me.TxtWasLot)
        Me.FrameLot.Controls.Add(Me.Label75)
        Me.FrameLot.Controls.Add(Me.CboMCLot)
        Me.FrameLot.Controls.Add(Me.CboWasLot)
        Me.FrameLot.Controls.Add(Me.CboHMLot)
        Me.FrameLot.Controls.Add(Me.Label76)
        Me.FrameLot.Controls.Add(Me.Label77)
        Me.FrameLot.Location = New System.Drawing.Point(2, 90)
        Me.FrameLot.Name = "FrameLot"
        Me.FrameLot.Size = New System.Drawing.Size(1226, 577)
        Me.FrameLot.TabIndex = 835
        'CmdSave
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
        Me.CmdSave.Location = New System.Drawing.Point(1146, 152)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdSave.Size = New System.Drawing.Size(74, 25)
        Me.CmdSave.TabIndex = 21
        Me.CmdSave.Text = "Save"
        Me.CmdSave.UseVisualStyleBackColor = False
        'MsfPurchaseDetails
        Me.MsfPurchaseDetails.AllowEditing = False
        Me.MsfPurchaseDetails.BackColor = System.Drawing.Color.Bisque
        Me.MsfPurchaseDetails.ColumnInfo = "10,0,0,0,0,100,Columns:"
        Me.MsfPurchaseDetails.Font = New System.Drawing.Font("Times New Roman", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfPurchaseDetails.ForeColor = System.Drawing.Color.Black
        Me.MsfPurchaseDetails.Location = New System.Drawing.Point(7, 3)
        Me.MsfPurchaseDetails.Name = "MsfPurchaseDetails"
        Me.MsfPurchaseDetails.Rows.DefaultSize = 20
        Me.MsfPurchaseDetails.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.MsfPurchaseDetails.Size = New System.Drawing.Size(1212, 130)
        Me.MsfPurchaseDetails.StyleInfo = resources.GetString("MsfPurchaseDetails.StyleInfo")
        Me.MsfPurchaseDetails.TabIndex = 738
        'TxtLotTotAmountSele
        Me.TxtLotTotAmountSele.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLotTotAmountSele.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLotTotAmountSele.Location = New System.Drawing.Point(930, 492)
        Me.TxtLotTotAmountSele.Name = "TxtLotTotAmountSele"
        Me.TxtLotTotAmountSele.Size = New System.Drawing.Size(131, 26)
        Me.TxtLotTotAmountSele.TabIndex = 736
        Me.TxtLotTotAmountSele.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label86
        Me.Label86.AutoSize = True
        Me.Label86.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label86.ForeColor = System.Drawing.Color.Blue
        Me.Label86.Location = New System.Drawing.Point(902, 498)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(28, 15)
        Me.Label86.TabIndex = 737
        Me.Label86.Text = "Amt"
        'TxtLotTotAmount
        Me.TxtLotTotAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLotTotAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLotTotAmount.Location = New System.Drawing.Point(316, 492)
        Me.TxtLotTotAmount.Name = "TxtLotTotAmount"
        Me.TxtLotTotAmount.Size = New System.Drawing.Size(131, 26)
        Me.TxtLotTotAmount.TabIndex = 734
        Me.TxtLotTotAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label85
        Me.Label85.AutoSize = True
        Me.Label85.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label85.ForeColor = System.Drawing.Color.Blue
        Me.Label85.Location = New System.Drawing.Point(288, 498)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(28, 15)
        Me.Label85.TabIndex = 735
        Me.Label85.Text = "Amt"
        'TxtLotTotWeightSele
        Me.TxtLotTotWeightSele.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLotTotWeightSele.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLotTotWeightSele.Location = New System.Drawing.Point(782, 492)
        Me.TxtLotTotWeightSele.Name = "TxtLotTotWeightSele"
        Me.TxtLotTotWeightSele.Size = New System.Drawing.Size(120, 26)
        Me.TxtLotTotWeightSele.TabIndex = 732
        Me.TxtLotTotWeightSele.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label84
        Me.Label84.AutoSize = True
        Me.Label84.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label84.ForeColor = System.Drawing.Color.Blue
        Me.Label84.Location = New System.Drawing.Point(761, 498)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(21, 15)
        Me.Label84.TabIndex = 733
        Me.Label84.Text = "Wt"
        'TxtLotTotPcsSele
        Me.TxtLotTotPcsSele.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLotTotPcsSele.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLotTotPcsSele.Location = New System.Drawing.Point(679, 492)
        Me.TxtLotTotPcsSele.Name = "TxtLotTotPcsSele"
        Me.TxtLotTotPcsSele.Size = New System.Drawing.Size(82, 26)
        Me.TxtLotTotPcsSele.TabIndex = 730
        Me.TxtLotTotPcsSele.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label83
        Me.Label83.AutoSize = True
        Me.Label83.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label83.ForeColor = System.Drawing.Color.Blue
        Me.Label83.Location = New System.Drawing.Point(601, 498)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(78, 15)
        Me.Label83.TabIndex = 731
        Me.Label83.Text = "Selected Pcs"
        'TxtLotTotWeight
        Me.TxtLotTotWeight.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLotTotWeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLotTotWeight.Location = New System.Drawing.Point(168, 492)
        Me.TxtLotTotWeight.Name = "TxtLotTotWeight"
        Me.TxtLotTotWeight.Size = New System.Drawing.Size(120, 26)
        Me.TxtLotTotWeight.TabIndex = 728
        Me.TxtLotTotWeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label80
        Me.Label80.AutoSize = True
        Me.Label80.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label80.ForeColor = System.Drawing.Color.Blue
        Me.Label80.Location = New System.Drawing.Point(147, 498)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(21, 15)
        Me.Label80.TabIndex = 729
        Me.Label80.Text = "Wt"
        'TxtLotTotPcs
        Me.TxtLotTotPcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLotTotPcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLotTotPcs.Location = New System.Drawing.Point(65, 492)
        Me.TxtLotTotPcs.Name = "TxtLotTotPcs"
        Me.TxtLotTotPcs.Size = New System.Drawing.Size(82, 26)
        Me.TxtLotTotPcs.TabIndex = 726
        Me.TxtLotTotPcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label78
        Me.Label78.AutoSize = True
        Me.Label78.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label78.ForeColor = System.Drawing.Color.Blue
        Me.Label78.Location = New System.Drawing.Point(8, 498)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(57, 15)
        Me.Label78.TabIndex = 727
        Me.Label78.Text = "Total Pcs"
        'MsfTaged
        Me.MsfTaged.AllowEditing = False
        Me.MsfTaged.ColumnInfo = "10,0,0,0,0,100,Columns:"
        Me.MsfTaged.Font = New System.Drawing.Font("Times New Roman", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfTaged.ForeColor = System.Drawing.Color.Black
        Me.MsfTaged.Location = New System.Drawing.Point(8, 181)
        Me.MsfTaged.Name = "MsfTaged"
        Me.MsfTaged.Rows.DefaultSize = 20
        Me.MsfTaged.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.MsfTaged.Size = New System.Drawing.Size(1212, 306)
        Me.MsfTaged.StyleInfo = resources.GetString("MsfTaged.StyleInfo")
        Me.MsfTaged.TabIndex = 11
        'Label82
        Me.Label82.AutoSize = True
        Me.Label82.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label82.ForeColor = System.Drawing.Color.Blue
        Me.Label82.Location = New System.Drawing.Point(8, 155)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(40, 17)
        Me.Label82.TabIndex = 609
        Me.Label82.Text = "Type"
        'CboTypeLot
        Me.CboTypeLot.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboTypeLot.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboTypeLot.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboTypeLot.FormattingEnabled = True
        Me.CboTypeLot.Location = New System.Drawing.Point(56, 153)
        Me.CboTypeLot.Name = "CboTypeLot"
        Me.CboTypeLot.Size = New System.Drawing.Size(91, 24)
        Me.CboTypeLot.TabIndex = 12
        'TxtRateLot
        Me.TxtRateLot.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRateLot.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRateLot.Location = New System.Drawing.Point(1031, 153)
        Me.TxtRateLot.Name = "TxtRateLot"
        Me.TxtRateLot.Size = New System.Drawing.Size(91, 23)
        Me.TxtRateLot.TabIndex = 20
        Me.TxtRateLot.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label81
        Me.Label81.AutoSize = True
        Me.Label81.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label81.ForeColor = System.Drawing.Color.Blue
        Me.Label81.Location = New System.Drawing.Point(983, 155)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(38, 17)
        Me.Label81.TabIndex = 606
        Me.Label81.Text = "Rate"
        'Label79
        Me.Label79.AutoSize = True
        Me.Label79.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label79.ForeColor = System.Drawing.Color.Blue
        Me.Label79.Location = New System.Drawing.Point(852, 155)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(44, 17)
        Me.Label79.TabIndex = 603
        Me.Label79.Text = "Purity"
        'TxtPurityLot
        Me.TxtPurityLot.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPurityLot.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPurityLot.Location = New System.Drawing.Point(904, 153)
        Me.TxtPurityLot.Name = "TxtPurityLot"
        Me.TxtPurityLot.Size = New System.Drawing.Size(64, 23)
        Me.TxtPurityLot.TabIndex = 19
        Me.TxtPurityLot.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'TxtHMLot
        Me.TxtHMLot.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtHMLot.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHMLot.Location = New System.Drawing.Point(746, 153)
        Me.TxtHMLot.Name = "TxtHMLot"
        Me.TxtHMLot.Size = New System.Drawing.Size(91, 23)
        Me.TxtHMLot.TabIndex = 18
        Me.TxtHMLot.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'TxtMCLot
        Me.TxtMCLot.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMCLot.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMCLot.Location = New System.Drawing.Point(517, 153)
        Me.TxtMCLot.Name = "TxtMCLot"
        Me.TxtMCLot.Size = New System.Drawing.Size(91, 23)
        Me.TxtMCLot.TabIndex = 16
        Me.TxtMCLot.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'TxtWasLot
        Me.TxtWasLot.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWasLot.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWasLot.Location = New System.Drawing.Point(289, 153)
        Me.TxtWasLot.Name = "TxtWasLot"
        Me.TxtWasLot.Size = New System.Drawing.Size(91, 23)
        Me.TxtWasLot.TabIndex = 14
        Me.TxtWasLot.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label75
        Me.Label75.AutoSize = True
        Me.Label75.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label75.ForeColor = System.Drawing.Color.Blue
        Me.Label75.Location = New System.Drawing.Point(623, 156)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(29, 17)
        Me.Label75.TabIndex = 599
        Me.Label75.Text = "HM"
        'CboMCLot
        Me.CboMCLot.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboMCLot.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboMCLot.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboMCLot.FormattingEnabled = True
        Me.CboMCLot.Location = New System.Drawing.Point(436, 153)
        Me.CboMCLot.Name = "CboMCLot"
        Me.CboMCLot.Size = New System.Drawing.Size(66, 24)
        Me.CboMCLot.TabIndex = 15
        'CboWasLot
        Me.CboWasLot.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboWasLot.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboWasLot.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboWasLot.FormattingEnabled = True
        Me.CboWasLot.Location = New System.Drawing.Point(208, 153)
        Me.CboWasLot.Name = "CboWasLot"
        Me.CboWasLot.Size = New System.Drawing.Size(66, 24)
        Me.CboWasLot.TabIndex = 13
        'CboHMLot
        Me.CboHMLot.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboHMLot.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboHMLot.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboHMLot.FormattingEnabled = True
        Me.CboHMLot.Location = New System.Drawing.Point(665, 153)
        Me.CboHMLot.Name = "CboHMLot"
        Me.CboHMLot.Size = New System.Drawing.Size(66, 24)
        Me.CboHMLot.TabIndex = 17
        'Label76
        Me.Label76.AutoSize = True
        Me.Label76.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label76.ForeColor = System.Drawing.Color.Blue
        Me.Label76.Location = New System.Drawing.Point(162, 155)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(36, 17)
        Me.Label76.TabIndex = 598
        Me.Label76.Text = "Was"
        'Label77
        Me.Label77.AutoSize = True
        Me.Label77.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label77.ForeColor = System.Drawing.Color.Blue
        Me.Label77.Location = New System.Drawing.Point(395, 155)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(28, 17)
        Me.Label77.TabIndex = 591
        Me.Label77.Text = "MC"
        'Label89
        Me.Label89.AutoSize = True
        Me.Label89.BackColor = System.Drawing.Color.Transparent
        Me.Label89.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label89.ForeColor = System.Drawing.Color.Blue
        Me.Label89.Location = New System.Drawing.Point(645, 37)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(82, 17)
        Me.Label89.TabIndex = 748
        Me.Label89.Text = "SubProduct"
        'CboSubProduct
        Me.CboSubProduct.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CboSubProduct.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboSubProduct.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboSubProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSubProduct.FormattingEnabled = True
        Me.CboSubProduct.Location = New System.Drawing.Point(726, 33)
        Me.CboSubProduct.Name = "CboSubProduct"
        Me.CboSubProduct.Size = New System.Drawing.Size(260, 24)
        Me.CboSubProduct.TabIndex = 7
        'Label88
        Me.Label88.AutoSize = True
        Me.Label88.BackColor = System.Drawing.Color.Transparent
        Me.Label88.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label88.ForeColor = System.Drawing.Color.Blue
        Me.Label88.Location = New System.Drawing.Point(260, 37)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(57, 17)
        Me.Label88.TabIndex = 746
        Me.Label88.Text = "Product"
        'CboProduct
        Me.CboProduct.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CboProduct.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboProduct.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboProduct.FormattingEnabled = True
        Me.CboProduct.Location = New System.Drawing.Point(314, 33)
        Me.CboProduct.Name = "CboProduct"
        Me.CboProduct.Size = New System.Drawing.Size(333, 24)
        Me.CboProduct.TabIndex = 6
        'RadioWOFixLot
        Me.RadioWOFixLot.AutoSize = True
        Me.RadioWOFixLot.BackColor = System.Drawing.Color.Transparent
        Me.RadioWOFixLot.Checked = True
        Me.RadioWOFixLot.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.RadioWOFixLot.ForeColor = System.Drawing.Color.Blue
        Me.RadioWOFixLot.Location = New System.Drawing.Point(1134, 35)
        Me.RadioWOFixLot.Name = "RadioWOFixLot"
        Me.RadioWOFixLot.Size = New System.Drawing.Size(102, 21)
        Me.RadioWOFixLot.TabIndex = 10
        Me.RadioWOFixLot.TabStop = True
        Me.RadioWOFixLot.Text = "With Out Fix"
        Me.RadioWOFixLot.UseVisualStyleBackColor = False
        'RadioFixLot
        Me.RadioFixLot.AutoSize = True
        Me.RadioFixLot.BackColor = System.Drawing.Color.Transparent
        Me.RadioFixLot.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.RadioFixLot.ForeColor = System.Drawing.Color.Blue
        Me.RadioFixLot.Location = New System.Drawing.Point(1037, 35)
        Me.RadioFixLot.Name = "RadioFixLot"
        Me.RadioFixLot.Size = New System.Drawing.Size(92, 21)
        Me.RadioFixLot.TabIndex = 9
        Me.RadioFixLot.Text = "Fixed Only"
        Me.RadioFixLot.UseVisualStyleBackColor = False
        'RadioAllLot
        Me.RadioAllLot.AutoSize = True
        Me.RadioAllLot.BackColor = System.Drawing.Color.Transparent
        Me.RadioAllLot.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.RadioAllLot.ForeColor = System.Drawing.Color.Blue
        Me.RadioAllLot.Location = New System.Drawing.Point(991, 35)
        Me.RadioAllLot.Name = "RadioAllLot"
        Me.RadioAllLot.Size = New System.Drawing.Size(41, 21)
        Me.RadioAllLot.TabIndex = 8
        Me.RadioAllLot.Text = "All"
        Me.RadioAllLot.UseVisualStyleBackColor = False
        'CmdAdd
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
        Me.CmdAdd.Location = New System.Drawing.Point(2, 3)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdAdd.Size = New System.Drawing.Size(55, 25)
        Me.CmdAdd.TabIndex = 741
        Me.CmdAdd.Text = "&Add"
        Me.CmdAdd.UseVisualStyleBackColor = False
        'TxtTagNoLot
        Me.TxtTagNoLot.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTagNoLot.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTagNoLot.Location = New System.Drawing.Point(58, 32)
        Me.TxtTagNoLot.Name = "TxtTagNoLot"
        Me.TxtTagNoLot.Size = New System.Drawing.Size(203, 26)
        Me.TxtTagNoLot.TabIndex = 5
        Me.TxtTagNoLot.Tag = ""
        'Label87
        Me.Label87.AutoSize = True
        Me.Label87.BackColor = System.Drawing.Color.Transparent
        Me.Label87.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label87.ForeColor = System.Drawing.Color.Blue
        Me.Label87.Location = New System.Drawing.Point(2, 37)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(51, 17)
        Me.Label87.TabIndex = 739
        Me.Label87.Text = "TagNo"
        'Label63
        Me.Label63.AutoSize = True
        Me.Label63.BackColor = System.Drawing.Color.Transparent
        Me.Label63.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label63.ForeColor = System.Drawing.Color.Blue
        Me.Label63.Location = New System.Drawing.Point(58, 7)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(40, 17)
        Me.Label63.TabIndex = 844
        Me.Label63.Text = "Type"
        'Label60
        Me.Label60.AutoSize = True
        Me.Label60.BackColor = System.Drawing.Color.Transparent
        Me.Label60.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.ForeColor = System.Drawing.Color.Blue
        Me.Label60.Location = New System.Drawing.Point(1072, 7)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(25, 17)
        Me.Label60.TabIndex = 842
        Me.Label60.Text = "To"
        'Label61
        Me.Label61.AutoSize = True
        Me.Label61.BackColor = System.Drawing.Color.Transparent
        Me.Label61.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.ForeColor = System.Drawing.Color.Blue
        Me.Label61.Location = New System.Drawing.Point(898, 7)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(40, 17)
        Me.Label61.TabIndex = 841
        Me.Label61.Text = "From"
        'DtpToDate
        Me.DtpToDate.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(1101, 3)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(126, 24)
        Me.DtpToDate.TabIndex = 4
        'Label65
        Me.Label65.AutoSize = True
        Me.Label65.BackColor = System.Drawing.Color.Transparent
        Me.Label65.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.ForeColor = System.Drawing.Color.Blue
        Me.Label65.Location = New System.Drawing.Point(661, 7)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(42, 17)
        Me.Label65.TabIndex = 847
        Me.Label65.Text = "Metal"
        'CboCategory
        Me.CboCategory.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CboCategory.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboCategory.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCategory.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.CboCategory.FormattingEnabled = True
        Me.CboCategory.Location = New System.Drawing.Point(109, 4)
        Me.CboCategory.Name = "CboCategory"
        Me.CboCategory.Size = New System.Drawing.Size(152, 23)
        Me.CboCategory.TabIndex = 0
        'DtpFrDate
        Me.DtpFrDate.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(942, 3)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(126, 24)
        Me.DtpFrDate.TabIndex = 3
        'Label1
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(261, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 17)
        Me.Label1.TabIndex = 837
        Me.Label1.Text = "Party"
        'CboMetal
        Me.CboMetal.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CboMetal.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboMetal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboMetal.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboMetal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.CboMetal.FormattingEnabled = True
        Me.CboMetal.Location = New System.Drawing.Point(726, 4)
        Me.CboMetal.Name = "CboMetal"
        Me.CboMetal.Size = New System.Drawing.Size(171, 23)
        Me.CboMetal.TabIndex = 2
        'CmbParty
        Me.CmbParty.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CmbParty.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbParty.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmbParty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbParty.FormattingEnabled = True
        Me.CmbParty.Location = New System.Drawing.Point(314, 4)
        Me.CmbParty.Name = "CmbParty"
        Me.CmbParty.Size = New System.Drawing.Size(333, 23)
        Me.CmbParty.TabIndex = 1
        'cmdShow
        Me.cmdShow.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdShow.AutoEllipsis = True
        Me.cmdShow.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdShow.BackColor = System.Drawing.Color.Transparent
        Me.cmdShow.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdShow.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdShow.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdShow.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdShow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdShow.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdShow.ForeColor = System.Drawing.Color.Blue
        Me.cmdShow.Image = CType(resources.GetObject("cmdShow.Image"), System.Drawing.Image)
        Me.cmdShow.Location = New System.Drawing.Point(1154, 63)
        Me.cmdShow.Name = "cmdShow"
        Me.cmdShow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdShow.Size = New System.Drawing.Size(74, 25)
        Me.cmdShow.TabIndex = 848
        Me.cmdShow.Text = "Show"
        Me.cmdShow.UseVisualStyleBackColor = False
        'ChkLotDate
        Me.ChkLotDate.AutoSize = True
        Me.ChkLotDate.BackColor = System.Drawing.Color.Transparent
        Me.ChkLotDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkLotDate.ForeColor = System.Drawing.Color.Blue
        Me.ChkLotDate.Location = New System.Drawing.Point(870, 65)
        Me.ChkLotDate.Name = "ChkLotDate"
        Me.ChkLotDate.Size = New System.Drawing.Size(116, 21)
        Me.ChkLotDate.TabIndex = 849
        Me.ChkLotDate.Text = "Lot Date Filter"
        Me.ChkLotDate.UseVisualStyleBackColor = False
        'ChkTagDate
        Me.ChkTagDate.AutoSize = True
        Me.ChkTagDate.BackColor = System.Drawing.Color.Transparent
        Me.ChkTagDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkTagDate.ForeColor = System.Drawing.Color.Blue
        Me.ChkTagDate.Location = New System.Drawing.Point(991, 65)
        Me.ChkTagDate.Name = "ChkTagDate"
        Me.ChkTagDate.Size = New System.Drawing.Size(152, 21)
        Me.ChkTagDate.TabIndex = 850
        Me.ChkTagDate.Text = "Tag Plus Date Filter"
        Me.ChkTagDate.UseVisualStyleBackColor = False
        'TxtTotPc
        Me.TxtTotPc.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotPc.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotPc.Location = New System.Drawing.Point(470, 492)
        Me.TxtTotPc.Name = "TxtTotPc"
        Me.TxtTotPc.Size = New System.Drawing.Size(131, 26)
        Me.TxtTotPc.TabIndex = 739
        Me.TxtTotPc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label2
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(447, 498)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(23, 15)
        Me.Label2.TabIndex = 740
        Me.Label2.Text = "PC"
        'TxtTotPCSele
        Me.TxtTotPCSele.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotPCSele.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotPCSele.Location = New System.Drawing.Point(1089, 492)
        Me.TxtTotPCSele.Name = "TxtTotPCSele"
        Me.TxtTotPCSele.Size = New System.Drawing.Size(131, 26)
        Me.TxtTotPCSele.TabIndex = 741
        Me.TxtTotPCSele.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label3
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(1061, 498)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(23, 15)
        Me.Label3.TabIndex = 742
        Me.Label3.Text = "PC"
        'FrmTagPCUpdate
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1234, 611)
        Me.Controls.Add(Me.cmdShow)
        Me.Controls.Add(Me.RadioWOFixLot)
        Me.Controls.Add(Me.RadioFixLot)
        Me.Controls.Add(Me.RadioAllLot)
        Me.Controls.Add(Me.Label60)
        Me.Controls.Add(Me.CboSubProduct)
        Me.Controls.Add(Me.Label61)
        Me.Controls.Add(Me.DtpToDate)
        Me.Controls.Add(Me.CboProduct)
        Me.Controls.Add(Me.CboCategory)
        Me.Controls.Add(Me.DtpFrDate)
        Me.Controls.Add(Me.TxtTagNoLot)
        Me.Controls.Add(Me.Label87)
        Me.Controls.Add(Me.CmdAdd)
        Me.Controls.Add(Me.CboMetal)
        Me.Controls.Add(Me.CmbParty)
        Me.Controls.Add(Me.FrameLot)
        Me.Controls.Add(Me.Label63)
        Me.Controls.Add(Me.Label89)
        Me.Controls.Add(Me.Label65)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label88)
        Me.Controls.Add(Me.ChkLotDate)
        Me.Controls.Add(Me.ChkTagDate)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmTagPCUpdate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "TAG PURCHASE COST UPDATE"
        Me.FrameLot.ResumeLayout(False)
        Me.FrameLot.PerformLayout()
        CType(Me.MsfPurchaseDetails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfTaged, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
