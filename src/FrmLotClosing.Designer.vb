' The layout of the lot closing screen (FrmLotClosing).
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmLotClosing
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DtpDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents CmdView As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.DtpDate = New System.Windows.Forms.DateTimePicker
        Me.CmdView = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdExit = New System.Windows.Forms.Button
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.SuspendLayout()
        Me.Label1.Location = New System.Drawing.Point(10, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Date"
        Me.Controls.Add(Me.Label1)
        Me.DtpDate.Location = New System.Drawing.Point(55, 10)
        Me.DtpDate.Name = "DtpDate"
        Me.DtpDate.Size = New System.Drawing.Size(110, 21)
        Me.DtpDate.TabIndex = 1
        Me.Controls.Add(Me.DtpDate)
        Me.CmdView.Location = New System.Drawing.Point(180, 7)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.Size = New System.Drawing.Size(80, 27)
        Me.CmdView.TabIndex = 2
        Me.CmdView.Text = "&View"
        Me.Controls.Add(Me.CmdView)
        Me.CmdSave.Location = New System.Drawing.Point(265, 7)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(80, 27)
        Me.CmdSave.TabIndex = 3
        Me.CmdSave.Text = "&Close Lot"
        Me.Controls.Add(Me.CmdSave)
        Me.CmdExit.Location = New System.Drawing.Point(350, 7)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(60, 27)
        Me.CmdExit.TabIndex = 4
        Me.CmdExit.Text = "E&xit"
        Me.Controls.Add(Me.CmdExit)
        Me.Msf.Location = New System.Drawing.Point(10, 45)
        Me.Msf.Name = "Msf"
        Me.Msf.Size = New System.Drawing.Size(990, 460)
        Me.Msf.TabIndex = 5
        Me.Controls.Add(Me.Msf)
        Me.Msf.AllowEditing = False
        Me.ClientSize = New System.Drawing.Size(1010, 515)
        Me.Name = "FrmLotClosing"
        Me.Text = "LOT CLOSING"
        Me.ResumeLayout(False)
    End Sub
End Class
