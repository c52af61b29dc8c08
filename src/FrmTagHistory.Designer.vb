<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmTagHistory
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmTagHistory))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TxtTagNo = New System.Windows.Forms.TextBox()
        Me.ChkPreYear = New System.Windows.Forms.CheckBox()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(594, 297)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 15)
        Me.Label1.TabIndex = 297
        Me.Label1.Text = "GrsWeight"
        Me.Label1.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(603, 297)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 15)
        Me.Label4.TabIndex = 296
        Me.Label4.Text = "LessWt"
        Me.Label4.Visible = False
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Times New Roman", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Blue
        Me.Label29.Location = New System.Drawing.Point(586, 292)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(80, 24)
        Me.Label29.TabIndex = 295
        Me.Label29.Text = "To Date"
        Me.Label29.Visible = False
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.BackColor = System.Drawing.Color.Transparent
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.Color.Blue
        Me.Label46.Location = New System.Drawing.Point(317, 17)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(74, 16)
        Me.Label46.TabIndex = 294
        Me.Label46.Text = "BARCODE"
        '
        'CmdView
        '
        Me.CmdView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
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
        Me.CmdView.Location = New System.Drawing.Point(683, 11)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(87, 29)
        Me.CmdView.TabIndex = 291
        Me.CmdView.Text = "&View"
        Me.CmdView.UseVisualStyleBackColor = False
        '
        'CmdExit
        '
        Me.CmdExit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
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
        Me.CmdExit.Location = New System.Drawing.Point(771, 11)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(86, 29)
        Me.CmdExit.TabIndex = 292
        Me.CmdExit.Text = "E&xit"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'DtpToDate
        '
        Me.DtpToDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(439, 144)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(175, 26)
        Me.DtpToDate.TabIndex = 290
        Me.DtpToDate.Visible = False
        '
        'Msf
        '
        Me.Msf.AllowEditing = False
        Me.Msf.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.Msf.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.ForeColor = System.Drawing.Color.Black
        Me.Msf.Location = New System.Drawing.Point(12, 58)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 19
        Me.Msf.Rows.Fixed = 3
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.Msf.Size = New System.Drawing.Size(1229, 492)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 293
        '
        'TxtTagNo
        '
        Me.TxtTagNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTagNo.Location = New System.Drawing.Point(397, 12)
        Me.TxtTagNo.Name = "TxtTagNo"
        Me.TxtTagNo.Size = New System.Drawing.Size(280, 26)
        Me.TxtTagNo.TabIndex = 298
        '
        'ChkPreYear
        '
        Me.ChkPreYear.AutoSize = True
        Me.ChkPreYear.BackColor = System.Drawing.Color.Transparent
        Me.ChkPreYear.ForeColor = System.Drawing.Color.Blue
        Me.ChkPreYear.Location = New System.Drawing.Point(869, 17)
        Me.ChkPreYear.Name = "ChkPreYear"
        Me.ChkPreYear.Size = New System.Drawing.Size(117, 17)
        Me.ChkPreYear.TabIndex = 299
        Me.ChkPreYear.Text = "With Previous Year"
        Me.ChkPreYear.UseVisualStyleBackColor = False
        '
        'FrmTagHistory
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1244, 622)
        Me.Controls.Add(Me.ChkPreYear)
        Me.Controls.Add(Me.TxtTagNo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.Label46)
        Me.Controls.Add(Me.CmdView)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.DtpToDate)
        Me.Controls.Add(Me.Msf)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmTagHistory"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BARCODE HISTORY"
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TxtTagNo As System.Windows.Forms.TextBox
    Friend WithEvents ChkPreYear As System.Windows.Forms.CheckBox
End Class
