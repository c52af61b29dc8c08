' The layout of the old item master (MnuOldItem): the item's short name, name, metal and purity,
' whether it is in use, and the list of items.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmOldItem
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtShName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CboMetal As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtPurity As System.Windows.Forms.TextBox
    Friend WithEvents ChkActive As System.Windows.Forms.CheckBox
    Friend WithEvents LblCode As System.Windows.Forms.Label
    Friend WithEvents CmdNew As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtShName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CboMetal = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtPurity = New System.Windows.Forms.TextBox()
        Me.ChkActive = New System.Windows.Forms.CheckBox()
        Me.LblCode = New System.Windows.Forms.Label()
        Me.CmdNew = New System.Windows.Forms.Button()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.CmdDelete = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(110, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Short Name"
        Me.Controls.Add(Me.Label1)
        '
        'TxtShName
        '
        Me.TxtShName.Location = New System.Drawing.Point(128, 10)
        Me.TxtShName.Name = "TxtShName"
        Me.TxtShName.Size = New System.Drawing.Size(110, 24)
        Me.TxtShName.TabIndex = 1
        Me.Controls.Add(Me.TxtShName)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(246, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 24)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Name"
        Me.Controls.Add(Me.Label2)
        '
        'TxtName
        '
        Me.TxtName.Location = New System.Drawing.Point(364, 10)
        Me.TxtName.Name = "TxtName"
        Me.TxtName.Size = New System.Drawing.Size(110, 24)
        Me.TxtName.TabIndex = 3
        Me.Controls.Add(Me.TxtName)
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(482, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 24)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Metal"
        Me.Controls.Add(Me.Label3)
        '
        'CboMetal
        '
        Me.CboMetal.Location = New System.Drawing.Point(600, 10)
        Me.CboMetal.Name = "CboMetal"
        Me.CboMetal.Size = New System.Drawing.Size(110, 24)
        Me.CboMetal.TabIndex = 5
        Me.Controls.Add(Me.CboMetal)
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(718, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 24)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Purity"
        Me.Controls.Add(Me.Label4)
        '
        'TxtPurity
        '
        Me.TxtPurity.Location = New System.Drawing.Point(836, 10)
        Me.TxtPurity.Name = "TxtPurity"
        Me.TxtPurity.Size = New System.Drawing.Size(110, 24)
        Me.TxtPurity.TabIndex = 7
        Me.Controls.Add(Me.TxtPurity)
        '
        'ChkActive
        '
        Me.ChkActive.Location = New System.Drawing.Point(954, 10)
        Me.ChkActive.Name = "ChkActive"
        Me.ChkActive.Size = New System.Drawing.Size(90, 24)
        Me.ChkActive.TabIndex = 8
        Me.ChkActive.Text = "Active"
        Me.Controls.Add(Me.ChkActive)
        '
        'LblCode
        '
        Me.LblCode.Location = New System.Drawing.Point(1052, 10)
        Me.LblCode.Name = "LblCode"
        Me.LblCode.Size = New System.Drawing.Size(110, 24)
        Me.LblCode.TabIndex = 9
        Me.LblCode.Text = ""
        Me.Controls.Add(Me.LblCode)
        '
        'CmdNew
        '
        Me.CmdNew.Location = New System.Drawing.Point(10, 42)
        Me.CmdNew.Name = "CmdNew"
        Me.CmdNew.Size = New System.Drawing.Size(90, 24)
        Me.CmdNew.TabIndex = 10
        Me.CmdNew.Text = "New"
        Me.Controls.Add(Me.CmdNew)
        '
        'CmdSave
        '
        Me.CmdSave.Location = New System.Drawing.Point(108, 42)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(90, 24)
        Me.CmdSave.TabIndex = 11
        Me.CmdSave.Text = "Save"
        Me.Controls.Add(Me.CmdSave)
        '
        'CmdDelete
        '
        Me.CmdDelete.Location = New System.Drawing.Point(206, 42)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(90, 24)
        Me.CmdDelete.TabIndex = 12
        Me.CmdDelete.Text = "Delete"
        Me.Controls.Add(Me.CmdDelete)
        '
        'CmdExit
        '
        Me.CmdExit.Location = New System.Drawing.Point(304, 42)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(90, 24)
        Me.CmdExit.TabIndex = 13
        Me.CmdExit.Text = "Exit"
        Me.Controls.Add(Me.CmdExit)
        '
        'Msf
        '
        Me.Msf.Location = New System.Drawing.Point(10, 82)
        Me.Msf.Name = "Msf"
        Me.Msf.Size = New System.Drawing.Size(560, 200)
        Me.Msf.TabIndex = 14
        Me.Msf.Rows.Count = 1
        Me.Msf.Cols.Count = 5
        Me.Controls.Add(Me.Msf)
        '
        'FrmOldItem
        '
        Me.ClientSize = New System.Drawing.Size(1250, 292)
        Me.Name = "FrmOldItem"
        Me.Text = "Old Item Master"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
