<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMeltingReport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMeltingReport))
        Me.TxtMeltingNo = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.MsfMeltNo = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.CboMetal = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmdView = New System.Windows.Forms.Button()
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker()
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.TxtMeltRefNo = New System.Windows.Forms.TextBox()
        Me.ChkWtDetails = New System.Windows.Forms.CheckBox()
        Me.ChkNewFormat = New System.Windows.Forms.CheckBox()
        CType(Me.MsfMeltNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TxtMeltingNo
        '
        Me.TxtMeltingNo.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtMeltingNo.Location = New System.Drawing.Point(820, 16)
        Me.TxtMeltingNo.Name = "TxtMeltingNo"
        Me.TxtMeltingNo.Size = New System.Drawing.Size(211, 26)
        Me.TxtMeltingNo.TabIndex = 888
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(713, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(105, 19)
        Me.Label4.TabIndex = 887
        Me.Label4.Text = "MELTING NO"
        '
        'MsfMeltNo
        '
        Me.MsfMeltNo.AllowEditing = False
        Me.MsfMeltNo.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfMeltNo.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfMeltNo.ForeColor = System.Drawing.Color.Black
        Me.MsfMeltNo.Location = New System.Drawing.Point(717, 48)
        Me.MsfMeltNo.Name = "MsfMeltNo"
        Me.MsfMeltNo.Rows.DefaultSize = 19
        Me.MsfMeltNo.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfMeltNo.Size = New System.Drawing.Size(314, 162)
        Me.MsfMeltNo.StyleInfo = resources.GetString("MsfMeltNo.StyleInfo")
        Me.MsfMeltNo.TabIndex = 936
        Me.MsfMeltNo.Visible = False
        '
        'CboMetal
        '
        Me.CboMetal.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboMetal.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboMetal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboMetal.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.CboMetal.FormattingEnabled = True
        Me.CboMetal.Location = New System.Drawing.Point(73, 16)
        Me.CboMetal.Name = "CboMetal"
        Me.CboMetal.Size = New System.Drawing.Size(198, 27)
        Me.CboMetal.TabIndex = 938
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(11, 20)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(60, 19)
        Me.Label7.TabIndex = 937
        Me.Label7.Text = "METAL"
        '
        'cmdView
        '
        Me.cmdView.BackColor = System.Drawing.Color.Transparent
        Me.cmdView.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdView.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdView.ForeColor = System.Drawing.Color.Blue
        Me.cmdView.Image = My.Resources.Resources.GodLostFocusButtonNew
        Me.cmdView.Location = New System.Drawing.Point(1033, 17)
        Me.cmdView.Name = "cmdView"
        Me.cmdView.Size = New System.Drawing.Size(98, 25)
        Me.cmdView.TabIndex = 941
        Me.cmdView.Text = "VIEW"
        Me.cmdView.UseVisualStyleBackColor = False
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(362, 16)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(139, 26)
        Me.DtpFrDate.TabIndex = 939
        '
        'DtpToDate
        '
        Me.DtpToDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(572, 16)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(139, 26)
        Me.DtpToDate.TabIndex = 940
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.BackColor = System.Drawing.Color.Transparent
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.Color.Blue
        Me.Label47.Location = New System.Drawing.Point(503, 21)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(67, 16)
        Me.Label47.TabIndex = 944
        Me.Label47.Text = "TO DATE"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.BackColor = System.Drawing.Color.Transparent
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.Blue
        Me.Label42.Location = New System.Drawing.Point(273, 21)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(87, 16)
        Me.Label42.TabIndex = 943
        Me.Label42.Text = "FROM DATE"
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.Transparent
        Me.cmdExit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.ForeColor = System.Drawing.Color.Blue
        Me.cmdExit.Image = My.Resources.Resources.GodLostFocusButtonNew
        Me.cmdExit.Location = New System.Drawing.Point(1133, 17)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(98, 25)
        Me.cmdExit.TabIndex = 942
        Me.cmdExit.Text = "EXIT"
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'Msf
        '
        Me.Msf.AllowEditing = False
        Me.Msf.ColumnInfo = "10,0,0,0,0,120,Columns:"
        Me.Msf.Font = New System.Drawing.Font("Times New Roman", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.ForeColor = System.Drawing.Color.Black
        Me.Msf.Location = New System.Drawing.Point(12, 76)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 24
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.Msf.Size = New System.Drawing.Size(1219, 498)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 945
        '
        'SkTimer
        '
        Me.SkTimer.Enabled = True
        Me.SkTimer.Interval = 1000
        '
        'TxtMeltRefNo
        '
        Me.TxtMeltRefNo.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtMeltRefNo.Location = New System.Drawing.Point(820, 48)
        Me.TxtMeltRefNo.Name = "TxtMeltRefNo"
        Me.TxtMeltRefNo.Size = New System.Drawing.Size(211, 26)
        Me.TxtMeltRefNo.TabIndex = 946
        '
        'ChkWtDetails
        '
        Me.ChkWtDetails.AutoSize = True
        Me.ChkWtDetails.BackColor = System.Drawing.Color.Transparent
        Me.ChkWtDetails.ForeColor = System.Drawing.Color.Blue
        Me.ChkWtDetails.Location = New System.Drawing.Point(1037, 53)
        Me.ChkWtDetails.Name = "ChkWtDetails"
        Me.ChkWtDetails.Size = New System.Drawing.Size(95, 17)
        Me.ChkWtDetails.TabIndex = 947
        Me.ChkWtDetails.Text = "Weight Details"
        Me.ChkWtDetails.UseVisualStyleBackColor = False
        '
        'ChkNewFormat
        '
        Me.ChkNewFormat.AutoSize = True
        Me.ChkNewFormat.BackColor = System.Drawing.Color.Transparent
        Me.ChkNewFormat.ForeColor = System.Drawing.Color.Blue
        Me.ChkNewFormat.Location = New System.Drawing.Point(1133, 53)
        Me.ChkNewFormat.Name = "ChkNewFormat"
        Me.ChkNewFormat.Size = New System.Drawing.Size(83, 17)
        Me.ChkNewFormat.TabIndex = 948
        Me.ChkNewFormat.Text = "New Format"
        Me.ChkNewFormat.UseVisualStyleBackColor = False
        '
        'FrmMeltingReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1244, 621)
        Me.Controls.Add(Me.ChkWtDetails)
        Me.Controls.Add(Me.cmdView)
        Me.Controls.Add(Me.DtpFrDate)
        Me.Controls.Add(Me.DtpToDate)
        Me.Controls.Add(Me.Label47)
        Me.Controls.Add(Me.Label42)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.CboMetal)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.MsfMeltNo)
        Me.Controls.Add(Me.TxtMeltingNo)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Msf)
        Me.Controls.Add(Me.TxtMeltRefNo)
        Me.Controls.Add(Me.ChkNewFormat)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmMeltingReport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MELTING REPORT"
        CType(Me.MsfMeltNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TxtMeltingNo As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents MsfMeltNo As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents CboMetal As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmdView As System.Windows.Forms.Button
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents TxtMeltRefNo As System.Windows.Forms.TextBox
    Friend WithEvents ChkWtDetails As System.Windows.Forms.CheckBox
    Friend WithEvents ChkNewFormat As System.Windows.Forms.CheckBox
End Class
