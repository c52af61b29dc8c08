<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmVoucher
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
    Friend WithEvents DtpDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CboCashCounter As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CboType As System.Windows.Forms.ComboBox
    Friend WithEvents LblAccount As System.Windows.Forms.Label
    Friend WithEvents CboAccount As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CboLedger As System.Windows.Forms.ComboBox
    Friend WithEvents LblParty As System.Windows.Forms.Label
    Friend WithEvents CboParty As System.Windows.Forms.ComboBox
    Friend WithEvents CboBill As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtAmount As System.Windows.Forms.TextBox
    Friend WithEvents LblTaxPer As System.Windows.Forms.Label
    Friend WithEvents TxtTaxPer As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxtChqNo As System.Windows.Forms.TextBox
    Friend WithEvents DtpChqDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtTotal As System.Windows.Forms.TextBox
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdClear As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LblHead = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DtpDate = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CboCashCounter = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CboBranch = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CboType = New System.Windows.Forms.ComboBox()
        Me.LblAccount = New System.Windows.Forms.Label()
        Me.CboAccount = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CboLedger = New System.Windows.Forms.ComboBox()
        Me.LblParty = New System.Windows.Forms.Label()
        Me.CboParty = New System.Windows.Forms.ComboBox()
        Me.CboBill = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtAmount = New System.Windows.Forms.TextBox()
        Me.LblTaxPer = New System.Windows.Forms.Label()
        Me.TxtTaxPer = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtRemarks = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtChqNo = New System.Windows.Forms.TextBox()
        Me.DtpChqDate = New System.Windows.Forms.DateTimePicker()
        Me.CmdAdd = New System.Windows.Forms.Button()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtTotal = New System.Windows.Forms.TextBox()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.CmdClear = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.LblHead.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold)
        Me.LblHead.Location = New System.Drawing.Point(12, 8)
        Me.LblHead.Size = New System.Drawing.Size(860, 28)
        Me.LblHead.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label1.Location = New System.Drawing.Point(12, 48) : Me.Label1.Size = New System.Drawing.Size(90, 20) : Me.Label1.Text = "DATE"
        Me.DtpDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom : Me.DtpDate.CustomFormat = "dd/MM/yyyy"
        Me.DtpDate.Location = New System.Drawing.Point(105, 46) : Me.DtpDate.Size = New System.Drawing.Size(120, 22) : Me.DtpDate.TabIndex = 0
        Me.Label2.Location = New System.Drawing.Point(240, 48) : Me.Label2.Size = New System.Drawing.Size(90, 20) : Me.Label2.Text = "COUNTER"
        Me.CboCashCounter.Location = New System.Drawing.Point(330, 46) : Me.CboCashCounter.Size = New System.Drawing.Size(220, 22) : Me.CboCashCounter.TabIndex = 1
        Me.Label3.Location = New System.Drawing.Point(565, 48) : Me.Label3.Size = New System.Drawing.Size(80, 20) : Me.Label3.Text = "BRANCH"
        Me.CboBranch.Location = New System.Drawing.Point(650, 46) : Me.CboBranch.Size = New System.Drawing.Size(220, 22) : Me.CboBranch.TabIndex = 2
        Me.Label4.Location = New System.Drawing.Point(12, 80) : Me.Label4.Size = New System.Drawing.Size(90, 20) : Me.Label4.Text = "TYPE"
        Me.CboType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboType.Location = New System.Drawing.Point(105, 78) : Me.CboType.Size = New System.Drawing.Size(120, 22) : Me.CboType.TabIndex = 3
        Me.LblAccount.Location = New System.Drawing.Point(240, 80) : Me.LblAccount.Size = New System.Drawing.Size(90, 20) : Me.LblAccount.Text = "ACCOUNT"
        Me.CboAccount.Location = New System.Drawing.Point(330, 78) : Me.CboAccount.Size = New System.Drawing.Size(540, 22) : Me.CboAccount.TabIndex = 4
        Me.Label5.Location = New System.Drawing.Point(12, 112) : Me.Label5.Size = New System.Drawing.Size(90, 20) : Me.Label5.Text = "LEDGER"
        Me.CboLedger.Location = New System.Drawing.Point(105, 110) : Me.CboLedger.Size = New System.Drawing.Size(300, 22) : Me.CboLedger.TabIndex = 5
        Me.LblParty.Location = New System.Drawing.Point(420, 112) : Me.LblParty.Size = New System.Drawing.Size(60, 20) : Me.LblParty.Text = "PARTY"
        Me.CboParty.Location = New System.Drawing.Point(480, 110) : Me.CboParty.Size = New System.Drawing.Size(250, 22) : Me.CboParty.TabIndex = 6
        Me.CboBill.Location = New System.Drawing.Point(740, 110) : Me.CboBill.Size = New System.Drawing.Size(130, 22) : Me.CboBill.TabIndex = 7
        Me.Label6.Location = New System.Drawing.Point(12, 144) : Me.Label6.Size = New System.Drawing.Size(90, 20) : Me.Label6.Text = "AMOUNT"
        Me.TxtAmount.Location = New System.Drawing.Point(105, 142) : Me.TxtAmount.Size = New System.Drawing.Size(120, 22) : Me.TxtAmount.TabIndex = 8
        Me.TxtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.LblTaxPer.Location = New System.Drawing.Point(240, 144) : Me.LblTaxPer.Size = New System.Drawing.Size(60, 20) : Me.LblTaxPer.Text = "GST %"
        Me.TxtTaxPer.Location = New System.Drawing.Point(300, 142) : Me.TxtTaxPer.Size = New System.Drawing.Size(60, 22) : Me.TxtTaxPer.TabIndex = 9
        Me.Label7.Location = New System.Drawing.Point(370, 144) : Me.Label7.Size = New System.Drawing.Size(70, 20) : Me.Label7.Text = "REMARKS"
        Me.TxtRemarks.Location = New System.Drawing.Point(440, 142) : Me.TxtRemarks.Size = New System.Drawing.Size(430, 22) : Me.TxtRemarks.TabIndex = 10
        Me.Label8.Location = New System.Drawing.Point(12, 176) : Me.Label8.Size = New System.Drawing.Size(90, 20) : Me.Label8.Text = "CHQ NO"
        Me.TxtChqNo.Location = New System.Drawing.Point(105, 174) : Me.TxtChqNo.Size = New System.Drawing.Size(120, 22) : Me.TxtChqNo.TabIndex = 11
        Me.DtpChqDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom : Me.DtpChqDate.CustomFormat = "dd/MM/yyyy"
        Me.DtpChqDate.Location = New System.Drawing.Point(240, 174) : Me.DtpChqDate.Size = New System.Drawing.Size(120, 22) : Me.DtpChqDate.TabIndex = 12
        Me.CmdAdd.Location = New System.Drawing.Point(770, 172) : Me.CmdAdd.Size = New System.Drawing.Size(100, 26) : Me.CmdAdd.TabIndex = 13 : Me.CmdAdd.Text = "&ADD"
        Me.Msf.Location = New System.Drawing.Point(12, 206) : Me.Msf.Size = New System.Drawing.Size(858, 300) : Me.Msf.TabIndex = 14
        Me.Msf.AllowEditing = False
        Me.Label9.Location = New System.Drawing.Point(560, 518) : Me.Label9.Size = New System.Drawing.Size(90, 20) : Me.Label9.Text = "TOTAL"
        Me.TxtTotal.Location = New System.Drawing.Point(650, 516) : Me.TxtTotal.Size = New System.Drawing.Size(220, 22) : Me.TxtTotal.ReadOnly = True
        Me.TxtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.CmdSave.Location = New System.Drawing.Point(12, 548) : Me.CmdSave.Size = New System.Drawing.Size(100, 28) : Me.CmdSave.TabIndex = 15 : Me.CmdSave.Text = "&SAVE"
        Me.CmdClear.Location = New System.Drawing.Point(122, 548) : Me.CmdClear.Size = New System.Drawing.Size(100, 28) : Me.CmdClear.TabIndex = 16 : Me.CmdClear.Text = "&CLEAR"
        Me.CmdExit.Location = New System.Drawing.Point(770, 548) : Me.CmdExit.Size = New System.Drawing.Size(100, 28) : Me.CmdExit.TabIndex = 17 : Me.CmdExit.Text = "E&XIT"
        Me.ClientSize = New System.Drawing.Size(884, 590)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.LblHead, Me.Label1, Me.DtpDate, Me.Label2, Me.CboCashCounter, Me.Label3, Me.CboBranch, Me.Label4, Me.CboType, Me.LblAccount, Me.CboAccount,
            Me.Label5, Me.CboLedger, Me.LblParty, Me.CboParty, Me.CboBill, Me.Label6, Me.TxtAmount, Me.LblTaxPer, Me.TxtTaxPer, Me.Label7, Me.TxtRemarks, Me.Label8, Me.TxtChqNo, Me.DtpChqDate,
            Me.CmdAdd, Me.Msf, Me.Label9, Me.TxtTotal, Me.CmdSave, Me.CmdClear, Me.CmdExit})
        Me.KeyPreview = True
        Me.Name = "FrmVoucher"
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
