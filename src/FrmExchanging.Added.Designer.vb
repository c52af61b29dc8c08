' The layout of FrmExchanging: every control the form declares, created and placed on a plain grid
' (small fields in rows, grids below).
Partial Class FrmExchanging
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.TxtExchangedAmount = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.CboOld = New System.Windows.Forms.ComboBox()
        Me.TxtAppAmount = New System.Windows.Forms.TextBox()
        Me.TxtMDAmount = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TxtMDWt = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TxtPurity = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.cmdlogin = New System.Windows.Forms.Button()
        Me.TxtMeltingNo = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CboMetal = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.DtpBillDate = New System.Windows.Forms.DateTimePicker()
        Me.TxtEstTime = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtRecIssNo = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.RadioShow = New System.Windows.Forms.RadioButton()
        Me.RadioModify = New System.Windows.Forms.RadioButton()
        Me.RadioNew = New System.Windows.Forms.RadioButton()
        Me.CboCashCounter = New System.Windows.Forms.ComboBox()
        Me.CboBranch = New System.Windows.Forms.ComboBox()
        Me.CmbParty = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtMeltedWt = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtCommPer = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtDiff = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxtCommAmt = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TxtIssueWt = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxtPureWt = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TxtAmount = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtOldPurity = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TxtExChangedWt = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TxtRate = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.MsfMeltNo = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.MsfShow = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.SuspendLayout()
        '
        'TxtExchangedAmount
        '
        Me.TxtExchangedAmount.Location = New System.Drawing.Point(10, 10)
        Me.TxtExchangedAmount.Name = "TxtExchangedAmount"
        Me.TxtExchangedAmount.Size = New System.Drawing.Size(110, 24)
        Me.TxtExchangedAmount.TabIndex = 0
        Me.Controls.Add(Me.TxtExchangedAmount)
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(128, 10)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(110, 24)
        Me.Label19.TabIndex = 1
        Me.Controls.Add(Me.Label19)
        '
        'CboOld
        '
        Me.CboOld.Location = New System.Drawing.Point(246, 10)
        Me.CboOld.Name = "CboOld"
        Me.CboOld.Size = New System.Drawing.Size(110, 24)
        Me.CboOld.TabIndex = 2
        Me.Controls.Add(Me.CboOld)
        '
        'TxtAppAmount
        '
        Me.TxtAppAmount.Location = New System.Drawing.Point(364, 10)
        Me.TxtAppAmount.Name = "TxtAppAmount"
        Me.TxtAppAmount.Size = New System.Drawing.Size(110, 24)
        Me.TxtAppAmount.TabIndex = 3
        Me.Controls.Add(Me.TxtAppAmount)
        '
        'TxtMDAmount
        '
        Me.TxtMDAmount.Location = New System.Drawing.Point(482, 10)
        Me.TxtMDAmount.Name = "TxtMDAmount"
        Me.TxtMDAmount.Size = New System.Drawing.Size(110, 24)
        Me.TxtMDAmount.TabIndex = 4
        Me.Controls.Add(Me.TxtMDAmount)
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(600, 10)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(110, 24)
        Me.Label20.TabIndex = 5
        Me.Controls.Add(Me.Label20)
        '
        'TxtMDWt
        '
        Me.TxtMDWt.Location = New System.Drawing.Point(718, 10)
        Me.TxtMDWt.Name = "TxtMDWt"
        Me.TxtMDWt.Size = New System.Drawing.Size(110, 24)
        Me.TxtMDWt.TabIndex = 6
        Me.Controls.Add(Me.TxtMDWt)
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(836, 10)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(110, 24)
        Me.Label21.TabIndex = 7
        Me.Controls.Add(Me.Label21)
        '
        'TxtPurity
        '
        Me.TxtPurity.Location = New System.Drawing.Point(954, 10)
        Me.TxtPurity.Name = "TxtPurity"
        Me.TxtPurity.Size = New System.Drawing.Size(110, 24)
        Me.TxtPurity.TabIndex = 8
        Me.Controls.Add(Me.TxtPurity)
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(1072, 10)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(110, 24)
        Me.Label9.TabIndex = 9
        Me.Controls.Add(Me.Label9)
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(10, 42)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(90, 24)
        Me.Button3.TabIndex = 10
        Me.Button3.Text = "Delete"
        Me.Controls.Add(Me.Button3)
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(108, 42)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(90, 24)
        Me.Button4.TabIndex = 11
        Me.Button4.Text = "Button4"
        Me.Controls.Add(Me.Button4)
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(206, 42)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(90, 24)
        Me.Button5.TabIndex = 12
        Me.Button5.Text = "Button5"
        Me.Controls.Add(Me.Button5)
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(304, 42)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(90, 24)
        Me.cmdSave.TabIndex = 13
        Me.cmdSave.Text = "Save"
        Me.Controls.Add(Me.cmdSave)
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(402, 42)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(90, 24)
        Me.Button1.TabIndex = 14
        Me.Button1.Text = "Exit"
        Me.Controls.Add(Me.Button1)
        '
        'cmdlogin
        '
        Me.cmdlogin.Location = New System.Drawing.Point(500, 42)
        Me.cmdlogin.Name = "cmdlogin"
        Me.cmdlogin.Size = New System.Drawing.Size(90, 24)
        Me.cmdlogin.TabIndex = 15
        Me.cmdlogin.Text = "login"
        Me.Controls.Add(Me.cmdlogin)
        '
        'TxtMeltingNo
        '
        Me.TxtMeltingNo.Location = New System.Drawing.Point(598, 42)
        Me.TxtMeltingNo.Name = "TxtMeltingNo"
        Me.TxtMeltingNo.Size = New System.Drawing.Size(110, 24)
        Me.TxtMeltingNo.TabIndex = 16
        Me.Controls.Add(Me.TxtMeltingNo)
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(716, 42)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 24)
        Me.Label4.TabIndex = 17
        Me.Controls.Add(Me.Label4)
        '
        'CboMetal
        '
        Me.CboMetal.Location = New System.Drawing.Point(834, 42)
        Me.CboMetal.Name = "CboMetal"
        Me.CboMetal.Size = New System.Drawing.Size(110, 24)
        Me.CboMetal.TabIndex = 18
        Me.Controls.Add(Me.CboMetal)
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(952, 42)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(110, 24)
        Me.Label7.TabIndex = 19
        Me.Controls.Add(Me.Label7)
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(1070, 42)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(110, 24)
        Me.Label5.TabIndex = 20
        Me.Controls.Add(Me.Label5)
        '
        'DtpBillDate
        '
        Me.DtpBillDate.Location = New System.Drawing.Point(10, 74)
        Me.DtpBillDate.Name = "DtpBillDate"
        Me.DtpBillDate.Size = New System.Drawing.Size(110, 24)
        Me.DtpBillDate.TabIndex = 21
        Me.Controls.Add(Me.DtpBillDate)
        '
        'TxtEstTime
        '
        Me.TxtEstTime.Location = New System.Drawing.Point(128, 74)
        Me.TxtEstTime.Name = "TxtEstTime"
        Me.TxtEstTime.Size = New System.Drawing.Size(110, 24)
        Me.TxtEstTime.TabIndex = 22
        Me.Controls.Add(Me.TxtEstTime)
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(246, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 24)
        Me.Label3.TabIndex = 23
        Me.Controls.Add(Me.Label3)
        '
        'TxtRecIssNo
        '
        Me.TxtRecIssNo.Location = New System.Drawing.Point(364, 74)
        Me.TxtRecIssNo.Name = "TxtRecIssNo"
        Me.TxtRecIssNo.Size = New System.Drawing.Size(110, 24)
        Me.TxtRecIssNo.TabIndex = 24
        Me.Controls.Add(Me.TxtRecIssNo)
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(482, 74)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(110, 24)
        Me.Label1.TabIndex = 25
        Me.Controls.Add(Me.Label1)
        '
        'RadioShow
        '
        Me.RadioShow.Location = New System.Drawing.Point(600, 74)
        Me.RadioShow.Name = "RadioShow"
        Me.RadioShow.Size = New System.Drawing.Size(90, 24)
        Me.RadioShow.TabIndex = 26
        Me.RadioShow.Text = "Show"
        Me.Controls.Add(Me.RadioShow)
        '
        'RadioModify
        '
        Me.RadioModify.Location = New System.Drawing.Point(698, 74)
        Me.RadioModify.Name = "RadioModify"
        Me.RadioModify.Size = New System.Drawing.Size(90, 24)
        Me.RadioModify.TabIndex = 27
        Me.RadioModify.Text = "Modify"
        Me.Controls.Add(Me.RadioModify)
        '
        'RadioNew
        '
        Me.RadioNew.Location = New System.Drawing.Point(796, 74)
        Me.RadioNew.Name = "RadioNew"
        Me.RadioNew.Size = New System.Drawing.Size(90, 24)
        Me.RadioNew.TabIndex = 28
        Me.RadioNew.Text = "New"
        Me.Controls.Add(Me.RadioNew)
        '
        'CboCashCounter
        '
        Me.CboCashCounter.Location = New System.Drawing.Point(894, 74)
        Me.CboCashCounter.Name = "CboCashCounter"
        Me.CboCashCounter.Size = New System.Drawing.Size(110, 24)
        Me.CboCashCounter.TabIndex = 29
        Me.Controls.Add(Me.CboCashCounter)
        '
        'CboBranch
        '
        Me.CboBranch.Location = New System.Drawing.Point(1012, 74)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(110, 24)
        Me.CboBranch.TabIndex = 30
        Me.Controls.Add(Me.CboBranch)
        '
        'CmbParty
        '
        Me.CmbParty.Location = New System.Drawing.Point(10, 106)
        Me.CmbParty.Name = "CmbParty"
        Me.CmbParty.Size = New System.Drawing.Size(110, 24)
        Me.CmbParty.TabIndex = 31
        Me.Controls.Add(Me.CmbParty)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(128, 106)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 24)
        Me.Label2.TabIndex = 32
        Me.Controls.Add(Me.Label2)
        '
        'TxtMeltedWt
        '
        Me.TxtMeltedWt.Location = New System.Drawing.Point(246, 106)
        Me.TxtMeltedWt.Name = "TxtMeltedWt"
        Me.TxtMeltedWt.Size = New System.Drawing.Size(110, 24)
        Me.TxtMeltedWt.TabIndex = 33
        Me.Controls.Add(Me.TxtMeltedWt)
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(364, 106)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(110, 24)
        Me.Label6.TabIndex = 34
        Me.Controls.Add(Me.Label6)
        '
        'TxtCommPer
        '
        Me.TxtCommPer.Location = New System.Drawing.Point(482, 106)
        Me.TxtCommPer.Name = "TxtCommPer"
        Me.TxtCommPer.Size = New System.Drawing.Size(110, 24)
        Me.TxtCommPer.TabIndex = 35
        Me.Controls.Add(Me.TxtCommPer)
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(600, 106)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(110, 24)
        Me.Label8.TabIndex = 36
        Me.Controls.Add(Me.Label8)
        '
        'TxtDiff
        '
        Me.TxtDiff.Location = New System.Drawing.Point(718, 106)
        Me.TxtDiff.Name = "TxtDiff"
        Me.TxtDiff.Size = New System.Drawing.Size(110, 24)
        Me.TxtDiff.TabIndex = 37
        Me.Controls.Add(Me.TxtDiff)
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(836, 106)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(110, 24)
        Me.Label10.TabIndex = 38
        Me.Controls.Add(Me.Label10)
        '
        'TxtCommAmt
        '
        Me.TxtCommAmt.Location = New System.Drawing.Point(954, 106)
        Me.TxtCommAmt.Name = "TxtCommAmt"
        Me.TxtCommAmt.Size = New System.Drawing.Size(110, 24)
        Me.TxtCommAmt.TabIndex = 39
        Me.Controls.Add(Me.TxtCommAmt)
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(1072, 106)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(110, 24)
        Me.Label11.TabIndex = 40
        Me.Controls.Add(Me.Label11)
        '
        'TxtIssueWt
        '
        Me.TxtIssueWt.Location = New System.Drawing.Point(10, 138)
        Me.TxtIssueWt.Name = "TxtIssueWt"
        Me.TxtIssueWt.Size = New System.Drawing.Size(110, 24)
        Me.TxtIssueWt.TabIndex = 41
        Me.Controls.Add(Me.TxtIssueWt)
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(128, 138)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(110, 24)
        Me.Label12.TabIndex = 42
        Me.Controls.Add(Me.Label12)
        '
        'TxtPureWt
        '
        Me.TxtPureWt.Location = New System.Drawing.Point(246, 138)
        Me.TxtPureWt.Name = "TxtPureWt"
        Me.TxtPureWt.Size = New System.Drawing.Size(110, 24)
        Me.TxtPureWt.TabIndex = 43
        Me.Controls.Add(Me.TxtPureWt)
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(364, 138)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(110, 24)
        Me.Label14.TabIndex = 44
        Me.Controls.Add(Me.Label14)
        '
        'TxtAmount
        '
        Me.TxtAmount.Location = New System.Drawing.Point(482, 138)
        Me.TxtAmount.Name = "TxtAmount"
        Me.TxtAmount.Size = New System.Drawing.Size(110, 24)
        Me.TxtAmount.TabIndex = 45
        Me.Controls.Add(Me.TxtAmount)
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(600, 138)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(110, 24)
        Me.Label13.TabIndex = 46
        Me.Controls.Add(Me.Label13)
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(718, 138)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(110, 24)
        Me.Label15.TabIndex = 47
        Me.Controls.Add(Me.Label15)
        '
        'TxtOldPurity
        '
        Me.TxtOldPurity.Location = New System.Drawing.Point(836, 138)
        Me.TxtOldPurity.Name = "TxtOldPurity"
        Me.TxtOldPurity.Size = New System.Drawing.Size(110, 24)
        Me.TxtOldPurity.TabIndex = 48
        Me.Controls.Add(Me.TxtOldPurity)
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(954, 138)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(110, 24)
        Me.Label16.TabIndex = 49
        Me.Controls.Add(Me.Label16)
        '
        'TxtExChangedWt
        '
        Me.TxtExChangedWt.Location = New System.Drawing.Point(1072, 138)
        Me.TxtExChangedWt.Name = "TxtExChangedWt"
        Me.TxtExChangedWt.Size = New System.Drawing.Size(110, 24)
        Me.TxtExChangedWt.TabIndex = 50
        Me.Controls.Add(Me.TxtExChangedWt)
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(10, 170)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(110, 24)
        Me.Label17.TabIndex = 51
        Me.Controls.Add(Me.Label17)
        '
        'TxtRate
        '
        Me.TxtRate.Location = New System.Drawing.Point(128, 170)
        Me.TxtRate.Name = "TxtRate"
        Me.TxtRate.Size = New System.Drawing.Size(110, 24)
        Me.TxtRate.TabIndex = 52
        Me.Controls.Add(Me.TxtRate)
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(246, 170)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(110, 24)
        Me.Label18.TabIndex = 53
        Me.Controls.Add(Me.Label18)
        '
        'MsfMeltNo
        '
        Me.MsfMeltNo.Location = New System.Drawing.Point(10, 210)
        Me.MsfMeltNo.Name = "MsfMeltNo"
        Me.MsfMeltNo.Size = New System.Drawing.Size(560, 200)
        Me.MsfMeltNo.TabIndex = 54
        Me.MsfMeltNo.Rows.Count = 1
        Me.MsfMeltNo.Cols.Count = 5
        Me.Controls.Add(Me.MsfMeltNo)
        '
        'MsfShow
        '
        Me.MsfShow.Location = New System.Drawing.Point(578, 210)
        Me.MsfShow.Name = "MsfShow"
        Me.MsfShow.Size = New System.Drawing.Size(560, 200)
        Me.MsfShow.TabIndex = 55
        Me.MsfShow.Rows.Count = 1
        Me.MsfShow.Cols.Count = 5
        Me.Controls.Add(Me.MsfShow)
        '
        'Msf
        '
        Me.Msf.Location = New System.Drawing.Point(10, 420)
        Me.Msf.Name = "Msf"
        Me.Msf.Size = New System.Drawing.Size(560, 200)
        Me.Msf.TabIndex = 56
        Me.Msf.Rows.Count = 1
        Me.Msf.Cols.Count = 5
        Me.Controls.Add(Me.Msf)
        '
        'FrmExchanging
        '
        Me.ClientSize = New System.Drawing.Size(1250, 630)
        Me.Name = "FrmExchanging"
        Me.Text = "Exchanging"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
