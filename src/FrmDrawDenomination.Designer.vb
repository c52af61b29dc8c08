<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDrawDenomination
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
        Me.DtpDrawDate = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtInsAmount = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtNoIns = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtDrawAmount = New System.Windows.Forms.TextBox()
        Me.ChkClosed = New System.Windows.Forms.CheckBox()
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
        Me.Label2.Location = New System.Drawing.Point(400, 13)
        Me.Label2.Size = New System.Drawing.Size(80, 20)
        Me.Label2.Text = "Draw Date"
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.DtpDrawDate.Name = "DtpDrawDate"
        Me.DtpDrawDate.Location = New System.Drawing.Point(480, 10)
        Me.DtpDrawDate.Size = New System.Drawing.Size(110, 21)
        Me.DtpDrawDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpDrawDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpDrawDate.TabIndex = 1
        Me.Label3.Name = "Label3"
        Me.Label3.Location = New System.Drawing.Point(10, 43)
        Me.Label3.Size = New System.Drawing.Size(80, 20)
        Me.Label3.Text = "Ins.Amount"
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.TxtInsAmount.Name = "TxtInsAmount"
        Me.TxtInsAmount.Location = New System.Drawing.Point(90, 40)
        Me.TxtInsAmount.Size = New System.Drawing.Size(100, 21)
        Me.TxtInsAmount.TabIndex = 2
        Me.Label4.Name = "Label4"
        Me.Label4.Location = New System.Drawing.Point(200, 43)
        Me.Label4.Size = New System.Drawing.Size(80, 20)
        Me.Label4.Text = "No.Ins"
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.TxtNoIns.Name = "TxtNoIns"
        Me.TxtNoIns.Location = New System.Drawing.Point(280, 40)
        Me.TxtNoIns.Size = New System.Drawing.Size(60, 21)
        Me.TxtNoIns.TabIndex = 3
        Me.Label5.Name = "Label5"
        Me.Label5.Location = New System.Drawing.Point(350, 43)
        Me.Label5.Size = New System.Drawing.Size(90, 20)
        Me.Label5.Text = "Draw Amount"
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.TxtDrawAmount.Name = "TxtDrawAmount"
        Me.TxtDrawAmount.Location = New System.Drawing.Point(440, 40)
        Me.TxtDrawAmount.Size = New System.Drawing.Size(100, 21)
        Me.TxtDrawAmount.TabIndex = 4
        Me.ChkClosed.Name = "ChkClosed"
        Me.ChkClosed.Location = New System.Drawing.Point(550, 40)
        Me.ChkClosed.Size = New System.Drawing.Size(80, 21)
        Me.ChkClosed.Text = "Closed"
        Me.ChkClosed.TabIndex = 5
        Me.ChkClosed.ForeColor = System.Drawing.Color.Blue
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Location = New System.Drawing.Point(10, 70)
        Me.CmdSave.Size = New System.Drawing.Size(75, 26)
        Me.CmdSave.Text = "&Save"
        Me.CmdSave.TabIndex = 6
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Location = New System.Drawing.Point(90, 70)
        Me.CmdDelete.Size = New System.Drawing.Size(75, 26)
        Me.CmdDelete.Text = "&Delete"
        Me.CmdDelete.TabIndex = 7
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Location = New System.Drawing.Point(170, 70)
        Me.CmdExit.Size = New System.Drawing.Size(75, 26)
        Me.CmdExit.Text = "E&xit"
        Me.CmdExit.TabIndex = 8
        Me.Msf.Name = "Msf"
        Me.Msf.Location = New System.Drawing.Point(10, 105)
        Me.Msf.Size = New System.Drawing.Size(680, 365)
        Me.Msf.TabIndex = 9
        Me.Msf.AllowEditing = False
        Me.Msf.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.ClientSize = New System.Drawing.Size(700, 480)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.CboScheme, Me.Label2, Me.DtpDrawDate, Me.Label3, Me.TxtInsAmount, Me.Label4, Me.TxtNoIns, Me.Label5, Me.TxtDrawAmount, Me.ChkClosed, Me.CmdSave, Me.CmdDelete, Me.CmdExit, Me.Msf})
        Me.KeyPreview = True
        Me.Name = "FrmDrawDenomination"
        Me.Text = "DRAW DENOMINATION"
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CboScheme As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DtpDrawDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtInsAmount As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtNoIns As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtDrawAmount As System.Windows.Forms.TextBox
    Friend WithEvents ChkClosed As System.Windows.Forms.CheckBox
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
End Class
