' The layout of FrmSmithJournal: every control the form declares,
' created and placed on a plain grid (small fields in rows, grids below).
Partial Class FrmSmithJournal
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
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
        Me.TxtEstNos = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.CmbTransferParty = New System.Windows.Forms.ComboBox()
        Me.CboCategory = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CmdEdit = New System.Windows.Forms.Button()
        Me.CmdDelete = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.cmdMain = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.CmdAdd = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.CboRecIss = New System.Windows.Forms.ComboBox()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.CboCashCounter = New System.Windows.Forms.ComboBox()
        Me.LblTrans = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.cmdlogin = New System.Windows.Forms.Button()
        Me.CboTrantype = New System.Windows.Forms.ComboBox()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.CmdRateToWtConversiom = New System.Windows.Forms.Button()
        Me.LblDateTime = New System.Windows.Forms.Label()
        Me.CmdWtRateConversion = New System.Windows.Forms.Button()
        Me.cmbParty1 = New System.Windows.Forms.ComboBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.CboPBranch = New System.Windows.Forms.ComboBox()
        Me.CboBranch = New System.Windows.Forms.ComboBox()
        Me.TxtOPWt = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtBullion = New System.Windows.Forms.TextBox()
        Me.TxtBillNo = New System.Windows.Forms.TextBox()
        Me.DtpBillDate = New System.Windows.Forms.DateTimePicker()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.LblUserName = New System.Windows.Forms.Label()
        Me.CboPCW = New System.Windows.Forms.ComboBox()
        Me.TxtRecIssNo = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CboConvertType = New System.Windows.Forms.ComboBox()
        Me.RadioShow = New System.Windows.Forms.RadioButton()
        Me.RadioModify = New System.Windows.Forms.RadioButton()
        Me.RadioNew = New System.Windows.Forms.RadioButton()
        Me.TxtConvertWt = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CboMetal = New System.Windows.Forms.ComboBox()
        Me.TxtCalcAmt = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TxtTotCAmount = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.DataProduct = New System.Windows.Forms.DataGridView()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.SuspendLayout()
        '
        'TxtOpAmt
        '
        Me.TxtOpAmt.Location = New System.Drawing.Point(10, 10)
        Me.TxtOpAmt.Name = "TxtOpAmt"
        Me.TxtOpAmt.Size = New System.Drawing.Size(110, 24)
        Me.TxtOpAmt.TabIndex = 0
        Me.Controls.Add(Me.TxtOpAmt)
        '
        'DtpTranDate
        '
        Me.DtpTranDate.Location = New System.Drawing.Point(128, 10)
        Me.DtpTranDate.Name = "DtpTranDate"
        Me.DtpTranDate.Size = New System.Drawing.Size(110, 24)
        Me.DtpTranDate.TabIndex = 1
        Me.Controls.Add(Me.DtpTranDate)
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(246, 10)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(110, 24)
        Me.Label12.TabIndex = 2
        Me.Controls.Add(Me.Label12)
        '
        'TxtBalamount
        '
        Me.TxtBalamount.Location = New System.Drawing.Point(364, 10)
        Me.TxtBalamount.Name = "TxtBalamount"
        Me.TxtBalamount.Size = New System.Drawing.Size(110, 24)
        Me.TxtBalamount.TabIndex = 3
        Me.Controls.Add(Me.TxtBalamount)
        '
        'TxtCurAmount
        '
        Me.TxtCurAmount.Location = New System.Drawing.Point(482, 10)
        Me.TxtCurAmount.Name = "TxtCurAmount"
        Me.TxtCurAmount.Size = New System.Drawing.Size(110, 24)
        Me.TxtCurAmount.TabIndex = 4
        Me.Controls.Add(Me.TxtCurAmount)
        '
        'CmbParty
        '
        Me.CmbParty.Location = New System.Drawing.Point(600, 10)
        Me.CmbParty.Name = "CmbParty"
        Me.CmbParty.Size = New System.Drawing.Size(110, 24)
        Me.CmbParty.TabIndex = 5
        Me.Controls.Add(Me.CmbParty)
        '
        'TxtCurRate
        '
        Me.TxtCurRate.Location = New System.Drawing.Point(718, 10)
        Me.TxtCurRate.Name = "TxtCurRate"
        Me.TxtCurRate.Size = New System.Drawing.Size(110, 24)
        Me.TxtCurRate.TabIndex = 6
        Me.Controls.Add(Me.TxtCurRate)
        '
        'TxtBalWeight
        '
        Me.TxtBalWeight.Location = New System.Drawing.Point(836, 10)
        Me.TxtBalWeight.Name = "TxtBalWeight"
        Me.TxtBalWeight.Size = New System.Drawing.Size(110, 24)
        Me.TxtBalWeight.TabIndex = 7
        Me.Controls.Add(Me.TxtBalWeight)
        '
        'TxtCurWeight
        '
        Me.TxtCurWeight.Location = New System.Drawing.Point(954, 10)
        Me.TxtCurWeight.Name = "TxtCurWeight"
        Me.TxtCurWeight.Size = New System.Drawing.Size(110, 24)
        Me.TxtCurWeight.TabIndex = 8
        Me.Controls.Add(Me.TxtCurWeight)
        '
        'TxtOpWeight
        '
        Me.TxtOpWeight.Location = New System.Drawing.Point(1072, 10)
        Me.TxtOpWeight.Name = "TxtOpWeight"
        Me.TxtOpWeight.Size = New System.Drawing.Size(110, 24)
        Me.TxtOpWeight.TabIndex = 9
        Me.Controls.Add(Me.TxtOpWeight)
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(10, 42)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(110, 24)
        Me.Label16.TabIndex = 10
        Me.Controls.Add(Me.Label16)
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(128, 42)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(110, 24)
        Me.Label15.TabIndex = 11
        Me.Controls.Add(Me.Label15)
        '
        'TxtEstNos
        '
        Me.TxtEstNos.Location = New System.Drawing.Point(246, 42)
        Me.TxtEstNos.Name = "TxtEstNos"
        Me.TxtEstNos.Size = New System.Drawing.Size(110, 24)
        Me.TxtEstNos.TabIndex = 12
        Me.Controls.Add(Me.TxtEstNos)
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(364, 42)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(110, 24)
        Me.Label9.TabIndex = 13
        Me.Controls.Add(Me.Label9)
        '
        'CmbTransferParty
        '
        Me.CmbTransferParty.Location = New System.Drawing.Point(482, 42)
        Me.CmbTransferParty.Name = "CmbTransferParty"
        Me.CmbTransferParty.Size = New System.Drawing.Size(110, 24)
        Me.CmbTransferParty.TabIndex = 14
        Me.Controls.Add(Me.CmbTransferParty)
        '
        'CboCategory
        '
        Me.CboCategory.Location = New System.Drawing.Point(600, 42)
        Me.CboCategory.Name = "CboCategory"
        Me.CboCategory.Size = New System.Drawing.Size(110, 24)
        Me.CboCategory.TabIndex = 15
        Me.Controls.Add(Me.CboCategory)
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(718, 42)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(110, 24)
        Me.Label10.TabIndex = 16
        Me.Controls.Add(Me.Label10)
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(836, 42)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(110, 24)
        Me.Label11.TabIndex = 17
        Me.Controls.Add(Me.Label11)
        '
        'DtpFrDate
        '
        Me.DtpFrDate.Location = New System.Drawing.Point(954, 42)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(110, 24)
        Me.DtpFrDate.TabIndex = 18
        Me.Controls.Add(Me.DtpFrDate)
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(1072, 42)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(110, 24)
        Me.Label14.TabIndex = 19
        Me.Controls.Add(Me.Label14)
        '
        'DtpToDate
        '
        Me.DtpToDate.Location = New System.Drawing.Point(10, 74)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(110, 24)
        Me.DtpToDate.TabIndex = 20
        Me.Controls.Add(Me.DtpToDate)
        '
        'CmdSave
        '
        Me.CmdSave.Location = New System.Drawing.Point(128, 74)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(90, 24)
        Me.CmdSave.TabIndex = 21
        Me.CmdSave.Text = "Save"
        Me.Controls.Add(Me.CmdSave)
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(226, 74)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(110, 24)
        Me.Label7.TabIndex = 22
        Me.Controls.Add(Me.Label7)
        '
        'CmdEdit
        '
        Me.CmdEdit.Location = New System.Drawing.Point(344, 74)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(90, 24)
        Me.CmdEdit.TabIndex = 23
        Me.CmdEdit.Text = "Edit"
        Me.Controls.Add(Me.CmdEdit)
        '
        'CmdDelete
        '
        Me.CmdDelete.Location = New System.Drawing.Point(442, 74)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(90, 24)
        Me.CmdDelete.TabIndex = 24
        Me.CmdDelete.Text = "Delete"
        Me.Controls.Add(Me.CmdDelete)
        '
        'CmdExit
        '
        Me.CmdExit.Location = New System.Drawing.Point(540, 74)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(90, 24)
        Me.CmdExit.TabIndex = 25
        Me.CmdExit.Text = "Exit"
        Me.Controls.Add(Me.CmdExit)
        '
        'cmdMain
        '
        Me.cmdMain.Location = New System.Drawing.Point(638, 74)
        Me.cmdMain.Name = "cmdMain"
        Me.cmdMain.Size = New System.Drawing.Size(90, 24)
        Me.cmdMain.TabIndex = 26
        Me.cmdMain.Text = "Main"
        Me.Controls.Add(Me.cmdMain)
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(736, 74)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(90, 24)
        Me.Button3.TabIndex = 27
        Me.Button3.Text = "Button3"
        Me.Controls.Add(Me.Button3)
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(834, 74)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(90, 24)
        Me.Button4.TabIndex = 28
        Me.Button4.Text = "Button4"
        Me.Controls.Add(Me.Button4)
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(932, 74)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(110, 24)
        Me.Label25.TabIndex = 29
        Me.Controls.Add(Me.Label25)
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(1050, 74)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(110, 24)
        Me.Label33.TabIndex = 30
        Me.Controls.Add(Me.Label33)
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(10, 106)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(110, 24)
        Me.Label19.TabIndex = 31
        Me.Controls.Add(Me.Label19)
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(128, 106)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(90, 24)
        Me.Button5.TabIndex = 32
        Me.Button5.Text = "Button5"
        Me.Controls.Add(Me.Button5)
        '
        'CmdView
        '
        Me.CmdView.Location = New System.Drawing.Point(226, 106)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.Size = New System.Drawing.Size(90, 24)
        Me.CmdView.TabIndex = 33
        Me.CmdView.Text = "View"
        Me.Controls.Add(Me.CmdView)
        '
        'CmdAdd
        '
        Me.CmdAdd.Location = New System.Drawing.Point(324, 106)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(90, 24)
        Me.CmdAdd.TabIndex = 34
        Me.CmdAdd.Text = "Add"
        Me.Controls.Add(Me.CmdAdd)
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(422, 106)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(90, 24)
        Me.Button1.TabIndex = 35
        Me.Button1.Text = "Save"
        Me.Controls.Add(Me.Button1)
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(520, 106)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(90, 24)
        Me.Button2.TabIndex = 36
        Me.Button2.Text = "Exit"
        Me.Controls.Add(Me.Button2)
        '
        'CboRecIss
        '
        Me.CboRecIss.Location = New System.Drawing.Point(618, 106)
        Me.CboRecIss.Name = "CboRecIss"
        Me.CboRecIss.Size = New System.Drawing.Size(110, 24)
        Me.CboRecIss.TabIndex = 37
        Me.Controls.Add(Me.CboRecIss)
        '
        'Label75
        '
        Me.Label75.Location = New System.Drawing.Point(736, 106)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(110, 24)
        Me.Label75.TabIndex = 38
        Me.Controls.Add(Me.Label75)
        '
        'CboCashCounter
        '
        Me.CboCashCounter.Location = New System.Drawing.Point(854, 106)
        Me.CboCashCounter.Name = "CboCashCounter"
        Me.CboCashCounter.Size = New System.Drawing.Size(110, 24)
        Me.CboCashCounter.TabIndex = 39
        Me.Controls.Add(Me.CboCashCounter)
        '
        'LblTrans
        '
        Me.LblTrans.Location = New System.Drawing.Point(972, 106)
        Me.LblTrans.Name = "LblTrans"
        Me.LblTrans.Size = New System.Drawing.Size(110, 24)
        Me.LblTrans.TabIndex = 40
        Me.LblTrans.Text = "Trans"
        Me.Controls.Add(Me.LblTrans)
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(1090, 106)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(110, 24)
        Me.Label23.TabIndex = 41
        Me.Controls.Add(Me.Label23)
        '
        'RadioButton1
        '
        Me.RadioButton1.Location = New System.Drawing.Point(10, 138)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(90, 24)
        Me.RadioButton1.TabIndex = 42
        Me.RadioButton1.Text = "Button1"
        Me.Controls.Add(Me.RadioButton1)
        '
        'cmdlogin
        '
        Me.cmdlogin.Location = New System.Drawing.Point(108, 138)
        Me.cmdlogin.Name = "cmdlogin"
        Me.cmdlogin.Size = New System.Drawing.Size(90, 24)
        Me.cmdlogin.TabIndex = 43
        Me.cmdlogin.Text = "login"
        Me.Controls.Add(Me.cmdlogin)
        '
        'CboTrantype
        '
        Me.CboTrantype.Location = New System.Drawing.Point(206, 138)
        Me.CboTrantype.Name = "CboTrantype"
        Me.CboTrantype.Size = New System.Drawing.Size(110, 24)
        Me.CboTrantype.TabIndex = 44
        Me.Controls.Add(Me.CboTrantype)
        '
        'RadioButton2
        '
        Me.RadioButton2.Location = New System.Drawing.Point(324, 138)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(90, 24)
        Me.RadioButton2.TabIndex = 45
        Me.RadioButton2.Text = "Button2"
        Me.Controls.Add(Me.RadioButton2)
        '
        'CmdRateToWtConversiom
        '
        Me.CmdRateToWtConversiom.Location = New System.Drawing.Point(422, 138)
        Me.CmdRateToWtConversiom.Name = "CmdRateToWtConversiom"
        Me.CmdRateToWtConversiom.Size = New System.Drawing.Size(90, 24)
        Me.CmdRateToWtConversiom.TabIndex = 46
        Me.CmdRateToWtConversiom.Text = "RateToWtConversiom"
        Me.Controls.Add(Me.CmdRateToWtConversiom)
        '
        'LblDateTime
        '
        Me.LblDateTime.Location = New System.Drawing.Point(520, 138)
        Me.LblDateTime.Name = "LblDateTime"
        Me.LblDateTime.Size = New System.Drawing.Size(110, 24)
        Me.LblDateTime.TabIndex = 47
        Me.LblDateTime.Text = "DateTime"
        Me.Controls.Add(Me.LblDateTime)
        '
        'CmdWtRateConversion
        '
        Me.CmdWtRateConversion.Location = New System.Drawing.Point(638, 138)
        Me.CmdWtRateConversion.Name = "CmdWtRateConversion"
        Me.CmdWtRateConversion.Size = New System.Drawing.Size(90, 24)
        Me.CmdWtRateConversion.TabIndex = 48
        Me.CmdWtRateConversion.Text = "WtRateConversion"
        Me.Controls.Add(Me.CmdWtRateConversion)
        '
        'cmbParty1
        '
        Me.cmbParty1.Location = New System.Drawing.Point(736, 138)
        Me.cmbParty1.Name = "cmbParty1"
        Me.cmbParty1.Size = New System.Drawing.Size(110, 24)
        Me.cmbParty1.TabIndex = 49
        Me.Controls.Add(Me.cmbParty1)
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(854, 138)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(110, 24)
        Me.TextBox2.TabIndex = 50
        Me.Controls.Add(Me.TextBox2)
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(972, 138)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(110, 24)
        Me.Label30.TabIndex = 51
        Me.Controls.Add(Me.Label30)
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(1090, 138)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(110, 24)
        Me.Label27.TabIndex = 52
        Me.Controls.Add(Me.Label27)
        '
        'CboPBranch
        '
        Me.CboPBranch.Location = New System.Drawing.Point(10, 170)
        Me.CboPBranch.Name = "CboPBranch"
        Me.CboPBranch.Size = New System.Drawing.Size(110, 24)
        Me.CboPBranch.TabIndex = 53
        Me.Controls.Add(Me.CboPBranch)
        '
        'CboBranch
        '
        Me.CboBranch.Location = New System.Drawing.Point(128, 170)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(110, 24)
        Me.CboBranch.TabIndex = 54
        Me.Controls.Add(Me.CboBranch)
        '
        'TxtOPWt
        '
        Me.TxtOPWt.Location = New System.Drawing.Point(246, 170)
        Me.TxtOPWt.Name = "TxtOPWt"
        Me.TxtOPWt.Size = New System.Drawing.Size(110, 24)
        Me.TxtOPWt.TabIndex = 55
        Me.Controls.Add(Me.TxtOPWt)
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(364, 170)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(110, 24)
        Me.Label17.TabIndex = 56
        Me.Controls.Add(Me.Label17)
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(482, 170)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 24)
        Me.Label4.TabIndex = 57
        Me.Controls.Add(Me.Label4)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(600, 170)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 24)
        Me.Label2.TabIndex = 58
        Me.Controls.Add(Me.Label2)
        '
        'TxtBullion
        '
        Me.TxtBullion.Location = New System.Drawing.Point(718, 170)
        Me.TxtBullion.Name = "TxtBullion"
        Me.TxtBullion.Size = New System.Drawing.Size(110, 24)
        Me.TxtBullion.TabIndex = 59
        Me.Controls.Add(Me.TxtBullion)
        '
        'TxtBillNo
        '
        Me.TxtBillNo.Location = New System.Drawing.Point(836, 170)
        Me.TxtBillNo.Name = "TxtBillNo"
        Me.TxtBillNo.Size = New System.Drawing.Size(110, 24)
        Me.TxtBillNo.TabIndex = 60
        Me.Controls.Add(Me.TxtBillNo)
        '
        'DtpBillDate
        '
        Me.DtpBillDate.Location = New System.Drawing.Point(954, 170)
        Me.DtpBillDate.Name = "DtpBillDate"
        Me.DtpBillDate.Size = New System.Drawing.Size(110, 24)
        Me.DtpBillDate.TabIndex = 61
        Me.Controls.Add(Me.DtpBillDate)
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(1072, 170)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(110, 24)
        Me.Label5.TabIndex = 62
        Me.Controls.Add(Me.Label5)
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(10, 202)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(110, 24)
        Me.Label26.TabIndex = 63
        Me.Controls.Add(Me.Label26)
        '
        'LblUserName
        '
        Me.LblUserName.Location = New System.Drawing.Point(128, 202)
        Me.LblUserName.Name = "LblUserName"
        Me.LblUserName.Size = New System.Drawing.Size(110, 24)
        Me.LblUserName.TabIndex = 64
        Me.LblUserName.Text = "UserName"
        Me.Controls.Add(Me.LblUserName)
        '
        'CboPCW
        '
        Me.CboPCW.Location = New System.Drawing.Point(246, 202)
        Me.CboPCW.Name = "CboPCW"
        Me.CboPCW.Size = New System.Drawing.Size(110, 24)
        Me.CboPCW.TabIndex = 65
        Me.Controls.Add(Me.CboPCW)
        '
        'TxtRecIssNo
        '
        Me.TxtRecIssNo.Location = New System.Drawing.Point(364, 202)
        Me.TxtRecIssNo.Name = "TxtRecIssNo"
        Me.TxtRecIssNo.Size = New System.Drawing.Size(110, 24)
        Me.TxtRecIssNo.TabIndex = 66
        Me.Controls.Add(Me.TxtRecIssNo)
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(482, 202)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(110, 24)
        Me.Label8.TabIndex = 67
        Me.Controls.Add(Me.Label8)
        '
        'CboConvertType
        '
        Me.CboConvertType.Location = New System.Drawing.Point(600, 202)
        Me.CboConvertType.Name = "CboConvertType"
        Me.CboConvertType.Size = New System.Drawing.Size(110, 24)
        Me.CboConvertType.TabIndex = 68
        Me.Controls.Add(Me.CboConvertType)
        '
        'RadioShow
        '
        Me.RadioShow.Location = New System.Drawing.Point(718, 202)
        Me.RadioShow.Name = "RadioShow"
        Me.RadioShow.Size = New System.Drawing.Size(90, 24)
        Me.RadioShow.TabIndex = 69
        Me.RadioShow.Text = "Show"
        Me.Controls.Add(Me.RadioShow)
        '
        'RadioModify
        '
        Me.RadioModify.Location = New System.Drawing.Point(816, 202)
        Me.RadioModify.Name = "RadioModify"
        Me.RadioModify.Size = New System.Drawing.Size(90, 24)
        Me.RadioModify.TabIndex = 70
        Me.RadioModify.Text = "Modify"
        Me.Controls.Add(Me.RadioModify)
        '
        'RadioNew
        '
        Me.RadioNew.Location = New System.Drawing.Point(914, 202)
        Me.RadioNew.Name = "RadioNew"
        Me.RadioNew.Size = New System.Drawing.Size(90, 24)
        Me.RadioNew.TabIndex = 71
        Me.RadioNew.Text = "New"
        Me.Controls.Add(Me.RadioNew)
        '
        'TxtConvertWt
        '
        Me.TxtConvertWt.Location = New System.Drawing.Point(1012, 202)
        Me.TxtConvertWt.Name = "TxtConvertWt"
        Me.TxtConvertWt.Size = New System.Drawing.Size(110, 24)
        Me.TxtConvertWt.TabIndex = 72
        Me.Controls.Add(Me.TxtConvertWt)
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(10, 234)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(110, 24)
        Me.Label38.TabIndex = 73
        Me.Controls.Add(Me.Label38)
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(128, 234)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(110, 24)
        Me.Label6.TabIndex = 74
        Me.Controls.Add(Me.Label6)
        '
        'CboMetal
        '
        Me.CboMetal.Location = New System.Drawing.Point(246, 234)
        Me.CboMetal.Name = "CboMetal"
        Me.CboMetal.Size = New System.Drawing.Size(110, 24)
        Me.CboMetal.TabIndex = 75
        Me.Controls.Add(Me.CboMetal)
        '
        'TxtCalcAmt
        '
        Me.TxtCalcAmt.Location = New System.Drawing.Point(364, 234)
        Me.TxtCalcAmt.Name = "TxtCalcAmt"
        Me.TxtCalcAmt.Size = New System.Drawing.Size(110, 24)
        Me.TxtCalcAmt.TabIndex = 76
        Me.Controls.Add(Me.TxtCalcAmt)
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(482, 234)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(110, 24)
        Me.Label24.TabIndex = 77
        Me.Controls.Add(Me.Label24)
        '
        'TxtTotCAmount
        '
        Me.TxtTotCAmount.Location = New System.Drawing.Point(600, 234)
        Me.TxtTotCAmount.Name = "TxtTotCAmount"
        Me.TxtTotCAmount.Size = New System.Drawing.Size(110, 24)
        Me.TxtTotCAmount.TabIndex = 78
        Me.Controls.Add(Me.TxtTotCAmount)
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(718, 234)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 24)
        Me.Label3.TabIndex = 79
        Me.Controls.Add(Me.Label3)
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(836, 234)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(110, 24)
        Me.Label18.TabIndex = 80
        Me.Controls.Add(Me.Label18)
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(954, 234)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(110, 24)
        Me.Label1.TabIndex = 81
        Me.Controls.Add(Me.Label1)
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(1072, 234)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(110, 24)
        Me.Label13.TabIndex = 82
        Me.Controls.Add(Me.Label13)
        '
        'GroupBox4
        '
        Me.GroupBox4.Location = New System.Drawing.Point(10, 274)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(200, 100)
        Me.GroupBox4.TabIndex = 83
        Me.Controls.Add(Me.GroupBox4)
        '
        'DataProduct
        '
        Me.DataProduct.Location = New System.Drawing.Point(218, 274)
        Me.DataProduct.Name = "DataProduct"
        Me.DataProduct.Size = New System.Drawing.Size(560, 200)
        Me.DataProduct.TabIndex = 84
        Me.Controls.Add(Me.DataProduct)
        '
        'GroupBox2
        '
        Me.GroupBox2.Location = New System.Drawing.Point(786, 274)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(200, 100)
        Me.GroupBox2.TabIndex = 85
        Me.Controls.Add(Me.GroupBox2)
        '
        'GroupBox3
        '
        Me.GroupBox3.Location = New System.Drawing.Point(994, 274)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(200, 100)
        Me.GroupBox3.TabIndex = 86
        Me.Controls.Add(Me.GroupBox3)
        '
        'FrmSmithJournal
        '
        Me.ClientSize = New System.Drawing.Size(1250, 484)
        Me.Name = "FrmSmithJournal"
        Me.Text = "Smith Journal"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
