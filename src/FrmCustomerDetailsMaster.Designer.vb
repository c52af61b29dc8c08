<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCustomerDetailsMaster
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtCusID As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CboPerson As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtPersonName As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DtpDob As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents DtpWeddingDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CboBloodGroup As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CboOccupation As System.Windows.Forms.ComboBox
    Friend WithEvents LblCustomer As System.Windows.Forms.Label
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents CmdClear As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.TxtCusID = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.CboPerson = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TxtPersonName = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.DtpDob = New System.Windows.Forms.DateTimePicker
        Me.Label5 = New System.Windows.Forms.Label
        Me.DtpWeddingDate = New System.Windows.Forms.DateTimePicker
        Me.Label6 = New System.Windows.Forms.Label
        Me.CboBloodGroup = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.CboOccupation = New System.Windows.Forms.ComboBox
        Me.LblCustomer = New System.Windows.Forms.Label
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.CmdClear = New System.Windows.Forms.Button
        Me.CmdExit = New System.Windows.Forms.Button
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(15, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 20)
        Me.Label1.Text = "Customer ID"
        '
        'TxtCusID
        '
        Me.TxtCusID.Location = New System.Drawing.Point(120, 15)
        Me.TxtCusID.Name = "TxtCusID"
        Me.TxtCusID.Size = New System.Drawing.Size(200, 22)
        Me.TxtCusID.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(15, 95)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 20)
        Me.Label2.Text = "Person"
        '
        'CboPerson
        '
        Me.CboPerson.Location = New System.Drawing.Point(120, 92)
        Me.CboPerson.Name = "CboPerson"
        Me.CboPerson.Size = New System.Drawing.Size(200, 22)
        Me.CboPerson.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(15, 127)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 20)
        Me.Label3.Text = "Name"
        '
        'TxtPersonName
        '
        Me.TxtPersonName.Location = New System.Drawing.Point(120, 124)
        Me.TxtPersonName.Name = "TxtPersonName"
        Me.TxtPersonName.Size = New System.Drawing.Size(200, 22)
        Me.TxtPersonName.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(15, 159)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 20)
        Me.Label4.Text = "Birth Date"
        '
        'DtpDob
        '
        Me.DtpDob.Location = New System.Drawing.Point(120, 156)
        Me.DtpDob.Name = "DtpDob"
        Me.DtpDob.Size = New System.Drawing.Size(200, 22)
        Me.DtpDob.TabIndex = 3
        Me.DtpDob.CustomFormat = "dd/MMM/yyyy"
        Me.DtpDob.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpDob.ShowCheckBox = True
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(15, 191)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 20)
        Me.Label5.Text = "Wedding Date"
        '
        'DtpWeddingDate
        '
        Me.DtpWeddingDate.Location = New System.Drawing.Point(120, 188)
        Me.DtpWeddingDate.Name = "DtpWeddingDate"
        Me.DtpWeddingDate.Size = New System.Drawing.Size(200, 22)
        Me.DtpWeddingDate.TabIndex = 4
        Me.DtpWeddingDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpWeddingDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpWeddingDate.ShowCheckBox = True
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(15, 223)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 20)
        Me.Label6.Text = "Blood Group"
        '
        'CboBloodGroup
        '
        Me.CboBloodGroup.Location = New System.Drawing.Point(120, 220)
        Me.CboBloodGroup.Name = "CboBloodGroup"
        Me.CboBloodGroup.Size = New System.Drawing.Size(200, 22)
        Me.CboBloodGroup.TabIndex = 5
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(15, 255)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 20)
        Me.Label7.Text = "Occupation"
        '
        'CboOccupation
        '
        Me.CboOccupation.Location = New System.Drawing.Point(120, 252)
        Me.CboOccupation.Name = "CboOccupation"
        Me.CboOccupation.Size = New System.Drawing.Size(200, 22)
        Me.CboOccupation.TabIndex = 6
        '
        'LblCustomer
        '
        Me.LblCustomer.ForeColor = System.Drawing.Color.Blue
        Me.LblCustomer.Location = New System.Drawing.Point(330, 18)
        Me.LblCustomer.Name = "LblCustomer"
        Me.LblCustomer.Size = New System.Drawing.Size(420, 20)
        '
        'Msf
        '
        Me.Msf.AllowEditing = False
        Me.Msf.Location = New System.Drawing.Point(340, 60)
        Me.Msf.Name = "Msf"
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.Msf.Size = New System.Drawing.Size(640, 300)
        Me.Msf.TabIndex = 11
        '
        'CmdSave
        '
        Me.CmdSave.Location = New System.Drawing.Point(15, 330)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(85, 28)
        Me.CmdSave.TabIndex = 7
        Me.CmdSave.Text = "&Save"
        '
        'CmdDelete
        '
        Me.CmdDelete.Location = New System.Drawing.Point(105, 330)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(85, 28)
        Me.CmdDelete.TabIndex = 8
        Me.CmdDelete.Text = "&Delete"
        '
        'CmdClear
        '
        Me.CmdClear.Location = New System.Drawing.Point(195, 330)
        Me.CmdClear.Name = "CmdClear"
        Me.CmdClear.Size = New System.Drawing.Size(85, 28)
        Me.CmdClear.TabIndex = 9
        Me.CmdClear.Text = "&Clear"
        '
        'CmdExit
        '
        Me.CmdExit.Location = New System.Drawing.Point(285, 330)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(85, 28)
        Me.CmdExit.TabIndex = 10
        Me.CmdExit.Text = "E&xit"
        '
        'FrmCustomerDetailsMaster
        '
        Me.ClientSize = New System.Drawing.Size(1000, 380)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtCusID)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CboPerson)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TxtPersonName)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.DtpDob)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.DtpWeddingDate)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.CboBloodGroup)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.CboOccupation)
        Me.Controls.Add(Me.LblCustomer)
        Me.Controls.Add(Me.Msf)
        Me.Controls.Add(Me.CmdSave)
        Me.Controls.Add(Me.CmdDelete)
        Me.Controls.Add(Me.CmdClear)
        Me.Controls.Add(Me.CmdExit)
        Me.Name = "FrmCustomerDetailsMaster"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CUSTOMER DETAILS MASTER"
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
