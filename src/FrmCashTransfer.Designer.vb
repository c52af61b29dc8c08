<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCashTransfer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCashTransfer))
        Me.cmdView = New System.Windows.Forms.Button()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.cmdExport = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.DtpTranDate = New System.Windows.Forms.DateTimePicker()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CboCashCounter = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.CboToCashCounter = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtAmount = New System.Windows.Forms.TextBox()
        Me.TxtRemarks = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.RadioShow = New System.Windows.Forms.RadioButton()
        Me.RadioModify = New System.Windows.Forms.RadioButton()
        Me.RadioNew = New System.Windows.Forms.RadioButton()
        Me.CboBranch = New System.Windows.Forms.ComboBox()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdView
        '
        Me.cmdView.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdView.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdView.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdView.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdView.ForeColor = System.Drawing.Color.Blue
        Me.cmdView.Image = CType(resources.GetObject("cmdView.Image"), System.Drawing.Image)
        Me.cmdView.Location = New System.Drawing.Point(492, 138)
        Me.cmdView.Name = "cmdView"
        Me.cmdView.Size = New System.Drawing.Size(87, 30)
        Me.cmdView.TabIndex = 292
        Me.cmdView.Text = "Show"
        Me.cmdView.UseVisualStyleBackColor = False
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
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
        Me.cmdExport.Location = New System.Drawing.Point(492, 105)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.Size = New System.Drawing.Size(87, 30)
        Me.cmdExport.TabIndex = 290
        Me.cmdExport.Text = "Export"
        Me.cmdExport.UseVisualStyleBackColor = False
        '
        'cmdDelete
        '
        Me.cmdDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdDelete.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDelete.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDelete.ForeColor = System.Drawing.Color.Blue
        Me.cmdDelete.Image = CType(resources.GetObject("cmdDelete.Image"), System.Drawing.Image)
        Me.cmdDelete.Location = New System.Drawing.Point(492, 6)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(87, 30)
        Me.cmdDelete.TabIndex = 287
        Me.cmdDelete.Text = "Delete"
        Me.cmdDelete.UseVisualStyleBackColor = False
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
        Me.cmdClose.Location = New System.Drawing.Point(492, 171)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(87, 30)
        Me.cmdClose.TabIndex = 289
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSave.Enabled = False
        Me.cmdSave.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSave.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.ForeColor = System.Drawing.Color.Blue
        Me.cmdSave.Image = CType(resources.GetObject("cmdSave.Image"), System.Drawing.Image)
        Me.cmdSave.Location = New System.Drawing.Point(492, 39)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(87, 30)
        Me.cmdSave.TabIndex = 286
        Me.cmdSave.Text = "Save"
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdPrint.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrint.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrint.ForeColor = System.Drawing.Color.Blue
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.cmdPrint.Location = New System.Drawing.Point(492, 72)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(87, 30)
        Me.cmdPrint.TabIndex = 285
        Me.cmdPrint.Text = "Print"
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'Msf
        '
        Me.Msf.ColumnInfo = "4,0,0,0,0,115,Columns:"
        Me.Msf.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.ForeColor = System.Drawing.Color.Black
        Me.Msf.Location = New System.Drawing.Point(6, 4)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.Count = 5
        Me.Msf.Rows.DefaultSize = 23
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.Msf.Size = New System.Drawing.Size(58, 19)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 284
        Me.Msf.Visible = False
        '
        'DtpTranDate
        '
        Me.DtpTranDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpTranDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpTranDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpTranDate.Location = New System.Drawing.Point(329, 130)
        Me.DtpTranDate.Name = "DtpTranDate"
        Me.DtpTranDate.Size = New System.Drawing.Size(157, 26)
        Me.DtpTranDate.TabIndex = 294
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(286, 135)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(37, 16)
        Me.Label8.TabIndex = 293
        Me.Label8.Text = "Date"
        '
        'CboCashCounter
        '
        Me.CboCashCounter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCashCounter.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboCashCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCashCounter.FormattingEnabled = True
        Me.CboCashCounter.Location = New System.Drawing.Point(88, 48)
        Me.CboCashCounter.Name = "CboCashCounter"
        Me.CboCashCounter.Size = New System.Drawing.Size(398, 26)
        Me.CboCashCounter.TabIndex = 296
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(9, 53)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(73, 16)
        Me.Label15.TabIndex = 295
        Me.Label15.Text = "From Cash"
        '
        'CboToCashCounter
        '
        Me.CboToCashCounter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboToCashCounter.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboToCashCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboToCashCounter.FormattingEnabled = True
        Me.CboToCashCounter.Location = New System.Drawing.Point(88, 89)
        Me.CboToCashCounter.Name = "CboToCashCounter"
        Me.CboToCashCounter.Size = New System.Drawing.Size(398, 26)
        Me.CboToCashCounter.TabIndex = 300
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(9, 94)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 16)
        Me.Label2.TabIndex = 299
        Me.Label2.Text = "To Cash"
        '
        'TxtAmount
        '
        Me.TxtAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAmount.Location = New System.Drawing.Point(88, 130)
        Me.TxtAmount.Name = "TxtAmount"
        Me.TxtAmount.Size = New System.Drawing.Size(191, 26)
        Me.TxtAmount.TabIndex = 301
        '
        'TxtRemarks
        '
        Me.TxtRemarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRemarks.Location = New System.Drawing.Point(88, 171)
        Me.TxtRemarks.Name = "TxtRemarks"
        Me.TxtRemarks.Size = New System.Drawing.Size(398, 26)
        Me.TxtRemarks.TabIndex = 302
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(9, 135)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 16)
        Me.Label1.TabIndex = 303
        Me.Label1.Text = "Amount"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(9, 176)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 16)
        Me.Label3.TabIndex = 304
        Me.Label3.Text = "Remarks"
        '
        'RadioShow
        '
        Me.RadioShow.AutoSize = True
        Me.RadioShow.BackColor = System.Drawing.Color.Transparent
        Me.RadioShow.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.RadioShow.ForeColor = System.Drawing.Color.Blue
        Me.RadioShow.Location = New System.Drawing.Point(360, 10)
        Me.RadioShow.Name = "RadioShow"
        Me.RadioShow.Size = New System.Drawing.Size(62, 23)
        Me.RadioShow.TabIndex = 354
        Me.RadioShow.Text = "Show"
        Me.RadioShow.UseVisualStyleBackColor = False
        '
        'RadioModify
        '
        Me.RadioModify.AutoSize = True
        Me.RadioModify.BackColor = System.Drawing.Color.Transparent
        Me.RadioModify.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.RadioModify.ForeColor = System.Drawing.Color.Blue
        Me.RadioModify.Location = New System.Drawing.Point(233, 10)
        Me.RadioModify.Name = "RadioModify"
        Me.RadioModify.Size = New System.Drawing.Size(71, 23)
        Me.RadioModify.TabIndex = 353
        Me.RadioModify.Text = "Modify"
        Me.RadioModify.UseVisualStyleBackColor = False
        '
        'RadioNew
        '
        Me.RadioNew.AutoSize = True
        Me.RadioNew.BackColor = System.Drawing.Color.Transparent
        Me.RadioNew.Checked = True
        Me.RadioNew.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.RadioNew.ForeColor = System.Drawing.Color.Blue
        Me.RadioNew.Location = New System.Drawing.Point(120, 10)
        Me.RadioNew.Name = "RadioNew"
        Me.RadioNew.Size = New System.Drawing.Size(57, 23)
        Me.RadioNew.TabIndex = 352
        Me.RadioNew.TabStop = True
        Me.RadioNew.Text = "&New"
        Me.RadioNew.UseVisualStyleBackColor = False
        '
        'CboBranch
        '
        Me.CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboBranch.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranch.FormattingEnabled = True
        Me.CboBranch.Location = New System.Drawing.Point(172, 91)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(250, 24)
        Me.CboBranch.TabIndex = 355
        Me.CboBranch.Visible = False
        '
        'FrmCashTransfer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(594, 206)
        Me.Controls.Add(Me.Msf)
        Me.Controls.Add(Me.CboBranch)
        Me.Controls.Add(Me.RadioShow)
        Me.Controls.Add(Me.RadioModify)
        Me.Controls.Add(Me.RadioNew)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtRemarks)
        Me.Controls.Add(Me.TxtAmount)
        Me.Controls.Add(Me.CboToCashCounter)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.DtpTranDate)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.CboCashCounter)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.cmdView)
        Me.Controls.Add(Me.cmdExport)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdPrint)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmCashTransfer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CASH TRANSFER"
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdView As System.Windows.Forms.Button
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents cmdExport As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents DtpTranDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents CboCashCounter As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents CboToCashCounter As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtAmount As System.Windows.Forms.TextBox
    Friend WithEvents TxtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents RadioShow As System.Windows.Forms.RadioButton
    Friend WithEvents RadioModify As System.Windows.Forms.RadioButton
    Friend WithEvents RadioNew As System.Windows.Forms.RadioButton
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
End Class
