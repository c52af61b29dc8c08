' The layout of the branch issue screen (FrmJewelleryBranchSendTaged).
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmJewelleryBranchSendTaged
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CboToBranch As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DtpDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents CmdView As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LblTotal As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.CboBranch = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.CboToBranch = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.DtpDate = New System.Windows.Forms.DateTimePicker
        Me.CmdView = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdExit = New System.Windows.Forms.Button
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.LblTotal = New System.Windows.Forms.Label
        Me.SuspendLayout()
        Me.Label1.Location = New System.Drawing.Point(10, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "From Branch"
        Me.Controls.Add(Me.Label1)
        Me.CboBranch.Location = New System.Drawing.Point(95, 10)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(200, 21)
        Me.CboBranch.TabIndex = 1
        Me.Controls.Add(Me.CboBranch)
        Me.Label2.Location = New System.Drawing.Point(310, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 18)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "To Branch"
        Me.Controls.Add(Me.Label2)
        Me.CboToBranch.Location = New System.Drawing.Point(385, 10)
        Me.CboToBranch.Name = "CboToBranch"
        Me.CboToBranch.Size = New System.Drawing.Size(200, 21)
        Me.CboToBranch.TabIndex = 3
        Me.Controls.Add(Me.CboToBranch)
        Me.Label3.Location = New System.Drawing.Point(600, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 18)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Date"
        Me.Controls.Add(Me.Label3)
        Me.DtpDate.Location = New System.Drawing.Point(645, 10)
        Me.DtpDate.Name = "DtpDate"
        Me.DtpDate.Size = New System.Drawing.Size(110, 21)
        Me.DtpDate.TabIndex = 5
        Me.Controls.Add(Me.DtpDate)
        Me.CmdView.Location = New System.Drawing.Point(770, 7)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.Size = New System.Drawing.Size(80, 27)
        Me.CmdView.TabIndex = 6
        Me.CmdView.Text = "&View"
        Me.Controls.Add(Me.CmdView)
        Me.CmdSave.Location = New System.Drawing.Point(855, 7)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(80, 27)
        Me.CmdSave.TabIndex = 7
        Me.CmdSave.Text = "&Send"
        Me.Controls.Add(Me.CmdSave)
        Me.CmdExit.Location = New System.Drawing.Point(940, 7)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(60, 27)
        Me.CmdExit.TabIndex = 8
        Me.CmdExit.Text = "E&xit"
        Me.Controls.Add(Me.CmdExit)
        Me.Msf.Location = New System.Drawing.Point(10, 45)
        Me.Msf.Name = "Msf"
        Me.Msf.Size = New System.Drawing.Size(990, 430)
        Me.Msf.TabIndex = 9
        Me.Controls.Add(Me.Msf)
        Me.LblTotal.Location = New System.Drawing.Point(10, 485)
        Me.LblTotal.Name = "LblTotal"
        Me.LblTotal.Size = New System.Drawing.Size(990, 20)
        Me.LblTotal.TabIndex = 10
        Me.Controls.Add(Me.LblTotal)
        Me.ClientSize = New System.Drawing.Size(1010, 515)
        Me.Name = "FrmJewelleryBranchSendTaged"
        Me.Text = "BRANCH ISSUE"
        Me.ResumeLayout(False)
    End Sub
End Class
