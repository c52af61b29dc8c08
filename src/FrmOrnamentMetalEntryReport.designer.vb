<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmOrnamentMetalEntryReport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmOrnamentMetalEntryReport))
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker()
        Me.CboCategory = New System.Windows.Forms.ComboBox()
        Me.CmbLedger = New System.Windows.Forms.ListView()
        Me.CboBranch = New System.Windows.Forms.ListView()
        Me.CboMetalType = New System.Windows.Forms.ListView()
        Me.CboRecIss = New System.Windows.Forms.ListView()
        Me.CboTaxType = New System.Windows.Forms.ListView()
        Me.CboTrantype = New System.Windows.Forms.ListView()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SKPrintB = New System.Drawing.Printing.PrintDocument()
        Me.SKOpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.SKPrintDialog = New System.Windows.Forms.PrintDialog()
        Me.SKPrint = New System.Drawing.Printing.PrintDocument()
        Me.ChkName = New System.Windows.Forms.CheckBox()
        Me.ChkEntrypoint = New System.Windows.Forms.CheckBox()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.BackColor = System.Drawing.Color.Transparent
        Me.Label60.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.ForeColor = System.Drawing.Color.Blue
        Me.Label60.Location = New System.Drawing.Point(1056, 49)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(28, 17)
        Me.Label60.TabIndex = 539
        Me.Label60.Text = "TO"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.BackColor = System.Drawing.Color.Transparent
        Me.Label61.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.ForeColor = System.Drawing.Color.Blue
        Me.Label61.Location = New System.Drawing.Point(1056, 12)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(48, 17)
        Me.Label61.TabIndex = 538
        Me.Label61.Text = "FROM"
        '
        'DtpToDate
        '
        Me.DtpToDate.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(1106, 44)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(134, 26)
        Me.DtpToDate.TabIndex = 537
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(1106, 7)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(134, 26)
        Me.DtpFrDate.TabIndex = 536
        '
        'CboCategory
        '
        Me.CboCategory.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCategory.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.CboCategory.FormattingEnabled = True
        Me.CboCategory.Location = New System.Drawing.Point(3, 7)
        Me.CboCategory.Name = "CboCategory"
        Me.CboCategory.Size = New System.Drawing.Size(424, 23)
        Me.CboCategory.TabIndex = 613
        '
        'CmbLedger
        '
        Me.CmbLedger.AllowColumnReorder = True
        Me.CmbLedger.AllowDrop = True
        Me.CmbLedger.AutoArrange = False
        Me.CmbLedger.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmbLedger.BackgroundImageTiled = True
        Me.CmbLedger.CheckBoxes = True
        Me.CmbLedger.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbLedger.ForeColor = System.Drawing.Color.Blue
        Me.CmbLedger.FullRowSelect = True
        Me.CmbLedger.GridLines = True
        Me.CmbLedger.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.CmbLedger.LabelEdit = True
        Me.CmbLedger.Location = New System.Drawing.Point(3, 31)
        Me.CmbLedger.Name = "CmbLedger"
        Me.CmbLedger.Size = New System.Drawing.Size(424, 139)
        Me.CmbLedger.TabIndex = 617
        Me.CmbLedger.UseCompatibleStateImageBehavior = False
        Me.CmbLedger.View = System.Windows.Forms.View.Details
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
        Me.CboBranch.Location = New System.Drawing.Point(828, 89)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(225, 81)
        Me.CboBranch.TabIndex = 616
        Me.CboBranch.UseCompatibleStateImageBehavior = False
        Me.CboBranch.View = System.Windows.Forms.View.Details
        '
        'CboMetalType
        '
        Me.CboMetalType.AllowColumnReorder = True
        Me.CboMetalType.AllowDrop = True
        Me.CboMetalType.AutoArrange = False
        Me.CboMetalType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboMetalType.BackgroundImageTiled = True
        Me.CboMetalType.CheckBoxes = True
        Me.CboMetalType.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboMetalType.ForeColor = System.Drawing.Color.Blue
        Me.CboMetalType.FullRowSelect = True
        Me.CboMetalType.GridLines = True
        Me.CboMetalType.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.CboMetalType.LabelEdit = True
        Me.CboMetalType.Location = New System.Drawing.Point(429, 7)
        Me.CboMetalType.Name = "CboMetalType"
        Me.CboMetalType.Size = New System.Drawing.Size(183, 80)
        Me.CboMetalType.TabIndex = 618
        Me.CboMetalType.UseCompatibleStateImageBehavior = False
        Me.CboMetalType.View = System.Windows.Forms.View.Details
        '
        'CboRecIss
        '
        Me.CboRecIss.AllowColumnReorder = True
        Me.CboRecIss.AllowDrop = True
        Me.CboRecIss.AutoArrange = False
        Me.CboRecIss.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboRecIss.BackgroundImageTiled = True
        Me.CboRecIss.CheckBoxes = True
        Me.CboRecIss.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboRecIss.ForeColor = System.Drawing.Color.Blue
        Me.CboRecIss.FullRowSelect = True
        Me.CboRecIss.GridLines = True
        Me.CboRecIss.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.CboRecIss.LabelEdit = True
        Me.CboRecIss.Location = New System.Drawing.Point(429, 89)
        Me.CboRecIss.Name = "CboRecIss"
        Me.CboRecIss.Size = New System.Drawing.Size(183, 81)
        Me.CboRecIss.TabIndex = 619
        Me.CboRecIss.UseCompatibleStateImageBehavior = False
        Me.CboRecIss.View = System.Windows.Forms.View.Details
        '
        'CboTaxType
        '
        Me.CboTaxType.AllowColumnReorder = True
        Me.CboTaxType.AllowDrop = True
        Me.CboTaxType.AutoArrange = False
        Me.CboTaxType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboTaxType.BackgroundImageTiled = True
        Me.CboTaxType.CheckBoxes = True
        Me.CboTaxType.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboTaxType.ForeColor = System.Drawing.Color.Blue
        Me.CboTaxType.FullRowSelect = True
        Me.CboTaxType.GridLines = True
        Me.CboTaxType.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.CboTaxType.LabelEdit = True
        Me.CboTaxType.Location = New System.Drawing.Point(828, 7)
        Me.CboTaxType.Name = "CboTaxType"
        Me.CboTaxType.Size = New System.Drawing.Size(225, 80)
        Me.CboTaxType.TabIndex = 621
        Me.CboTaxType.UseCompatibleStateImageBehavior = False
        Me.CboTaxType.View = System.Windows.Forms.View.Details
        '
        'CboTrantype
        '
        Me.CboTrantype.AllowColumnReorder = True
        Me.CboTrantype.AllowDrop = True
        Me.CboTrantype.AutoArrange = False
        Me.CboTrantype.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboTrantype.BackgroundImageTiled = True
        Me.CboTrantype.CheckBoxes = True
        Me.CboTrantype.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboTrantype.ForeColor = System.Drawing.Color.Blue
        Me.CboTrantype.FullRowSelect = True
        Me.CboTrantype.GridLines = True
        Me.CboTrantype.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.CboTrantype.LabelEdit = True
        Me.CboTrantype.Location = New System.Drawing.Point(614, 7)
        Me.CboTrantype.Name = "CboTrantype"
        Me.CboTrantype.Size = New System.Drawing.Size(212, 163)
        Me.CboTrantype.TabIndex = 620
        Me.CboTrantype.UseCompatibleStateImageBehavior = False
        Me.CboTrantype.View = System.Windows.Forms.View.Details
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
        Me.CmdView.Location = New System.Drawing.Point(1056, 141)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(90, 28)
        Me.CmdView.TabIndex = 622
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
        Me.CmdExit.Location = New System.Drawing.Point(1150, 141)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(90, 28)
        Me.CmdExit.TabIndex = 623
        Me.CmdExit.Text = "E&XIT"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'Msf
        '
        Me.Msf.AllowEditing = False
        Me.Msf.BackColor = System.Drawing.Color.White
        Me.Msf.ColumnInfo = "15,0,0,0,0,85,Columns:"
        Me.Msf.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.Msf.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.Location = New System.Drawing.Point(3, 176)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 17
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.Msf.Size = New System.Drawing.Size(1237, 391)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 624
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'SKOpenFileDialog
        '
        Me.SKOpenFileDialog.FileName = "OpenFileDialog1"
        '
        'SKPrintDialog
        '
        Me.SKPrintDialog.UseEXDialog = True
        '
        'ChkName
        '
        Me.ChkName.AutoSize = True
        Me.ChkName.BackColor = System.Drawing.Color.Transparent
        Me.ChkName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkName.ForeColor = System.Drawing.Color.Blue
        Me.ChkName.Location = New System.Drawing.Point(1056, 111)
        Me.ChkName.Name = "ChkName"
        Me.ChkName.Size = New System.Drawing.Size(167, 19)
        Me.ChkName.TabIndex = 696
        Me.ChkName.Text = "NAME WISE ASCENDING"
        Me.ChkName.UseVisualStyleBackColor = False
        '
        'ChkEntrypoint
        '
        Me.ChkEntrypoint.AutoSize = True
        Me.ChkEntrypoint.BackColor = System.Drawing.Color.Transparent
        Me.ChkEntrypoint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkEntrypoint.ForeColor = System.Drawing.Color.Blue
        Me.ChkEntrypoint.Location = New System.Drawing.Point(1056, 81)
        Me.ChkEntrypoint.Name = "ChkEntrypoint"
        Me.ChkEntrypoint.Size = New System.Drawing.Size(110, 19)
        Me.ChkEntrypoint.TabIndex = 811
        Me.ChkEntrypoint.Text = "ENTRY FLITER"
        Me.ChkEntrypoint.UseVisualStyleBackColor = False
        '
        'FrmOrnamentMetalEntryReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1244, 571)
        Me.Controls.Add(Me.ChkEntrypoint)
        Me.Controls.Add(Me.ChkName)
        Me.Controls.Add(Me.Msf)
        Me.Controls.Add(Me.CmdView)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.CboTaxType)
        Me.Controls.Add(Me.CboTrantype)
        Me.Controls.Add(Me.CboRecIss)
        Me.Controls.Add(Me.CboMetalType)
        Me.Controls.Add(Me.CmbLedger)
        Me.Controls.Add(Me.CboBranch)
        Me.Controls.Add(Me.CboCategory)
        Me.Controls.Add(Me.Label60)
        Me.Controls.Add(Me.Label61)
        Me.Controls.Add(Me.DtpToDate)
        Me.Controls.Add(Me.DtpFrDate)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmOrnamentMetalEntryReport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ORNAMENTS RECEIPTS / ISSUE REPORT"
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents CboCategory As System.Windows.Forms.ComboBox
    Friend WithEvents CmbLedger As System.Windows.Forms.ListView
    Friend WithEvents CboBranch As System.Windows.Forms.ListView
    Friend WithEvents CboMetalType As System.Windows.Forms.ListView
    Friend WithEvents CboRecIss As System.Windows.Forms.ListView
    Friend WithEvents CboTaxType As System.Windows.Forms.ListView
    Friend WithEvents CboTrantype As System.Windows.Forms.ListView
    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents SKPrintB As System.Drawing.Printing.PrintDocument
    Friend WithEvents SKOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents ChkName As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEntrypoint As System.Windows.Forms.CheckBox
End Class
