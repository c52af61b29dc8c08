<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustomerForm
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents FrameCustomer As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents CboSalutation As System.Windows.Forms.ComboBox
    Friend WithEvents TxtName As System.Windows.Forms.TextBox
    Friend WithEvents TxtSo As System.Windows.Forms.TextBox
    Friend WithEvents TxtDoorNo As System.Windows.Forms.TextBox
    Friend WithEvents TxtAddress1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtAddress2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtAddress3 As System.Windows.Forms.TextBox
    Friend WithEvents CboArea As System.Windows.Forms.ComboBox
    Friend WithEvents CboCity As System.Windows.Forms.ComboBox
    Friend WithEvents TxtPincode As System.Windows.Forms.TextBox
    Friend WithEvents TxtPhone As System.Windows.Forms.TextBox
    Friend WithEvents TxtCellNo As System.Windows.Forms.TextBox
    Friend WithEvents TxtEmail As System.Windows.Forms.TextBox
    Friend WithEvents TxtPanNo As System.Windows.Forms.TextBox
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.FrameCustomer = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.CboSalutation = New System.Windows.Forms.ComboBox
        Me.TxtName = New System.Windows.Forms.TextBox
        Me.TxtSo = New System.Windows.Forms.TextBox
        Me.TxtDoorNo = New System.Windows.Forms.TextBox
        Me.TxtAddress1 = New System.Windows.Forms.TextBox
        Me.TxtAddress2 = New System.Windows.Forms.TextBox
        Me.TxtAddress3 = New System.Windows.Forms.TextBox
        Me.CboArea = New System.Windows.Forms.ComboBox
        Me.CboCity = New System.Windows.Forms.ComboBox
        Me.TxtPincode = New System.Windows.Forms.TextBox
        Me.TxtPhone = New System.Windows.Forms.TextBox
        Me.TxtCellNo = New System.Windows.Forms.TextBox
        Me.TxtEmail = New System.Windows.Forms.TextBox
        Me.TxtPanNo = New System.Windows.Forms.TextBox
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdExit = New System.Windows.Forms.Button
        Me.FrameCustomer.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 20)
        Me.Label1.Text = "Salutation"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 20)
        Me.Label2.Text = "Name"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 76)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 20)
        Me.Label3.Text = "S/o, W/o"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 103)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 20)
        Me.Label4.Text = "Door No"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 130)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(90, 20)
        Me.Label5.Text = "Address"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(12, 211)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 20)
        Me.Label6.Text = "Area"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(12, 238)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(90, 20)
        Me.Label7.Text = "City"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(12, 265)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(90, 20)
        Me.Label8.Text = "Pincode"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(12, 292)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(90, 20)
        Me.Label9.Text = "Phone"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(12, 319)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(90, 20)
        Me.Label10.Text = "Cell No"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(12, 346)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(90, 20)
        Me.Label11.Text = "E-Mail"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(12, 373)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(90, 20)
        Me.Label12.Text = "PAN No"
        '
        'CboSalutation
        '
        Me.CboSalutation.Location = New System.Drawing.Point(108, 20)
        Me.CboSalutation.Name = "CboSalutation"
        Me.CboSalutation.Size = New System.Drawing.Size(200, 21)
        Me.CboSalutation.TabIndex = 0
        '
        'TxtName
        '
        Me.TxtName.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtName.Location = New System.Drawing.Point(108, 47)
        Me.TxtName.Name = "TxtName"
        Me.TxtName.Size = New System.Drawing.Size(320, 21)
        Me.TxtName.TabIndex = 1
        '
        'TxtSo
        '
        Me.TxtSo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtSo.Location = New System.Drawing.Point(108, 74)
        Me.TxtSo.Name = "TxtSo"
        Me.TxtSo.Size = New System.Drawing.Size(320, 21)
        Me.TxtSo.TabIndex = 2
        '
        'TxtDoorNo
        '
        Me.TxtDoorNo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtDoorNo.Location = New System.Drawing.Point(108, 101)
        Me.TxtDoorNo.Name = "TxtDoorNo"
        Me.TxtDoorNo.Size = New System.Drawing.Size(320, 21)
        Me.TxtDoorNo.TabIndex = 3
        '
        'TxtAddress1
        '
        Me.TxtAddress1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtAddress1.Location = New System.Drawing.Point(108, 128)
        Me.TxtAddress1.Name = "TxtAddress1"
        Me.TxtAddress1.Size = New System.Drawing.Size(320, 21)
        Me.TxtAddress1.TabIndex = 4
        '
        'TxtAddress2
        '
        Me.TxtAddress2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtAddress2.Location = New System.Drawing.Point(108, 155)
        Me.TxtAddress2.Name = "TxtAddress2"
        Me.TxtAddress2.Size = New System.Drawing.Size(320, 21)
        Me.TxtAddress2.TabIndex = 5
        '
        'TxtAddress3
        '
        Me.TxtAddress3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtAddress3.Location = New System.Drawing.Point(108, 182)
        Me.TxtAddress3.Name = "TxtAddress3"
        Me.TxtAddress3.Size = New System.Drawing.Size(320, 21)
        Me.TxtAddress3.TabIndex = 6
        '
        'CboArea
        '
        Me.CboArea.Location = New System.Drawing.Point(108, 209)
        Me.CboArea.Name = "CboArea"
        Me.CboArea.Size = New System.Drawing.Size(200, 21)
        Me.CboArea.TabIndex = 7
        '
        'CboCity
        '
        Me.CboCity.Location = New System.Drawing.Point(108, 236)
        Me.CboCity.Name = "CboCity"
        Me.CboCity.Size = New System.Drawing.Size(200, 21)
        Me.CboCity.TabIndex = 8
        '
        'TxtPincode
        '
        Me.TxtPincode.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtPincode.Location = New System.Drawing.Point(108, 263)
        Me.TxtPincode.Name = "TxtPincode"
        Me.TxtPincode.Size = New System.Drawing.Size(320, 21)
        Me.TxtPincode.TabIndex = 9
        '
        'TxtPhone
        '
        Me.TxtPhone.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtPhone.Location = New System.Drawing.Point(108, 290)
        Me.TxtPhone.Name = "TxtPhone"
        Me.TxtPhone.Size = New System.Drawing.Size(320, 21)
        Me.TxtPhone.TabIndex = 10
        '
        'TxtCellNo
        '
        Me.TxtCellNo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtCellNo.Location = New System.Drawing.Point(108, 317)
        Me.TxtCellNo.Name = "TxtCellNo"
        Me.TxtCellNo.Size = New System.Drawing.Size(320, 21)
        Me.TxtCellNo.TabIndex = 11
        '
        'TxtEmail
        '
        Me.TxtEmail.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtEmail.Location = New System.Drawing.Point(108, 344)
        Me.TxtEmail.Name = "TxtEmail"
        Me.TxtEmail.Size = New System.Drawing.Size(320, 21)
        Me.TxtEmail.TabIndex = 12
        '
        'TxtPanNo
        '
        Me.TxtPanNo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtPanNo.Location = New System.Drawing.Point(108, 371)
        Me.TxtPanNo.Name = "TxtPanNo"
        Me.TxtPanNo.Size = New System.Drawing.Size(320, 21)
        Me.TxtPanNo.TabIndex = 13
        '
        'FrameCustomer
        '
        Me.FrameCustomer.Controls.Add(Me.Label1)
        Me.FrameCustomer.Controls.Add(Me.Label2)
        Me.FrameCustomer.Controls.Add(Me.Label3)
        Me.FrameCustomer.Controls.Add(Me.Label4)
        Me.FrameCustomer.Controls.Add(Me.Label5)
        Me.FrameCustomer.Controls.Add(Me.Label6)
        Me.FrameCustomer.Controls.Add(Me.Label7)
        Me.FrameCustomer.Controls.Add(Me.Label8)
        Me.FrameCustomer.Controls.Add(Me.Label9)
        Me.FrameCustomer.Controls.Add(Me.Label10)
        Me.FrameCustomer.Controls.Add(Me.Label11)
        Me.FrameCustomer.Controls.Add(Me.Label12)
        Me.FrameCustomer.Controls.Add(Me.CboSalutation)
        Me.FrameCustomer.Controls.Add(Me.TxtName)
        Me.FrameCustomer.Controls.Add(Me.TxtSo)
        Me.FrameCustomer.Controls.Add(Me.TxtDoorNo)
        Me.FrameCustomer.Controls.Add(Me.TxtAddress1)
        Me.FrameCustomer.Controls.Add(Me.TxtAddress2)
        Me.FrameCustomer.Controls.Add(Me.TxtAddress3)
        Me.FrameCustomer.Controls.Add(Me.CboArea)
        Me.FrameCustomer.Controls.Add(Me.CboCity)
        Me.FrameCustomer.Controls.Add(Me.TxtPincode)
        Me.FrameCustomer.Controls.Add(Me.TxtPhone)
        Me.FrameCustomer.Controls.Add(Me.TxtCellNo)
        Me.FrameCustomer.Controls.Add(Me.TxtEmail)
        Me.FrameCustomer.Controls.Add(Me.TxtPanNo)
        Me.FrameCustomer.Location = New System.Drawing.Point(12, 8)
        Me.FrameCustomer.Name = "FrameCustomer"
        Me.FrameCustomer.Size = New System.Drawing.Size(445, 408)
        Me.FrameCustomer.TabIndex = 0
        Me.FrameCustomer.TabStop = False
        Me.FrameCustomer.Text = "Customer"
        '
        'CmdAdd
        '
        Me.CmdAdd.Location = New System.Drawing.Point(220, 424)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(75, 25)
        Me.CmdAdd.TabIndex = 1
        Me.CmdAdd.Text = "&Add"
        '
        'CmdSave
        '
        Me.CmdSave.Location = New System.Drawing.Point(299, 424)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(75, 25)
        Me.CmdSave.TabIndex = 2
        Me.CmdSave.Text = "&Save"
        '
        'CmdExit
        '
        Me.CmdExit.Location = New System.Drawing.Point(378, 424)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(75, 25)
        Me.CmdExit.TabIndex = 3
        Me.CmdExit.Text = "E&xit"
        '
        'frmCustomerForm
        '
        Me.ClientSize = New System.Drawing.Size(470, 461)
        Me.Controls.Add(Me.FrameCustomer)
        Me.Controls.Add(Me.CmdAdd)
        Me.Controls.Add(Me.CmdSave)
        Me.Controls.Add(Me.CmdExit)
        Me.KeyPreview = True
        Me.Name = "frmCustomerForm"
        Me.Text = "CUSTOMER"
        Me.FrameCustomer.ResumeLayout(False)
        Me.FrameCustomer.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
