<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSavTranEdit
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
        Me.TxtSavNo = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DtpRecDate = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtNoIns = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtAmount = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtWeight = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtRemarks = New System.Windows.Forms.TextBox()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.SuspendLayout()
        Me.Label1.Name = "Label1"
        Me.Label1.Location = New System.Drawing.Point(10, 13)
        Me.Label1.Size = New System.Drawing.Size(70, 20)
        Me.Label1.Text = "Savings No"
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.TxtSavNo.Name = "TxtSavNo"
        Me.TxtSavNo.Location = New System.Drawing.Point(80, 10)
        Me.TxtSavNo.Size = New System.Drawing.Size(150, 21)
        Me.TxtSavNo.TabIndex = 0
        Me.Label2.Name = "Label2"
        Me.Label2.Location = New System.Drawing.Point(240, 13)
        Me.Label2.Size = New System.Drawing.Size(70, 20)
        Me.Label2.Text = "Rec.Date"
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.DtpRecDate.Name = "DtpRecDate"
        Me.DtpRecDate.Location = New System.Drawing.Point(310, 10)
        Me.DtpRecDate.Size = New System.Drawing.Size(110, 21)
        Me.DtpRecDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpRecDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpRecDate.TabIndex = 1
        Me.Label3.Name = "Label3"
        Me.Label3.Location = New System.Drawing.Point(430, 13)
        Me.Label3.Size = New System.Drawing.Size(50, 20)
        Me.Label3.Text = "Ins.No"
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.TxtNoIns.Name = "TxtNoIns"
        Me.TxtNoIns.Location = New System.Drawing.Point(480, 10)
        Me.TxtNoIns.Size = New System.Drawing.Size(50, 21)
        Me.TxtNoIns.TabIndex = 2
        Me.Label4.Name = "Label4"
        Me.Label4.Location = New System.Drawing.Point(10, 43)
        Me.Label4.Size = New System.Drawing.Size(70, 20)
        Me.Label4.Text = "Amount"
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.TxtAmount.Name = "TxtAmount"
        Me.TxtAmount.Location = New System.Drawing.Point(80, 40)
        Me.TxtAmount.Size = New System.Drawing.Size(100, 21)
        Me.TxtAmount.TabIndex = 3
        Me.Label5.Name = "Label5"
        Me.Label5.Location = New System.Drawing.Point(190, 43)
        Me.Label5.Size = New System.Drawing.Size(50, 20)
        Me.Label5.Text = "Weight"
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.TxtWeight.Name = "TxtWeight"
        Me.TxtWeight.Location = New System.Drawing.Point(240, 40)
        Me.TxtWeight.Size = New System.Drawing.Size(80, 21)
        Me.TxtWeight.TabIndex = 4
        Me.Label6.Name = "Label6"
        Me.Label6.Location = New System.Drawing.Point(330, 43)
        Me.Label6.Size = New System.Drawing.Size(60, 20)
        Me.Label6.Text = "Remarks"
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.TxtRemarks.Name = "TxtRemarks"
        Me.TxtRemarks.Location = New System.Drawing.Point(390, 40)
        Me.TxtRemarks.Size = New System.Drawing.Size(250, 21)
        Me.TxtRemarks.TabIndex = 5
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Location = New System.Drawing.Point(650, 39)
        Me.CmdSave.Size = New System.Drawing.Size(75, 26)
        Me.CmdSave.Text = "&Save"
        Me.CmdSave.TabIndex = 6
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Location = New System.Drawing.Point(730, 39)
        Me.CmdExit.Size = New System.Drawing.Size(60, 26)
        Me.CmdExit.Text = "E&xit"
        Me.CmdExit.TabIndex = 7
        Me.Msf.Name = "Msf"
        Me.Msf.Location = New System.Drawing.Point(10, 75)
        Me.Msf.Size = New System.Drawing.Size(780, 435)
        Me.Msf.TabIndex = 8
        Me.Msf.AllowEditing = False
        Me.Msf.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.ClientSize = New System.Drawing.Size(800, 520)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.TxtSavNo, Me.Label2, Me.DtpRecDate, Me.Label3, Me.TxtNoIns, Me.Label4, Me.TxtAmount, Me.Label5, Me.TxtWeight, Me.Label6, Me.TxtRemarks, Me.CmdSave, Me.CmdExit, Me.Msf})
        Me.KeyPreview = True
        Me.Name = "FrmSavTranEdit"
        Me.Text = "SAVINGS TRANSACTION EDIT"
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtSavNo As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DtpRecDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtNoIns As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtAmount As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtWeight As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
End Class
