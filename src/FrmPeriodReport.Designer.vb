<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPeriodReport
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

    Friend WithEvents LblHead As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents LblFilter As System.Windows.Forms.Label
    Friend WithEvents CboFilter As System.Windows.Forms.ComboBox
    Friend WithEvents CmdView As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LblHead = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CboBranch = New System.Windows.Forms.ComboBox()
        Me.LblFilter = New System.Windows.Forms.Label()
        Me.CboFilter = New System.Windows.Forms.ComboBox()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.LblHead.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold)
        Me.LblHead.Location = New System.Drawing.Point(12, 8) : Me.LblHead.Size = New System.Drawing.Size(960, 28)
        Me.LblHead.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label1.Location = New System.Drawing.Point(12, 48) : Me.Label1.Size = New System.Drawing.Size(50, 20) : Me.Label1.Text = "FROM"
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom : Me.DtpFrDate.CustomFormat = "dd/MM/yyyy"
        Me.DtpFrDate.Location = New System.Drawing.Point(62, 46) : Me.DtpFrDate.Size = New System.Drawing.Size(110, 22) : Me.DtpFrDate.TabIndex = 0
        Me.Label2.Location = New System.Drawing.Point(185, 48) : Me.Label2.Size = New System.Drawing.Size(30, 20) : Me.Label2.Text = "TO"
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom : Me.DtpToDate.CustomFormat = "dd/MM/yyyy"
        Me.DtpToDate.Location = New System.Drawing.Point(215, 46) : Me.DtpToDate.Size = New System.Drawing.Size(110, 22) : Me.DtpToDate.TabIndex = 1
        Me.Label3.Location = New System.Drawing.Point(340, 48) : Me.Label3.Size = New System.Drawing.Size(60, 20) : Me.Label3.Text = "BRANCH"
        Me.CboBranch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboBranch.Location = New System.Drawing.Point(400, 46) : Me.CboBranch.Size = New System.Drawing.Size(200, 22) : Me.CboBranch.TabIndex = 2
        Me.LblFilter.Location = New System.Drawing.Point(615, 48) : Me.LblFilter.Size = New System.Drawing.Size(80, 20)
        Me.CboFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboFilter.Location = New System.Drawing.Point(695, 46) : Me.CboFilter.Size = New System.Drawing.Size(200, 22) : Me.CboFilter.TabIndex = 3
        Me.CmdView.Location = New System.Drawing.Point(905, 44) : Me.CmdView.Size = New System.Drawing.Size(67, 26) : Me.CmdView.TabIndex = 4 : Me.CmdView.Text = "&VIEW"
        Me.Msf.Location = New System.Drawing.Point(12, 80) : Me.Msf.Size = New System.Drawing.Size(960, 440) : Me.Msf.TabIndex = 5
        Me.Msf.AllowEditing = False
        Me.CmdExit.Location = New System.Drawing.Point(872, 530) : Me.CmdExit.Size = New System.Drawing.Size(100, 28) : Me.CmdExit.TabIndex = 6 : Me.CmdExit.Text = "E&XIT"
        Me.ClientSize = New System.Drawing.Size(984, 570)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.LblHead, Me.Label1, Me.DtpFrDate, Me.Label2, Me.DtpToDate, Me.Label3, Me.CboBranch, Me.LblFilter, Me.CboFilter, Me.CmdView, Me.Msf, Me.CmdExit})
        Me.KeyPreview = True
        Me.Name = "FrmPeriodReport"
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
End Class
