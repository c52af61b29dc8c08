<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Ledgerfrm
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
    Friend WithEvents CmbLedger As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents ChkOpening As System.Windows.Forms.CheckBox
    Friend WithEvents CboBranch As System.Windows.Forms.ListView
    Friend WithEvents CboProject As System.Windows.Forms.ListView
    Friend WithEvents CmdOk As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents LblBalance As System.Windows.Forms.Label
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmbLedger = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.ChkOpening = New System.Windows.Forms.CheckBox()
        Me.CboBranch = New System.Windows.Forms.ListView()
        Me.CboProject = New System.Windows.Forms.ListView()
        Me.CmdOk = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.LblBalance = New System.Windows.Forms.Label()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 22)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "LEDGER"
        '
        'CmbLedger
        '
        Me.CmbLedger.Location = New System.Drawing.Point(95, 10)
        Me.CmbLedger.Name = "CmbLedger"
        Me.CmbLedger.Size = New System.Drawing.Size(420, 24)
        Me.CmbLedger.TabIndex = 1
        Me.CmbLedger.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(530, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 22)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "FROM"
        '
        'DtpFrDate
        '
        Me.DtpFrDate.Location = New System.Drawing.Point(585, 10)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(120, 24)
        Me.DtpFrDate.TabIndex = 3
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(715, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 22)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "TO"
        '
        'DtpToDate
        '
        Me.DtpToDate.Location = New System.Drawing.Point(750, 10)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(120, 24)
        Me.DtpToDate.TabIndex = 5
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        '
        'ChkOpening
        '
        Me.ChkOpening.Location = New System.Drawing.Point(885, 10)
        Me.ChkOpening.Name = "ChkOpening"
        Me.ChkOpening.Size = New System.Drawing.Size(110, 24)
        Me.ChkOpening.TabIndex = 6
        Me.ChkOpening.Text = "With Opening"
        '
        'CboBranch
        '
        Me.CboBranch.Location = New System.Drawing.Point(10, 45)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(300, 90)
        Me.CboBranch.TabIndex = 7
        Me.CboBranch.CheckBoxes = True
        Me.CboBranch.View = System.Windows.Forms.View.Details
        Me.CboBranch.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        '
        'CboProject
        '
        Me.CboProject.Location = New System.Drawing.Point(320, 45)
        Me.CboProject.Name = "CboProject"
        Me.CboProject.Size = New System.Drawing.Size(300, 90)
        Me.CboProject.TabIndex = 8
        Me.CboProject.CheckBoxes = True
        Me.CboProject.View = System.Windows.Forms.View.Details
        Me.CboProject.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        '
        'CmdOk
        '
        Me.CmdOk.Location = New System.Drawing.Point(640, 45)
        Me.CmdOk.Name = "CmdOk"
        Me.CmdOk.Size = New System.Drawing.Size(100, 32)
        Me.CmdOk.TabIndex = 9
        Me.CmdOk.Text = "&OK"
        '
        'CmdExit
        '
        Me.CmdExit.Location = New System.Drawing.Point(750, 45)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(100, 32)
        Me.CmdExit.TabIndex = 10
        Me.CmdExit.Text = "E&XIT"
        '
        'LblBalance
        '
        Me.LblBalance.Location = New System.Drawing.Point(640, 90)
        Me.LblBalance.Name = "LblBalance"
        Me.LblBalance.Size = New System.Drawing.Size(500, 30)
        Me.LblBalance.TabIndex = 11
        Me.LblBalance.Text = ""
        Me.LblBalance.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblBalance.ForeColor = System.Drawing.Color.Maroon
        '
        'Msf
        '
        Me.Msf.Location = New System.Drawing.Point(10, 145)
        Me.Msf.Name = "Msf"
        Me.Msf.Size = New System.Drawing.Size(1210, 450)
        Me.Msf.TabIndex = 12
        '
        'Ledgerfrm
        '
        Me.ClientSize = New System.Drawing.Size(1230, 605)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CmbLedger)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.DtpFrDate)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.DtpToDate)
        Me.Controls.Add(Me.ChkOpening)
        Me.Controls.Add(Me.CboBranch)
        Me.Controls.Add(Me.CboProject)
        Me.Controls.Add(Me.CmdOk)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.LblBalance)
        Me.Controls.Add(Me.Msf)
        Me.KeyPreview = True
        Me.Name = "Ledgerfrm"
        Me.Text = "LEDGER"
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
End Class
