<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmChitCollectorReport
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
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CboScheme = New System.Windows.Forms.ComboBox()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.SuspendLayout()
        Me.Label1.Name = "Label1"
        Me.Label1.Location = New System.Drawing.Point(10, 13)
        Me.Label1.Size = New System.Drawing.Size(60, 20)
        Me.Label1.Text = "From"
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Location = New System.Drawing.Point(70, 10)
        Me.DtpFrDate.Size = New System.Drawing.Size(110, 21)
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.TabIndex = 0
        Me.Label2.Name = "Label2"
        Me.Label2.Location = New System.Drawing.Point(190, 13)
        Me.Label2.Size = New System.Drawing.Size(30, 20)
        Me.Label2.Text = "To"
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Location = New System.Drawing.Point(220, 10)
        Me.DtpToDate.Size = New System.Drawing.Size(110, 21)
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.TabIndex = 1
        Me.Label3.Name = "Label3"
        Me.Label3.Location = New System.Drawing.Point(340, 13)
        Me.Label3.Size = New System.Drawing.Size(60, 20)
        Me.Label3.Text = "Scheme"
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.CboScheme.Name = "CboScheme"
        Me.CboScheme.Location = New System.Drawing.Point(400, 10)
        Me.CboScheme.Size = New System.Drawing.Size(250, 21)
        Me.CboScheme.TabIndex = 2
        Me.CmdView.Name = "CmdView"
        Me.CmdView.Location = New System.Drawing.Point(660, 9)
        Me.CmdView.Size = New System.Drawing.Size(75, 26)
        Me.CmdView.Text = "&View"
        Me.CmdView.TabIndex = 3
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Location = New System.Drawing.Point(740, 9)
        Me.CmdExit.Size = New System.Drawing.Size(75, 26)
        Me.CmdExit.Text = "E&xit"
        Me.CmdExit.TabIndex = 4
        Me.Msf.Name = "Msf"
        Me.Msf.Location = New System.Drawing.Point(10, 45)
        Me.Msf.Size = New System.Drawing.Size(880, 505)
        Me.Msf.TabIndex = 5
        Me.Msf.AllowEditing = False
        Me.Msf.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.ClientSize = New System.Drawing.Size(900, 560)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.DtpFrDate, Me.Label2, Me.DtpToDate, Me.Label3, Me.CboScheme, Me.CmdView, Me.CmdExit, Me.Msf})
        Me.KeyPreview = True
        Me.Name = "FrmChitCollectorReport"
        Me.Text = "CHIT COLLECTOR ID REPORT"
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CboScheme As System.Windows.Forms.ComboBox
    Friend WithEvents CmdView As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
End Class
