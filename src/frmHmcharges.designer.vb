Partial Class frmHmcharges
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHmcharges))
        Me.TblTop = New System.Windows.Forms.TableLayoutPanel()
        Me.FrameTop = New System.Windows.Forms.Panel()
        Me.LblTrans = New System.Windows.Forms.Label()
        Me.TblBot = New System.Windows.Forms.TableLayoutPanel()
        Me.FrameBot = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.FrameCenter = New System.Windows.Forms.Panel()
        Me.FrameView = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.FrameMain = New System.Windows.Forms.Panel()
        Me.TblC = New System.Windows.Forms.TableLayoutPanel()
        Me.LstMetal = New System.Windows.Forms.ListView()
        Me.LstBranch = New System.Windows.Forms.ListView()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.TxtHMgm = New System.Windows.Forms.TextBox()
        Me.TxtHMper = New System.Windows.Forms.TextBox()
        Me.TxtHMfix = New System.Windows.Forms.TextBox()
        Me.TxtHMpcs = New System.Windows.Forms.TextBox()
        Me.CboHm = New System.Windows.Forms.ComboBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.TxtMCgm = New System.Windows.Forms.TextBox()
        Me.TxtMCper = New System.Windows.Forms.TextBox()
        Me.TxtMCfix = New System.Windows.Forms.TextBox()
        Me.TxtMCpcs = New System.Windows.Forms.TextBox()
        Me.CboMC = New System.Windows.Forms.ComboBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.TxtRate = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.TxtToWt = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.LstStockGroup = New System.Windows.Forms.ListView()
        Me.LstProductGroup = New System.Windows.Forms.ListView()
        Me.LstProduct = New System.Windows.Forms.CheckedListBox()
        Me.LstSubProduct = New System.Windows.Forms.ListView()
        Me.LstSize = New System.Windows.Forms.CheckedListBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TxtWasgm = New System.Windows.Forms.TextBox()
        Me.TxtWasPer = New System.Windows.Forms.TextBox()
        Me.TxtWasFix = New System.Windows.Forms.TextBox()
        Me.TxtWasPcs = New System.Windows.Forms.TextBox()
        Me.CboWas = New System.Windows.Forms.ComboBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TxtFrWt = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.ChkStockUpDate = New System.Windows.Forms.CheckBox()
        Me.ChkSize = New System.Windows.Forms.CheckBox()
        Me.ChkMaster = New System.Windows.Forms.CheckBox()
        Me.CmdPlus = New System.Windows.Forms.Button()
        Me.CboHMPlus = New System.Windows.Forms.ComboBox()
        Me.TxtHMPlus = New System.Windows.Forms.TextBox()
        Me.CboMCPlus = New System.Windows.Forms.ComboBox()
        Me.TxtMCPlus = New System.Windows.Forms.TextBox()
        Me.TxtWasPlus = New System.Windows.Forms.TextBox()
        Me.CboWasPlus = New System.Windows.Forms.ComboBox()
        Me.ChkStock = New System.Windows.Forms.CheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.LstTagType = New System.Windows.Forms.CheckedListBox()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TblB = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ListParty = New System.Windows.Forms.ListView()
        Me.DataProduct = New System.Windows.Forms.DataGridView()
        Me.ListTagType = New System.Windows.Forms.ListView()
        Me.ListBranch = New System.Windows.Forms.ListView()
        Me.LstAdd = New System.Windows.Forms.ListView()
        Me.ListSize = New System.Windows.Forms.ListView()
        Me.LstParty = New System.Windows.Forms.CheckedListBox()
        Me.ListSubProduct = New System.Windows.Forms.ListView()
        Me.ListProduct = New System.Windows.Forms.ListView()
        Me.TblT = New System.Windows.Forms.TableLayoutPanel()
        Me.CmdAdd = New System.Windows.Forms.Button()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.CmdEdit = New System.Windows.Forms.Button()
        Me.CmdDelete = New System.Windows.Forms.Button()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.TblTop.SuspendLayout()
        Me.FrameTop.SuspendLayout()
        Me.TblBot.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.FrameCenter.SuspendLayout()
        Me.FrameView.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.FrameMain.SuspendLayout()
        Me.TblC.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.Panel8.SuspendLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TblB.SuspendLayout()
        CType(Me.DataProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TblT.SuspendLayout()
        Me.SuspendLayout()
        '
        'TblTop
        '
        Me.TblTop.BackColor = System.Drawing.Color.Transparent
        Me.TblTop.ColumnCount = 1
        Me.TblTop.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TblTop.Controls.Add(Me.FrameTop, 0, 0)
        Me.TblTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.TblTop.Location = New System.Drawing.Point(0, 0)
        Me.TblTop.Margin = New System.Windows.Forms.Padding(0)
        Me.TblTop.Name = "TblTop"
        Me.TblTop.RowCount = 1
        Me.TblTop.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 67.0!))
        Me.TblTop.Size = New System.Drawing.Size(2368, 67)
        Me.TblTop.TabIndex = 0
        '
        'FrameTop
        '
        Me.FrameTop.BackColor = System.Drawing.Color.Transparent
        Me.FrameTop.Controls.Add(Me.LblTrans)
        Me.FrameTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrameTop.Location = New System.Drawing.Point(0, 0)
        Me.FrameTop.Margin = New System.Windows.Forms.Padding(0)
        Me.FrameTop.Name = "FrameTop"
        Me.FrameTop.Size = New System.Drawing.Size(2368, 67)
        Me.FrameTop.TabIndex = 0
        '
        'LblTrans
        '
        Me.LblTrans.BackColor = System.Drawing.Color.Navy
        Me.LblTrans.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblTrans.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTrans.ForeColor = System.Drawing.Color.White
        Me.LblTrans.Location = New System.Drawing.Point(0, 0)
        Me.LblTrans.Margin = New System.Windows.Forms.Padding(0)
        Me.LblTrans.Name = "LblTrans"
        Me.LblTrans.Size = New System.Drawing.Size(2368, 67)
        Me.LblTrans.TabIndex = 9
        Me.LblTrans.Text = "WASTAGE MASTER"
        Me.LblTrans.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TblBot
        '
        Me.TblBot.BackColor = System.Drawing.Color.Transparent
        Me.TblBot.ColumnCount = 1
        Me.TblBot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TblBot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TblBot.Controls.Add(Me.FrameBot, 0, 0)
        Me.TblBot.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TblBot.Location = New System.Drawing.Point(0, 1012)
        Me.TblBot.Margin = New System.Windows.Forms.Padding(0)
        Me.TblBot.Name = "TblBot"
        Me.TblBot.RowCount = 1
        Me.TblBot.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TblBot.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 67.0!))
        Me.TblBot.Size = New System.Drawing.Size(2368, 67)
        Me.TblBot.TabIndex = 1
        '
        'FrameBot
        '
        Me.FrameBot.BackColor = System.Drawing.Color.Transparent
        Me.FrameBot.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrameBot.Location = New System.Drawing.Point(0, 0)
        Me.FrameBot.Margin = New System.Windows.Forms.Padding(0)
        Me.FrameBot.Name = "FrameBot"
        Me.FrameBot.Size = New System.Drawing.Size(2368, 67)
        Me.FrameBot.TabIndex = 0
        Me.FrameBot.Visible = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.FrameCenter, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 67)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(2368, 945)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'FrameCenter
        '
        Me.FrameCenter.BackColor = System.Drawing.Color.Transparent
        Me.FrameCenter.Controls.Add(Me.FrameView)
        Me.FrameCenter.Controls.Add(Me.FrameMain)
        Me.FrameCenter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrameCenter.Location = New System.Drawing.Point(0, 0)
        Me.FrameCenter.Margin = New System.Windows.Forms.Padding(0)
        Me.FrameCenter.Name = "FrameCenter"
        Me.FrameCenter.Size = New System.Drawing.Size(2368, 945)
        Me.FrameCenter.TabIndex = 0
        '
        'FrameView
        '
        Me.FrameView.BackColor = System.Drawing.Color.Blue
        Me.FrameView.Controls.Add(Me.TableLayoutPanel2)
        Me.FrameView.Controls.Add(Me.TableLayoutPanel3)
        Me.FrameView.Controls.Add(Me.TableLayoutPanel4)
        Me.FrameView.Location = New System.Drawing.Point(818, -13)
        Me.FrameView.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.FrameView.Name = "FrameView"
        Me.FrameView.Size = New System.Drawing.Size(122, 79)
        Me.FrameView.TabIndex = 6
        Me.FrameView.Visible = False
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.BackColor = System.Drawing.Color.LightGray
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 192)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(122, 0)
        Me.TableLayoutPanel2.TabIndex = 5
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.Button2, 0, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(0, -113)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 2
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(122, 192)
        Me.TableLayoutPanel3.TabIndex = 4
        '
        'Button2
        '
        Me.Button2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button2.Location = New System.Drawing.Point(6, 6)
        Me.Button2.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(49, 84)
        Me.Button2.TabIndex = 0
        Me.Button2.Text = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TableLayoutPanel4.ColumnCount = 2
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel4.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 2
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(122, 192)
        Me.TableLayoutPanel4.TabIndex = 3
        '
        'FrameMain
        '
        Me.FrameMain.BackColor = System.Drawing.Color.Transparent
        Me.FrameMain.Controls.Add(Me.TblC)
        Me.FrameMain.Controls.Add(Me.TblB)
        Me.FrameMain.Controls.Add(Me.TblT)
        Me.FrameMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrameMain.Location = New System.Drawing.Point(0, 0)
        Me.FrameMain.Margin = New System.Windows.Forms.Padding(0)
        Me.FrameMain.Name = "FrameMain"
        Me.FrameMain.Size = New System.Drawing.Size(2368, 945)
        Me.FrameMain.TabIndex = 5
        '
        'TblC
        '
        Me.TblC.BackColor = System.Drawing.Color.Transparent
        Me.TblC.ColumnCount = 4
        Me.TblC.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TblC.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TblC.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TblC.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TblC.Controls.Add(Me.LstMetal, 0, 1)
        Me.TblC.Controls.Add(Me.LstBranch, 2, 3)
        Me.TblC.Controls.Add(Me.Label29, 0, 0)
        Me.TblC.Controls.Add(Me.Panel7, 2, 5)
        Me.TblC.Controls.Add(Me.Panel6, 1, 5)
        Me.TblC.Controls.Add(Me.Panel5, 3, 4)
        Me.TblC.Controls.Add(Me.Panel4, 2, 4)
        Me.TblC.Controls.Add(Me.Panel3, 1, 4)
        Me.TblC.Controls.Add(Me.Label2, 1, 0)
        Me.TblC.Controls.Add(Me.Label9, 2, 0)
        Me.TblC.Controls.Add(Me.Label3, 3, 0)
        Me.TblC.Controls.Add(Me.Label4, 0, 2)
        Me.TblC.Controls.Add(Me.Label5, 1, 2)
        Me.TblC.Controls.Add(Me.Label6, 2, 2)
        Me.TblC.Controls.Add(Me.Label7, 3, 2)
        Me.TblC.Controls.Add(Me.LstStockGroup, 1, 1)
        Me.TblC.Controls.Add(Me.LstProductGroup, 2, 1)
        Me.TblC.Controls.Add(Me.LstProduct, 3, 1)
        Me.TblC.Controls.Add(Me.LstSubProduct, 0, 3)
        Me.TblC.Controls.Add(Me.LstSize, 1, 3)
        Me.TblC.Controls.Add(Me.Panel1, 0, 5)
        Me.TblC.Controls.Add(Me.Panel2, 0, 4)
        Me.TblC.Controls.Add(Me.TableLayoutPanel5, 3, 3)
        Me.TblC.Controls.Add(Me.Msf, 0, 7)
        Me.TblC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblC.Location = New System.Drawing.Point(0, 102)
        Me.TblC.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.TblC.Name = "TblC"
        Me.TblC.RowCount = 8
        Me.TblC.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.TblC.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 240.0!))
        Me.TblC.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.TblC.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 240.0!))
        Me.TblC.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.TblC.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.TblC.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 0.0!))
        Me.TblC.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 192.0!))
        Me.TblC.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.TblC.Size = New System.Drawing.Size(2368, 812)
        Me.TblC.TabIndex = 5
        '
        'LstMetal
        '
        Me.LstMetal.AllowColumnReorder = True
        Me.LstMetal.AllowDrop = True
        Me.LstMetal.AutoArrange = False
        Me.LstMetal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstMetal.BackgroundImageTiled = True
        Me.LstMetal.CheckBoxes = True
        Me.LstMetal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LstMetal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.LstMetal.ForeColor = System.Drawing.Color.Black
        Me.LstMetal.FullRowSelect = True
        Me.LstMetal.GridLines = True
        Me.LstMetal.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstMetal.LabelEdit = True
        Me.LstMetal.Location = New System.Drawing.Point(0, 38)
        Me.LstMetal.Margin = New System.Windows.Forms.Padding(0)
        Me.LstMetal.MultiSelect = False
        Me.LstMetal.Name = "LstMetal"
        Me.LstMetal.Size = New System.Drawing.Size(592, 240)
        Me.LstMetal.TabIndex = 279
        Me.LstMetal.UseCompatibleStateImageBehavior = False
        Me.LstMetal.View = System.Windows.Forms.View.Details
        '
        'LstBranch
        '
        Me.LstBranch.AllowColumnReorder = True
        Me.LstBranch.AllowDrop = True
        Me.LstBranch.AutoArrange = False
        Me.LstBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstBranch.BackgroundImageTiled = True
        Me.LstBranch.CheckBoxes = True
        Me.LstBranch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LstBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.LstBranch.ForeColor = System.Drawing.Color.Black
        Me.LstBranch.FullRowSelect = True
        Me.LstBranch.GridLines = True
        Me.LstBranch.LabelEdit = True
        Me.LstBranch.Location = New System.Drawing.Point(1184, 316)
        Me.LstBranch.Margin = New System.Windows.Forms.Padding(0)
        Me.LstBranch.MultiSelect = False
        Me.LstBranch.Name = "LstBranch"
        Me.LstBranch.Size = New System.Drawing.Size(592, 240)
        Me.LstBranch.TabIndex = 278
        Me.LstBranch.UseCompatibleStateImageBehavior = False
        Me.LstBranch.View = System.Windows.Forms.View.Details
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label29.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label29.ForeColor = System.Drawing.Color.Blue
        Me.Label29.Location = New System.Drawing.Point(6, 0)
        Me.Label29.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(580, 38)
        Me.Label29.TabIndex = 292
        Me.Label29.Text = "METAL"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.TxtHMgm)
        Me.Panel7.Controls.Add(Me.TxtHMper)
        Me.Panel7.Controls.Add(Me.TxtHMfix)
        Me.Panel7.Controls.Add(Me.TxtHMpcs)
        Me.Panel7.Controls.Add(Me.CboHm)
        Me.Panel7.Controls.Add(Me.TextBox11)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel7.Location = New System.Drawing.Point(1190, 625)
        Me.Panel7.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(580, 51)
        Me.Panel7.TabIndex = 289
        '
        'TxtHMgm
        '
        Me.TxtHMgm.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtHMgm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtHMgm.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtHMgm.Location = New System.Drawing.Point(234, 0)
        Me.TxtHMgm.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.TxtHMgm.Name = "TxtHMgm"
        Me.TxtHMgm.Size = New System.Drawing.Size(346, 44)
        Me.TxtHMgm.TabIndex = 157
        Me.TxtHMgm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtHMper
        '
        Me.TxtHMper.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtHMper.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtHMper.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtHMper.Location = New System.Drawing.Point(234, 0)
        Me.TxtHMper.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.TxtHMper.Name = "TxtHMper"
        Me.TxtHMper.Size = New System.Drawing.Size(346, 44)
        Me.TxtHMper.TabIndex = 156
        Me.TxtHMper.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtHMfix
        '
        Me.TxtHMfix.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtHMfix.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtHMfix.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtHMfix.Location = New System.Drawing.Point(234, 0)
        Me.TxtHMfix.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.TxtHMfix.Name = "TxtHMfix"
        Me.TxtHMfix.Size = New System.Drawing.Size(346, 44)
        Me.TxtHMfix.TabIndex = 155
        Me.TxtHMfix.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtHMpcs
        '
        Me.TxtHMpcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtHMpcs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtHMpcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtHMpcs.Location = New System.Drawing.Point(234, 0)
        Me.TxtHMpcs.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.TxtHMpcs.Name = "TxtHMpcs"
        Me.TxtHMpcs.Size = New System.Drawing.Size(346, 44)
        Me.TxtHMpcs.TabIndex = 154
        Me.TxtHMpcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CboHm
        '
        Me.CboHm.Dock = System.Windows.Forms.DockStyle.Left
        Me.CboHm.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboHm.FormattingEnabled = True
        Me.CboHm.Location = New System.Drawing.Point(102, 0)
        Me.CboHm.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.CboHm.Name = "CboHm"
        Me.CboHm.Size = New System.Drawing.Size(132, 44)
        Me.CboHm.TabIndex = 153
        '
        'TextBox11
        '
        Me.TextBox11.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox11.Dock = System.Windows.Forms.DockStyle.Left
        Me.TextBox11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox11.Location = New System.Drawing.Point(0, 0)
        Me.TextBox11.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(102, 44)
        Me.TextBox11.TabIndex = 116
        Me.TextBox11.Text = "HM"
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.TxtMCgm)
        Me.Panel6.Controls.Add(Me.TxtMCper)
        Me.Panel6.Controls.Add(Me.TxtMCfix)
        Me.Panel6.Controls.Add(Me.TxtMCpcs)
        Me.Panel6.Controls.Add(Me.CboMC)
        Me.Panel6.Controls.Add(Me.TextBox6)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel6.Location = New System.Drawing.Point(598, 625)
        Me.Panel6.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(580, 51)
        Me.Panel6.TabIndex = 288
        '
        'TxtMCgm
        '
        Me.TxtMCgm.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMCgm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtMCgm.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtMCgm.Location = New System.Drawing.Point(234, 0)
        Me.TxtMCgm.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.TxtMCgm.Name = "TxtMCgm"
        Me.TxtMCgm.Size = New System.Drawing.Size(346, 44)
        Me.TxtMCgm.TabIndex = 157
        Me.TxtMCgm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtMCper
        '
        Me.TxtMCper.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMCper.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtMCper.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtMCper.Location = New System.Drawing.Point(234, 0)
        Me.TxtMCper.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.TxtMCper.Name = "TxtMCper"
        Me.TxtMCper.Size = New System.Drawing.Size(346, 44)
        Me.TxtMCper.TabIndex = 156
        Me.TxtMCper.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtMCfix
        '
        Me.TxtMCfix.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMCfix.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtMCfix.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtMCfix.Location = New System.Drawing.Point(234, 0)
        Me.TxtMCfix.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.TxtMCfix.Name = "TxtMCfix"
        Me.TxtMCfix.Size = New System.Drawing.Size(346, 44)
        Me.TxtMCfix.TabIndex = 155
        Me.TxtMCfix.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtMCpcs
        '
        Me.TxtMCpcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMCpcs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtMCpcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtMCpcs.Location = New System.Drawing.Point(234, 0)
        Me.TxtMCpcs.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.TxtMCpcs.Name = "TxtMCpcs"
        Me.TxtMCpcs.Size = New System.Drawing.Size(346, 44)
        Me.TxtMCpcs.TabIndex = 154
        Me.TxtMCpcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CboMC
        '
        Me.CboMC.Dock = System.Windows.Forms.DockStyle.Left
        Me.CboMC.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboMC.FormattingEnabled = True
        Me.CboMC.Location = New System.Drawing.Point(102, 0)
        Me.CboMC.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.CboMC.Name = "CboMC"
        Me.CboMC.Size = New System.Drawing.Size(132, 44)
        Me.CboMC.TabIndex = 153
        '
        'TextBox6
        '
        Me.TextBox6.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox6.Dock = System.Windows.Forms.DockStyle.Left
        Me.TextBox6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox6.Location = New System.Drawing.Point(0, 0)
        Me.TextBox6.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(102, 44)
        Me.TextBox6.TabIndex = 116
        Me.TextBox6.Text = "MC"
        '
        'Panel5
        '
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(1782, 562)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(580, 51)
        Me.Panel5.TabIndex = 287
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.TxtRate)
        Me.Panel4.Controls.Add(Me.Label11)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(1190, 562)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(580, 51)
        Me.Panel4.TabIndex = 286
        '
        'TxtRate
        '
        Me.TxtRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtRate.Location = New System.Drawing.Point(250, 0)
        Me.TxtRate.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.TxtRate.Name = "TxtRate"
        Me.TxtRate.Size = New System.Drawing.Size(330, 44)
        Me.TxtRate.TabIndex = 161
        Me.TxtRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label11.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(0, 0)
        Me.Label11.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(250, 51)
        Me.Label11.TabIndex = 121
        Me.Label11.Text = "RATE"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.TxtToWt)
        Me.Panel3.Controls.Add(Me.Label10)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(598, 562)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(580, 51)
        Me.Panel3.TabIndex = 285
        '
        'TxtToWt
        '
        Me.TxtToWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtToWt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtToWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtToWt.Location = New System.Drawing.Point(250, 0)
        Me.TxtToWt.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.TxtToWt.Name = "TxtToWt"
        Me.TxtToWt.Size = New System.Drawing.Size(330, 44)
        Me.TxtToWt.TabIndex = 122
        Me.TxtToWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label10.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(0, 0)
        Me.Label10.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(250, 51)
        Me.Label10.TabIndex = 121
        Me.Label10.Text = "TO WEIGHT"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(598, 0)
        Me.Label2.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(580, 38)
        Me.Label2.TabIndex = 267
        Me.Label2.Text = "STOCK GROUP"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label9.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(1190, 0)
        Me.Label9.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(580, 38)
        Me.Label9.TabIndex = 268
        Me.Label9.Text = "PRODUCT GROUP"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(1782, 0)
        Me.Label3.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(580, 38)
        Me.Label3.TabIndex = 269
        Me.Label3.Text = "PRODUCT"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label4.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(6, 278)
        Me.Label4.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(580, 38)
        Me.Label4.TabIndex = 270
        Me.Label4.Text = "SUB PRODUCT"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label5.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(598, 278)
        Me.Label5.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(580, 38)
        Me.Label5.TabIndex = 271
        Me.Label5.Text = "SIZE"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label6.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(1190, 278)
        Me.Label6.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(580, 38)
        Me.Label6.TabIndex = 272
        Me.Label6.Text = "BRANCH"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label7.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(1782, 278)
        Me.Label7.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(446, 38)
        Me.Label7.TabIndex = 273
        Me.Label7.Text = "TAG TYPE"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LstStockGroup
        '
        Me.LstStockGroup.AllowColumnReorder = True
        Me.LstStockGroup.AllowDrop = True
        Me.LstStockGroup.AutoArrange = False
        Me.LstStockGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstStockGroup.BackgroundImageTiled = True
        Me.LstStockGroup.CheckBoxes = True
        Me.LstStockGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LstStockGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.LstStockGroup.ForeColor = System.Drawing.Color.Blue
        Me.LstStockGroup.FullRowSelect = True
        Me.LstStockGroup.GridLines = True
        Me.LstStockGroup.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstStockGroup.LabelEdit = True
        Me.LstStockGroup.Location = New System.Drawing.Point(592, 38)
        Me.LstStockGroup.Margin = New System.Windows.Forms.Padding(0)
        Me.LstStockGroup.Name = "LstStockGroup"
        Me.LstStockGroup.Size = New System.Drawing.Size(592, 240)
        Me.LstStockGroup.TabIndex = 275
        Me.LstStockGroup.UseCompatibleStateImageBehavior = False
        Me.LstStockGroup.View = System.Windows.Forms.View.Details
        '
        'LstProductGroup
        '
        Me.LstProductGroup.AllowColumnReorder = True
        Me.LstProductGroup.AllowDrop = True
        Me.LstProductGroup.AutoArrange = False
        Me.LstProductGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstProductGroup.BackgroundImageTiled = True
        Me.LstProductGroup.CheckBoxes = True
        Me.LstProductGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LstProductGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.LstProductGroup.ForeColor = System.Drawing.Color.Blue
        Me.LstProductGroup.FullRowSelect = True
        Me.LstProductGroup.GridLines = True
        Me.LstProductGroup.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstProductGroup.LabelEdit = True
        Me.LstProductGroup.Location = New System.Drawing.Point(1184, 38)
        Me.LstProductGroup.Margin = New System.Windows.Forms.Padding(0)
        Me.LstProductGroup.Name = "LstProductGroup"
        Me.LstProductGroup.Size = New System.Drawing.Size(592, 240)
        Me.LstProductGroup.TabIndex = 276
        Me.LstProductGroup.UseCompatibleStateImageBehavior = False
        Me.LstProductGroup.View = System.Windows.Forms.View.Details
        '
        'LstProduct
        '
        Me.LstProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstProduct.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LstProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstProduct.FormattingEnabled = True
        Me.LstProduct.Location = New System.Drawing.Point(1776, 38)
        Me.LstProduct.Margin = New System.Windows.Forms.Padding(0)
        Me.LstProduct.Name = "LstProduct"
        Me.LstProduct.Size = New System.Drawing.Size(592, 240)
        Me.LstProduct.TabIndex = 277
        '
        'LstSubProduct
        '
        Me.LstSubProduct.AllowColumnReorder = True
        Me.LstSubProduct.AllowDrop = True
        Me.LstSubProduct.AutoArrange = False
        Me.LstSubProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstSubProduct.BackgroundImageTiled = True
        Me.LstSubProduct.CheckBoxes = True
        Me.LstSubProduct.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LstSubProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.LstSubProduct.ForeColor = System.Drawing.Color.Black
        Me.LstSubProduct.FullRowSelect = True
        Me.LstSubProduct.GridLines = True
        Me.LstSubProduct.LabelEdit = True
        Me.LstSubProduct.Location = New System.Drawing.Point(0, 316)
        Me.LstSubProduct.Margin = New System.Windows.Forms.Padding(0)
        Me.LstSubProduct.MultiSelect = False
        Me.LstSubProduct.Name = "LstSubProduct"
        Me.LstSubProduct.Size = New System.Drawing.Size(592, 240)
        Me.LstSubProduct.TabIndex = 278
        Me.LstSubProduct.UseCompatibleStateImageBehavior = False
        Me.LstSubProduct.View = System.Windows.Forms.View.Details
        '
        'LstSize
        '
        Me.LstSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstSize.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LstSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstSize.FormattingEnabled = True
        Me.LstSize.Location = New System.Drawing.Point(592, 316)
        Me.LstSize.Margin = New System.Windows.Forms.Padding(0)
        Me.LstSize.Name = "LstSize"
        Me.LstSize.Size = New System.Drawing.Size(592, 240)
        Me.LstSize.TabIndex = 279
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TxtWasgm)
        Me.Panel1.Controls.Add(Me.TxtWasPer)
        Me.Panel1.Controls.Add(Me.TxtWasFix)
        Me.Panel1.Controls.Add(Me.TxtWasPcs)
        Me.Panel1.Controls.Add(Me.CboWas)
        Me.Panel1.Controls.Add(Me.TextBox1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(6, 625)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(580, 51)
        Me.Panel1.TabIndex = 283
        '
        'TxtWasgm
        '
        Me.TxtWasgm.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWasgm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtWasgm.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtWasgm.Location = New System.Drawing.Point(234, 0)
        Me.TxtWasgm.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.TxtWasgm.Name = "TxtWasgm"
        Me.TxtWasgm.Size = New System.Drawing.Size(346, 44)
        Me.TxtWasgm.TabIndex = 157
        Me.TxtWasgm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtWasPer
        '
        Me.TxtWasPer.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWasPer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtWasPer.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtWasPer.Location = New System.Drawing.Point(234, 0)
        Me.TxtWasPer.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.TxtWasPer.Name = "TxtWasPer"
        Me.TxtWasPer.Size = New System.Drawing.Size(346, 44)
        Me.TxtWasPer.TabIndex = 156
        Me.TxtWasPer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtWasFix
        '
        Me.TxtWasFix.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWasFix.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtWasFix.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtWasFix.Location = New System.Drawing.Point(234, 0)
        Me.TxtWasFix.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.TxtWasFix.Name = "TxtWasFix"
        Me.TxtWasFix.Size = New System.Drawing.Size(346, 44)
        Me.TxtWasFix.TabIndex = 155
        Me.TxtWasFix.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtWasPcs
        '
        Me.TxtWasPcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWasPcs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtWasPcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtWasPcs.Location = New System.Drawing.Point(234, 0)
        Me.TxtWasPcs.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.TxtWasPcs.Name = "TxtWasPcs"
        Me.TxtWasPcs.Size = New System.Drawing.Size(346, 44)
        Me.TxtWasPcs.TabIndex = 154
        Me.TxtWasPcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CboWas
        '
        Me.CboWas.Dock = System.Windows.Forms.DockStyle.Left
        Me.CboWas.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboWas.FormattingEnabled = True
        Me.CboWas.Location = New System.Drawing.Point(102, 0)
        Me.CboWas.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.CboWas.Name = "CboWas"
        Me.CboWas.Size = New System.Drawing.Size(132, 44)
        Me.CboWas.TabIndex = 153
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox1.Dock = System.Windows.Forms.DockStyle.Left
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(0, 0)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(102, 44)
        Me.TextBox1.TabIndex = 116
        Me.TextBox1.Text = "WAS"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.TxtFrWt)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(6, 562)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(580, 51)
        Me.Panel2.TabIndex = 284
        '
        'TxtFrWt
        '
        Me.TxtFrWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtFrWt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtFrWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFrWt.Location = New System.Drawing.Point(250, 0)
        Me.TxtFrWt.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.TxtFrWt.Name = "TxtFrWt"
        Me.TxtFrWt.Size = New System.Drawing.Size(330, 44)
        Me.TxtFrWt.TabIndex = 119
        Me.TxtFrWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label8.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(0, 0)
        Me.Label8.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(250, 51)
        Me.Label8.TabIndex = 118
        Me.Label8.Text = "FROM WEIGHT"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.ColumnCount = 2
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 450.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.Panel8, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.LstTagType, 0, 0)
        Me.TableLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(1776, 316)
        Me.TableLayoutPanel5.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 1
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(592, 240)
        Me.TableLayoutPanel5.TabIndex = 290
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.Transparent
        Me.Panel8.Controls.Add(Me.ChkStockUpDate)
        Me.Panel8.Controls.Add(Me.ChkSize)
        Me.Panel8.Controls.Add(Me.ChkMaster)
        Me.Panel8.Controls.Add(Me.CmdPlus)
        Me.Panel8.Controls.Add(Me.CboHMPlus)
        Me.Panel8.Controls.Add(Me.TxtHMPlus)
        Me.Panel8.Controls.Add(Me.CboMCPlus)
        Me.Panel8.Controls.Add(Me.TxtMCPlus)
        Me.Panel8.Controls.Add(Me.TxtWasPlus)
        Me.Panel8.Controls.Add(Me.CboWasPlus)
        Me.Panel8.Controls.Add(Me.ChkStock)
        Me.Panel8.Controls.Add(Me.Label12)
        Me.Panel8.Controls.Add(Me.Label13)
        Me.Panel8.Controls.Add(Me.Label14)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel8.Location = New System.Drawing.Point(142, 0)
        Me.Panel8.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(450, 240)
        Me.Panel8.TabIndex = 276
        '
        'ChkStockUpDate
        '
        Me.ChkStockUpDate.AutoSize = True
        Me.ChkStockUpDate.ForeColor = System.Drawing.Color.Blue
        Me.ChkStockUpDate.Location = New System.Drawing.Point(10, 196)
        Me.ChkStockUpDate.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.ChkStockUpDate.Name = "ChkStockUpDate"
        Me.ChkStockUpDate.Size = New System.Drawing.Size(260, 29)
        Me.ChkStockUpDate.TabIndex = 159
        Me.ChkStockUpDate.Text = "PRE STOCK CHANGE"
        Me.ChkStockUpDate.UseVisualStyleBackColor = True
        '
        'ChkSize
        '
        Me.ChkSize.AutoSize = True
        Me.ChkSize.Checked = True
        Me.ChkSize.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.ChkSize.ForeColor = System.Drawing.Color.Blue
        Me.ChkSize.Location = New System.Drawing.Point(308, 196)
        Me.ChkSize.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.ChkSize.Name = "ChkSize"
        Me.ChkSize.Size = New System.Drawing.Size(132, 30)
        Me.ChkSize.TabIndex = 268
        Me.ChkSize.Text = "NO SIZE"
        Me.ChkSize.UseVisualStyleBackColor = True
        '
        'ChkMaster
        '
        Me.ChkMaster.AutoSize = True
        Me.ChkMaster.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkMaster.ForeColor = System.Drawing.Color.Blue
        Me.ChkMaster.Location = New System.Drawing.Point(332, 12)
        Me.ChkMaster.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.ChkMaster.Name = "ChkMaster"
        Me.ChkMaster.Size = New System.Drawing.Size(95, 28)
        Me.ChkMaster.TabIndex = 167
        Me.ChkMaster.Text = "MAST"
        Me.ChkMaster.UseVisualStyleBackColor = True
        '
        'CmdPlus
        '
        Me.CmdPlus.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdPlus.AutoEllipsis = True
        Me.CmdPlus.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdPlus.BackColor = System.Drawing.Color.Transparent
        Me.CmdPlus.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdPlus.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdPlus.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdPlus.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdPlus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdPlus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPlus.ForeColor = System.Drawing.Color.Blue
        Me.CmdPlus.Image = CType(resources.GetObject("CmdPlus.Image"), System.Drawing.Image)
        Me.CmdPlus.Location = New System.Drawing.Point(342, 117)
        Me.CmdPlus.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.CmdPlus.Name = "CmdPlus"
        Me.CmdPlus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdPlus.Size = New System.Drawing.Size(96, 56)
        Me.CmdPlus.TabIndex = 166
        Me.CmdPlus.Text = "ADD"
        Me.CmdPlus.UseVisualStyleBackColor = False
        '
        'CboHMPlus
        '
        Me.CboHMPlus.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboHMPlus.FormattingEnabled = True
        Me.CboHMPlus.Location = New System.Drawing.Point(76, 115)
        Me.CboHMPlus.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.CboHMPlus.Name = "CboHMPlus"
        Me.CboHMPlus.Size = New System.Drawing.Size(116, 39)
        Me.CboHMPlus.TabIndex = 163
        '
        'TxtHMPlus
        '
        Me.TxtHMPlus.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtHMPlus.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TxtHMPlus.Location = New System.Drawing.Point(204, 117)
        Me.TxtHMPlus.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.TxtHMPlus.Name = "TxtHMPlus"
        Me.TxtHMPlus.Size = New System.Drawing.Size(122, 38)
        Me.TxtHMPlus.TabIndex = 162
        Me.TxtHMPlus.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CboMCPlus
        '
        Me.CboMCPlus.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboMCPlus.FormattingEnabled = True
        Me.CboMCPlus.Location = New System.Drawing.Point(76, 60)
        Me.CboMCPlus.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.CboMCPlus.Name = "CboMCPlus"
        Me.CboMCPlus.Size = New System.Drawing.Size(116, 39)
        Me.CboMCPlus.TabIndex = 160
        '
        'TxtMCPlus
        '
        Me.TxtMCPlus.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMCPlus.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TxtMCPlus.Location = New System.Drawing.Point(204, 62)
        Me.TxtMCPlus.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.TxtMCPlus.Name = "TxtMCPlus"
        Me.TxtMCPlus.Size = New System.Drawing.Size(122, 38)
        Me.TxtMCPlus.TabIndex = 159
        Me.TxtMCPlus.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtWasPlus
        '
        Me.TxtWasPlus.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWasPlus.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TxtWasPlus.Location = New System.Drawing.Point(204, 6)
        Me.TxtWasPlus.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.TxtWasPlus.Name = "TxtWasPlus"
        Me.TxtWasPlus.Size = New System.Drawing.Size(122, 38)
        Me.TxtWasPlus.TabIndex = 158
        Me.TxtWasPlus.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CboWasPlus
        '
        Me.CboWasPlus.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboWasPlus.FormattingEnabled = True
        Me.CboWasPlus.Location = New System.Drawing.Point(76, 4)
        Me.CboWasPlus.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.CboWasPlus.Name = "CboWasPlus"
        Me.CboWasPlus.Size = New System.Drawing.Size(116, 39)
        Me.CboWasPlus.TabIndex = 156
        '
        'ChkStock
        '
        Me.ChkStock.AutoSize = True
        Me.ChkStock.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkStock.ForeColor = System.Drawing.Color.Blue
        Me.ChkStock.Location = New System.Drawing.Point(334, 67)
        Me.ChkStock.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.ChkStock.Name = "ChkStock"
        Me.ChkStock.Size = New System.Drawing.Size(106, 28)
        Me.ChkStock.TabIndex = 165
        Me.ChkStock.Text = "STOCK"
        Me.ChkStock.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Times New Roman", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(4, 123)
        Me.Label12.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(57, 31)
        Me.Label12.TabIndex = 164
        Me.Label12.Text = "HM"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Times New Roman", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(4, 67)
        Me.Label13.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(56, 31)
        Me.Label13.TabIndex = 161
        Me.Label13.Text = "MC"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Times New Roman", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(4, 12)
        Me.Label14.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(70, 31)
        Me.Label14.TabIndex = 157
        Me.Label14.Text = "WAS"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LstTagType
        '
        Me.LstTagType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstTagType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LstTagType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstTagType.FormattingEnabled = True
        Me.LstTagType.Location = New System.Drawing.Point(0, 0)
        Me.LstTagType.Margin = New System.Windows.Forms.Padding(0)
        Me.LstTagType.Name = "LstTagType"
        Me.LstTagType.Size = New System.Drawing.Size(142, 240)
        Me.LstTagType.TabIndex = 152
        '
        'Msf
        '
        Me.Msf.AllowEditing = False
        Me.Msf.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.TblC.SetColumnSpan(Me.Msf, 4)
        Me.Msf.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Msf.ExtendLastCol = True
        Me.Msf.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.ForeColor = System.Drawing.Color.Black
        Me.Msf.Location = New System.Drawing.Point(6, 688)
        Me.Msf.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 19
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.Msf.Size = New System.Drawing.Size(2356, 180)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 291
        '
        'TblB
        '
        Me.TblB.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TblB.ColumnCount = 2
        Me.TblB.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TblB.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TblB.Controls.Add(Me.Label1, 0, 4)
        Me.TblB.Controls.Add(Me.ListParty, 0, 4)
        Me.TblB.Controls.Add(Me.DataProduct, 0, 3)
        Me.TblB.Controls.Add(Me.ListTagType, 0, 3)
        Me.TblB.Controls.Add(Me.ListBranch, 0, 2)
        Me.TblB.Controls.Add(Me.LstAdd, 0, 2)
        Me.TblB.Controls.Add(Me.ListSize, 0, 1)
        Me.TblB.Controls.Add(Me.LstParty, 0, 1)
        Me.TblB.Controls.Add(Me.ListSubProduct, 0, 0)
        Me.TblB.Controls.Add(Me.ListProduct, 0, 1)
        Me.TblB.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TblB.Location = New System.Drawing.Point(0, 914)
        Me.TblB.Margin = New System.Windows.Forms.Padding(0)
        Me.TblB.Name = "TblB"
        Me.TblB.RowCount = 5
        Me.TblB.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TblB.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TblB.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.TblB.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.TblB.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.TblB.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.TblB.Size = New System.Drawing.Size(2368, 31)
        Me.TblB.TabIndex = 4
        Me.TblB.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(1190, -44)
        Me.Label1.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 36)
        Me.Label1.TabIndex = 156
        Me.Label1.Text = "Party"
        Me.Label1.Visible = False
        '
        'ListParty
        '
        Me.ListParty.AllowColumnReorder = True
        Me.ListParty.AllowDrop = True
        Me.ListParty.AutoArrange = False
        Me.ListParty.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ListParty.BackgroundImageTiled = True
        Me.ListParty.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListParty.ForeColor = System.Drawing.Color.Black
        Me.ListParty.FullRowSelect = True
        Me.ListParty.GridLines = True
        Me.ListParty.LabelEdit = True
        Me.ListParty.Location = New System.Drawing.Point(6, 0)
        Me.ListParty.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.ListParty.MultiSelect = False
        Me.ListParty.Name = "ListParty"
        Me.ListParty.Size = New System.Drawing.Size(412, 16)
        Me.ListParty.TabIndex = 155
        Me.ListParty.UseCompatibleStateImageBehavior = False
        Me.ListParty.View = System.Windows.Forms.View.Details
        Me.ListParty.Visible = False
        '
        'DataProduct
        '
        Me.DataProduct.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.PowderBlue
        Me.DataProduct.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataProduct.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DataProduct.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataProduct.Location = New System.Drawing.Point(1190, -76)
        Me.DataProduct.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.DataProduct.Name = "DataProduct"
        Me.DataProduct.ReadOnly = True
        Me.DataProduct.Size = New System.Drawing.Size(262, 26)
        Me.DataProduct.TabIndex = 154
        Me.DataProduct.Visible = False
        '
        'ListTagType
        '
        Me.ListTagType.AllowColumnReorder = True
        Me.ListTagType.AllowDrop = True
        Me.ListTagType.AutoArrange = False
        Me.ListTagType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ListTagType.BackgroundImageTiled = True
        Me.ListTagType.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListTagType.ForeColor = System.Drawing.Color.Black
        Me.ListTagType.FullRowSelect = True
        Me.ListTagType.GridLines = True
        Me.ListTagType.LabelEdit = True
        Me.ListTagType.Location = New System.Drawing.Point(6, -38)
        Me.ListTagType.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.ListTagType.MultiSelect = False
        Me.ListTagType.Name = "ListTagType"
        Me.ListTagType.Size = New System.Drawing.Size(412, 23)
        Me.ListTagType.TabIndex = 153
        Me.ListTagType.UseCompatibleStateImageBehavior = False
        Me.ListTagType.View = System.Windows.Forms.View.Details
        Me.ListTagType.Visible = False
        '
        'ListBranch
        '
        Me.ListBranch.AllowColumnReorder = True
        Me.ListBranch.AllowDrop = True
        Me.ListBranch.AutoArrange = False
        Me.ListBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ListBranch.BackgroundImageTiled = True
        Me.ListBranch.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBranch.ForeColor = System.Drawing.Color.Black
        Me.ListBranch.FullRowSelect = True
        Me.ListBranch.GridLines = True
        Me.ListBranch.LabelEdit = True
        Me.ListBranch.Location = New System.Drawing.Point(6, -76)
        Me.ListBranch.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.ListBranch.MultiSelect = False
        Me.ListBranch.Name = "ListBranch"
        Me.ListBranch.Size = New System.Drawing.Size(412, 23)
        Me.ListBranch.TabIndex = 152
        Me.ListBranch.UseCompatibleStateImageBehavior = False
        Me.ListBranch.View = System.Windows.Forms.View.Details
        Me.ListBranch.Visible = False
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
        Me.LstAdd.Location = New System.Drawing.Point(1190, -114)
        Me.LstAdd.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.LstAdd.MultiSelect = False
        Me.LstAdd.Name = "LstAdd"
        Me.LstAdd.Size = New System.Drawing.Size(1168, 23)
        Me.LstAdd.TabIndex = 151
        Me.LstAdd.UseCompatibleStateImageBehavior = False
        Me.LstAdd.View = System.Windows.Forms.View.Details
        '
        'ListSize
        '
        Me.ListSize.AllowColumnReorder = True
        Me.ListSize.AllowDrop = True
        Me.ListSize.AutoArrange = False
        Me.ListSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ListSize.BackgroundImageTiled = True
        Me.ListSize.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListSize.ForeColor = System.Drawing.Color.Black
        Me.ListSize.FullRowSelect = True
        Me.ListSize.GridLines = True
        Me.ListSize.LabelEdit = True
        Me.ListSize.Location = New System.Drawing.Point(6, -54)
        Me.ListSize.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.ListSize.MultiSelect = False
        Me.ListSize.Name = "ListSize"
        Me.ListSize.Size = New System.Drawing.Size(412, 0)
        Me.ListSize.TabIndex = 150
        Me.ListSize.UseCompatibleStateImageBehavior = False
        Me.ListSize.View = System.Windows.Forms.View.Details
        Me.ListSize.Visible = False
        '
        'LstParty
        '
        Me.LstParty.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstParty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstParty.FormattingEnabled = True
        Me.LstParty.Location = New System.Drawing.Point(1190, -54)
        Me.LstParty.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.LstParty.Name = "LstParty"
        Me.LstParty.Size = New System.Drawing.Size(962, 4)
        Me.LstParty.TabIndex = 149
        Me.LstParty.Visible = False
        '
        'ListSubProduct
        '
        Me.ListSubProduct.AllowColumnReorder = True
        Me.ListSubProduct.AllowDrop = True
        Me.ListSubProduct.AutoArrange = False
        Me.ListSubProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ListSubProduct.BackgroundImageTiled = True
        Me.ListSubProduct.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListSubProduct.ForeColor = System.Drawing.Color.Black
        Me.ListSubProduct.FullRowSelect = True
        Me.ListSubProduct.GridLines = True
        Me.ListSubProduct.LabelEdit = True
        Me.ListSubProduct.Location = New System.Drawing.Point(6, 6)
        Me.ListSubProduct.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.ListSubProduct.MultiSelect = False
        Me.ListSubProduct.Name = "ListSubProduct"
        Me.ListSubProduct.Size = New System.Drawing.Size(412, 0)
        Me.ListSubProduct.TabIndex = 147
        Me.ListSubProduct.UseCompatibleStateImageBehavior = False
        Me.ListSubProduct.View = System.Windows.Forms.View.Details
        '
        'ListProduct
        '
        Me.ListProduct.AllowColumnReorder = True
        Me.ListProduct.AllowDrop = True
        Me.ListProduct.AutoArrange = False
        Me.ListProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ListProduct.BackgroundImageTiled = True
        Me.ListProduct.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListProduct.ForeColor = System.Drawing.Color.Black
        Me.ListProduct.FullRowSelect = True
        Me.ListProduct.GridLines = True
        Me.ListProduct.LabelEdit = True
        Me.ListProduct.Location = New System.Drawing.Point(6, -114)
        Me.ListProduct.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.ListProduct.MultiSelect = False
        Me.ListProduct.Name = "ListProduct"
        Me.ListProduct.Size = New System.Drawing.Size(412, 23)
        Me.ListProduct.TabIndex = 146
        Me.ListProduct.UseCompatibleStateImageBehavior = False
        Me.ListProduct.View = System.Windows.Forms.View.Details
        '
        'TblT
        '
        Me.TblT.BackColor = System.Drawing.Color.Transparent
        Me.TblT.ColumnCount = 6
        Me.TblT.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TblT.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TblT.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TblT.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TblT.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TblT.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TblT.Controls.Add(Me.CmdAdd, 0, 0)
        Me.TblT.Controls.Add(Me.CmdSave, 1, 0)
        Me.TblT.Controls.Add(Me.CmdEdit, 2, 0)
        Me.TblT.Controls.Add(Me.CmdDelete, 3, 0)
        Me.TblT.Controls.Add(Me.CmdView, 4, 0)
        Me.TblT.Controls.Add(Me.CmdExit, 5, 0)
        Me.TblT.Dock = System.Windows.Forms.DockStyle.Top
        Me.TblT.Location = New System.Drawing.Point(0, 0)
        Me.TblT.Margin = New System.Windows.Forms.Padding(0)
        Me.TblT.Name = "TblT"
        Me.TblT.RowCount = 2
        Me.TblT.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TblT.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 0.0!))
        Me.TblT.Size = New System.Drawing.Size(2368, 102)
        Me.TblT.TabIndex = 3
        '
        'CmdAdd
        '
        Me.CmdAdd.AutoEllipsis = True
        Me.CmdAdd.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdAdd.BackColor = System.Drawing.Color.Transparent
        Me.CmdAdd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdAdd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdAdd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CmdAdd.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdAdd.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAdd.ForeColor = System.Drawing.Color.Blue
        Me.CmdAdd.Image = CType(resources.GetObject("CmdAdd.Image"), System.Drawing.Image)
        Me.CmdAdd.Location = New System.Drawing.Point(6, 6)
        Me.CmdAdd.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdAdd.Size = New System.Drawing.Size(382, 90)
        Me.CmdAdd.TabIndex = 14
        Me.CmdAdd.Text = "&ADD"
        Me.CmdAdd.UseVisualStyleBackColor = False
        '
        'CmdSave
        '
        Me.CmdSave.AutoEllipsis = True
        Me.CmdSave.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdSave.BackColor = System.Drawing.Color.Transparent
        Me.CmdSave.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdSave.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CmdSave.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdSave.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.ForeColor = System.Drawing.Color.Blue
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(400, 6)
        Me.CmdSave.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdSave.Size = New System.Drawing.Size(382, 90)
        Me.CmdSave.TabIndex = 15
        Me.CmdSave.Text = "&SAVE"
        Me.CmdSave.UseVisualStyleBackColor = False
        '
        'CmdEdit
        '
        Me.CmdEdit.AutoEllipsis = True
        Me.CmdEdit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdEdit.BackColor = System.Drawing.Color.Transparent
        Me.CmdEdit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdEdit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdEdit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CmdEdit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdEdit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdEdit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.ForeColor = System.Drawing.Color.Blue
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(794, 6)
        Me.CmdEdit.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdEdit.Size = New System.Drawing.Size(382, 90)
        Me.CmdEdit.TabIndex = 16
        Me.CmdEdit.Text = "&EDIT"
        Me.CmdEdit.UseVisualStyleBackColor = False
        '
        'CmdDelete
        '
        Me.CmdDelete.AutoEllipsis = True
        Me.CmdDelete.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdDelete.BackColor = System.Drawing.Color.Transparent
        Me.CmdDelete.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdDelete.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CmdDelete.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdDelete.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.ForeColor = System.Drawing.Color.Blue
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(1188, 6)
        Me.CmdDelete.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdDelete.Size = New System.Drawing.Size(382, 90)
        Me.CmdDelete.TabIndex = 17
        Me.CmdDelete.Text = "&DELETE"
        Me.CmdDelete.UseVisualStyleBackColor = False
        '
        'CmdView
        '
        Me.CmdView.AutoEllipsis = True
        Me.CmdView.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdView.BackColor = System.Drawing.Color.Transparent
        Me.CmdView.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdView.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CmdView.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdView.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdView.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdView.ForeColor = System.Drawing.Color.Blue
        Me.CmdView.Image = CType(resources.GetObject("CmdView.Image"), System.Drawing.Image)
        Me.CmdView.Location = New System.Drawing.Point(1582, 6)
        Me.CmdView.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(382, 90)
        Me.CmdView.TabIndex = 18
        Me.CmdView.Text = "&VIEW"
        Me.CmdView.UseVisualStyleBackColor = False
        '
        'CmdExit
        '
        Me.CmdExit.AutoEllipsis = True
        Me.CmdExit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdExit.BackColor = System.Drawing.Color.Transparent
        Me.CmdExit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdExit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CmdExit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdExit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdExit.ForeColor = System.Drawing.Color.Blue
        Me.CmdExit.Image = CType(resources.GetObject("CmdExit.Image"), System.Drawing.Image)
        Me.CmdExit.Location = New System.Drawing.Point(1976, 6)
        Me.CmdExit.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(386, 90)
        Me.CmdExit.TabIndex = 19
        Me.CmdExit.Text = "E&XIT"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'frmHmcharges
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(12.0!, 25.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(2368, 1079)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.TblBot)
        Me.Controls.Add(Me.TblTop)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmHmcharges"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.TblTop.ResumeLayout(False)
        Me.FrameTop.ResumeLayout(False)
        Me.TblBot.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.FrameCenter.ResumeLayout(False)
        Me.FrameView.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.FrameMain.ResumeLayout(False)
        Me.TblC.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TblB.ResumeLayout(False)
        Me.TblB.PerformLayout()
        CType(Me.DataProduct, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TblT.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
