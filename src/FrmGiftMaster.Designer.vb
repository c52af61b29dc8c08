<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmGiftMaster
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CboScheme = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtFrAmount = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtToAmount = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtGiftValue = New System.Windows.Forms.TextBox()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.CmdDelete = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.SuspendLayout()
        Me.Label1.Name = "Label1"
        Me.Label1.Location = New System.Drawing.Point(10, 13)
        Me.Label1.Size = New System.Drawing.Size(80, 20)
        Me.Label1.Text = "Scheme"
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.CboScheme.Name = "CboScheme"
        Me.CboScheme.Location = New System.Drawing.Point(90, 10)
        Me.CboScheme.Size = New System.Drawing.Size(300, 21)
        Me.CboScheme.TabIndex = 0
        Me.Label2.Name = "Label2"
        Me.Label2.Location = New System.Drawing.Point(10, 43)
        Me.Label2.Size = New System.Drawing.Size(80, 20)
        Me.Label2.Text = "From Amount"
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.TxtFrAmount.Name = "TxtFrAmount"
        Me.TxtFrAmount.Location = New System.Drawing.Point(90, 40)
        Me.TxtFrAmount.Size = New System.Drawing.Size(100, 21)
        Me.TxtFrAmount.TabIndex = 1
        Me.Label3.Name = "Label3"
        Me.Label3.Location = New System.Drawing.Point(200, 43)
        Me.Label3.Size = New System.Drawing.Size(80, 20)
        Me.Label3.Text = "To Amount"
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.TxtToAmount.Name = "TxtToAmount"
        Me.TxtToAmount.Location = New System.Drawing.Point(280, 40)
        Me.TxtToAmount.Size = New System.Drawing.Size(100, 21)
        Me.TxtToAmount.TabIndex = 2
        Me.Label4.Name = "Label4"
        Me.Label4.Location = New System.Drawing.Point(390, 43)
        Me.Label4.Size = New System.Drawing.Size(80, 20)
        Me.Label4.Text = "Gift Value"
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.TxtGiftValue.Name = "TxtGiftValue"
        Me.TxtGiftValue.Location = New System.Drawing.Point(470, 40)
        Me.TxtGiftValue.Size = New System.Drawing.Size(100, 21)
        Me.TxtGiftValue.TabIndex = 3
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Location = New System.Drawing.Point(10, 70)
        Me.CmdSave.Size = New System.Drawing.Size(75, 26)
        Me.CmdSave.Text = "&Save"
        Me.CmdSave.TabIndex = 4
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Location = New System.Drawing.Point(90, 70)
        Me.CmdDelete.Size = New System.Drawing.Size(75, 26)
        Me.CmdDelete.Text = "&Delete"
        Me.CmdDelete.TabIndex = 5
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Location = New System.Drawing.Point(170, 70)
        Me.CmdExit.Size = New System.Drawing.Size(75, 26)
        Me.CmdExit.Text = "E&xit"
        Me.CmdExit.TabIndex = 6
        Me.Msf.Name = "Msf"
        Me.Msf.Location = New System.Drawing.Point(10, 105)
        Me.Msf.Size = New System.Drawing.Size(680, 365)
        Me.Msf.TabIndex = 7
        Me.Msf.AllowEditing = False
        Me.Msf.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.ClientSize = New System.Drawing.Size(700, 480)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.CboScheme, Me.Label2, Me.TxtFrAmount, Me.Label3, Me.TxtToAmount, Me.Label4, Me.TxtGiftValue, Me.CmdSave, Me.CmdDelete, Me.CmdExit, Me.Msf})
        Me.KeyPreview = True
        Me.Name = "FrmGiftMaster"
        Me.Text = "GIFT FIX MASTER"
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CboScheme As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtFrAmount As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtToAmount As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtGiftValue As System.Windows.Forms.TextBox
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
End Class
