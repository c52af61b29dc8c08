<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBarcodeBulk
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtTagNo As System.Windows.Forms.TextBox
    Friend WithEvents LblCount As System.Windows.Forms.Label
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents CmdOk As System.Windows.Forms.Button
    Friend WithEvents CmdClear As System.Windows.Forms.Button
    Friend WithEvents CmdClose As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.TxtTagNo = New System.Windows.Forms.TextBox
        Me.LblCount = New System.Windows.Forms.Label
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.CmdOk = New System.Windows.Forms.Button
        Me.CmdClear = New System.Windows.Forms.Button
        Me.CmdClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 20)
        Me.Label1.Text = "Tag No"
        '
        'TxtTagNo
        '
        Me.TxtTagNo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtTagNo.Location = New System.Drawing.Point(88, 12)
        Me.TxtTagNo.Name = "TxtTagNo"
        Me.TxtTagNo.Size = New System.Drawing.Size(160, 20)
        Me.TxtTagNo.TabIndex = 0
        '
        'LblCount
        '
        Me.LblCount.Location = New System.Drawing.Point(260, 15)
        Me.LblCount.Name = "LblCount"
        Me.LblCount.Size = New System.Drawing.Size(300, 20)
        '
        'Msf
        '
        Me.Msf.Location = New System.Drawing.Point(12, 42)
        Me.Msf.Name = "Msf"
        Me.Msf.Size = New System.Drawing.Size(560, 330)
        Me.Msf.TabIndex = 1
        '
        'CmdOk
        '
        Me.CmdOk.Location = New System.Drawing.Point(335, 380)
        Me.CmdOk.Name = "CmdOk"
        Me.CmdOk.Size = New System.Drawing.Size(75, 25)
        Me.CmdOk.TabIndex = 2
        Me.CmdOk.Text = "&Ok"
        '
        'CmdClear
        '
        Me.CmdClear.Location = New System.Drawing.Point(416, 380)
        Me.CmdClear.Name = "CmdClear"
        Me.CmdClear.Size = New System.Drawing.Size(75, 25)
        Me.CmdClear.TabIndex = 3
        Me.CmdClear.Text = "C&lear"
        '
        'CmdClose
        '
        Me.CmdClose.Location = New System.Drawing.Point(497, 380)
        Me.CmdClose.Name = "CmdClose"
        Me.CmdClose.Size = New System.Drawing.Size(75, 25)
        Me.CmdClose.TabIndex = 4
        Me.CmdClose.Text = "&Close"
        '
        'FrmBarcodeBulk
        '
        Me.ClientSize = New System.Drawing.Size(584, 414)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtTagNo)
        Me.Controls.Add(Me.LblCount)
        Me.Controls.Add(Me.Msf)
        Me.Controls.Add(Me.CmdOk)
        Me.Controls.Add(Me.CmdClear)
        Me.Controls.Add(Me.CmdClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmBarcodeBulk"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Bulk Barcode"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
