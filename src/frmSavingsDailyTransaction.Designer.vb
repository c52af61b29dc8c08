' The designer layout of the savings daily transaction report, laid out like the sibling report
' FrmSavingsClosed (scheme and branch lists at the top, the report grid below them, the dates,
' options and buttons along the bottom).
Partial Public Class frmSavingsDailyTransaction

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.CboScheme = New System.Windows.Forms.ListView
        Me.CboBranch = New System.Windows.Forms.ListView
        Me.MsfReport = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.LblTrans = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker
        Me.Label4 = New System.Windows.Forms.Label
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker
        Me.Label1 = New System.Windows.Forms.Label
        Me.DtpCalcDate = New System.Windows.Forms.DateTimePicker
        Me.ChkDetails = New System.Windows.Forms.CheckBox
        Me.chkWeight = New System.Windows.Forms.CheckBox
        Me.ChkBranchSavingsOnly = New System.Windows.Forms.CheckBox
        Me.ChkNewSavingsOnly = New System.Windows.Forms.CheckBox
        Me.ChkJoinDate = New System.Windows.Forms.CheckBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.ChkPending = New System.Windows.Forms.CheckBox
        Me.RadioALL = New System.Windows.Forms.RadioButton
        Me.RadioFinishedInstallment = New System.Windows.Forms.RadioButton
        Me.RadioWOFinishedInstallment = New System.Windows.Forms.RadioButton
        Me.CboAgentStaff = New System.Windows.Forms.ComboBox
        Me.CmbAgent = New System.Windows.Forms.ComboBox
        Me.CmdOk = New System.Windows.Forms.Button
        Me.CmdExit = New System.Windows.Forms.Button
        Me.FrameMain = New System.Windows.Forms.Panel
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.LblUserName = New System.Windows.Forms.Label
        Me.LblDateTime = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SKPrint = New System.Drawing.Printing.PrintDocument
        Me.SKPrintDialog = New System.Windows.Forms.PrintDialog
        CType(Me.MsfReport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.FrameMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'CboScheme
        '
        Me.CboScheme.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboScheme.CheckBoxes = True
        Me.CboScheme.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboScheme.ForeColor = System.Drawing.Color.Blue
        Me.CboScheme.FullRowSelect = True
        Me.CboScheme.GridLines = True
        Me.CboScheme.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.CboScheme.Location = New System.Drawing.Point(10, 32)
        Me.CboScheme.Name = "CboScheme"
        Me.CboScheme.Size = New System.Drawing.Size(497, 100)
        Me.CboScheme.TabIndex = 0
        Me.CboScheme.UseCompatibleStateImageBehavior = False
        Me.CboScheme.View = System.Windows.Forms.View.Details
        '
        'CboBranch
        '
        Me.CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch.CheckBoxes = True
        Me.CboBranch.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranch.ForeColor = System.Drawing.Color.Blue
        Me.CboBranch.FullRowSelect = True
        Me.CboBranch.GridLines = True
        Me.CboBranch.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.CboBranch.Location = New System.Drawing.Point(512, 32)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(497, 100)
        Me.CboBranch.TabIndex = 1
        Me.CboBranch.UseCompatibleStateImageBehavior = False
        Me.CboBranch.View = System.Windows.Forms.View.Details
        '
        'MsfReport
        '
        Me.MsfReport.AllowEditing = False
        Me.MsfReport.BackColor = System.Drawing.Color.White
        Me.MsfReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfReport.Location = New System.Drawing.Point(10, 138)
        Me.MsfReport.Name = "MsfReport"
        Me.MsfReport.Rows.DefaultSize = 19
        Me.MsfReport.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfReport.Size = New System.Drawing.Size(999, 350)
        Me.MsfReport.TabIndex = 20
        '
        'LblTrans
        '
        Me.LblTrans.BackColor = System.Drawing.Color.Transparent
        Me.LblTrans.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTrans.ForeColor = System.Drawing.Color.Blue
        Me.LblTrans.Location = New System.Drawing.Point(10, 6)
        Me.LblTrans.Name = "LblTrans"
        Me.LblTrans.Size = New System.Drawing.Size(999, 22)
        Me.LblTrans.Text = "SAVINGS DAILY TRANSACTION"
        Me.LblTrans.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(12, 500)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "FROM DATE"
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(88, 495)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(123, 24)
        Me.DtpFrDate.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(217, 500)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "TO DATE"
        '
        'DtpToDate
        '
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(277, 495)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(122, 24)
        Me.DtpToDate.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(405, 500)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "CALC DATE"
        '
        'DtpCalcDate
        '
        Me.DtpCalcDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpCalcDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpCalcDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpCalcDate.Location = New System.Drawing.Point(475, 495)
        Me.DtpCalcDate.Name = "DtpCalcDate"
        Me.DtpCalcDate.Size = New System.Drawing.Size(122, 24)
        Me.DtpCalcDate.TabIndex = 4
        '
        'ChkDetails
        '
        Me.ChkDetails.AutoSize = True
        Me.ChkDetails.BackColor = System.Drawing.Color.Transparent
        Me.ChkDetails.ForeColor = System.Drawing.Color.Blue
        Me.ChkDetails.Location = New System.Drawing.Point(12, 530)
        Me.ChkDetails.Name = "ChkDetails"
        Me.ChkDetails.TabIndex = 5
        Me.ChkDetails.Text = "Details"
        Me.ChkDetails.UseVisualStyleBackColor = False
        '
        'chkWeight
        '
        Me.chkWeight.AutoSize = True
        Me.chkWeight.BackColor = System.Drawing.Color.Transparent
        Me.chkWeight.ForeColor = System.Drawing.Color.Blue
        Me.chkWeight.Location = New System.Drawing.Point(100, 530)
        Me.chkWeight.Name = "chkWeight"
        Me.chkWeight.TabIndex = 6
        Me.chkWeight.Text = "Weight"
        Me.chkWeight.UseVisualStyleBackColor = False
        '
        'ChkBranchSavingsOnly
        '
        Me.ChkBranchSavingsOnly.AutoSize = True
        Me.ChkBranchSavingsOnly.BackColor = System.Drawing.Color.Transparent
        Me.ChkBranchSavingsOnly.ForeColor = System.Drawing.Color.Blue
        Me.ChkBranchSavingsOnly.Location = New System.Drawing.Point(190, 530)
        Me.ChkBranchSavingsOnly.Name = "ChkBranchSavingsOnly"
        Me.ChkBranchSavingsOnly.TabIndex = 7
        Me.ChkBranchSavingsOnly.Text = "Branch Savings Only"
        Me.ChkBranchSavingsOnly.UseVisualStyleBackColor = False
        '
        'ChkNewSavingsOnly
        '
        Me.ChkNewSavingsOnly.AutoSize = True
        Me.ChkNewSavingsOnly.BackColor = System.Drawing.Color.Transparent
        Me.ChkNewSavingsOnly.ForeColor = System.Drawing.Color.Blue
        Me.ChkNewSavingsOnly.Location = New System.Drawing.Point(340, 530)
        Me.ChkNewSavingsOnly.Name = "ChkNewSavingsOnly"
        Me.ChkNewSavingsOnly.TabIndex = 8
        Me.ChkNewSavingsOnly.Text = "New Savings Only"
        Me.ChkNewSavingsOnly.UseVisualStyleBackColor = False
        '
        'ChkJoinDate
        '
        Me.ChkJoinDate.AutoSize = True
        Me.ChkJoinDate.BackColor = System.Drawing.Color.Transparent
        Me.ChkJoinDate.ForeColor = System.Drawing.Color.Blue
        Me.ChkJoinDate.Location = New System.Drawing.Point(475, 530)
        Me.ChkJoinDate.Name = "ChkJoinDate"
        Me.ChkJoinDate.TabIndex = 9
        Me.ChkJoinDate.Text = "Join Date"
        Me.ChkJoinDate.UseVisualStyleBackColor = False
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox1.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox1.Location = New System.Drawing.Point(12, 556)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.TabIndex = 10
        Me.CheckBox1.Text = "Amount Wise"
        Me.CheckBox1.UseVisualStyleBackColor = False
        '
        'CboAgentStaff
        '
        Me.CboAgentStaff.Location = New System.Drawing.Point(340, 553)
        Me.CboAgentStaff.Name = "CboAgentStaff"
        Me.CboAgentStaff.Size = New System.Drawing.Size(100, 21)
        Me.CboAgentStaff.TabIndex = 11
        Me.CboAgentStaff.Visible = False
        '
        'CmbAgent
        '
        Me.CmbAgent.Location = New System.Drawing.Point(445, 553)
        Me.CmbAgent.Name = "CmbAgent"
        Me.CmbAgent.Size = New System.Drawing.Size(250, 21)
        Me.CmbAgent.TabIndex = 12
        Me.CmbAgent.Visible = False
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.Controls.Add(Me.ChkPending)
        Me.GroupBox4.Controls.Add(Me.RadioALL)
        Me.GroupBox4.Controls.Add(Me.RadioFinishedInstallment)
        Me.GroupBox4.Controls.Add(Me.RadioWOFinishedInstallment)
        Me.GroupBox4.Location = New System.Drawing.Point(610, 492)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(270, 60)
        Me.GroupBox4.TabIndex = 13
        Me.GroupBox4.TabStop = False
        '
        'ChkPending
        '
        Me.ChkPending.AutoSize = True
        Me.ChkPending.Location = New System.Drawing.Point(6, 12)
        Me.ChkPending.Name = "ChkPending"
        Me.ChkPending.Text = "Pending"
        '
        'RadioALL
        '
        Me.RadioALL.AutoSize = True
        Me.RadioALL.Checked = True
        Me.RadioALL.Location = New System.Drawing.Point(6, 36)
        Me.RadioALL.Name = "RadioALL"
        Me.RadioALL.TabStop = True
        Me.RadioALL.Text = "All"
        '
        'RadioFinishedInstallment
        '
        Me.RadioFinishedInstallment.AutoSize = True
        Me.RadioFinishedInstallment.Location = New System.Drawing.Point(50, 36)
        Me.RadioFinishedInstallment.Name = "RadioFinishedInstallment"
        Me.RadioFinishedInstallment.Text = "Finished"
        '
        'RadioWOFinishedInstallment
        '
        Me.RadioWOFinishedInstallment.AutoSize = True
        Me.RadioWOFinishedInstallment.Location = New System.Drawing.Point(140, 36)
        Me.RadioWOFinishedInstallment.Name = "RadioWOFinishedInstallment"
        Me.RadioWOFinishedInstallment.Text = "W/O Finished"
        '
        'CmdOk
        '
        Me.CmdOk.BackColor = System.Drawing.Color.Transparent
        Me.CmdOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdOk.ForeColor = System.Drawing.Color.Blue
        Me.CmdOk.Location = New System.Drawing.Point(884, 560)
        Me.CmdOk.Name = "CmdOk"
        Me.CmdOk.Size = New System.Drawing.Size(61, 27)
        Me.CmdOk.TabIndex = 14
        Me.CmdOk.Text = "&Run"
        Me.CmdOk.UseVisualStyleBackColor = False
        '
        'CmdExit
        '
        Me.CmdExit.BackColor = System.Drawing.Color.Transparent
        Me.CmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdExit.ForeColor = System.Drawing.Color.Blue
        Me.CmdExit.Location = New System.Drawing.Point(948, 560)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(61, 27)
        Me.CmdExit.TabIndex = 15
        Me.CmdExit.Text = "E&xit"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'FrameMain (the user and clock strip)
        '
        Me.FrameMain.BackColor = System.Drawing.Color.Transparent
        Me.FrameMain.Controls.Add(Me.Label12)
        Me.FrameMain.Controls.Add(Me.LblUserName)
        Me.FrameMain.Controls.Add(Me.Label13)
        Me.FrameMain.Controls.Add(Me.LblDateTime)
        Me.FrameMain.Location = New System.Drawing.Point(10, 590)
        Me.FrameMain.Name = "FrameMain"
        Me.FrameMain.Size = New System.Drawing.Size(999, 24)
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(0, 5)
        Me.Label12.Name = "Label12"
        Me.Label12.Text = "USER :"
        Me.LblUserName.Location = New System.Drawing.Point(50, 5)
        Me.LblUserName.Name = "LblUserName"
        Me.LblUserName.Size = New System.Drawing.Size(200, 15)
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(700, 5)
        Me.Label13.Name = "Label13"
        Me.Label13.Text = "DATE :"
        Me.LblDateTime.Location = New System.Drawing.Point(750, 5)
        Me.LblDateTime.Name = "LblDateTime"
        Me.LblDateTime.Size = New System.Drawing.Size(240, 15)
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'SKPrintDialog
        '
        Me.SKPrintDialog.Document = Me.SKPrint
        '
        'frmSavingsDailyTransaction
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1020, 622)
        Me.Controls.Add(Me.LblTrans)
        Me.Controls.Add(Me.CboScheme)
        Me.Controls.Add(Me.CboBranch)
        Me.Controls.Add(Me.MsfReport)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.DtpFrDate)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.DtpToDate)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DtpCalcDate)
        Me.Controls.Add(Me.ChkDetails)
        Me.Controls.Add(Me.chkWeight)
        Me.Controls.Add(Me.ChkBranchSavingsOnly)
        Me.Controls.Add(Me.ChkNewSavingsOnly)
        Me.Controls.Add(Me.ChkJoinDate)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.CboAgentStaff)
        Me.Controls.Add(Me.CmbAgent)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.CmdOk)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.FrameMain)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmSavingsDailyTransaction"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SAVINGS DAILY TRANSACTION"
        CType(Me.MsfReport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.FrameMain.ResumeLayout(False)
        Me.FrameMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
