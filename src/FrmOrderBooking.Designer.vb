<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmOrderBooking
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
    Friend WithEvents TxtRecIssNo As System.Windows.Forms.TextBox
    Friend WithEvents RadioNew As System.Windows.Forms.RadioButton
    Friend WithEvents RadioShow As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtCusID As System.Windows.Forms.TextBox
    Friend WithEvents TxtCusCode As System.Windows.Forms.TextBox
    Friend WithEvents LblCusName As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents DtpDueDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtStaffName As System.Windows.Forms.TextBox
    Friend WithEvents MsfSA As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents CboSASubName As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxtWeight As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtAdvance As System.Windows.Forms.TextBox
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents MsfView As C1.Win.C1FlexGrid.C1FlexGrid

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.CboBranch = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.CboCashCounter = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.DtpBillDate = New System.Windows.Forms.DateTimePicker
        Me.Label4 = New System.Windows.Forms.Label
        Me.TxtRecIssNo = New System.Windows.Forms.TextBox
        Me.RadioNew = New System.Windows.Forms.RadioButton
        Me.RadioShow = New System.Windows.Forms.RadioButton
        Me.Label5 = New System.Windows.Forms.Label
        Me.TxtCusID = New System.Windows.Forms.TextBox
        Me.TxtCusCode = New System.Windows.Forms.TextBox
        Me.LblCusName = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.DtpDueDate = New System.Windows.Forms.DateTimePicker
        Me.Label7 = New System.Windows.Forms.Label
        Me.TxtStaffName = New System.Windows.Forms.TextBox
        Me.MsfSA = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.CboSASubName = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.TxtWeight = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.TxtAdvance = New System.Windows.Forms.TextBox
        Me.cmdSave = New System.Windows.Forms.Button
        Me.CmdExit = New System.Windows.Forms.Button
        Me.MsfView = New C1.Win.C1FlexGrid.C1FlexGrid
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
        Me.Label4.Location = New System.Drawing.Point(655, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 20)
        Me.Label4.Text = "Order No"
        '
        'TxtRecIssNo
        '
        Me.TxtRecIssNo.Location = New System.Drawing.Point(720, 10)
        Me.TxtRecIssNo.Name = "TxtRecIssNo"
        Me.TxtRecIssNo.Size = New System.Drawing.Size(90, 20)
        Me.TxtRecIssNo.TabIndex = 3
        Me.TxtRecIssNo.ReadOnly = True
        '
        'RadioNew
        '
        Me.RadioNew.Location = New System.Drawing.Point(825, 10)
        Me.RadioNew.Name = "RadioNew"
        Me.RadioNew.Size = New System.Drawing.Size(60, 20)
        Me.RadioNew.TabIndex = 4
        Me.RadioNew.Text = "New"
        '
        'RadioShow
        '
        Me.RadioShow.Location = New System.Drawing.Point(890, 10)
        Me.RadioShow.Name = "RadioShow"
        Me.RadioShow.Size = New System.Drawing.Size(60, 20)
        Me.RadioShow.TabIndex = 5
        Me.RadioShow.Text = "Show"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(10, 42)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 20)
        Me.Label5.Text = "Customer"
        '
        'TxtCusID
        '
        Me.TxtCusID.Location = New System.Drawing.Point(75, 40)
        Me.TxtCusID.Name = "TxtCusID"
        Me.TxtCusID.Size = New System.Drawing.Size(120, 20)
        Me.TxtCusID.TabIndex = 6
        '
        'TxtCusCode
        '
        Me.TxtCusCode.Location = New System.Drawing.Point(200, 40)
        Me.TxtCusCode.Name = "TxtCusCode"
        Me.TxtCusCode.Size = New System.Drawing.Size(55, 20)
        Me.TxtCusCode.TabIndex = 7
        Me.TxtCusCode.ReadOnly = True
        '
        'LblCusName
        '
        Me.LblCusName.Location = New System.Drawing.Point(265, 42)
        Me.LblCusName.Name = "LblCusName"
        Me.LblCusName.Size = New System.Drawing.Size(300, 20)
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(575, 42)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(60, 20)
        Me.Label6.Text = "Due Date"
        '
        'DtpDueDate
        '
        Me.DtpDueDate.Location = New System.Drawing.Point(640, 40)
        Me.DtpDueDate.Name = "DtpDueDate"
        Me.DtpDueDate.Size = New System.Drawing.Size(110, 20)
        Me.DtpDueDate.TabIndex = 8
        Me.DtpDueDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpDueDate.CustomFormat = "dd/MM/yyyy"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(760, 42)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(40, 20)
        Me.Label7.Text = "Staff"
        '
        'TxtStaffName
        '
        Me.TxtStaffName.Location = New System.Drawing.Point(805, 40)
        Me.TxtStaffName.Name = "TxtStaffName"
        Me.TxtStaffName.Size = New System.Drawing.Size(145, 20)
        Me.TxtStaffName.TabIndex = 9
        '
        'MsfSA
        '
        Me.MsfSA.Location = New System.Drawing.Point(10, 72)
        Me.MsfSA.Name = "MsfSA"
        Me.MsfSA.Size = New System.Drawing.Size(940, 360)
        Me.MsfSA.TabIndex = 10
        '
        'CboSASubName
        '
        Me.CboSASubName.Location = New System.Drawing.Point(10, 440)
        Me.CboSASubName.Name = "CboSASubName"
        Me.CboSASubName.Size = New System.Drawing.Size(200, 21)
        Me.CboSASubName.TabIndex = 11
        Me.CboSASubName.Visible = False
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(10, 470)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(60, 20)
        Me.Label8.Text = "Weight"
        '
        'TxtWeight
        '
        Me.TxtWeight.Location = New System.Drawing.Point(75, 468)
        Me.TxtWeight.Name = "TxtWeight"
        Me.TxtWeight.Size = New System.Drawing.Size(100, 20)
        Me.TxtWeight.TabIndex = 12
        Me.TxtWeight.ReadOnly = True
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(190, 470)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(60, 20)
        Me.Label9.Text = "Advance"
        '
        'TxtAdvance
        '
        Me.TxtAdvance.Location = New System.Drawing.Point(255, 468)
        Me.TxtAdvance.Name = "TxtAdvance"
        Me.TxtAdvance.Size = New System.Drawing.Size(100, 20)
        Me.TxtAdvance.TabIndex = 13
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(700, 465)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(90, 28)
        Me.cmdSave.TabIndex = 14
        Me.cmdSave.Text = "Save"
        '
        'CmdExit
        '
        Me.CmdExit.Location = New System.Drawing.Point(800, 465)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(90, 28)
        Me.CmdExit.TabIndex = 15
        Me.CmdExit.Text = "Exit"
        '
        'MsfView
        '
        Me.MsfView.Location = New System.Drawing.Point(10, 72)
        Me.MsfView.Name = "MsfView"
        Me.MsfView.Size = New System.Drawing.Size(940, 360)
        Me.MsfView.TabIndex = 16
        Me.MsfView.Visible = False
        '
        'FrmOrderBooking
        '
        Me.ClientSize = New System.Drawing.Size(1000, 560)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CboBranch)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CboCashCounter)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.DtpBillDate)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TxtRecIssNo)
        Me.Controls.Add(Me.RadioNew)
        Me.Controls.Add(Me.RadioShow)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TxtCusID)
        Me.Controls.Add(Me.TxtCusCode)
        Me.Controls.Add(Me.LblCusName)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.DtpDueDate)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TxtStaffName)
        Me.Controls.Add(Me.MsfSA)
        Me.Controls.Add(Me.CboSASubName)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TxtWeight)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TxtAdvance)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.MsfView)
        Me.Name = "FrmOrderBooking"
        Me.Text = "ORDER BOOKING"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
