<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRepairShopReceipt
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtIssueNo As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DtpRecDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents LblIssue As System.Windows.Forms.Label
    Friend WithEvents LstItem As System.Windows.Forms.ListView
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.TxtIssueNo = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.DtpRecDate = New System.Windows.Forms.DateTimePicker
        Me.LblIssue = New System.Windows.Forms.Label
        Me.LstItem = New System.Windows.Forms.ListView
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdExit = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 20)
        Me.Label1.Text = "ISSUE NO"
        '
        'TxtIssueNo
        '
        Me.TxtIssueNo.Location = New System.Drawing.Point(98, 12)
        Me.TxtIssueNo.Name = "TxtIssueNo"
        Me.TxtIssueNo.Size = New System.Drawing.Size(100, 20)
        Me.TxtIssueNo.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(220, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 20)
        Me.Label2.Text = "DATE"
        '
        'DtpRecDate
        '
        Me.DtpRecDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpRecDate.Enabled = False
        Me.DtpRecDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpRecDate.Location = New System.Drawing.Point(276, 12)
        Me.DtpRecDate.Name = "DtpRecDate"
        Me.DtpRecDate.Size = New System.Drawing.Size(110, 20)
        '
        'LblIssue
        '
        Me.LblIssue.Location = New System.Drawing.Point(12, 42)
        Me.LblIssue.Name = "LblIssue"
        Me.LblIssue.Size = New System.Drawing.Size(560, 20)
        '
        'LstItem
        '
        Me.LstItem.FullRowSelect = True
        Me.LstItem.GridLines = True
        Me.LstItem.Location = New System.Drawing.Point(12, 68)
        Me.LstItem.Name = "LstItem"
        Me.LstItem.Size = New System.Drawing.Size(560, 250)
        Me.LstItem.TabIndex = 1
        Me.LstItem.View = System.Windows.Forms.View.Details
        '
        'CmdAdd
        '
        Me.CmdAdd.Location = New System.Drawing.Point(12, 328)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(90, 28)
        Me.CmdAdd.TabIndex = 2
        Me.CmdAdd.Text = "&ADD"
        '
        'CmdSave
        '
        Me.CmdSave.Location = New System.Drawing.Point(110, 328)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(90, 28)
        Me.CmdSave.TabIndex = 3
        Me.CmdSave.Text = "&SAVE"
        '
        'CmdExit
        '
        Me.CmdExit.Location = New System.Drawing.Point(482, 328)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(90, 28)
        Me.CmdExit.TabIndex = 4
        Me.CmdExit.Text = "E&XIT"
        '
        'FrmRepairShopReceipt
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(584, 368)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtIssueNo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.DtpRecDate)
        Me.Controls.Add(Me.LblIssue)
        Me.Controls.Add(Me.LstItem)
        Me.Controls.Add(Me.CmdAdd)
        Me.Controls.Add(Me.CmdSave)
        Me.Controls.Add(Me.CmdExit)
        Me.KeyPreview = True
        Me.Name = "FrmRepairShopReceipt"
        Me.Text = "SHOP REPAIR RECEIPT"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
