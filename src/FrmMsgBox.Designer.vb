<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMsgBox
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMsgBox))
        Me.CmdNo = New System.Windows.Forms.Button
        Me.PanelOK = New System.Windows.Forms.Panel
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdfocus = New System.Windows.Forms.Button
        Me.PanelInpuBox = New System.Windows.Forms.Panel
        Me.CboName = New System.Windows.Forms.ComboBox
        Me.DtpFrDateTime = New System.Windows.Forms.DateTimePicker
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker
        Me.TxtInput = New System.Windows.Forms.TextBox
        Me.cmdlostfocus = New System.Windows.Forms.Button
        Me.CmdYes = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.PanelYesNo = New System.Windows.Forms.Panel
        Me.PanelOK.SuspendLayout()
        Me.PanelInpuBox.SuspendLayout()
        Me.PanelYesNo.SuspendLayout()
        Me.SuspendLayout()
        '
        'CmdNo
        '
        Me.CmdNo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdNo.BackColor = System.Drawing.Color.Transparent
        Me.CmdNo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdNo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdNo.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.CmdNo.FlatAppearance.BorderSize = 0
        Me.CmdNo.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdNo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdNo.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdNo.ForeColor = System.Drawing.Color.Black
        Me.CmdNo.Image = CType(resources.GetObject("CmdNo.Image"), System.Drawing.Image)
        Me.CmdNo.Location = New System.Drawing.Point(248, 0)
        Me.CmdNo.Name = "CmdNo"
        Me.CmdNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdNo.Size = New System.Drawing.Size(115, 41)
        Me.CmdNo.TabIndex = 6
        Me.CmdNo.Text = "&No"
        Me.CmdNo.UseVisualStyleBackColor = False
        '
        'PanelOK
        '
        Me.PanelOK.BackColor = System.Drawing.Color.Transparent
        Me.PanelOK.Controls.Add(Me.cmdOk)
        Me.PanelOK.Location = New System.Drawing.Point(-1, 52)
        Me.PanelOK.Name = "PanelOK"
        Me.PanelOK.Size = New System.Drawing.Size(495, 45)
        Me.PanelOK.TabIndex = 191
        Me.PanelOK.Visible = False
        '
        'cmdOk
        '
        Me.cmdOk.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdOk.BackColor = System.Drawing.Color.Transparent
        Me.cmdOk.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdOk.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdOk.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.cmdOk.FlatAppearance.BorderSize = 0
        Me.cmdOk.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOk.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOk.ForeColor = System.Drawing.Color.Black
        Me.cmdOk.Image = CType(resources.GetObject("cmdOk.Image"), System.Drawing.Image)
        Me.cmdOk.Location = New System.Drawing.Point(186, 1)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOk.Size = New System.Drawing.Size(115, 41)
        Me.cmdOk.TabIndex = 4
        Me.cmdOk.Text = "&OK"
        Me.cmdOk.UseVisualStyleBackColor = False
        '
        'cmdfocus
        '
        Me.cmdfocus.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdfocus.AutoEllipsis = True
        Me.cmdfocus.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdfocus.BackColor = System.Drawing.Color.Transparent
        Me.cmdfocus.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdfocus.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdfocus.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.cmdfocus.FlatAppearance.BorderSize = 0
        Me.cmdfocus.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdfocus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdfocus.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.cmdfocus.ForeColor = System.Drawing.Color.Red
        Me.cmdfocus.Image = My.Resources.Resources._21
        Me.cmdfocus.Location = New System.Drawing.Point(307, -5)
        Me.cmdfocus.Name = "cmdfocus"
        Me.cmdfocus.Padding = New System.Windows.Forms.Padding(0, 0, 14, 9)
        Me.cmdfocus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdfocus.Size = New System.Drawing.Size(137, 60)
        Me.cmdfocus.TabIndex = 189
        Me.cmdfocus.Text = "E&xit"
        Me.cmdfocus.UseVisualStyleBackColor = False
        Me.cmdfocus.Visible = False
        '
        'PanelInpuBox
        '
        Me.PanelInpuBox.BackColor = System.Drawing.Color.Transparent
        Me.PanelInpuBox.Controls.Add(Me.CboName)
        Me.PanelInpuBox.Controls.Add(Me.DtpFrDateTime)
        Me.PanelInpuBox.Controls.Add(Me.DtpFrDate)
        Me.PanelInpuBox.Controls.Add(Me.cmdfocus)
        Me.PanelInpuBox.Controls.Add(Me.TxtInput)
        Me.PanelInpuBox.Location = New System.Drawing.Point(-1, 1)
        Me.PanelInpuBox.Name = "PanelInpuBox"
        Me.PanelInpuBox.Size = New System.Drawing.Size(495, 45)
        Me.PanelInpuBox.TabIndex = 192
        Me.PanelInpuBox.Visible = False
        '
        'CboName
        '
        Me.CboName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboName.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboName.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold)
        Me.CboName.FormattingEnabled = True
        Me.CboName.Location = New System.Drawing.Point(8, 9)
        Me.CboName.Name = "CboName"
        Me.CboName.Size = New System.Drawing.Size(479, 28)
        Me.CboName.TabIndex = 192
        Me.CboName.Visible = False
        '
        'DtpFrDateTime
        '
        Me.DtpFrDateTime.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DtpFrDateTime.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DtpFrDateTime.CustomFormat = "dd/MMM/yyyy hh : mm tt"
        Me.DtpFrDateTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDateTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDateTime.Location = New System.Drawing.Point(159, 8)
        Me.DtpFrDateTime.Name = "DtpFrDateTime"
        Me.DtpFrDateTime.Size = New System.Drawing.Size(242, 29)
        Me.DtpFrDateTime.TabIndex = 191
        Me.DtpFrDateTime.Visible = False
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DtpFrDate.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(156, 9)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(164, 29)
        Me.DtpFrDate.TabIndex = 190
        '
        'TxtInput
        '
        Me.TxtInput.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtInput.Location = New System.Drawing.Point(8, 9)
        Me.TxtInput.Name = "TxtInput"
        Me.TxtInput.Size = New System.Drawing.Size(479, 29)
        Me.TxtInput.TabIndex = 2
        '
        'cmdlostfocus
        '
        Me.cmdlostfocus.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdlostfocus.AutoEllipsis = True
        Me.cmdlostfocus.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdlostfocus.BackColor = System.Drawing.Color.Transparent
        Me.cmdlostfocus.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdlostfocus.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdlostfocus.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.cmdlostfocus.FlatAppearance.BorderSize = 0
        Me.cmdlostfocus.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdlostfocus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdlostfocus.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.cmdlostfocus.ForeColor = System.Drawing.Color.Red
        Me.cmdlostfocus.Image = My.Resources.Resources._22
        Me.cmdlostfocus.Location = New System.Drawing.Point(12, 15)
        Me.cmdlostfocus.Name = "cmdlostfocus"
        Me.cmdlostfocus.Padding = New System.Windows.Forms.Padding(0, 0, 14, 9)
        Me.cmdlostfocus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdlostfocus.Size = New System.Drawing.Size(143, 73)
        Me.cmdlostfocus.TabIndex = 193
        Me.cmdlostfocus.Text = "E&xit"
        Me.cmdlostfocus.UseVisualStyleBackColor = False
        Me.cmdlostfocus.Visible = False
        '
        'CmdYes
        '
        Me.CmdYes.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdYes.BackColor = System.Drawing.Color.Transparent
        Me.CmdYes.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdYes.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdYes.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.CmdYes.FlatAppearance.BorderSize = 0
        Me.CmdYes.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdYes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdYes.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdYes.ForeColor = System.Drawing.Color.Black
        Me.CmdYes.Image = CType(resources.GetObject("CmdYes.Image"), System.Drawing.Image)
        Me.CmdYes.Location = New System.Drawing.Point(126, 0)
        Me.CmdYes.Name = "CmdYes"
        Me.CmdYes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdYes.Size = New System.Drawing.Size(115, 41)
        Me.CmdYes.TabIndex = 5
        Me.CmdYes.Text = "&Yes"
        Me.CmdYes.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(2, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(483, 96)
        Me.Label1.TabIndex = 190
        Me.Label1.Text = "123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678sk"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanelYesNo
        '
        Me.PanelYesNo.BackColor = System.Drawing.Color.Transparent
        Me.PanelYesNo.Controls.Add(Me.CmdNo)
        Me.PanelYesNo.Controls.Add(Me.CmdYes)
        Me.PanelYesNo.Location = New System.Drawing.Point(-3, 104)
        Me.PanelYesNo.Name = "PanelYesNo"
        Me.PanelYesNo.Size = New System.Drawing.Size(495, 45)
        Me.PanelYesNo.TabIndex = 189
        Me.PanelYesNo.Visible = False
        '
        'FrmMsgBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(491, 151)
        Me.Controls.Add(Me.cmdlostfocus)
        Me.Controls.Add(Me.PanelOK)
        Me.Controls.Add(Me.PanelInpuBox)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PanelYesNo)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmMsgBox"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MESSAGE BOX"
        Me.PanelOK.ResumeLayout(False)
        Me.PanelInpuBox.ResumeLayout(False)
        Me.PanelInpuBox.PerformLayout()
        Me.PanelYesNo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents CmdNo As System.Windows.Forms.Button
    Friend WithEvents PanelOK As System.Windows.Forms.Panel
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents cmdfocus As System.Windows.Forms.Button
    Friend WithEvents PanelInpuBox As System.Windows.Forms.Panel
    Friend WithEvents TxtInput As System.Windows.Forms.TextBox
    Public WithEvents cmdlostfocus As System.Windows.Forms.Button
    Public WithEvents CmdYes As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PanelYesNo As System.Windows.Forms.Panel
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpFrDateTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents CboName As System.Windows.Forms.ComboBox
End Class
