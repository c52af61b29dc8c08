<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSalesReports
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSalesReports))
        Me.CboBranch = New System.Windows.Forms.ListView
        Me.ChkPurchase = New System.Windows.Forms.CheckBox
        Me.ChkSR = New System.Windows.Forms.CheckBox
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label51 = New System.Windows.Forms.Label
        Me.CmdView = New System.Windows.Forms.Button
        Me.CmdExit = New System.Windows.Forms.Button
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker
        Me.FrameHUID = New System.Windows.Forms.Panel
        Me.RadioWOHUID = New System.Windows.Forms.RadioButton
        Me.RadioHUID = New System.Windows.Forms.RadioButton
        Me.RadioHUIDAll = New System.Windows.Forms.RadioButton
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameHUID.SuspendLayout()
        Me.SuspendLayout()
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
        Me.CboBranch.Location = New System.Drawing.Point(7, 7)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(468, 75)
        Me.CboBranch.TabIndex = 285
        Me.CboBranch.UseCompatibleStateImageBehavior = False
        Me.CboBranch.View = System.Windows.Forms.View.Details
        '
        'ChkPurchase
        '
        Me.ChkPurchase.AutoSize = True
        Me.ChkPurchase.BackColor = System.Drawing.Color.Transparent
        Me.ChkPurchase.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.ChkPurchase.ForeColor = System.Drawing.Color.Blue
        Me.ChkPurchase.Location = New System.Drawing.Point(979, 50)
        Me.ChkPurchase.Name = "ChkPurchase"
        Me.ChkPurchase.Size = New System.Drawing.Size(131, 20)
        Me.ChkPurchase.TabIndex = 294
        Me.ChkPurchase.Text = "With PURCHASE"
        Me.ChkPurchase.UseVisualStyleBackColor = False
        Me.ChkPurchase.Visible = False
        '
        'ChkSR
        '
        Me.ChkSR.AutoSize = True
        Me.ChkSR.BackColor = System.Drawing.Color.Transparent
        Me.ChkSR.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.ChkSR.ForeColor = System.Drawing.Color.Blue
        Me.ChkSR.Location = New System.Drawing.Point(979, 16)
        Me.ChkSR.Name = "ChkSR"
        Me.ChkSR.Size = New System.Drawing.Size(75, 20)
        Me.ChkSR.TabIndex = 293
        Me.ChkSR.Text = "With SR"
        Me.ChkSR.UseVisualStyleBackColor = False
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.BackColor = System.Drawing.Color.Transparent
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.Color.Blue
        Me.Label46.Location = New System.Drawing.Point(507, 52)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(67, 16)
        Me.Label46.TabIndex = 292
        Me.Label46.Text = "TO DATE"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.BackColor = System.Drawing.Color.Transparent
        Me.Label51.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ForeColor = System.Drawing.Color.Blue
        Me.Label51.Location = New System.Drawing.Point(507, 17)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(87, 16)
        Me.Label51.TabIndex = 291
        Me.Label51.Text = "FROM DATE"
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
        Me.CmdView.Location = New System.Drawing.Point(1142, 12)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(86, 29)
        Me.CmdView.TabIndex = 288
        Me.CmdView.Text = "&View"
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
        Me.CmdExit.Location = New System.Drawing.Point(1142, 46)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(86, 29)
        Me.CmdExit.TabIndex = 289
        Me.CmdExit.Text = "E&xit"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(626, 12)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(175, 26)
        Me.DtpFrDate.TabIndex = 286
        '
        'Msf
        '
        Me.Msf.AllowEditing = False
        Me.Msf.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.Msf.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.ForeColor = System.Drawing.Color.Black
        Me.Msf.Location = New System.Drawing.Point(7, 91)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 19
        Me.Msf.Rows.Fixed = 3
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.Msf.Size = New System.Drawing.Size(1229, 492)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 290
        '
        'DtpToDate
        '
        Me.DtpToDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(626, 47)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(175, 26)
        Me.DtpToDate.TabIndex = 287
        '
        'FrameHUID
        '
        Me.FrameHUID.BackColor = System.Drawing.Color.Transparent
        Me.FrameHUID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FrameHUID.Controls.Add(Me.RadioWOHUID)
        Me.FrameHUID.Controls.Add(Me.RadioHUID)
        Me.FrameHUID.Controls.Add(Me.RadioHUIDAll)
        Me.FrameHUID.Location = New System.Drawing.Point(833, 12)
        Me.FrameHUID.Name = "FrameHUID"
        Me.FrameHUID.Size = New System.Drawing.Size(114, 69)
        Me.FrameHUID.TabIndex = 601
        '
        'RadioWOHUID
        '
        Me.RadioWOHUID.AutoSize = True
        Me.RadioWOHUID.ForeColor = System.Drawing.Color.Blue
        Me.RadioWOHUID.Location = New System.Drawing.Point(7, 45)
        Me.RadioWOHUID.Name = "RadioWOHUID"
        Me.RadioWOHUID.Size = New System.Drawing.Size(74, 17)
        Me.RadioWOHUID.TabIndex = 2
        Me.RadioWOHUID.Text = "WO HUID"
        Me.RadioWOHUID.UseVisualStyleBackColor = True
        '
        'RadioHUID
        '
        Me.RadioHUID.AutoSize = True
        Me.RadioHUID.ForeColor = System.Drawing.Color.Blue
        Me.RadioHUID.Location = New System.Drawing.Point(7, 23)
        Me.RadioHUID.Name = "RadioHUID"
        Me.RadioHUID.Size = New System.Drawing.Size(52, 17)
        Me.RadioHUID.TabIndex = 1
        Me.RadioHUID.Text = "HUID"
        Me.RadioHUID.UseVisualStyleBackColor = True
        '
        'RadioHUIDAll
        '
        Me.RadioHUIDAll.AutoSize = True
        Me.RadioHUIDAll.Checked = True
        Me.RadioHUIDAll.ForeColor = System.Drawing.Color.Blue
        Me.RadioHUIDAll.Location = New System.Drawing.Point(7, 1)
        Me.RadioHUIDAll.Name = "RadioHUIDAll"
        Me.RadioHUIDAll.Size = New System.Drawing.Size(44, 17)
        Me.RadioHUIDAll.TabIndex = 0
        Me.RadioHUIDAll.TabStop = True
        Me.RadioHUIDAll.Text = "ALL"
        Me.RadioHUIDAll.UseVisualStyleBackColor = True
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Times New Roman", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Blue
        Me.Label29.Location = New System.Drawing.Point(582, 298)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(80, 24)
        Me.Label29.TabIndex = 602
        Me.Label29.Text = "To Date"
        Me.Label29.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(590, 303)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 15)
        Me.Label1.TabIndex = 603
        Me.Label1.Text = "GrsWeight"
        Me.Label1.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(599, 303)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 15)
        Me.Label4.TabIndex = 604
        Me.Label4.Text = "LessWt"
        Me.Label4.Visible = False
        '
        'FrmSalesReports
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1244, 621)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.FrameHUID)
        Me.Controls.Add(Me.CboBranch)
        Me.Controls.Add(Me.ChkPurchase)
        Me.Controls.Add(Me.ChkSR)
        Me.Controls.Add(Me.Label46)
        Me.Controls.Add(Me.Label51)
        Me.Controls.Add(Me.CmdView)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.DtpFrDate)
        Me.Controls.Add(Me.Msf)
        Me.Controls.Add(Me.DtpToDate)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmSalesReports"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SALES REPORTS"
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameHUID.ResumeLayout(False)
        Me.FrameHUID.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CboBranch As System.Windows.Forms.ListView
    Friend WithEvents ChkPurchase As System.Windows.Forms.CheckBox
    Friend WithEvents ChkSR As System.Windows.Forms.CheckBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents FrameHUID As System.Windows.Forms.Panel
    Friend WithEvents RadioWOHUID As System.Windows.Forms.RadioButton
    Friend WithEvents RadioHUID As System.Windows.Forms.RadioButton
    Friend WithEvents RadioHUIDAll As System.Windows.Forms.RadioButton
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
