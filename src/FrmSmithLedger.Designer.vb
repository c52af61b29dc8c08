' The layout of the smith ledger (MnuSmithLedger): the metal, the smith, the period and the ledger's
' lines.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSmithLedger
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
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents CmdView As System.Windows.Forms.Button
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
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.CmdView = New System.Windows.Forms.Button()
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
        Me.Label3.Text = "From"
        Me.Controls.Add(Me.Label3)
        '
        'DtpFrDate
        '
        Me.DtpFrDate.Location = New System.Drawing.Point(600, 10)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(110, 24)
        Me.DtpFrDate.TabIndex = 5
        Me.Controls.Add(Me.DtpFrDate)
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(718, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 24)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "To"
        Me.Controls.Add(Me.Label4)
        '
        'DtpToDate
        '
        Me.DtpToDate.Location = New System.Drawing.Point(836, 10)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(110, 24)
        Me.DtpToDate.TabIndex = 7
        Me.Controls.Add(Me.DtpToDate)
        '
        'CmdView
        '
        Me.CmdView.Location = New System.Drawing.Point(954, 10)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.Size = New System.Drawing.Size(90, 24)
        Me.CmdView.TabIndex = 8
        Me.CmdView.Text = "View"
        Me.Controls.Add(Me.CmdView)
        '
        'CmdExit
        '
        Me.CmdExit.Location = New System.Drawing.Point(1052, 10)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(90, 24)
        Me.CmdExit.TabIndex = 9
        Me.CmdExit.Text = "Exit"
        Me.Controls.Add(Me.CmdExit)
        '
        'Msf
        '
        Me.Msf.Location = New System.Drawing.Point(10, 50)
        Me.Msf.Name = "Msf"
        Me.Msf.Size = New System.Drawing.Size(560, 200)
        Me.Msf.TabIndex = 10
        Me.Msf.Rows.Count = 1
        Me.Msf.Cols.Count = 5
        Me.Controls.Add(Me.Msf)
        '
        'FrmSmithLedger
        '
        Me.ClientSize = New System.Drawing.Size(1250, 260)
        Me.Name = "FrmSmithLedger"
        Me.Text = "Smith Ledger"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
