' The layout of the address lookup lists (MnuArea, MnuCity, MnuCategory, MnuOccupation,
' MnuReligion, MnuBloodGroup): the list
' with its entry box, and Add, Delete and Exit.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAddressMaster
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents LblName As System.Windows.Forms.Label
    Friend WithEvents CboName As System.Windows.Forms.ComboBox
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LblName = New System.Windows.Forms.Label()
        Me.CboName = New System.Windows.Forms.ComboBox()
        Me.CmdAdd = New System.Windows.Forms.Button()
        Me.CmdDelete = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LblName
        '
        Me.LblName.Location = New System.Drawing.Point(10, 10)
        Me.LblName.Name = "LblName"
        Me.LblName.Size = New System.Drawing.Size(300, 24)
        Me.LblName.TabIndex = 0
        '
        'CboName
        '
        Me.CboName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.CboName.Location = New System.Drawing.Point(10, 40)
        Me.CboName.Name = "CboName"
        Me.CboName.Size = New System.Drawing.Size(300, 400)
        Me.CboName.TabIndex = 1
        '
        'CmdAdd
        '
        Me.CmdAdd.Location = New System.Drawing.Point(10, 450)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(95, 30)
        Me.CmdAdd.TabIndex = 2
        Me.CmdAdd.Text = "&Add"
        '
        'CmdDelete
        '
        Me.CmdDelete.Location = New System.Drawing.Point(112, 450)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(95, 30)
        Me.CmdDelete.TabIndex = 3
        Me.CmdDelete.Text = "&Delete"
        '
        'CmdExit
        '
        Me.CmdExit.Location = New System.Drawing.Point(215, 450)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(95, 30)
        Me.CmdExit.TabIndex = 4
        Me.CmdExit.Text = "E&xit"
        '
        'FrmAddressMaster
        '
        Me.ClientSize = New System.Drawing.Size(320, 490)
        Me.Controls.Add(Me.LblName)
        Me.Controls.Add(Me.CboName)
        Me.Controls.Add(Me.CmdAdd)
        Me.Controls.Add(Me.CmdDelete)
        Me.Controls.Add(Me.CmdExit)
        Me.KeyPreview = True
        Me.Name = "FrmAddressMaster"
        Me.ResumeLayout(False)
    End Sub
End Class
