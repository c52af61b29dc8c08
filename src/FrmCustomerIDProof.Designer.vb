<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCustomerIDProof
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCustomerIDProof))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.FrameHUID = New System.Windows.Forms.Panel()
        Me.ChkTotal = New System.Windows.Forms.CheckBox()
        Me.ChkTax = New System.Windows.Forms.CheckBox()
        Me.ChkJoinDate = New System.Windows.Forms.CheckBox()
        Me.ChkSavings = New System.Windows.Forms.CheckBox()
        Me.MsfReport = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.DtpTmpDate = New System.Windows.Forms.DateTimePicker()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.RadioWOIDProof = New System.Windows.Forms.RadioButton()
        Me.RadioIDProof = New System.Windows.Forms.RadioButton()
        Me.RadioAll = New System.Windows.Forms.RadioButton()
        Me.CboBranch = New System.Windows.Forms.ListView()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.CmbParty = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.CboIDProof = New System.Windows.Forms.ComboBox()
        Me.CboCategory = New System.Windows.Forms.ComboBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtCell = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.FrameHUID.SuspendLayout()
        CType(Me.MsfReport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Navy
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label1, 7)
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(1238, 35)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "CUSTOMER ID PROOF DETAILS"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CmdExit
        '
        Me.CmdExit.AutoEllipsis = True
        Me.CmdExit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdExit.BackColor = System.Drawing.Color.Transparent
        Me.CmdExit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TableLayoutPanel1.SetColumnSpan(Me.CmdExit, 2)
        Me.CmdExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdExit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CmdExit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdExit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdExit.ForeColor = System.Drawing.Color.Blue
        Me.CmdExit.Image = CType(resources.GetObject("CmdExit.Image"), System.Drawing.Image)
        Me.CmdExit.Location = New System.Drawing.Point(1097, 108)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TableLayoutPanel1.SetRowSpan(Me.CmdExit, 2)
        Me.CmdExit.Size = New System.Drawing.Size(144, 64)
        Me.CmdExit.TabIndex = 14
        Me.CmdExit.Text = "E&xit"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'FrameHUID
        '
        Me.FrameHUID.BackColor = System.Drawing.Color.Transparent
        Me.FrameHUID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FrameHUID.Controls.Add(Me.ChkTotal)
        Me.FrameHUID.Controls.Add(Me.ChkTax)
        Me.FrameHUID.Controls.Add(Me.ChkJoinDate)
        Me.FrameHUID.Controls.Add(Me.ChkSavings)
        Me.FrameHUID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrameHUID.Location = New System.Drawing.Point(822, 38)
        Me.FrameHUID.Name = "FrameHUID"
        Me.TableLayoutPanel1.SetRowSpan(Me.FrameHUID, 4)
        Me.FrameHUID.Size = New System.Drawing.Size(94, 134)
        Me.FrameHUID.TabIndex = 602
        '
        'ChkTotal
        '
        Me.ChkTotal.AutoSize = True
        Me.ChkTotal.Checked = True
        Me.ChkTotal.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkTotal.ForeColor = System.Drawing.Color.Blue
        Me.ChkTotal.Location = New System.Drawing.Point(6, 101)
        Me.ChkTotal.Name = "ChkTotal"
        Me.ChkTotal.Size = New System.Drawing.Size(61, 17)
        Me.ChkTotal.TabIndex = 9
        Me.ChkTotal.Text = "TOTAL"
        Me.ChkTotal.UseVisualStyleBackColor = True
        Me.ChkTotal.Visible = False
        '
        'ChkTax
        '
        Me.ChkTax.AutoSize = True
        Me.ChkTax.Checked = True
        Me.ChkTax.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkTax.ForeColor = System.Drawing.Color.Blue
        Me.ChkTax.Location = New System.Drawing.Point(6, 69)
        Me.ChkTax.Name = "ChkTax"
        Me.ChkTax.Size = New System.Drawing.Size(47, 17)
        Me.ChkTax.TabIndex = 8
        Me.ChkTax.Text = "TAX"
        Me.ChkTax.UseVisualStyleBackColor = True
        Me.ChkTax.Visible = False
        '
        'ChkJoinDate
        '
        Me.ChkJoinDate.AutoSize = True
        Me.ChkJoinDate.Checked = True
        Me.ChkJoinDate.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkJoinDate.ForeColor = System.Drawing.Color.Blue
        Me.ChkJoinDate.Location = New System.Drawing.Point(6, 41)
        Me.ChkJoinDate.Name = "ChkJoinDate"
        Me.ChkJoinDate.Size = New System.Drawing.Size(82, 17)
        Me.ChkJoinDate.TabIndex = 7
        Me.ChkJoinDate.Text = "JOIN DATE"
        Me.ChkJoinDate.UseVisualStyleBackColor = True
        '
        'ChkSavings
        '
        Me.ChkSavings.AutoSize = True
        Me.ChkSavings.Checked = True
        Me.ChkSavings.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkSavings.ForeColor = System.Drawing.Color.Blue
        Me.ChkSavings.Location = New System.Drawing.Point(6, 10)
        Me.ChkSavings.Name = "ChkSavings"
        Me.ChkSavings.Size = New System.Drawing.Size(73, 17)
        Me.ChkSavings.TabIndex = 6
        Me.ChkSavings.Text = "SAVINGS"
        Me.ChkSavings.UseVisualStyleBackColor = True
        '
        'MsfReport
        '
        Me.MsfReport.AllowEditing = False
        Me.MsfReport.BackColor = System.Drawing.Color.White
        Me.MsfReport.ColumnInfo = "15,0,0,0,0,95,Columns:"
        Me.MsfReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MsfReport.ExtendLastCol = True
        Me.MsfReport.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.MsfReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfReport.Location = New System.Drawing.Point(3, 3)
        Me.MsfReport.Name = "MsfReport"
        Me.MsfReport.Rows.DefaultSize = 19
        Me.MsfReport.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfReport.Size = New System.Drawing.Size(1238, 438)
        Me.MsfReport.StyleInfo = resources.GetString("MsfReport.StyleInfo")
        Me.MsfReport.TabIndex = 14
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel4.ColumnCount = 7
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 104.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.DtpTmpDate, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.Label29, 1, 0)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(0, 586)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(1244, 35)
        Me.TableLayoutPanel4.TabIndex = 21
        '
        'DtpTmpDate
        '
        Me.DtpTmpDate.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DtpTmpDate.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DtpTmpDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpTmpDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpTmpDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpTmpDate.Location = New System.Drawing.Point(3, 3)
        Me.DtpTmpDate.Name = "DtpTmpDate"
        Me.DtpTmpDate.Size = New System.Drawing.Size(94, 26)
        Me.DtpTmpDate.TabIndex = 387
        Me.DtpTmpDate.Visible = False
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Times New Roman", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Blue
        Me.Label29.Location = New System.Drawing.Point(103, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(80, 24)
        Me.Label29.TabIndex = 604
        Me.Label29.Text = "To Date"
        Me.Label29.Visible = False
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.MsfReport, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 177)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 444.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(1244, 444)
        Me.TableLayoutPanel2.TabIndex = 22
        '
        'CmdView
        '
        Me.CmdView.AutoEllipsis = True
        Me.CmdView.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdView.BackColor = System.Drawing.Color.Transparent
        Me.CmdView.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TableLayoutPanel1.SetColumnSpan(Me.CmdView, 2)
        Me.CmdView.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CmdView.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdView.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdView.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdView.ForeColor = System.Drawing.Color.Blue
        Me.CmdView.Image = CType(resources.GetObject("CmdView.Image"), System.Drawing.Image)
        Me.CmdView.Location = New System.Drawing.Point(1097, 38)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TableLayoutPanel1.SetRowSpan(Me.CmdView, 2)
        Me.CmdView.Size = New System.Drawing.Size(144, 64)
        Me.CmdView.TabIndex = 13
        Me.CmdView.Text = "&View"
        Me.CmdView.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.RadioWOIDProof)
        Me.Panel1.Controls.Add(Me.RadioIDProof)
        Me.Panel1.Controls.Add(Me.RadioAll)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(922, 38)
        Me.Panel1.Name = "Panel1"
        Me.TableLayoutPanel1.SetRowSpan(Me.Panel1, 4)
        Me.Panel1.Size = New System.Drawing.Size(169, 134)
        Me.Panel1.TabIndex = 605
        '
        'RadioWOIDProof
        '
        Me.RadioWOIDProof.AutoSize = True
        Me.RadioWOIDProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioWOIDProof.ForeColor = System.Drawing.Color.Blue
        Me.RadioWOIDProof.Location = New System.Drawing.Point(7, 96)
        Me.RadioWOIDProof.Name = "RadioWOIDProof"
        Me.RadioWOIDProof.Size = New System.Drawing.Size(159, 20)
        Me.RadioWOIDProof.TabIndex = 12
        Me.RadioWOIDProof.Text = "WITH OUT ID PROOF"
        Me.RadioWOIDProof.UseVisualStyleBackColor = True
        '
        'RadioIDProof
        '
        Me.RadioIDProof.AutoSize = True
        Me.RadioIDProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioIDProof.ForeColor = System.Drawing.Color.Blue
        Me.RadioIDProof.Location = New System.Drawing.Point(7, 55)
        Me.RadioIDProof.Name = "RadioIDProof"
        Me.RadioIDProof.Size = New System.Drawing.Size(127, 20)
        Me.RadioIDProof.TabIndex = 11
        Me.RadioIDProof.Text = "WITH ID PROOF"
        Me.RadioIDProof.UseVisualStyleBackColor = True
        '
        'RadioAll
        '
        Me.RadioAll.AutoSize = True
        Me.RadioAll.Checked = True
        Me.RadioAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioAll.ForeColor = System.Drawing.Color.Blue
        Me.RadioAll.Location = New System.Drawing.Point(7, 14)
        Me.RadioAll.Name = "RadioAll"
        Me.RadioAll.Size = New System.Drawing.Size(49, 20)
        Me.RadioAll.TabIndex = 10
        Me.RadioAll.TabStop = True
        Me.RadioAll.Text = "ALL"
        Me.RadioAll.UseVisualStyleBackColor = True
        '
        'CboBranch
        '
        Me.CboBranch.AllowColumnReorder = True
        Me.CboBranch.AllowDrop = True
        Me.CboBranch.AutoArrange = False
        Me.CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch.BackgroundImageTiled = True
        Me.CboBranch.CheckBoxes = True
        Me.CboBranch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CboBranch.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranch.ForeColor = System.Drawing.Color.Blue
        Me.CboBranch.FullRowSelect = True
        Me.CboBranch.GridLines = True
        Me.CboBranch.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.CboBranch.LabelEdit = True
        Me.CboBranch.Location = New System.Drawing.Point(3, 38)
        Me.CboBranch.Name = "CboBranch"
        Me.TableLayoutPanel1.SetRowSpan(Me.CboBranch, 3)
        Me.CboBranch.Size = New System.Drawing.Size(341, 99)
        Me.CboBranch.TabIndex = 0
        Me.CboBranch.UseCompatibleStateImageBehavior = False
        Me.CboBranch.View = System.Windows.Forms.View.Details
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(357, 50)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 13)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "To Date"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.BackColor = System.Drawing.Color.Transparent
        Me.Label51.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label51.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ForeColor = System.Drawing.Color.Blue
        Me.Label51.Location = New System.Drawing.Point(350, 105)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(119, 35)
        Me.Label51.TabIndex = 292
        Me.Label51.Text = "NAME"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmbParty
        '
        Me.CmbParty.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmbParty.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CmbParty.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmbParty.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbParty.FormattingEnabled = True
        Me.CmbParty.Location = New System.Drawing.Point(475, 108)
        Me.CmbParty.Name = "CmbParty"
        Me.CmbParty.Size = New System.Drawing.Size(341, 26)
        Me.CmbParty.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(350, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(119, 35)
        Me.Label2.TabIndex = 606
        Me.Label2.Text = "CATEGORY"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 7
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 125.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 175.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.CboIDProof, 2, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 4, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.CboBranch, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.FrameHUID, 3, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.CmdExit, 5, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.CmdView, 5, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label51, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.CboCategory, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label46, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.CmbParty, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.TxtCell, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 4)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 6
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1244, 177)
        Me.TableLayoutPanel1.TabIndex = 19
        '
        'CboIDProof
        '
        Me.CboIDProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboIDProof.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CboIDProof.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboIDProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboIDProof.FormattingEnabled = True
        Me.CboIDProof.Location = New System.Drawing.Point(475, 143)
        Me.CboIDProof.Name = "CboIDProof"
        Me.CboIDProof.Size = New System.Drawing.Size(341, 26)
        Me.CboIDProof.TabIndex = 608
        '
        'CboCategory
        '
        Me.CboCategory.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCategory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CboCategory.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboCategory.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCategory.FormattingEnabled = True
        Me.CboCategory.Location = New System.Drawing.Point(475, 38)
        Me.CboCategory.Name = "CboCategory"
        Me.CboCategory.Size = New System.Drawing.Size(341, 26)
        Me.CboCategory.TabIndex = 2
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.BackColor = System.Drawing.Color.Transparent
        Me.Label46.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.Color.Blue
        Me.Label46.Location = New System.Drawing.Point(350, 140)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(119, 35)
        Me.Label46.TabIndex = 293
        Me.Label46.Text = "ID PROOF"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(350, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(119, 35)
        Me.Label3.TabIndex = 607
        Me.Label3.Text = "CELL"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtCell
        '
        Me.TxtCell.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtCell.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCell.Location = New System.Drawing.Point(475, 73)
        Me.TxtCell.Name = "TxtCell"
        Me.TxtCell.Size = New System.Drawing.Size(341, 29)
        Me.TxtCell.TabIndex = 609
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.DtpToDate)
        Me.Panel2.Controls.Add(Me.DtpFrDate)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 143)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(341, 29)
        Me.Panel2.TabIndex = 611
        '
        'DtpToDate
        '
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Dock = System.Windows.Forms.DockStyle.Left
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(172, 0)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(163, 26)
        Me.DtpToDate.TabIndex = 6
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Dock = System.Windows.Forms.DockStyle.Left
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(0, 0)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(172, 26)
        Me.DtpFrDate.TabIndex = 5
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'FrmCustomerIDProof
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1244, 621)
        Me.Controls.Add(Me.TableLayoutPanel4)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.Label4)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmCustomerIDProof"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CUSTOMER ID PROOF DETAILS"
        Me.FrameHUID.ResumeLayout(False)
        Me.FrameHUID.PerformLayout()
        CType(Me.MsfReport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents RadioWOIDProof As System.Windows.Forms.RadioButton
    Friend WithEvents RadioIDProof As System.Windows.Forms.RadioButton
    Friend WithEvents RadioAll As System.Windows.Forms.RadioButton
    Friend WithEvents CboBranch As System.Windows.Forms.ListView
    Friend WithEvents FrameHUID As System.Windows.Forms.Panel
    Friend WithEvents ChkTotal As System.Windows.Forms.CheckBox
    Friend WithEvents ChkTax As System.Windows.Forms.CheckBox
    Friend WithEvents ChkJoinDate As System.Windows.Forms.CheckBox
    Friend WithEvents ChkSavings As System.Windows.Forms.CheckBox
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents CmdView As System.Windows.Forms.Button
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CboCategory As System.Windows.Forms.ComboBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents MsfReport As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents DtpTmpDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents CboIDProof As System.Windows.Forms.ComboBox
    Friend WithEvents TxtCell As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
End Class
