' The layout of FrmSmithConversion: every control the form declares, created and placed on a plain
' grid (small fields in rows, grids below).
Partial Class FrmSmithConversion
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.DtpBillDate = New System.Windows.Forms.DateTimePicker()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.LblUserName = New System.Windows.Forms.Label()
        Me.RadioModify = New System.Windows.Forms.RadioButton()
        Me.RadioNew = New System.Windows.Forms.RadioButton()
        Me.CboConvertType = New System.Windows.Forms.ComboBox()
        Me.RadioShow = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.TxtRecIssNo = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CboCashCounter = New System.Windows.Forms.ComboBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.cmdlogin = New System.Windows.Forms.Button()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.TxtEstNos = New System.Windows.Forms.TextBox()
        Me.TxtRoundOff = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker()
        Me.CboRecIss = New System.Windows.Forms.ComboBox()
        Me.CboTrantype = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtConvertWt = New System.Windows.Forms.TextBox()
        Me.CmdRateToWtConversiom = New System.Windows.Forms.Button()
        Me.CmdWtRateConversion = New System.Windows.Forms.Button()
        Me.CboPCW = New System.Windows.Forms.ComboBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CboMetal = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TxtCalcAmt = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TxtTotCAmount = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TxtOpAmt = New System.Windows.Forms.TextBox()
        Me.DtpTranDate = New System.Windows.Forms.DateTimePicker()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxtBalamount = New System.Windows.Forms.TextBox()
        Me.TxtCurAmount = New System.Windows.Forms.TextBox()
        Me.CmbParty = New System.Windows.Forms.ComboBox()
        Me.TxtCurRate = New System.Windows.Forms.TextBox()
        Me.TxtBalWeight = New System.Windows.Forms.TextBox()
        Me.TxtCurWeight = New System.Windows.Forms.TextBox()
        Me.TxtOpWeight = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.cmbParty1 = New System.Windows.Forms.ComboBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.CmdAdd = New System.Windows.Forms.Button()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.CboPBranch = New System.Windows.Forms.ComboBox()
        Me.CmdEdit = New System.Windows.Forms.Button()
        Me.CboBranch = New System.Windows.Forms.ComboBox()
        Me.TxtOPWt = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.CmdDelete = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.cmdMain = New System.Windows.Forms.Button()
        Me.LblTrans = New System.Windows.Forms.Label()
        Me.LblDateTime = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtBullion = New System.Windows.Forms.TextBox()
        Me.TxtBillNo = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.DataProduct = New System.Windows.Forms.DataGridView()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.SuspendLayout()
        '
        'DtpBillDate
        '
        Me.DtpBillDate.Location = New System.Drawing.Point(10, 10)
        Me.DtpBillDate.Name = "DtpBillDate"
        Me.DtpBillDate.Size = New System.Drawing.Size(110, 24)
        Me.DtpBillDate.TabIndex = 0
        Me.Controls.Add(Me.DtpBillDate)
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(128, 10)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(110, 24)
        Me.Label5.TabIndex = 1
        Me.Controls.Add(Me.Label5)
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(246, 10)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(110, 24)
        Me.Label26.TabIndex = 2
        Me.Controls.Add(Me.Label26)
        '
        'LblUserName
        '
        Me.LblUserName.Location = New System.Drawing.Point(364, 10)
        Me.LblUserName.Name = "LblUserName"
        Me.LblUserName.Size = New System.Drawing.Size(110, 24)
        Me.LblUserName.TabIndex = 3
        Me.LblUserName.Text = "UserName"
        Me.Controls.Add(Me.LblUserName)
        '
        'RadioModify
        '
        Me.RadioModify.Location = New System.Drawing.Point(482, 10)
        Me.RadioModify.Name = "RadioModify"
        Me.RadioModify.Size = New System.Drawing.Size(90, 24)
        Me.RadioModify.TabIndex = 4
        Me.RadioModify.Text = "Modify"
        Me.Controls.Add(Me.RadioModify)
        '
        'RadioNew
        '
        Me.RadioNew.Location = New System.Drawing.Point(580, 10)
        Me.RadioNew.Name = "RadioNew"
        Me.RadioNew.Size = New System.Drawing.Size(90, 24)
        Me.RadioNew.TabIndex = 5
        Me.RadioNew.Text = "New"
        Me.Controls.Add(Me.RadioNew)
        '
        'CboConvertType
        '
        Me.CboConvertType.Location = New System.Drawing.Point(678, 10)
        Me.CboConvertType.Name = "CboConvertType"
        Me.CboConvertType.Size = New System.Drawing.Size(110, 24)
        Me.CboConvertType.TabIndex = 6
        Me.Controls.Add(Me.CboConvertType)
        '
        'RadioShow
        '
        Me.RadioShow.Location = New System.Drawing.Point(796, 10)
        Me.RadioShow.Name = "RadioShow"
        Me.RadioShow.Size = New System.Drawing.Size(90, 24)
        Me.RadioShow.TabIndex = 7
        Me.RadioShow.Text = "Show"
        Me.Controls.Add(Me.RadioShow)
        '
        'RadioButton1
        '
        Me.RadioButton1.Location = New System.Drawing.Point(894, 10)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(90, 24)
        Me.RadioButton1.TabIndex = 8
        Me.RadioButton1.Text = "Button1"
        Me.Controls.Add(Me.RadioButton1)
        '
        'RadioButton2
        '
        Me.RadioButton2.Location = New System.Drawing.Point(992, 10)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(90, 24)
        Me.RadioButton2.TabIndex = 9
        Me.RadioButton2.Text = "Button2"
        Me.Controls.Add(Me.RadioButton2)
        '
        'TxtRecIssNo
        '
        Me.TxtRecIssNo.Location = New System.Drawing.Point(1090, 10)
        Me.TxtRecIssNo.Name = "TxtRecIssNo"
        Me.TxtRecIssNo.Size = New System.Drawing.Size(110, 24)
        Me.TxtRecIssNo.TabIndex = 10
        Me.Controls.Add(Me.TxtRecIssNo)
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(10, 42)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(110, 24)
        Me.Label8.TabIndex = 11
        Me.Controls.Add(Me.Label8)
        '
        'CboCashCounter
        '
        Me.CboCashCounter.Location = New System.Drawing.Point(128, 42)
        Me.CboCashCounter.Name = "CboCashCounter"
        Me.CboCashCounter.Size = New System.Drawing.Size(110, 24)
        Me.CboCashCounter.TabIndex = 12
        Me.Controls.Add(Me.CboCashCounter)
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(246, 42)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(90, 24)
        Me.Button3.TabIndex = 13
        Me.Button3.Text = "Delete"
        Me.Controls.Add(Me.Button3)
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(344, 42)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(90, 24)
        Me.Button4.TabIndex = 14
        Me.Button4.Text = "Button4"
        Me.Controls.Add(Me.Button4)
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(442, 42)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(90, 24)
        Me.Button5.TabIndex = 15
        Me.Button5.Text = "Button5"
        Me.Controls.Add(Me.Button5)
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(540, 42)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(90, 24)
        Me.Button1.TabIndex = 16
        Me.Button1.Text = "Save"
        Me.Controls.Add(Me.Button1)
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(638, 42)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(90, 24)
        Me.Button2.TabIndex = 17
        Me.Button2.Text = "Exit"
        Me.Controls.Add(Me.Button2)
        '
        'cmdlogin
        '
        Me.cmdlogin.Location = New System.Drawing.Point(736, 42)
        Me.cmdlogin.Name = "cmdlogin"
        Me.cmdlogin.Size = New System.Drawing.Size(90, 24)
        Me.cmdlogin.TabIndex = 18
        Me.cmdlogin.Text = "login"
        Me.Controls.Add(Me.cmdlogin)
        '
        'Label75
        '
        Me.Label75.Location = New System.Drawing.Point(834, 42)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(110, 24)
        Me.Label75.TabIndex = 19
        Me.Controls.Add(Me.Label75)
        '
        'TxtEstNos
        '
        Me.TxtEstNos.Location = New System.Drawing.Point(952, 42)
        Me.TxtEstNos.Name = "TxtEstNos"
        Me.TxtEstNos.Size = New System.Drawing.Size(110, 24)
        Me.TxtEstNos.TabIndex = 20
        Me.Controls.Add(Me.TxtEstNos)
        '
        'TxtRoundOff
        '
        Me.TxtRoundOff.Location = New System.Drawing.Point(1070, 42)
        Me.TxtRoundOff.Name = "TxtRoundOff"
        Me.TxtRoundOff.Size = New System.Drawing.Size(110, 24)
        Me.TxtRoundOff.TabIndex = 21
        Me.Controls.Add(Me.TxtRoundOff)
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(10, 74)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(110, 24)
        Me.Label9.TabIndex = 22
        Me.Controls.Add(Me.Label9)
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(128, 74)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(110, 24)
        Me.Label14.TabIndex = 23
        Me.Controls.Add(Me.Label14)
        '
        'DtpToDate
        '
        Me.DtpToDate.Location = New System.Drawing.Point(246, 74)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(110, 24)
        Me.DtpToDate.TabIndex = 24
        Me.Controls.Add(Me.DtpToDate)
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(364, 74)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(110, 24)
        Me.Label11.TabIndex = 25
        Me.Controls.Add(Me.Label11)
        '
        'DtpFrDate
        '
        Me.DtpFrDate.Location = New System.Drawing.Point(482, 74)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(110, 24)
        Me.DtpFrDate.TabIndex = 26
        Me.Controls.Add(Me.DtpFrDate)
        '
        'CboRecIss
        '
        Me.CboRecIss.Location = New System.Drawing.Point(600, 74)
        Me.CboRecIss.Name = "CboRecIss"
        Me.CboRecIss.Size = New System.Drawing.Size(110, 24)
        Me.CboRecIss.TabIndex = 27
        Me.Controls.Add(Me.CboRecIss)
        '
        'CboTrantype
        '
        Me.CboTrantype.Location = New System.Drawing.Point(718, 74)
        Me.CboTrantype.Name = "CboTrantype"
        Me.CboTrantype.Size = New System.Drawing.Size(110, 24)
        Me.CboTrantype.TabIndex = 28
        Me.Controls.Add(Me.CboTrantype)
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(836, 74)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(110, 24)
        Me.Label7.TabIndex = 29
        Me.Controls.Add(Me.Label7)
        '
        'TxtConvertWt
        '
        Me.TxtConvertWt.Location = New System.Drawing.Point(954, 74)
        Me.TxtConvertWt.Name = "TxtConvertWt"
        Me.TxtConvertWt.Size = New System.Drawing.Size(110, 24)
        Me.TxtConvertWt.TabIndex = 30
        Me.Controls.Add(Me.TxtConvertWt)
        '
        'CmdRateToWtConversiom
        '
        Me.CmdRateToWtConversiom.Location = New System.Drawing.Point(1072, 74)
        Me.CmdRateToWtConversiom.Name = "CmdRateToWtConversiom"
        Me.CmdRateToWtConversiom.Size = New System.Drawing.Size(90, 24)
        Me.CmdRateToWtConversiom.TabIndex = 31
        Me.CmdRateToWtConversiom.Text = "RateToWtConversiom"
        Me.Controls.Add(Me.CmdRateToWtConversiom)
        '
        'CmdWtRateConversion
        '
        Me.CmdWtRateConversion.Location = New System.Drawing.Point(10, 106)
        Me.CmdWtRateConversion.Name = "CmdWtRateConversion"
        Me.CmdWtRateConversion.Size = New System.Drawing.Size(90, 24)
        Me.CmdWtRateConversion.TabIndex = 32
        Me.CmdWtRateConversion.Text = "WtRateConversion"
        Me.Controls.Add(Me.CmdWtRateConversion)
        '
        'CboPCW
        '
        Me.CboPCW.Location = New System.Drawing.Point(108, 106)
        Me.CboPCW.Name = "CboPCW"
        Me.CboPCW.Size = New System.Drawing.Size(110, 24)
        Me.CboPCW.TabIndex = 33
        Me.Controls.Add(Me.CboPCW)
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(226, 106)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(110, 24)
        Me.Label38.TabIndex = 34
        Me.Controls.Add(Me.Label38)
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(344, 106)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(110, 24)
        Me.Label6.TabIndex = 35
        Me.Controls.Add(Me.Label6)
        '
        'CboMetal
        '
        Me.CboMetal.Location = New System.Drawing.Point(462, 106)
        Me.CboMetal.Name = "CboMetal"
        Me.CboMetal.Size = New System.Drawing.Size(110, 24)
        Me.CboMetal.TabIndex = 36
        Me.Controls.Add(Me.CboMetal)
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(580, 106)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(110, 24)
        Me.Label25.TabIndex = 37
        Me.Controls.Add(Me.Label25)
        '
        'TxtCalcAmt
        '
        Me.TxtCalcAmt.Location = New System.Drawing.Point(698, 106)
        Me.TxtCalcAmt.Name = "TxtCalcAmt"
        Me.TxtCalcAmt.Size = New System.Drawing.Size(110, 24)
        Me.TxtCalcAmt.TabIndex = 38
        Me.Controls.Add(Me.TxtCalcAmt)
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(816, 106)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(110, 24)
        Me.Label24.TabIndex = 39
        Me.Controls.Add(Me.Label24)
        '
        'TxtTotCAmount
        '
        Me.TxtTotCAmount.Location = New System.Drawing.Point(934, 106)
        Me.TxtTotCAmount.Name = "TxtTotCAmount"
        Me.TxtTotCAmount.Size = New System.Drawing.Size(110, 24)
        Me.TxtTotCAmount.TabIndex = 40
        Me.Controls.Add(Me.TxtTotCAmount)
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(1052, 106)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 24)
        Me.Label3.TabIndex = 41
        Me.Controls.Add(Me.Label3)
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(10, 138)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(110, 24)
        Me.Label19.TabIndex = 42
        Me.Controls.Add(Me.Label19)
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(128, 138)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(110, 24)
        Me.Label18.TabIndex = 43
        Me.Controls.Add(Me.Label18)
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(246, 138)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(110, 24)
        Me.Label1.TabIndex = 44
        Me.Controls.Add(Me.Label1)
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(364, 138)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(110, 24)
        Me.Label13.TabIndex = 45
        Me.Controls.Add(Me.Label13)
        '
        'TxtOpAmt
        '
        Me.TxtOpAmt.Location = New System.Drawing.Point(482, 138)
        Me.TxtOpAmt.Name = "TxtOpAmt"
        Me.TxtOpAmt.Size = New System.Drawing.Size(110, 24)
        Me.TxtOpAmt.TabIndex = 46
        Me.Controls.Add(Me.TxtOpAmt)
        '
        'DtpTranDate
        '
        Me.DtpTranDate.Location = New System.Drawing.Point(600, 138)
        Me.DtpTranDate.Name = "DtpTranDate"
        Me.DtpTranDate.Size = New System.Drawing.Size(110, 24)
        Me.DtpTranDate.TabIndex = 47
        Me.Controls.Add(Me.DtpTranDate)
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(718, 138)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(110, 24)
        Me.Label12.TabIndex = 48
        Me.Controls.Add(Me.Label12)
        '
        'TxtBalamount
        '
        Me.TxtBalamount.Location = New System.Drawing.Point(836, 138)
        Me.TxtBalamount.Name = "TxtBalamount"
        Me.TxtBalamount.Size = New System.Drawing.Size(110, 24)
        Me.TxtBalamount.TabIndex = 49
        Me.Controls.Add(Me.TxtBalamount)
        '
        'TxtCurAmount
        '
        Me.TxtCurAmount.Location = New System.Drawing.Point(954, 138)
        Me.TxtCurAmount.Name = "TxtCurAmount"
        Me.TxtCurAmount.Size = New System.Drawing.Size(110, 24)
        Me.TxtCurAmount.TabIndex = 50
        Me.Controls.Add(Me.TxtCurAmount)
        '
        'CmbParty
        '
        Me.CmbParty.Location = New System.Drawing.Point(1072, 138)
        Me.CmbParty.Name = "CmbParty"
        Me.CmbParty.Size = New System.Drawing.Size(110, 24)
        Me.CmbParty.TabIndex = 51
        Me.Controls.Add(Me.CmbParty)
        '
        'TxtCurRate
        '
        Me.TxtCurRate.Location = New System.Drawing.Point(10, 170)
        Me.TxtCurRate.Name = "TxtCurRate"
        Me.TxtCurRate.Size = New System.Drawing.Size(110, 24)
        Me.TxtCurRate.TabIndex = 52
        Me.Controls.Add(Me.TxtCurRate)
        '
        'TxtBalWeight
        '
        Me.TxtBalWeight.Location = New System.Drawing.Point(128, 170)
        Me.TxtBalWeight.Name = "TxtBalWeight"
        Me.TxtBalWeight.Size = New System.Drawing.Size(110, 24)
        Me.TxtBalWeight.TabIndex = 53
        Me.Controls.Add(Me.TxtBalWeight)
        '
        'TxtCurWeight
        '
        Me.TxtCurWeight.Location = New System.Drawing.Point(246, 170)
        Me.TxtCurWeight.Name = "TxtCurWeight"
        Me.TxtCurWeight.Size = New System.Drawing.Size(110, 24)
        Me.TxtCurWeight.TabIndex = 54
        Me.Controls.Add(Me.TxtCurWeight)
        '
        'TxtOpWeight
        '
        Me.TxtOpWeight.Location = New System.Drawing.Point(364, 170)
        Me.TxtOpWeight.Name = "TxtOpWeight"
        Me.TxtOpWeight.Size = New System.Drawing.Size(110, 24)
        Me.TxtOpWeight.TabIndex = 55
        Me.Controls.Add(Me.TxtOpWeight)
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(482, 170)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(110, 24)
        Me.Label16.TabIndex = 56
        Me.Controls.Add(Me.Label16)
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(600, 170)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(110, 24)
        Me.Label15.TabIndex = 57
        Me.Controls.Add(Me.Label15)
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(718, 170)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(110, 24)
        Me.Label23.TabIndex = 58
        Me.Controls.Add(Me.Label23)
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(836, 170)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(110, 24)
        Me.Label33.TabIndex = 59
        Me.Controls.Add(Me.Label33)
        '
        'cmbParty1
        '
        Me.cmbParty1.Location = New System.Drawing.Point(954, 170)
        Me.cmbParty1.Name = "cmbParty1"
        Me.cmbParty1.Size = New System.Drawing.Size(110, 24)
        Me.cmbParty1.TabIndex = 60
        Me.Controls.Add(Me.cmbParty1)
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(1072, 170)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(110, 24)
        Me.TextBox2.TabIndex = 61
        Me.Controls.Add(Me.TextBox2)
        '
        'CmdView
        '
        Me.CmdView.Location = New System.Drawing.Point(10, 202)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.Size = New System.Drawing.Size(90, 24)
        Me.CmdView.TabIndex = 62
        Me.CmdView.Text = "View"
        Me.Controls.Add(Me.CmdView)
        '
        'CmdAdd
        '
        Me.CmdAdd.Location = New System.Drawing.Point(108, 202)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(90, 24)
        Me.CmdAdd.TabIndex = 63
        Me.CmdAdd.Text = "Add"
        Me.Controls.Add(Me.CmdAdd)
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(206, 202)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(110, 24)
        Me.Label30.TabIndex = 64
        Me.Controls.Add(Me.Label30)
        '
        'CmdSave
        '
        Me.CmdSave.Location = New System.Drawing.Point(324, 202)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(90, 24)
        Me.CmdSave.TabIndex = 65
        Me.CmdSave.Text = "Save"
        Me.Controls.Add(Me.CmdSave)
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(422, 202)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(110, 24)
        Me.Label27.TabIndex = 66
        Me.Controls.Add(Me.Label27)
        '
        'CboPBranch
        '
        Me.CboPBranch.Location = New System.Drawing.Point(540, 202)
        Me.CboPBranch.Name = "CboPBranch"
        Me.CboPBranch.Size = New System.Drawing.Size(110, 24)
        Me.CboPBranch.TabIndex = 67
        Me.Controls.Add(Me.CboPBranch)
        '
        'CmdEdit
        '
        Me.CmdEdit.Location = New System.Drawing.Point(658, 202)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(90, 24)
        Me.CmdEdit.TabIndex = 68
        Me.CmdEdit.Text = "Edit"
        Me.Controls.Add(Me.CmdEdit)
        '
        'CboBranch
        '
        Me.CboBranch.Location = New System.Drawing.Point(756, 202)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(110, 24)
        Me.CboBranch.TabIndex = 69
        Me.Controls.Add(Me.CboBranch)
        '
        'TxtOPWt
        '
        Me.TxtOPWt.Location = New System.Drawing.Point(874, 202)
        Me.TxtOPWt.Name = "TxtOPWt"
        Me.TxtOPWt.Size = New System.Drawing.Size(110, 24)
        Me.TxtOPWt.TabIndex = 70
        Me.Controls.Add(Me.TxtOPWt)
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(992, 202)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(110, 24)
        Me.Label17.TabIndex = 71
        Me.Controls.Add(Me.Label17)
        '
        'CmdDelete
        '
        Me.CmdDelete.Location = New System.Drawing.Point(1110, 202)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(90, 24)
        Me.CmdDelete.TabIndex = 72
        Me.CmdDelete.Text = "Delete"
        Me.Controls.Add(Me.CmdDelete)
        '
        'CmdExit
        '
        Me.CmdExit.Location = New System.Drawing.Point(10, 234)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(90, 24)
        Me.CmdExit.TabIndex = 73
        Me.CmdExit.Text = "Exit"
        Me.Controls.Add(Me.CmdExit)
        '
        'cmdMain
        '
        Me.cmdMain.Location = New System.Drawing.Point(108, 234)
        Me.cmdMain.Name = "cmdMain"
        Me.cmdMain.Size = New System.Drawing.Size(90, 24)
        Me.cmdMain.TabIndex = 74
        Me.cmdMain.Text = "Main"
        Me.Controls.Add(Me.cmdMain)
        '
        'LblTrans
        '
        Me.LblTrans.Location = New System.Drawing.Point(206, 234)
        Me.LblTrans.Name = "LblTrans"
        Me.LblTrans.Size = New System.Drawing.Size(110, 24)
        Me.LblTrans.TabIndex = 75
        Me.LblTrans.Text = "Trans"
        Me.Controls.Add(Me.LblTrans)
        '
        'LblDateTime
        '
        Me.LblDateTime.Location = New System.Drawing.Point(324, 234)
        Me.LblDateTime.Name = "LblDateTime"
        Me.LblDateTime.Size = New System.Drawing.Size(110, 24)
        Me.LblDateTime.TabIndex = 76
        Me.LblDateTime.Text = "DateTime"
        Me.Controls.Add(Me.LblDateTime)
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(442, 234)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 24)
        Me.Label4.TabIndex = 77
        Me.Controls.Add(Me.Label4)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(560, 234)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 24)
        Me.Label2.TabIndex = 78
        Me.Controls.Add(Me.Label2)
        '
        'TxtBullion
        '
        Me.TxtBullion.Location = New System.Drawing.Point(678, 234)
        Me.TxtBullion.Name = "TxtBullion"
        Me.TxtBullion.Size = New System.Drawing.Size(110, 24)
        Me.TxtBullion.TabIndex = 79
        Me.Controls.Add(Me.TxtBullion)
        '
        'TxtBillNo
        '
        Me.TxtBillNo.Location = New System.Drawing.Point(796, 234)
        Me.TxtBillNo.Name = "TxtBillNo"
        Me.TxtBillNo.Size = New System.Drawing.Size(110, 24)
        Me.TxtBillNo.TabIndex = 80
        Me.Controls.Add(Me.TxtBillNo)
        '
        'GroupBox3
        '
        Me.GroupBox3.Location = New System.Drawing.Point(10, 274)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(200, 100)
        Me.GroupBox3.TabIndex = 81
        Me.Controls.Add(Me.GroupBox3)
        '
        'GroupBox4
        '
        Me.GroupBox4.Location = New System.Drawing.Point(218, 274)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(200, 100)
        Me.GroupBox4.TabIndex = 82
        Me.Controls.Add(Me.GroupBox4)
        '
        'DataProduct
        '
        Me.DataProduct.Location = New System.Drawing.Point(426, 274)
        Me.DataProduct.Name = "DataProduct"
        Me.DataProduct.Size = New System.Drawing.Size(560, 200)
        Me.DataProduct.TabIndex = 83
        Me.Controls.Add(Me.DataProduct)
        '
        'GroupBox2
        '
        Me.GroupBox2.Location = New System.Drawing.Point(994, 274)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(200, 100)
        Me.GroupBox2.TabIndex = 84
        Me.Controls.Add(Me.GroupBox2)
        '
        'FrmSmithConversion
        '
        Me.ClientSize = New System.Drawing.Size(1250, 484)
        Me.Name = "FrmSmithConversion"
        Me.Text = "Smith Balance Conversion"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
