Partial Class FrmDatabaseTransfer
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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFrServerName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtFromDataBase As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtToServerName As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtToDataBase As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtFrServerName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtFromDataBase = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtToServerName = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtToDataBase = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(110, 22)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "FROM SERVER"
        '
        'txtFrServerName
        '
        Me.txtFrServerName.Location = New System.Drawing.Point(125, 10)
        Me.txtFrServerName.Name = "txtFrServerName"
        Me.txtFrServerName.Size = New System.Drawing.Size(200, 22)
        Me.txtFrServerName.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(340, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 22)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "FROM DATABASE"
        '
        'txtFromDataBase
        '
        Me.txtFromDataBase.Location = New System.Drawing.Point(465, 10)
        Me.txtFromDataBase.Name = "txtFromDataBase"
        Me.txtFromDataBase.Size = New System.Drawing.Size(150, 22)
        Me.txtFromDataBase.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(10, 42)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 22)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "TO SERVER"
        '
        'txtToServerName
        '
        Me.txtToServerName.Location = New System.Drawing.Point(125, 40)
        Me.txtToServerName.Name = "txtToServerName"
        Me.txtToServerName.Size = New System.Drawing.Size(200, 22)
        Me.txtToServerName.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(340, 42)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(120, 22)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "TO DATABASE"
        '
        'txtToDataBase
        '
        Me.txtToDataBase.Location = New System.Drawing.Point(465, 40)
        Me.txtToDataBase.Name = "txtToDataBase"
        Me.txtToDataBase.Size = New System.Drawing.Size(150, 22)
        Me.txtToDataBase.TabIndex = 7
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(640, 10)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(110, 52)
        Me.Button1.TabIndex = 8
        Me.Button1.Text = "&REFRESH"
        '
        'CmdExit
        '
        Me.CmdExit.Location = New System.Drawing.Point(760, 10)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(110, 52)
        Me.CmdExit.TabIndex = 9
        Me.CmdExit.Text = "E&XIT"
        '
        'Msf
        '
        Me.Msf.Location = New System.Drawing.Point(10, 75)
        Me.Msf.Name = "Msf"
        Me.Msf.Size = New System.Drawing.Size(1210, 520)
        Me.Msf.TabIndex = 10
        '
        'FrmDatabaseTransfer
        '
        Me.ClientSize = New System.Drawing.Size(1230, 605)
        Me.Controls.Add(Me.Msf)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.txtToDataBase)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtToServerName)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtFromDataBase)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtFrServerName)
        Me.Controls.Add(Me.Label1)
        Me.KeyPreview = True
        Me.Name = "FrmDatabaseTransfer"
        Me.Text = "DATABASE TRANSFER"
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
End Class
