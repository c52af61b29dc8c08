<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmOrderBookingReport
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents CmdView As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker
        Me.Label2 = New System.Windows.Forms.Label
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker
        Me.Label3 = New System.Windows.Forms.Label
        Me.CboBranch = New System.Windows.Forms.ComboBox
        Me.CmdView = New System.Windows.Forms.Button
        Me.CmdExit = New System.Windows.Forms.Button
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 20)
        Me.Label1.Text = "From"
        '
        'DtpFrDate
        '
        Me.DtpFrDate.Location = New System.Drawing.Point(55, 10)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(110, 20)
        Me.DtpFrDate.TabIndex = 0
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.CustomFormat = "dd/MM/yyyy"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(175, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 20)
        Me.Label2.Text = "To"
        '
        'DtpToDate
        '
        Me.DtpToDate.Location = New System.Drawing.Point(210, 10)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(110, 20)
        Me.DtpToDate.TabIndex = 1
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.CustomFormat = "dd/MM/yyyy"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(330, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 20)
        Me.Label3.Text = "Branch"
        '
        'CboBranch
        '
        Me.CboBranch.Location = New System.Drawing.Point(385, 10)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(200, 21)
        Me.CboBranch.TabIndex = 2
        '
        'CmdView
        '
        Me.CmdView.Location = New System.Drawing.Point(600, 8)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.Size = New System.Drawing.Size(85, 25)
        Me.CmdView.TabIndex = 3
        Me.CmdView.Text = "View"
        '
        'CmdExit
        '
        Me.CmdExit.Location = New System.Drawing.Point(695, 8)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(85, 25)
        Me.CmdExit.TabIndex = 4
        Me.CmdExit.Text = "Exit"
        '
        'Msf
        '
        Me.Msf.Location = New System.Drawing.Point(10, 42)
        Me.Msf.Name = "Msf"
        Me.Msf.Size = New System.Drawing.Size(975, 465)
        Me.Msf.TabIndex = 5
        '
        'FrmOrderBookingReport
        '
        Me.ClientSize = New System.Drawing.Size(1000, 520)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DtpFrDate)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.DtpToDate)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CboBranch)
        Me.Controls.Add(Me.CmdView)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.Msf)
        Me.Name = "FrmOrderBookingReport"
        Me.Text = "ORDER BOOKING REPORT"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
