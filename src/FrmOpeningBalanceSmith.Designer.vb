' The layout of the smith opening balance screen (MnuOpeningStockSmith): the metal, the smith, the
' opening amount and pure weight each with its side, and the list of the smiths' opening balances.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmOpeningBalanceSmith
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CboMetal As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtAmount As System.Windows.Forms.TextBox
    Friend WithEvents CboAmountType As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtWeight As System.Windows.Forms.TextBox
    Friend WithEvents CboWeightType As System.Windows.Forms.ComboBox
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CboMetal = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CmbParty = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtAmount = New System.Windows.Forms.TextBox()
        Me.CboAmountType = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtWeight = New System.Windows.Forms.TextBox()
        Me.CboWeightType = New System.Windows.Forms.ComboBox()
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
        Me.Label1.Text = "Metal"
        Me.Controls.Add(Me.Label1)
        '
        'CboMetal
        '
        Me.CboMetal.Location = New System.Drawing.Point(128, 10)
        Me.CboMetal.Name = "CboMetal"
        Me.CboMetal.Size = New System.Drawing.Size(110, 24)
        Me.CboMetal.TabIndex = 1
        Me.Controls.Add(Me.CboMetal)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(246, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 24)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Smith"
        Me.Controls.Add(Me.Label2)
        '
        'CmbParty
        '
        Me.CmbParty.Location = New System.Drawing.Point(364, 10)
        Me.CmbParty.Name = "CmbParty"
        Me.CmbParty.Size = New System.Drawing.Size(110, 24)
        Me.CmbParty.TabIndex = 3
        Me.Controls.Add(Me.CmbParty)
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(482, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 24)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Amount"
        Me.Controls.Add(Me.Label3)
        '
        'TxtAmount
        '
        Me.TxtAmount.Location = New System.Drawing.Point(600, 10)
        Me.TxtAmount.Name = "TxtAmount"
        Me.TxtAmount.Size = New System.Drawing.Size(110, 24)
        Me.TxtAmount.TabIndex = 5
        Me.Controls.Add(Me.TxtAmount)
        '
        'CboAmountType
        '
        Me.CboAmountType.Location = New System.Drawing.Point(718, 10)
        Me.CboAmountType.Name = "CboAmountType"
        Me.CboAmountType.Size = New System.Drawing.Size(110, 24)
        Me.CboAmountType.TabIndex = 6
        Me.Controls.Add(Me.CboAmountType)
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(836, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 24)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Pure Weight"
        Me.Controls.Add(Me.Label4)
        '
        'TxtWeight
        '
        Me.TxtWeight.Location = New System.Drawing.Point(954, 10)
        Me.TxtWeight.Name = "TxtWeight"
        Me.TxtWeight.Size = New System.Drawing.Size(110, 24)
        Me.TxtWeight.TabIndex = 8
        Me.Controls.Add(Me.TxtWeight)
        '
        'CboWeightType
        '
        Me.CboWeightType.Location = New System.Drawing.Point(1072, 10)
        Me.CboWeightType.Name = "CboWeightType"
        Me.CboWeightType.Size = New System.Drawing.Size(110, 24)
        Me.CboWeightType.TabIndex = 9
        Me.Controls.Add(Me.CboWeightType)
        '
        'CmdSave
        '
        Me.CmdSave.Location = New System.Drawing.Point(10, 42)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(90, 24)
        Me.CmdSave.TabIndex = 10
        Me.CmdSave.Text = "Save"
        Me.Controls.Add(Me.CmdSave)
        '
        'CmdDelete
        '
        Me.CmdDelete.Location = New System.Drawing.Point(108, 42)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(90, 24)
        Me.CmdDelete.TabIndex = 11
        Me.CmdDelete.Text = "Delete"
        Me.Controls.Add(Me.CmdDelete)
        '
        'CmdExit
        '
        Me.CmdExit.Location = New System.Drawing.Point(206, 42)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(90, 24)
        Me.CmdExit.TabIndex = 12
        Me.CmdExit.Text = "Exit"
        Me.Controls.Add(Me.CmdExit)
        '
        'Msf
        '
        Me.Msf.Location = New System.Drawing.Point(10, 82)
        Me.Msf.Name = "Msf"
        Me.Msf.Size = New System.Drawing.Size(560, 200)
        Me.Msf.TabIndex = 13
        Me.Msf.Rows.Count = 1
        Me.Msf.Cols.Count = 5
        Me.Controls.Add(Me.Msf)
        '
        'FrmOpeningBalanceSmith
        '
        Me.ClientSize = New System.Drawing.Size(1250, 292)
        Me.Name = "FrmOpeningBalanceSmith"
        Me.Text = "Smith Opening Balance"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
