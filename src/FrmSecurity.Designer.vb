<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSecurity
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CboOperator As System.Windows.Forms.ComboBox
    Friend WithEvents CmdView As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdClose As System.Windows.Forms.Button
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CboOperator = New System.Windows.Forms.ComboBox()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.CmdClose = New System.Windows.Forms.Button()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 20)
        Me.Label1.Text = "USER"
        '
        'CboOperator
        '
        Me.CboOperator.Location = New System.Drawing.Point(135, 10)
        Me.CboOperator.Name = "CboOperator"
        Me.CboOperator.Size = New System.Drawing.Size(220, 24)
        Me.CboOperator.TabIndex = 0
        '
        'CmdView
        '
        Me.CmdView.Location = New System.Drawing.Point(10, 45)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.Size = New System.Drawing.Size(84, 30)
        Me.CmdView.TabIndex = 1
        Me.CmdView.Text = "&View"
        '
        'CmdSave
        '
        Me.CmdSave.Location = New System.Drawing.Point(98, 45)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(84, 30)
        Me.CmdSave.TabIndex = 2
        Me.CmdSave.Text = "&Save"
        '
        'CmdClose
        '
        Me.CmdClose.Location = New System.Drawing.Point(186, 45)
        Me.CmdClose.Name = "CmdClose"
        Me.CmdClose.Size = New System.Drawing.Size(84, 30)
        Me.CmdClose.TabIndex = 3
        Me.CmdClose.Text = "&Close"
        '
        'Msf
        '
        Me.Msf.ColumnInfo = "2,0,0,0,0,100,Columns:"
        Me.Msf.Location = New System.Drawing.Point(370, 10)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.Count = 1
        Me.Msf.Size = New System.Drawing.Size(640, 250)
        Me.Msf.TabIndex = 4
        '
        'FrmSecurity
        '
        Me.ClientSize = New System.Drawing.Size(1020, 270)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CboOperator)
        Me.Controls.Add(Me.CmdView)
        Me.Controls.Add(Me.CmdSave)
        Me.Controls.Add(Me.CmdClose)
        Me.Controls.Add(Me.Msf)
        Me.Name = "FrmSecurity"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "USER AUTHORIZATION"
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
End Class
