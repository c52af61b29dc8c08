<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCustomerPointsTran
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtCusID As System.Windows.Forms.TextBox
    Friend WithEvents LblCustomer As System.Windows.Forms.Label
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LblBalance As System.Windows.Forms.Label
    Friend WithEvents CmdExit As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.TxtCusID = New System.Windows.Forms.TextBox
        Me.LblCustomer = New System.Windows.Forms.Label
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.LblBalance = New System.Windows.Forms.Label
        Me.CmdExit = New System.Windows.Forms.Button
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(15, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 20)
        Me.Label1.Text = "Customer ID"
        '
        'TxtCusID
        '
        Me.TxtCusID.Location = New System.Drawing.Point(120, 15)
        Me.TxtCusID.Name = "TxtCusID"
        Me.TxtCusID.Size = New System.Drawing.Size(200, 22)
        Me.TxtCusID.TabIndex = 0
        '
        'LblCustomer
        '
        Me.LblCustomer.ForeColor = System.Drawing.Color.Blue
        Me.LblCustomer.Location = New System.Drawing.Point(330, 18)
        Me.LblCustomer.Name = "LblCustomer"
        Me.LblCustomer.Size = New System.Drawing.Size(400, 20)
        '
        'Msf
        '
        Me.Msf.AllowEditing = False
        Me.Msf.Location = New System.Drawing.Point(15, 50)
        Me.Msf.Name = "Msf"
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.Msf.Size = New System.Drawing.Size(715, 330)
        Me.Msf.TabIndex = 1
        '
        'LblBalance
        '
        Me.LblBalance.ForeColor = System.Drawing.Color.Blue
        Me.LblBalance.Location = New System.Drawing.Point(15, 395)
        Me.LblBalance.Name = "LblBalance"
        Me.LblBalance.Size = New System.Drawing.Size(400, 20)
        '
        'CmdExit
        '
        Me.CmdExit.Location = New System.Drawing.Point(645, 390)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(85, 28)
        Me.CmdExit.TabIndex = 2
        Me.CmdExit.Text = "E&xit"
        '
        'FrmCustomerPointsTran
        '
        Me.ClientSize = New System.Drawing.Size(745, 430)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtCusID)
        Me.Controls.Add(Me.LblCustomer)
        Me.Controls.Add(Me.Msf)
        Me.Controls.Add(Me.LblBalance)
        Me.Controls.Add(Me.CmdExit)
        Me.Name = "FrmCustomerPointsTran"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "POINTS TRANSACTION"
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
