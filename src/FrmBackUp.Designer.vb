<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBackUp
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtFile = New System.Windows.Forms.TextBox()
        Me.CmdBackUp = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.LstDatabase = New System.Windows.Forms.ListView()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(5, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "PATH"
        '
        'TxtFile
        '
        Me.TxtFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFile.Location = New System.Drawing.Point(70, 7)
        Me.TxtFile.Name = "TxtFile"
        Me.TxtFile.Size = New System.Drawing.Size(500, 26)
        Me.TxtFile.TabIndex = 1
        '
        'CmdBackUp
        '
        Me.CmdBackUp.ForeColor = System.Drawing.Color.Blue
        Me.CmdBackUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdBackUp.Location = New System.Drawing.Point(580, 6)
        Me.CmdBackUp.Name = "CmdBackUp"
        Me.CmdBackUp.Size = New System.Drawing.Size(92, 28)
        Me.CmdBackUp.TabIndex = 2
        Me.CmdBackUp.Text = "&BACKUP"
        '
        'CmdExit
        '
        Me.CmdExit.ForeColor = System.Drawing.Color.Blue
        Me.CmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdExit.Location = New System.Drawing.Point(675, 6)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(92, 28)
        Me.CmdExit.TabIndex = 3
        Me.CmdExit.Text = "E&XIT"
        '
        'LstDatabase
        '
        Me.LstDatabase.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstDatabase.CheckBoxes = True
        Me.LstDatabase.View = System.Windows.Forms.View.Details
        Me.LstDatabase.FullRowSelect = True
        Me.LstDatabase.Location = New System.Drawing.Point(5, 45)
        Me.LstDatabase.Name = "LstDatabase"
        Me.LstDatabase.Size = New System.Drawing.Size(565, 525)
        Me.LstDatabase.TabIndex = 4
        '
        'FrmBackUp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.ClientSize = New System.Drawing.Size(1244, 580)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtFile)
        Me.Controls.Add(Me.CmdBackUp)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.LstDatabase)
        Me.KeyPreview = True
        Me.Name = "FrmBackUp"
        Me.Text = "BACK UP"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtFile As System.Windows.Forms.TextBox
    Friend WithEvents CmdBackUp As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents LstDatabase As System.Windows.Forms.ListView
End Class
