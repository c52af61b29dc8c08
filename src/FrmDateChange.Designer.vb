<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDateChange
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
        Me.CboProject = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DtpCurDate = New System.Windows.Forms.DateTimePicker()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 20)
        Me.Label1.Text = "Project"
        Me.CboProject.Location = New System.Drawing.Point(108, 12)
        Me.CboProject.Name = "CboProject"
        Me.CboProject.Size = New System.Drawing.Size(200, 21)
        Me.CboProject.TabIndex = 0
        Me.Label2.Location = New System.Drawing.Point(12, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 20)
        Me.Label2.Text = "Current Date"
        Me.DtpCurDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpCurDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpCurDate.Location = New System.Drawing.Point(108, 42)
        Me.DtpCurDate.Name = "DtpCurDate"
        Me.DtpCurDate.Size = New System.Drawing.Size(120, 20)
        Me.DtpCurDate.TabIndex = 1
        Me.CmdSave.Location = New System.Drawing.Point(108, 75)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(75, 25)
        Me.CmdSave.TabIndex = 2
        Me.CmdSave.Text = "&Save"
        Me.CmdExit.Location = New System.Drawing.Point(190, 75)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(75, 25)
        Me.CmdExit.TabIndex = 3
        Me.CmdExit.Text = "E&xit"
        Me.ClientSize = New System.Drawing.Size(330, 115)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.CboProject, Me.Label2, Me.DtpCurDate, Me.CmdSave, Me.CmdExit})
        Me.Name = "FrmDateChange"
        Me.Text = "Change Current Date"
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CboProject As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DtpCurDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button
End Class
