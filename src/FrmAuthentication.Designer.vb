<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAuthentication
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
        Me.TxtReason = New System.Windows.Forms.TextBox()
        Me.CmdAccept = New System.Windows.Forms.Button()
        Me.CmdReject = New System.Windows.Forms.Button()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.Label1.Text = "REASON"
        '
        'TxtReason
        '
        Me.TxtReason.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtReason.Location = New System.Drawing.Point(90, 7)
        Me.TxtReason.Name = "TxtReason"
        Me.TxtReason.Size = New System.Drawing.Size(400, 26)
        Me.TxtReason.TabIndex = 1
        '
        'CmdAccept
        '
        Me.CmdAccept.ForeColor = System.Drawing.Color.Blue
        Me.CmdAccept.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdAccept.Location = New System.Drawing.Point(500, 6)
        Me.CmdAccept.Name = "CmdAccept"
        Me.CmdAccept.Size = New System.Drawing.Size(92, 28)
        Me.CmdAccept.TabIndex = 2
        Me.CmdAccept.Text = "&APPROVE"
        '
        'CmdReject
        '
        Me.CmdReject.ForeColor = System.Drawing.Color.Blue
        Me.CmdReject.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdReject.Location = New System.Drawing.Point(595, 6)
        Me.CmdReject.Name = "CmdReject"
        Me.CmdReject.Size = New System.Drawing.Size(92, 28)
        Me.CmdReject.TabIndex = 3
        Me.CmdReject.Text = "&REJECT"
        '
        'CmdView
        '
        Me.CmdView.ForeColor = System.Drawing.Color.Blue
        Me.CmdView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdView.Location = New System.Drawing.Point(690, 6)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.Size = New System.Drawing.Size(92, 28)
        Me.CmdView.TabIndex = 4
        Me.CmdView.Text = "RE&FRESH"
        '
        'CmdExit
        '
        Me.CmdExit.ForeColor = System.Drawing.Color.Blue
        Me.CmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdExit.Location = New System.Drawing.Point(785, 6)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(92, 28)
        Me.CmdExit.TabIndex = 5
        Me.CmdExit.Text = "E&XIT"
        '
        'Msf
        '
        Me.Msf.AllowEditing = False
        Me.Msf.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.Msf.Rows.DefaultSize = 22
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.Msf.Location = New System.Drawing.Point(5, 45)
        Me.Msf.Name = "Msf"
        Me.Msf.Size = New System.Drawing.Size(1234, 525)
        Me.Msf.TabIndex = 6
        '
        'FrmAuthentication
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.ClientSize = New System.Drawing.Size(1244, 580)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtReason)
        Me.Controls.Add(Me.CmdAccept)
        Me.Controls.Add(Me.CmdReject)
        Me.Controls.Add(Me.CmdView)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.Msf)
        Me.KeyPreview = True
        Me.Name = "FrmAuthentication"
        Me.Text = "AUTHENTICATION"
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtReason As System.Windows.Forms.TextBox
    Friend WithEvents CmdAccept As System.Windows.Forms.Button
    Friend WithEvents CmdReject As System.Windows.Forms.Button
    Friend WithEvents CmdView As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
End Class
