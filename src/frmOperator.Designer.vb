<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOperator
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
    Friend WithEvents TxtOperName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtShName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtCell As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents ChkAUser As System.Windows.Forms.CheckBox
    Friend WithEvents ChkRetd As System.Windows.Forms.CheckBox
    Friend WithEvents TxtOperCode As System.Windows.Forms.TextBox
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents CmdClose As System.Windows.Forms.Button
    Friend WithEvents MsfView As C1.Win.C1FlexGrid.C1FlexGrid

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtOperName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtShName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtPassword = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtCell = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CboBranch = New System.Windows.Forms.ComboBox()
        Me.ChkAUser = New System.Windows.Forms.CheckBox()
        Me.ChkRetd = New System.Windows.Forms.CheckBox()
        Me.TxtOperCode = New System.Windows.Forms.TextBox()
        Me.CmdAdd = New System.Windows.Forms.Button()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.CmdDelete = New System.Windows.Forms.Button()
        Me.CmdClose = New System.Windows.Forms.Button()
        Me.MsfView = New C1.Win.C1FlexGrid.C1FlexGrid()
        CType(Me.MsfView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 20)
        Me.Label1.Text = "NAME"
        '
        'TxtOperName
        '
        Me.TxtOperName.Location = New System.Drawing.Point(135, 10)
        Me.TxtOperName.Name = "TxtOperName"
        Me.TxtOperName.Size = New System.Drawing.Size(220, 24)
        Me.TxtOperName.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(10, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 20)
        Me.Label2.Text = "SHORT NAME"
        '
        'TxtShName
        '
        Me.TxtShName.Location = New System.Drawing.Point(135, 40)
        Me.TxtShName.Name = "TxtShName"
        Me.TxtShName.Size = New System.Drawing.Size(220, 24)
        Me.TxtShName.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(10, 73)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 20)
        Me.Label3.Text = "PASSWORD"
        '
        'TxtPassword
        '
        Me.TxtPassword.Location = New System.Drawing.Point(135, 70)
        Me.TxtPassword.Name = "TxtPassword"
        Me.TxtPassword.Size = New System.Drawing.Size(220, 24)
        Me.TxtPassword.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(10, 103)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(120, 20)
        Me.Label4.Text = "CELL"
        '
        'TxtCell
        '
        Me.TxtCell.Location = New System.Drawing.Point(135, 100)
        Me.TxtCell.Name = "TxtCell"
        Me.TxtCell.Size = New System.Drawing.Size(220, 24)
        Me.TxtCell.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(10, 133)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(120, 20)
        Me.Label5.Text = "BRANCH"
        '
        'CboBranch
        '
        Me.CboBranch.Location = New System.Drawing.Point(135, 130)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(220, 24)
        Me.CboBranch.TabIndex = 4
        '
        'ChkAUser
        '
        Me.ChkAUser.Location = New System.Drawing.Point(135, 160)
        Me.ChkAUser.Name = "ChkAUser"
        Me.ChkAUser.Size = New System.Drawing.Size(200, 24)
        Me.ChkAUser.TabIndex = 5
        Me.ChkAUser.Text = "ADMINISTRATOR"
        '
        'ChkRetd
        '
        Me.ChkRetd.Location = New System.Drawing.Point(135, 190)
        Me.ChkRetd.Name = "ChkRetd"
        Me.ChkRetd.Size = New System.Drawing.Size(200, 24)
        Me.ChkRetd.TabIndex = 6
        Me.ChkRetd.Text = "RETIRED"
        '
        'TxtOperCode
        '
        Me.TxtOperCode.Location = New System.Drawing.Point(135, 220)
        Me.TxtOperCode.Name = "TxtOperCode"
        Me.TxtOperCode.Size = New System.Drawing.Size(220, 24)
        Me.TxtOperCode.TabIndex = 7
        Me.TxtOperCode.Visible = False
        '
        'CmdAdd
        '
        Me.CmdAdd.Location = New System.Drawing.Point(10, 255)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(84, 30)
        Me.CmdAdd.TabIndex = 8
        Me.CmdAdd.Text = "&Add"
        '
        'CmdSave
        '
        Me.CmdSave.Location = New System.Drawing.Point(98, 255)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(84, 30)
        Me.CmdSave.TabIndex = 9
        Me.CmdSave.Text = "&Save"
        '
        'CmdDelete
        '
        Me.CmdDelete.Location = New System.Drawing.Point(186, 255)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(84, 30)
        Me.CmdDelete.TabIndex = 10
        Me.CmdDelete.Text = "&Delete"
        '
        'CmdClose
        '
        Me.CmdClose.Location = New System.Drawing.Point(274, 255)
        Me.CmdClose.Name = "CmdClose"
        Me.CmdClose.Size = New System.Drawing.Size(84, 30)
        Me.CmdClose.TabIndex = 11
        Me.CmdClose.Text = "&Close"
        '
        'MsfView
        '
        Me.MsfView.ColumnInfo = "2,0,0,0,0,100,Columns:"
        Me.MsfView.Location = New System.Drawing.Point(370, 10)
        Me.MsfView.Name = "MsfView"
        Me.MsfView.Rows.Count = 1
        Me.MsfView.Size = New System.Drawing.Size(500, 281)
        Me.MsfView.TabIndex = 12
        '
        'frmOperator
        '
        Me.ClientSize = New System.Drawing.Size(880, 301)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtOperName)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxtShName)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TxtPassword)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TxtCell)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.CboBranch)
        Me.Controls.Add(Me.ChkAUser)
        Me.Controls.Add(Me.ChkRetd)
        Me.Controls.Add(Me.TxtOperCode)
        Me.Controls.Add(Me.CmdAdd)
        Me.Controls.Add(Me.CmdSave)
        Me.Controls.Add(Me.CmdDelete)
        Me.Controls.Add(Me.CmdClose)
        Me.Controls.Add(Me.MsfView)
        Me.Name = "frmOperator"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "OPERATOR / STAFF MASTER"
        CType(Me.MsfView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
End Class
