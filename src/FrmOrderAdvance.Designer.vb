<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmOrderAdvance
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CboCashCounter As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DtpBillDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtOrderNo As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtRecIssNo As System.Windows.Forms.TextBox
    Friend WithEvents LblDetails As System.Windows.Forms.Label
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtAmount As System.Windows.Forms.TextBox
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.CboBranch = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.CboCashCounter = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.DtpBillDate = New System.Windows.Forms.DateTimePicker
        Me.Label4 = New System.Windows.Forms.Label
        Me.TxtOrderNo = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.TxtRecIssNo = New System.Windows.Forms.TextBox
        Me.LblDetails = New System.Windows.Forms.Label
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.Label6 = New System.Windows.Forms.Label
        Me.TxtAmount = New System.Windows.Forms.TextBox
        Me.cmdSave = New System.Windows.Forms.Button
        Me.CmdExit = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 20)
        Me.Label1.Text = "Branch"
        '
        'CboBranch
        '
        Me.CboBranch.Location = New System.Drawing.Point(75, 10)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(180, 21)
        Me.CboBranch.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(265, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 20)
        Me.Label2.Text = "Counter"
        '
        'CboCashCounter
        '
        Me.CboCashCounter.Location = New System.Drawing.Point(330, 10)
        Me.CboCashCounter.Name = "CboCashCounter"
        Me.CboCashCounter.Size = New System.Drawing.Size(150, 21)
        Me.CboCashCounter.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(490, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 20)
        Me.Label3.Text = "Date"
        '
        'DtpBillDate
        '
        Me.DtpBillDate.Location = New System.Drawing.Point(535, 10)
        Me.DtpBillDate.Name = "DtpBillDate"
        Me.DtpBillDate.Size = New System.Drawing.Size(110, 20)
        Me.DtpBillDate.TabIndex = 2
        Me.DtpBillDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpBillDate.CustomFormat = "dd/MM/yyyy"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(10, 42)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 20)
        Me.Label4.Text = "Order No"
        '
        'TxtOrderNo
        '
        Me.TxtOrderNo.Location = New System.Drawing.Point(75, 40)
        Me.TxtOrderNo.Name = "TxtOrderNo"
        Me.TxtOrderNo.Size = New System.Drawing.Size(180, 20)
        Me.TxtOrderNo.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(265, 42)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 20)
        Me.Label5.Text = "Receipt No"
        '
        'TxtRecIssNo
        '
        Me.TxtRecIssNo.Location = New System.Drawing.Point(330, 40)
        Me.TxtRecIssNo.Name = "TxtRecIssNo"
        Me.TxtRecIssNo.Size = New System.Drawing.Size(90, 20)
        Me.TxtRecIssNo.TabIndex = 4
        Me.TxtRecIssNo.ReadOnly = True
        '
        'LblDetails
        '
        Me.LblDetails.Location = New System.Drawing.Point(10, 70)
        Me.LblDetails.Name = "LblDetails"
        Me.LblDetails.Size = New System.Drawing.Size(690, 20)
        '
        'Msf
        '
        Me.Msf.Location = New System.Drawing.Point(10, 95)
        Me.Msf.Name = "Msf"
        Me.Msf.Size = New System.Drawing.Size(690, 240)
        Me.Msf.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(10, 350)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(60, 20)
        Me.Label6.Text = "Amount"
        '
        'TxtAmount
        '
        Me.TxtAmount.Location = New System.Drawing.Point(75, 348)
        Me.TxtAmount.Name = "TxtAmount"
        Me.TxtAmount.Size = New System.Drawing.Size(120, 20)
        Me.TxtAmount.TabIndex = 6
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(520, 345)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(85, 28)
        Me.cmdSave.TabIndex = 7
        Me.cmdSave.Text = "Save"
        '
        'CmdExit
        '
        Me.CmdExit.Location = New System.Drawing.Point(615, 345)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(85, 28)
        Me.CmdExit.TabIndex = 8
        Me.CmdExit.Text = "Exit"
        '
        'FrmOrderAdvance
        '
        Me.ClientSize = New System.Drawing.Size(720, 420)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CboBranch)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CboCashCounter)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.DtpBillDate)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TxtOrderNo)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TxtRecIssNo)
        Me.Controls.Add(Me.LblDetails)
        Me.Controls.Add(Me.Msf)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TxtAmount)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.CmdExit)
        Me.Name = "FrmOrderAdvance"
        Me.Text = "ORDER ADVANCE"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
