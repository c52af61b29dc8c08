<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmUserAuthentication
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmUserAuthentication))
        Me.ProductList = New System.Windows.Forms.TreeView()
        Me.cmdCollapse = New System.Windows.Forms.Button()
        Me.cmdExpand = New System.Windows.Forms.Button()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.cmdRefresh = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdModify = New System.Windows.Forms.Button()
        Me.cmdExport = New System.Windows.Forms.Button()
        Me.cmdPeint = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblUserCode = New System.Windows.Forms.Label()
        Me.cmdPwdClear = New System.Windows.Forms.Button()
        Me.lblUserName = New System.Windows.Forms.Label()
        Me.TxtOper_Pass = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmdOperLogRelease = New System.Windows.Forms.Button()
        Me.CmdCopyUser = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Cbocopyuser = New System.Windows.Forms.ComboBox()
        Me.CmdGenerate = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CboOperator = New System.Windows.Forms.ComboBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ProductList
        '
        Me.ProductList.CheckBoxes = True
        Me.ProductList.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProductList.Location = New System.Drawing.Point(430, 41)
        Me.ProductList.Name = "ProductList"
        Me.ProductList.Size = New System.Drawing.Size(811, 528)
        Me.ProductList.TabIndex = 1
        '
        'cmdCollapse
        '
        Me.cmdCollapse.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdCollapse.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdCollapse.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdCollapse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCollapse.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCollapse.ForeColor = System.Drawing.Color.Blue
        Me.cmdCollapse.Image = CType(resources.GetObject("cmdCollapse.Image"), System.Drawing.Image)
        Me.cmdCollapse.Location = New System.Drawing.Point(174, 5)
        Me.cmdCollapse.Name = "cmdCollapse"
        Me.cmdCollapse.Size = New System.Drawing.Size(85, 30)
        Me.cmdCollapse.TabIndex = 29
        Me.cmdCollapse.Text = "Collapse"
        Me.cmdCollapse.UseVisualStyleBackColor = False
        '
        'cmdExpand
        '
        Me.cmdExpand.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdExpand.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdExpand.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdExpand.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExpand.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExpand.ForeColor = System.Drawing.Color.Blue
        Me.cmdExpand.Image = CType(resources.GetObject("cmdExpand.Image"), System.Drawing.Image)
        Me.cmdExpand.Location = New System.Drawing.Point(89, 5)
        Me.cmdExpand.Name = "cmdExpand"
        Me.cmdExpand.Size = New System.Drawing.Size(84, 30)
        Me.cmdExpand.TabIndex = 28
        Me.cmdExpand.Text = "Expand"
        Me.cmdExpand.UseVisualStyleBackColor = False
        '
        'cmdAdd
        '
        Me.cmdAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdAdd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdAdd.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAdd.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAdd.ForeColor = System.Drawing.Color.Blue
        Me.cmdAdd.Image = CType(resources.GetObject("cmdAdd.Image"), System.Drawing.Image)
        Me.cmdAdd.Location = New System.Drawing.Point(260, 5)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(84, 30)
        Me.cmdAdd.TabIndex = 25
        Me.cmdAdd.Text = "Add"
        Me.cmdAdd.UseVisualStyleBackColor = False
        '
        'cmdRefresh
        '
        Me.cmdRefresh.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdRefresh.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdRefresh.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRefresh.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRefresh.ForeColor = System.Drawing.Color.Blue
        Me.cmdRefresh.Image = CType(resources.GetObject("cmdRefresh.Image"), System.Drawing.Image)
        Me.cmdRefresh.Location = New System.Drawing.Point(4, 5)
        Me.cmdRefresh.Name = "cmdRefresh"
        Me.cmdRefresh.Size = New System.Drawing.Size(84, 30)
        Me.cmdRefresh.TabIndex = 26
        Me.cmdRefresh.Text = "Refresh"
        Me.cmdRefresh.UseVisualStyleBackColor = False
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdClose.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdClose.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.ForeColor = System.Drawing.Color.Blue
        Me.cmdClose.Image = CType(resources.GetObject("cmdClose.Image"), System.Drawing.Image)
        Me.cmdClose.Location = New System.Drawing.Point(600, 5)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(84, 30)
        Me.cmdClose.TabIndex = 27
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'cmdModify
        '
        Me.cmdModify.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdModify.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdModify.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdModify.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdModify.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdModify.ForeColor = System.Drawing.Color.Blue
        Me.cmdModify.Image = CType(resources.GetObject("cmdModify.Image"), System.Drawing.Image)
        Me.cmdModify.Location = New System.Drawing.Point(345, 5)
        Me.cmdModify.Name = "cmdModify"
        Me.cmdModify.Size = New System.Drawing.Size(84, 30)
        Me.cmdModify.TabIndex = 24
        Me.cmdModify.Text = "Modify"
        Me.cmdModify.UseVisualStyleBackColor = False
        '
        'cmdExport
        '
        Me.cmdExport.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdExport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdExport.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdExport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExport.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExport.ForeColor = System.Drawing.Color.Blue
        Me.cmdExport.Image = CType(resources.GetObject("cmdExport.Image"), System.Drawing.Image)
        Me.cmdExport.Location = New System.Drawing.Point(515, 5)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.Size = New System.Drawing.Size(84, 30)
        Me.cmdExport.TabIndex = 23
        Me.cmdExport.Text = "Export"
        Me.cmdExport.UseVisualStyleBackColor = False
        '
        'cmdPeint
        '
        Me.cmdPeint.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdPeint.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdPeint.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdPeint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPeint.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPeint.ForeColor = System.Drawing.Color.Blue
        Me.cmdPeint.Image = CType(resources.GetObject("cmdPeint.Image"), System.Drawing.Image)
        Me.cmdPeint.Location = New System.Drawing.Point(430, 5)
        Me.cmdPeint.Name = "cmdPeint"
        Me.cmdPeint.Size = New System.Drawing.Size(84, 30)
        Me.cmdPeint.TabIndex = 22
        Me.cmdPeint.Text = "Print"
        Me.cmdPeint.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.GroupBox1.Controls.Add(Me.lblUserCode)
        Me.GroupBox1.Controls.Add(Me.cmdPwdClear)
        Me.GroupBox1.Controls.Add(Me.lblUserName)
        Me.GroupBox1.Controls.Add(Me.TxtOper_Pass)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Location = New System.Drawing.Point(690, -2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(601, 36)
        Me.GroupBox1.TabIndex = 169
        Me.GroupBox1.TabStop = False
        '
        'lblUserCode
        '
        Me.lblUserCode.BackColor = System.Drawing.Color.Transparent
        Me.lblUserCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserCode.ForeColor = System.Drawing.Color.Blue
        Me.lblUserCode.Location = New System.Drawing.Point(492, 10)
        Me.lblUserCode.Name = "lblUserCode"
        Me.lblUserCode.Size = New System.Drawing.Size(52, 21)
        Me.lblUserCode.TabIndex = 161
        Me.lblUserCode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdPwdClear
        '
        Me.cmdPwdClear.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPwdClear.AutoEllipsis = True
        Me.cmdPwdClear.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdPwdClear.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPwdClear.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdPwdClear.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdPwdClear.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdPwdClear.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdPwdClear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPwdClear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPwdClear.ForeColor = System.Drawing.Color.Blue
        Me.cmdPwdClear.Image = CType(resources.GetObject("cmdPwdClear.Image"), System.Drawing.Image)
        Me.cmdPwdClear.Location = New System.Drawing.Point(179, 8)
        Me.cmdPwdClear.Name = "cmdPwdClear"
        Me.cmdPwdClear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPwdClear.Size = New System.Drawing.Size(53, 24)
        Me.cmdPwdClear.TabIndex = 158
        Me.cmdPwdClear.Text = "CLEAR"
        Me.cmdPwdClear.UseVisualStyleBackColor = False
        '
        'lblUserName
        '
        Me.lblUserName.BackColor = System.Drawing.Color.Transparent
        Me.lblUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserName.ForeColor = System.Drawing.Color.Blue
        Me.lblUserName.Location = New System.Drawing.Point(235, 10)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(254, 21)
        Me.lblUserName.TabIndex = 160
        Me.lblUserName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxtOper_Pass
        '
        Me.TxtOper_Pass.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOper_Pass.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOper_Pass.Location = New System.Drawing.Point(72, 10)
        Me.TxtOper_Pass.Name = "TxtOper_Pass"
        Me.TxtOper_Pass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(43)
        Me.TxtOper_Pass.Size = New System.Drawing.Size(105, 20)
        Me.TxtOper_Pass.TabIndex = 159
        Me.TxtOper_Pass.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(1, 13)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(70, 13)
        Me.Label5.TabIndex = 157
        Me.Label5.Text = "PASSWORD"
        '
        'cmdOperLogRelease
        '
        Me.cmdOperLogRelease.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOperLogRelease.AutoEllipsis = True
        Me.cmdOperLogRelease.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdOperLogRelease.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdOperLogRelease.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdOperLogRelease.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdOperLogRelease.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOperLogRelease.ForeColor = System.Drawing.Color.Blue
        Me.cmdOperLogRelease.Image = Global.OBVITO.My.Resources.Resources.GodLostFocusButtonNew
        Me.cmdOperLogRelease.Location = New System.Drawing.Point(106, 174)
        Me.cmdOperLogRelease.Name = "cmdOperLogRelease"
        Me.cmdOperLogRelease.Size = New System.Drawing.Size(91, 24)
        Me.cmdOperLogRelease.TabIndex = 176
        Me.cmdOperLogRelease.Text = "LOG RELEASE"
        Me.cmdOperLogRelease.UseVisualStyleBackColor = False
        '
        'CmdCopyUser
        '
        Me.CmdCopyUser.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdCopyUser.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdCopyUser.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdCopyUser.ForeColor = System.Drawing.Color.Blue
        Me.CmdCopyUser.Image = CType(resources.GetObject("CmdCopyUser.Image"), System.Drawing.Image)
        Me.CmdCopyUser.Location = New System.Drawing.Point(295, 174)
        Me.CmdCopyUser.Name = "CmdCopyUser"
        Me.CmdCopyUser.Size = New System.Drawing.Size(91, 24)
        Me.CmdCopyUser.TabIndex = 175
        Me.CmdCopyUser.Text = "USER COPY"
        Me.CmdCopyUser.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(2, 110)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(70, 13)
        Me.Label6.TabIndex = 174
        Me.Label6.Text = "COPY FROM"
        '
        'Cbocopyuser
        '
        Me.Cbocopyuser.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Cbocopyuser.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cbocopyuser.FormattingEnabled = True
        Me.Cbocopyuser.Location = New System.Drawing.Point(73, 105)
        Me.Cbocopyuser.Name = "Cbocopyuser"
        Me.Cbocopyuser.Size = New System.Drawing.Size(356, 23)
        Me.Cbocopyuser.TabIndex = 173
        '
        'CmdGenerate
        '
        Me.CmdGenerate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdGenerate.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdGenerate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdGenerate.ForeColor = System.Drawing.Color.Blue
        Me.CmdGenerate.Image = CType(resources.GetObject("CmdGenerate.Image"), System.Drawing.Image)
        Me.CmdGenerate.Location = New System.Drawing.Point(201, 174)
        Me.CmdGenerate.Name = "CmdGenerate"
        Me.CmdGenerate.Size = New System.Drawing.Size(91, 24)
        Me.CmdGenerate.TabIndex = 172
        Me.CmdGenerate.Text = "GENERATE"
        Me.CmdGenerate.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(2, 46)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 13)
        Me.Label1.TabIndex = 171
        Me.Label1.Text = "USER"
        '
        'CboOperator
        '
        Me.CboOperator.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboOperator.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboOperator.FormattingEnabled = True
        Me.CboOperator.Location = New System.Drawing.Point(73, 41)
        Me.CboOperator.Name = "CboOperator"
        Me.CboOperator.Size = New System.Drawing.Size(356, 23)
        Me.CboOperator.TabIndex = 170
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(73, 217)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(351, 20)
        Me.TextBox1.TabIndex = 177
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(73, 243)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(351, 20)
        Me.TextBox2.TabIndex = 178
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(73, 269)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(351, 20)
        Me.TextBox3.TabIndex = 179
        '
        'FrmUserAuthentication
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.OBVITO.My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1244, 622)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.cmdOperLogRelease)
        Me.Controls.Add(Me.CmdCopyUser)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Cbocopyuser)
        Me.Controls.Add(Me.CmdGenerate)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CboOperator)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdCollapse)
        Me.Controls.Add(Me.cmdExpand)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.cmdRefresh)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdModify)
        Me.Controls.Add(Me.cmdExport)
        Me.Controls.Add(Me.cmdPeint)
        Me.Controls.Add(Me.ProductList)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmUserAuthentication"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "USER AUTHENTICATION"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ProductList As System.Windows.Forms.TreeView
    Friend WithEvents cmdCollapse As System.Windows.Forms.Button
    Friend WithEvents cmdExpand As System.Windows.Forms.Button
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents cmdRefresh As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdModify As System.Windows.Forms.Button
    Friend WithEvents cmdExport As System.Windows.Forms.Button
    Friend WithEvents cmdPeint As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblUserCode As System.Windows.Forms.Label
    Public WithEvents cmdPwdClear As System.Windows.Forms.Button
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents TxtOper_Pass As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents cmdOperLogRelease As System.Windows.Forms.Button
    Friend WithEvents CmdCopyUser As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Cbocopyuser As System.Windows.Forms.ComboBox
    Friend WithEvents CmdGenerate As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CboOperator As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
End Class
