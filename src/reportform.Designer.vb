<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class reportform
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.CmdView = New System.Windows.Forms.Button
        Me.CmdExit = New System.Windows.Forms.Button
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Msf
        '
        Me.Msf.AllowEditing = False
        Me.Msf.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.Location = New System.Drawing.Point(8, 55)
        Me.Msf.Name = "Msf"
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.Msf.Size = New System.Drawing.Size(1229, 502)
        Me.Msf.TabIndex = 2
        '
        'CmdView
        '
        Me.CmdView.Location = New System.Drawing.Point(1056, 15)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.Size = New System.Drawing.Size(87, 29)
        Me.CmdView.TabIndex = 0
        Me.CmdView.Text = "&View"
        '
        'CmdExit
        '
        Me.CmdExit.Location = New System.Drawing.Point(1150, 15)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(86, 29)
        Me.CmdExit.TabIndex = 1
        Me.CmdExit.Text = "E&xit"
        '
        'reportform
        '
        Me.ClientSize = New System.Drawing.Size(1244, 570)
        Me.Controls.Add(Me.CmdView)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.Msf)
        Me.Name = "reportform"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CUSTOMER LIST"
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
End Class
