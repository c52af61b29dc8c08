' The layout of FrmSmithReturn: every control the form declares, created and placed on a plain
' grid (small fields in rows, grids and lists below); the code shows, hides and fills them.
Partial Class FrmSmithReturn
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.TxtStTaxs = New System.Windows.Forms.TextBox()
        Me.TxtStAmtWOTax = New System.Windows.Forms.TextBox()
        Me.Label166 = New System.Windows.Forms.Label()
        Me.TxtDealerTagID = New System.Windows.Forms.TextBox()
        Me.Label165 = New System.Windows.Forms.Label()
        Me.Label163 = New System.Windows.Forms.Label()
        Me.LblTrans = New System.Windows.Forms.Label()
        Me.Label162 = New System.Windows.Forms.Label()
        Me.Label161 = New System.Windows.Forms.Label()
        Me.Label160 = New System.Windows.Forms.Label()
        Me.Label159 = New System.Windows.Forms.Label()
        Me.CboStSize = New System.Windows.Forms.ComboBox()
        Me.Label158 = New System.Windows.Forms.Label()
        Me.CboTransactionType = New System.Windows.Forms.ComboBox()
        Me.PanelFind = New System.Windows.Forms.Panel()
        Me.CboFind = New System.Windows.Forms.ComboBox()
        Me.TxtPurity = New System.Windows.Forms.TextBox()
        Me.lblUserCode = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.LstSt = New System.Windows.Forms.ListView()
        Me.CboSettings = New System.Windows.Forms.ComboBox()
        Me.TxtPictPath = New System.Windows.Forms.TextBox()
        Me.lblUserName = New System.Windows.Forms.Label()
        Me.Label150 = New System.Windows.Forms.Label()
        Me.CboMC = New System.Windows.Forms.ComboBox()
        Me.Label147 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.TxtEstTotal = New System.Windows.Forms.TextBox()
        Me.Label164 = New System.Windows.Forms.Label()
        Me.PhotoPicture = New System.Windows.Forms.PictureBox()
        Me.TxtPurAmtWODiaSt = New System.Windows.Forms.TextBox()
        Me.Label157 = New System.Windows.Forms.Label()
        Me.TxtSalAmtWODiaSt = New System.Windows.Forms.TextBox()
        Me.Label156 = New System.Windows.Forms.Label()
        Me.Label155 = New System.Windows.Forms.Label()
        Me.Label154 = New System.Windows.Forms.Label()
        Me.TxtTotDiaWtGm = New System.Windows.Forms.TextBox()
        Me.TxtTotStWtGm = New System.Windows.Forms.TextBox()
        Me.TxtTotDiaWtTot = New System.Windows.Forms.TextBox()
        Me.TxtTotStWtTot = New System.Windows.Forms.TextBox()
        Me.TxtTotDiaWtCt = New System.Windows.Forms.TextBox()
        Me.TxtTotStWtCt = New System.Windows.Forms.TextBox()
        Me.TxtPurDiaAmt = New System.Windows.Forms.TextBox()
        Me.Label146 = New System.Windows.Forms.Label()
        Me.TxtPurDiaWt = New System.Windows.Forms.TextBox()
        Me.Label145 = New System.Windows.Forms.Label()
        Me.TxtPurStAmt = New System.Windows.Forms.TextBox()
        Me.Label144 = New System.Windows.Forms.Label()
        Me.TxtPurStWt = New System.Windows.Forms.TextBox()
        Me.Label143 = New System.Windows.Forms.Label()
        Me.Label142 = New System.Windows.Forms.Label()
        Me.TxtTSalStAmt = New System.Windows.Forms.TextBox()
        Me.TextBox56 = New System.Windows.Forms.TextBox()
        Me.TxtTSalDiaAmt = New System.Windows.Forms.TextBox()
        Me.TextBox57 = New System.Windows.Forms.TextBox()
        Me.TxtTSalDiaWt = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TxtTotStWt = New System.Windows.Forms.TextBox()
        Me.TxtTotStAmt = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.TxtTotDiaWt = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.TxtTotDiaAmt = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label152 = New System.Windows.Forms.Label()
        Me.Label153 = New System.Windows.Forms.Label()
        Me.Label135 = New System.Windows.Forms.Label()
        Me.Label136 = New System.Windows.Forms.Label()
        Me.LstStone = New System.Windows.Forms.ListView()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.CboStSubcode = New System.Windows.Forms.ComboBox()
        Me.TxtStAmt = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.TxtStRate = New System.Windows.Forms.TextBox()
        Me.TxtStWt = New System.Windows.Forms.TextBox()
        Me.TxtStPcs = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.CboPCW = New System.Windows.Forms.ComboBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.CboStProcode = New System.Windows.Forms.ComboBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.TextBox58 = New System.Windows.Forms.TextBox()
        Me.TextBox59 = New System.Windows.Forms.TextBox()
        Me.TextBox60 = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.TxtWasPcs = New System.Windows.Forms.TextBox()
        Me.TxtWasFix = New System.Windows.Forms.TextBox()
        Me.TxtWasPer = New System.Windows.Forms.TextBox()
        Me.TxtWasgm = New System.Windows.Forms.TextBox()
        Me.TxtHMpcs = New System.Windows.Forms.TextBox()
        Me.TxtHMfix = New System.Windows.Forms.TextBox()
        Me.TxtHMper = New System.Windows.Forms.TextBox()
        Me.TxtHMgm = New System.Windows.Forms.TextBox()
        Me.TxtMCpcs = New System.Windows.Forms.TextBox()
        Me.TxtMCfix = New System.Windows.Forms.TextBox()
        Me.TxtMCper = New System.Windows.Forms.TextBox()
        Me.TxtMCgm = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label130 = New System.Windows.Forms.Label()
        Me.CboSize = New System.Windows.Forms.ComboBox()
        Me.CboTagType = New System.Windows.Forms.ComboBox()
        Me.TxtOrdRepNo = New System.Windows.Forms.TextBox()
        Me.TxtRateId = New System.Windows.Forms.TextBox()
        Me.TextBox61 = New System.Windows.Forms.TextBox()
        Me.TextBox62 = New System.Windows.Forms.TextBox()
        Me.TextBox63 = New System.Windows.Forms.TextBox()
        Me.TextBox64 = New System.Windows.Forms.TextBox()
        Me.TextBox65 = New System.Windows.Forms.TextBox()
        Me.CboSubProName = New System.Windows.Forms.ComboBox()
        Me.CboProName = New System.Windows.Forms.ComboBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.TextBox66 = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.TxtSilverBullion = New System.Windows.Forms.TextBox()
        Me.TxtGoldBullion = New System.Windows.Forms.TextBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.txtEstNo = New System.Windows.Forms.TextBox()
        Me.TxtDiaTax = New System.Windows.Forms.TextBox()
        Me.TxtStnTax = New System.Windows.Forms.TextBox()
        Me.Label151 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label131 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.CboWas = New System.Windows.Forms.ComboBox()
        Me.CboHm = New System.Windows.Forms.ComboBox()
        Me.Label148 = New System.Windows.Forms.Label()
        Me.Label149 = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Label167 = New System.Windows.Forms.Label()
        Me.TxtTagGrsWt = New System.Windows.Forms.TextBox()
        Me.TxtTagPcs = New System.Windows.Forms.TextBox()
        Me.TxtTagDiaWt = New System.Windows.Forms.TextBox()
        Me.TxtTagStWt = New System.Windows.Forms.TextBox()
        Me.TxtTagDiaAmt = New System.Windows.Forms.TextBox()
        Me.TxtTagStAmt = New System.Windows.Forms.TextBox()
        Me.TxtTagNetWt = New System.Windows.Forms.TextBox()
        Me.TxtTagRateId = New System.Windows.Forms.TextBox()
        Me.TxtTagStPcs = New System.Windows.Forms.TextBox()
        Me.TxtTagDiaPcs = New System.Windows.Forms.TextBox()
        Me.TxtStonePcs = New System.Windows.Forms.TextBox()
        Me.TxtDiamondPcs = New System.Windows.Forms.TextBox()
        Me.Label215 = New System.Windows.Forms.Label()
        Me.Label141 = New System.Windows.Forms.Label()
        Me.Label192 = New System.Windows.Forms.Label()
        Me.Label140 = New System.Windows.Forms.Label()
        Me.Label139 = New System.Windows.Forms.Label()
        Me.Label138 = New System.Windows.Forms.Label()
        Me.Label137 = New System.Windows.Forms.Label()
        Me.TxtMaker = New System.Windows.Forms.TextBox()
        Me.TextBox51 = New System.Windows.Forms.TextBox()
        Me.TextBox52 = New System.Windows.Forms.TextBox()
        Me.TextBox53 = New System.Windows.Forms.TextBox()
        Me.TextBox54 = New System.Windows.Forms.TextBox()
        Me.TextBox55 = New System.Windows.Forms.TextBox()
        Me.TxtOtherAmt = New System.Windows.Forms.TextBox()
        Me.FirstFrame = New System.Windows.Forms.Panel()
        Me.TxtRate = New System.Windows.Forms.TextBox()
        Me.CboMetal = New System.Windows.Forms.ComboBox()
        Me.MsfShow = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.LstAddress = New System.Windows.Forms.ListView()
        Me.MsfSaProduct = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.MsfDetails = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TextBox24 = New System.Windows.Forms.TextBox()
        Me.TextBox23 = New System.Windows.Forms.TextBox()
        Me.TxtTotWt = New System.Windows.Forms.TextBox()
        Me.TxtMC = New System.Windows.Forms.TextBox()
        Me.TxtPureWt = New System.Windows.Forms.TextBox()
        Me.TxtNTPurity = New System.Windows.Forms.TextBox()
        Me.TxtWasP = New System.Windows.Forms.TextBox()
        Me.TxtPuritys = New System.Windows.Forms.TextBox()
        Me.TxtWastage = New System.Windows.Forms.TextBox()
        Me.TxtNetWt = New System.Windows.Forms.TextBox()
        Me.TxtStnWt = New System.Windows.Forms.TextBox()
        Me.TxtGrsWt = New System.Windows.Forms.TextBox()
        Me.TxtQty = New System.Windows.Forms.TextBox()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TxtOpAmt = New System.Windows.Forms.TextBox()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.TxtOpWeight = New System.Windows.Forms.TextBox()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.CmbParty = New System.Windows.Forms.ComboBox()
        Me.PanelEstimate = New System.Windows.Forms.Panel()
        Me.TxtHMValCheck = New System.Windows.Forms.TextBox()
        Me.TxtMCValCheck = New System.Windows.Forms.TextBox()
        Me.TxtWasValCheck = New System.Windows.Forms.TextBox()
        Me.cusflx = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.PanelOrder = New System.Windows.Forms.GroupBox()
        Me.TxtBal = New System.Windows.Forms.TextBox()
        Me.TxtDr = New System.Windows.Forms.TextBox()
        Me.TxtCr = New System.Windows.Forms.TextBox()
        Me.Label183 = New System.Windows.Forms.Label()
        Me.Label184 = New System.Windows.Forms.Label()
        Me.Label185 = New System.Windows.Forms.Label()
        Me.Label182 = New System.Windows.Forms.Label()
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker()
        Me.Label181 = New System.Windows.Forms.Label()
        Me.CboOrderNo = New System.Windows.Forms.ComboBox()
        Me.Label180 = New System.Windows.Forms.Label()
        Me.CboBranch = New System.Windows.Forms.ComboBox()
        Me.Label191 = New System.Windows.Forms.Label()
        Me.Label214 = New System.Windows.Forms.Label()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.TxtWasVal = New System.Windows.Forms.TextBox()
        Me.TxtWasAmt = New System.Windows.Forms.TextBox()
        Me.ChkSalWasGrsWt = New System.Windows.Forms.CheckBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.DtpBillDate = New System.Windows.Forms.DateTimePicker()
        Me.TxtEstTime = New System.Windows.Forms.TextBox()
        Me.TxtRemarks = New System.Windows.Forms.TextBox()
        Me.TxtRecIssNo = New System.Windows.Forms.TextBox()
        Me.RadioShow = New System.Windows.Forms.RadioButton()
        Me.RadioModify = New System.Windows.Forms.RadioButton()
        Me.RadioNew = New System.Windows.Forms.RadioButton()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.cmdlogin = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CboCashCounter = New System.Windows.Forms.ComboBox()
        Me.MsfSmithTrans = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.CboSASubName = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.TxtEstNos = New System.Windows.Forms.TextBox()
        Me.TxtStoneAmt = New System.Windows.Forms.TextBox()
        Me.TxtHM = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtTotalAmt = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'TxtStTaxs
        '
        Me.TxtStTaxs.Location = New System.Drawing.Point(10, 10)
        Me.TxtStTaxs.Name = "TxtStTaxs"
        Me.TxtStTaxs.Size = New System.Drawing.Size(110, 24)
        Me.TxtStTaxs.TabIndex = 0
        Me.Controls.Add(Me.TxtStTaxs)
        '
        'TxtStAmtWOTax
        '
        Me.TxtStAmtWOTax.Location = New System.Drawing.Point(128, 10)
        Me.TxtStAmtWOTax.Name = "TxtStAmtWOTax"
        Me.TxtStAmtWOTax.Size = New System.Drawing.Size(110, 24)
        Me.TxtStAmtWOTax.TabIndex = 1
        Me.Controls.Add(Me.TxtStAmtWOTax)
        '
        'Label166
        '
        Me.Label166.Location = New System.Drawing.Point(246, 10)
        Me.Label166.Name = "Label166"
        Me.Label166.Size = New System.Drawing.Size(110, 20)
        Me.Label166.TabIndex = 2
        Me.Controls.Add(Me.Label166)
        '
        'TxtDealerTagID
        '
        Me.TxtDealerTagID.Location = New System.Drawing.Point(364, 10)
        Me.TxtDealerTagID.Name = "TxtDealerTagID"
        Me.TxtDealerTagID.Size = New System.Drawing.Size(110, 24)
        Me.TxtDealerTagID.TabIndex = 3
        Me.Controls.Add(Me.TxtDealerTagID)
        '
        'Label165
        '
        Me.Label165.Location = New System.Drawing.Point(482, 10)
        Me.Label165.Name = "Label165"
        Me.Label165.Size = New System.Drawing.Size(110, 20)
        Me.Label165.TabIndex = 4
        Me.Controls.Add(Me.Label165)
        '
        'Label163
        '
        Me.Label163.Location = New System.Drawing.Point(600, 10)
        Me.Label163.Name = "Label163"
        Me.Label163.Size = New System.Drawing.Size(110, 20)
        Me.Label163.TabIndex = 5
        Me.Controls.Add(Me.Label163)
        '
        'LblTrans
        '
        Me.LblTrans.Location = New System.Drawing.Point(718, 10)
        Me.LblTrans.Name = "LblTrans"
        Me.LblTrans.Size = New System.Drawing.Size(110, 20)
        Me.LblTrans.TabIndex = 6
        Me.LblTrans.Text = "Trans"
        Me.Controls.Add(Me.LblTrans)
        '
        'Label162
        '
        Me.Label162.Location = New System.Drawing.Point(836, 10)
        Me.Label162.Name = "Label162"
        Me.Label162.Size = New System.Drawing.Size(110, 20)
        Me.Label162.TabIndex = 7
        Me.Controls.Add(Me.Label162)
        '
        'Label161
        '
        Me.Label161.Location = New System.Drawing.Point(954, 10)
        Me.Label161.Name = "Label161"
        Me.Label161.Size = New System.Drawing.Size(110, 20)
        Me.Label161.TabIndex = 8
        Me.Controls.Add(Me.Label161)
        '
        'Label160
        '
        Me.Label160.Location = New System.Drawing.Point(1072, 10)
        Me.Label160.Name = "Label160"
        Me.Label160.Size = New System.Drawing.Size(110, 20)
        Me.Label160.TabIndex = 9
        Me.Controls.Add(Me.Label160)
        '
        'Label159
        '
        Me.Label159.Location = New System.Drawing.Point(10, 40)
        Me.Label159.Name = "Label159"
        Me.Label159.Size = New System.Drawing.Size(110, 20)
        Me.Label159.TabIndex = 10
        Me.Controls.Add(Me.Label159)
        '
        'CboStSize
        '
        Me.CboStSize.Location = New System.Drawing.Point(128, 40)
        Me.CboStSize.Name = "CboStSize"
        Me.CboStSize.Size = New System.Drawing.Size(150, 24)
        Me.CboStSize.TabIndex = 11
        Me.Controls.Add(Me.CboStSize)
        '
        'Label158
        '
        Me.Label158.Location = New System.Drawing.Point(286, 40)
        Me.Label158.Name = "Label158"
        Me.Label158.Size = New System.Drawing.Size(110, 20)
        Me.Label158.TabIndex = 12
        Me.Controls.Add(Me.Label158)
        '
        'CboTransactionType
        '
        Me.CboTransactionType.Location = New System.Drawing.Point(404, 40)
        Me.CboTransactionType.Name = "CboTransactionType"
        Me.CboTransactionType.Size = New System.Drawing.Size(150, 24)
        Me.CboTransactionType.TabIndex = 13
        Me.Controls.Add(Me.CboTransactionType)
        '
        'CboFind
        '
        Me.CboFind.Location = New System.Drawing.Point(562, 40)
        Me.CboFind.Name = "CboFind"
        Me.CboFind.Size = New System.Drawing.Size(150, 24)
        Me.CboFind.TabIndex = 14
        Me.Controls.Add(Me.CboFind)
        '
        'TxtPurity
        '
        Me.TxtPurity.Location = New System.Drawing.Point(720, 40)
        Me.TxtPurity.Name = "TxtPurity"
        Me.TxtPurity.Size = New System.Drawing.Size(110, 24)
        Me.TxtPurity.TabIndex = 15
        Me.Controls.Add(Me.TxtPurity)
        '
        'lblUserCode
        '
        Me.lblUserCode.Location = New System.Drawing.Point(838, 40)
        Me.lblUserCode.Name = "lblUserCode"
        Me.lblUserCode.Size = New System.Drawing.Size(110, 20)
        Me.lblUserCode.TabIndex = 16
        Me.lblUserCode.Text = "UserCode"
        Me.Controls.Add(Me.lblUserCode)
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(956, 40)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(110, 20)
        Me.Label24.TabIndex = 17
        Me.Controls.Add(Me.Label24)
        '
        'CboSettings
        '
        Me.CboSettings.Location = New System.Drawing.Point(1074, 40)
        Me.CboSettings.Name = "CboSettings"
        Me.CboSettings.Size = New System.Drawing.Size(150, 24)
        Me.CboSettings.TabIndex = 18
        Me.Controls.Add(Me.CboSettings)
        '
        'TxtPictPath
        '
        Me.TxtPictPath.Location = New System.Drawing.Point(10, 70)
        Me.TxtPictPath.Name = "TxtPictPath"
        Me.TxtPictPath.Size = New System.Drawing.Size(110, 24)
        Me.TxtPictPath.TabIndex = 19
        Me.Controls.Add(Me.TxtPictPath)
        '
        'lblUserName
        '
        Me.lblUserName.Location = New System.Drawing.Point(128, 70)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(110, 20)
        Me.lblUserName.TabIndex = 20
        Me.lblUserName.Text = "UserName"
        Me.Controls.Add(Me.lblUserName)
        '
        'Label150
        '
        Me.Label150.Location = New System.Drawing.Point(246, 70)
        Me.Label150.Name = "Label150"
        Me.Label150.Size = New System.Drawing.Size(110, 20)
        Me.Label150.TabIndex = 21
        Me.Controls.Add(Me.Label150)
        '
        'CboMC
        '
        Me.CboMC.Location = New System.Drawing.Point(364, 70)
        Me.CboMC.Name = "CboMC"
        Me.CboMC.Size = New System.Drawing.Size(150, 24)
        Me.CboMC.TabIndex = 22
        Me.Controls.Add(Me.CboMC)
        '
        'Label147
        '
        Me.Label147.Location = New System.Drawing.Point(522, 70)
        Me.Label147.Name = "Label147"
        Me.Label147.Size = New System.Drawing.Size(110, 20)
        Me.Label147.TabIndex = 23
        Me.Controls.Add(Me.Label147)
        '
        'TxtEstTotal
        '
        Me.TxtEstTotal.Location = New System.Drawing.Point(640, 70)
        Me.TxtEstTotal.Name = "TxtEstTotal"
        Me.TxtEstTotal.Size = New System.Drawing.Size(110, 24)
        Me.TxtEstTotal.TabIndex = 24
        Me.Controls.Add(Me.TxtEstTotal)
        '
        'Label164
        '
        Me.Label164.Location = New System.Drawing.Point(758, 70)
        Me.Label164.Name = "Label164"
        Me.Label164.Size = New System.Drawing.Size(110, 20)
        Me.Label164.TabIndex = 25
        Me.Controls.Add(Me.Label164)
        '
        'TxtPurAmtWODiaSt
        '
        Me.TxtPurAmtWODiaSt.Location = New System.Drawing.Point(876, 70)
        Me.TxtPurAmtWODiaSt.Name = "TxtPurAmtWODiaSt"
        Me.TxtPurAmtWODiaSt.Size = New System.Drawing.Size(110, 24)
        Me.TxtPurAmtWODiaSt.TabIndex = 26
        Me.Controls.Add(Me.TxtPurAmtWODiaSt)
        '
        'Label157
        '
        Me.Label157.Location = New System.Drawing.Point(994, 70)
        Me.Label157.Name = "Label157"
        Me.Label157.Size = New System.Drawing.Size(110, 20)
        Me.Label157.TabIndex = 27
        Me.Controls.Add(Me.Label157)
        '
        'TxtSalAmtWODiaSt
        '
        Me.TxtSalAmtWODiaSt.Location = New System.Drawing.Point(1112, 70)
        Me.TxtSalAmtWODiaSt.Name = "TxtSalAmtWODiaSt"
        Me.TxtSalAmtWODiaSt.Size = New System.Drawing.Size(110, 24)
        Me.TxtSalAmtWODiaSt.TabIndex = 28
        Me.Controls.Add(Me.TxtSalAmtWODiaSt)
        '
        'Label156
        '
        Me.Label156.Location = New System.Drawing.Point(10, 100)
        Me.Label156.Name = "Label156"
        Me.Label156.Size = New System.Drawing.Size(110, 20)
        Me.Label156.TabIndex = 29
        Me.Controls.Add(Me.Label156)
        '
        'Label155
        '
        Me.Label155.Location = New System.Drawing.Point(128, 100)
        Me.Label155.Name = "Label155"
        Me.Label155.Size = New System.Drawing.Size(110, 20)
        Me.Label155.TabIndex = 30
        Me.Controls.Add(Me.Label155)
        '
        'Label154
        '
        Me.Label154.Location = New System.Drawing.Point(246, 100)
        Me.Label154.Name = "Label154"
        Me.Label154.Size = New System.Drawing.Size(110, 20)
        Me.Label154.TabIndex = 31
        Me.Controls.Add(Me.Label154)
        '
        'TxtTotDiaWtGm
        '
        Me.TxtTotDiaWtGm.Location = New System.Drawing.Point(364, 100)
        Me.TxtTotDiaWtGm.Name = "TxtTotDiaWtGm"
        Me.TxtTotDiaWtGm.Size = New System.Drawing.Size(110, 24)
        Me.TxtTotDiaWtGm.TabIndex = 32
        Me.Controls.Add(Me.TxtTotDiaWtGm)
        '
        'TxtTotStWtGm
        '
        Me.TxtTotStWtGm.Location = New System.Drawing.Point(482, 100)
        Me.TxtTotStWtGm.Name = "TxtTotStWtGm"
        Me.TxtTotStWtGm.Size = New System.Drawing.Size(110, 24)
        Me.TxtTotStWtGm.TabIndex = 33
        Me.Controls.Add(Me.TxtTotStWtGm)
        '
        'TxtTotDiaWtTot
        '
        Me.TxtTotDiaWtTot.Location = New System.Drawing.Point(600, 100)
        Me.TxtTotDiaWtTot.Name = "TxtTotDiaWtTot"
        Me.TxtTotDiaWtTot.Size = New System.Drawing.Size(110, 24)
        Me.TxtTotDiaWtTot.TabIndex = 34
        Me.Controls.Add(Me.TxtTotDiaWtTot)
        '
        'TxtTotStWtTot
        '
        Me.TxtTotStWtTot.Location = New System.Drawing.Point(718, 100)
        Me.TxtTotStWtTot.Name = "TxtTotStWtTot"
        Me.TxtTotStWtTot.Size = New System.Drawing.Size(110, 24)
        Me.TxtTotStWtTot.TabIndex = 35
        Me.Controls.Add(Me.TxtTotStWtTot)
        '
        'TxtTotDiaWtCt
        '
        Me.TxtTotDiaWtCt.Location = New System.Drawing.Point(836, 100)
        Me.TxtTotDiaWtCt.Name = "TxtTotDiaWtCt"
        Me.TxtTotDiaWtCt.Size = New System.Drawing.Size(110, 24)
        Me.TxtTotDiaWtCt.TabIndex = 36
        Me.Controls.Add(Me.TxtTotDiaWtCt)
        '
        'TxtTotStWtCt
        '
        Me.TxtTotStWtCt.Location = New System.Drawing.Point(954, 100)
        Me.TxtTotStWtCt.Name = "TxtTotStWtCt"
        Me.TxtTotStWtCt.Size = New System.Drawing.Size(110, 24)
        Me.TxtTotStWtCt.TabIndex = 37
        Me.Controls.Add(Me.TxtTotStWtCt)
        '
        'TxtPurDiaAmt
        '
        Me.TxtPurDiaAmt.Location = New System.Drawing.Point(1072, 100)
        Me.TxtPurDiaAmt.Name = "TxtPurDiaAmt"
        Me.TxtPurDiaAmt.Size = New System.Drawing.Size(110, 24)
        Me.TxtPurDiaAmt.TabIndex = 38
        Me.Controls.Add(Me.TxtPurDiaAmt)
        '
        'Label146
        '
        Me.Label146.Location = New System.Drawing.Point(10, 130)
        Me.Label146.Name = "Label146"
        Me.Label146.Size = New System.Drawing.Size(110, 20)
        Me.Label146.TabIndex = 39
        Me.Controls.Add(Me.Label146)
        '
        'TxtPurDiaWt
        '
        Me.TxtPurDiaWt.Location = New System.Drawing.Point(128, 130)
        Me.TxtPurDiaWt.Name = "TxtPurDiaWt"
        Me.TxtPurDiaWt.Size = New System.Drawing.Size(110, 24)
        Me.TxtPurDiaWt.TabIndex = 40
        Me.Controls.Add(Me.TxtPurDiaWt)
        '
        'Label145
        '
        Me.Label145.Location = New System.Drawing.Point(246, 130)
        Me.Label145.Name = "Label145"
        Me.Label145.Size = New System.Drawing.Size(110, 20)
        Me.Label145.TabIndex = 41
        Me.Controls.Add(Me.Label145)
        '
        'TxtPurStAmt
        '
        Me.TxtPurStAmt.Location = New System.Drawing.Point(364, 130)
        Me.TxtPurStAmt.Name = "TxtPurStAmt"
        Me.TxtPurStAmt.Size = New System.Drawing.Size(110, 24)
        Me.TxtPurStAmt.TabIndex = 42
        Me.Controls.Add(Me.TxtPurStAmt)
        '
        'Label144
        '
        Me.Label144.Location = New System.Drawing.Point(482, 130)
        Me.Label144.Name = "Label144"
        Me.Label144.Size = New System.Drawing.Size(110, 20)
        Me.Label144.TabIndex = 43
        Me.Controls.Add(Me.Label144)
        '
        'TxtPurStWt
        '
        Me.TxtPurStWt.Location = New System.Drawing.Point(600, 130)
        Me.TxtPurStWt.Name = "TxtPurStWt"
        Me.TxtPurStWt.Size = New System.Drawing.Size(110, 24)
        Me.TxtPurStWt.TabIndex = 44
        Me.Controls.Add(Me.TxtPurStWt)
        '
        'Label143
        '
        Me.Label143.Location = New System.Drawing.Point(718, 130)
        Me.Label143.Name = "Label143"
        Me.Label143.Size = New System.Drawing.Size(110, 20)
        Me.Label143.TabIndex = 45
        Me.Controls.Add(Me.Label143)
        '
        'Label142
        '
        Me.Label142.Location = New System.Drawing.Point(836, 130)
        Me.Label142.Name = "Label142"
        Me.Label142.Size = New System.Drawing.Size(110, 20)
        Me.Label142.TabIndex = 46
        Me.Controls.Add(Me.Label142)
        '
        'TxtTSalStAmt
        '
        Me.TxtTSalStAmt.Location = New System.Drawing.Point(954, 130)
        Me.TxtTSalStAmt.Name = "TxtTSalStAmt"
        Me.TxtTSalStAmt.Size = New System.Drawing.Size(110, 24)
        Me.TxtTSalStAmt.TabIndex = 47
        Me.Controls.Add(Me.TxtTSalStAmt)
        '
        'TextBox56
        '
        Me.TextBox56.Location = New System.Drawing.Point(1072, 130)
        Me.TextBox56.Name = "TextBox56"
        Me.TextBox56.Size = New System.Drawing.Size(110, 24)
        Me.TextBox56.TabIndex = 48
        Me.Controls.Add(Me.TextBox56)
        '
        'TxtTSalDiaAmt
        '
        Me.TxtTSalDiaAmt.Location = New System.Drawing.Point(10, 160)
        Me.TxtTSalDiaAmt.Name = "TxtTSalDiaAmt"
        Me.TxtTSalDiaAmt.Size = New System.Drawing.Size(110, 24)
        Me.TxtTSalDiaAmt.TabIndex = 49
        Me.Controls.Add(Me.TxtTSalDiaAmt)
        '
        'TextBox57
        '
        Me.TextBox57.Location = New System.Drawing.Point(128, 160)
        Me.TextBox57.Name = "TextBox57"
        Me.TextBox57.Size = New System.Drawing.Size(110, 24)
        Me.TextBox57.TabIndex = 50
        Me.Controls.Add(Me.TextBox57)
        '
        'TxtTSalDiaWt
        '
        Me.TxtTSalDiaWt.Location = New System.Drawing.Point(246, 160)
        Me.TxtTSalDiaWt.Name = "TxtTSalDiaWt"
        Me.TxtTSalDiaWt.Size = New System.Drawing.Size(110, 24)
        Me.TxtTSalDiaWt.TabIndex = 51
        Me.Controls.Add(Me.TxtTSalDiaWt)
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(364, 160)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(110, 20)
        Me.Label25.TabIndex = 52
        Me.Controls.Add(Me.Label25)
        '
        'TxtTotStWt
        '
        Me.TxtTotStWt.Location = New System.Drawing.Point(482, 160)
        Me.TxtTotStWt.Name = "TxtTotStWt"
        Me.TxtTotStWt.Size = New System.Drawing.Size(110, 24)
        Me.TxtTotStWt.TabIndex = 53
        Me.Controls.Add(Me.TxtTotStWt)
        '
        'TxtTotStAmt
        '
        Me.TxtTotStAmt.Location = New System.Drawing.Point(600, 160)
        Me.TxtTotStAmt.Name = "TxtTotStAmt"
        Me.TxtTotStAmt.Size = New System.Drawing.Size(110, 24)
        Me.TxtTotStAmt.TabIndex = 54
        Me.Controls.Add(Me.TxtTotStAmt)
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(718, 160)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(110, 20)
        Me.Label26.TabIndex = 55
        Me.Controls.Add(Me.Label26)
        '
        'TxtTotDiaWt
        '
        Me.TxtTotDiaWt.Location = New System.Drawing.Point(836, 160)
        Me.TxtTotDiaWt.Name = "TxtTotDiaWt"
        Me.TxtTotDiaWt.Size = New System.Drawing.Size(110, 24)
        Me.TxtTotDiaWt.TabIndex = 56
        Me.Controls.Add(Me.TxtTotDiaWt)
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(954, 160)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(110, 20)
        Me.Label27.TabIndex = 57
        Me.Controls.Add(Me.Label27)
        '
        'TxtTotDiaAmt
        '
        Me.TxtTotDiaAmt.Location = New System.Drawing.Point(1072, 160)
        Me.TxtTotDiaAmt.Name = "TxtTotDiaAmt"
        Me.TxtTotDiaAmt.Size = New System.Drawing.Size(110, 24)
        Me.TxtTotDiaAmt.TabIndex = 58
        Me.Controls.Add(Me.TxtTotDiaAmt)
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(10, 190)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(110, 20)
        Me.Label44.TabIndex = 59
        Me.Controls.Add(Me.Label44)
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(128, 190)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(110, 20)
        Me.Label28.TabIndex = 60
        Me.Controls.Add(Me.Label28)
        '
        'Label152
        '
        Me.Label152.Location = New System.Drawing.Point(246, 190)
        Me.Label152.Name = "Label152"
        Me.Label152.Size = New System.Drawing.Size(110, 20)
        Me.Label152.TabIndex = 61
        Me.Controls.Add(Me.Label152)
        '
        'Label153
        '
        Me.Label153.Location = New System.Drawing.Point(364, 190)
        Me.Label153.Name = "Label153"
        Me.Label153.Size = New System.Drawing.Size(110, 20)
        Me.Label153.TabIndex = 62
        Me.Controls.Add(Me.Label153)
        '
        'Label135
        '
        Me.Label135.Location = New System.Drawing.Point(482, 190)
        Me.Label135.Name = "Label135"
        Me.Label135.Size = New System.Drawing.Size(110, 20)
        Me.Label135.TabIndex = 63
        Me.Controls.Add(Me.Label135)
        '
        'Label136
        '
        Me.Label136.Location = New System.Drawing.Point(600, 190)
        Me.Label136.Name = "Label136"
        Me.Label136.Size = New System.Drawing.Size(110, 20)
        Me.Label136.TabIndex = 64
        Me.Controls.Add(Me.Label136)
        '
        'CboStSubcode
        '
        Me.CboStSubcode.Location = New System.Drawing.Point(718, 190)
        Me.CboStSubcode.Name = "CboStSubcode"
        Me.CboStSubcode.Size = New System.Drawing.Size(150, 24)
        Me.CboStSubcode.TabIndex = 65
        Me.Controls.Add(Me.CboStSubcode)
        '
        'TxtStAmt
        '
        Me.TxtStAmt.Location = New System.Drawing.Point(876, 190)
        Me.TxtStAmt.Name = "TxtStAmt"
        Me.TxtStAmt.Size = New System.Drawing.Size(110, 24)
        Me.TxtStAmt.TabIndex = 66
        Me.Controls.Add(Me.TxtStAmt)
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(994, 190)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(110, 20)
        Me.Label32.TabIndex = 67
        Me.Controls.Add(Me.Label32)
        '
        'TxtStRate
        '
        Me.TxtStRate.Location = New System.Drawing.Point(1112, 190)
        Me.TxtStRate.Name = "TxtStRate"
        Me.TxtStRate.Size = New System.Drawing.Size(110, 24)
        Me.TxtStRate.TabIndex = 68
        Me.Controls.Add(Me.TxtStRate)
        '
        'TxtStWt
        '
        Me.TxtStWt.Location = New System.Drawing.Point(10, 220)
        Me.TxtStWt.Name = "TxtStWt"
        Me.TxtStWt.Size = New System.Drawing.Size(110, 24)
        Me.TxtStWt.TabIndex = 69
        Me.Controls.Add(Me.TxtStWt)
        '
        'TxtStPcs
        '
        Me.TxtStPcs.Location = New System.Drawing.Point(128, 220)
        Me.TxtStPcs.Name = "TxtStPcs"
        Me.TxtStPcs.Size = New System.Drawing.Size(110, 24)
        Me.TxtStPcs.TabIndex = 70
        Me.Controls.Add(Me.TxtStPcs)
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(246, 220)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(110, 20)
        Me.Label29.TabIndex = 71
        Me.Controls.Add(Me.Label29)
        '
        'CboPCW
        '
        Me.CboPCW.Location = New System.Drawing.Point(364, 220)
        Me.CboPCW.Name = "CboPCW"
        Me.CboPCW.Size = New System.Drawing.Size(150, 24)
        Me.CboPCW.TabIndex = 72
        Me.Controls.Add(Me.CboPCW)
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(522, 220)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(110, 20)
        Me.Label30.TabIndex = 73
        Me.Controls.Add(Me.Label30)
        '
        'CboStProcode
        '
        Me.CboStProcode.Location = New System.Drawing.Point(640, 220)
        Me.CboStProcode.Name = "CboStProcode"
        Me.CboStProcode.Size = New System.Drawing.Size(150, 24)
        Me.CboStProcode.TabIndex = 74
        Me.Controls.Add(Me.CboStProcode)
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(798, 220)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(110, 20)
        Me.Label31.TabIndex = 75
        Me.Controls.Add(Me.Label31)
        '
        'TextBox58
        '
        Me.TextBox58.Location = New System.Drawing.Point(916, 220)
        Me.TextBox58.Name = "TextBox58"
        Me.TextBox58.Size = New System.Drawing.Size(110, 24)
        Me.TextBox58.TabIndex = 76
        Me.Controls.Add(Me.TextBox58)
        '
        'TextBox59
        '
        Me.TextBox59.Location = New System.Drawing.Point(1034, 220)
        Me.TextBox59.Name = "TextBox59"
        Me.TextBox59.Size = New System.Drawing.Size(110, 24)
        Me.TextBox59.TabIndex = 77
        Me.Controls.Add(Me.TextBox59)
        '
        'TextBox60
        '
        Me.TextBox60.Location = New System.Drawing.Point(10, 250)
        Me.TextBox60.Name = "TextBox60"
        Me.TextBox60.Size = New System.Drawing.Size(110, 24)
        Me.TextBox60.TabIndex = 78
        Me.Controls.Add(Me.TextBox60)
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(128, 250)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(110, 20)
        Me.Label33.TabIndex = 79
        Me.Controls.Add(Me.Label33)
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(246, 250)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(110, 20)
        Me.Label34.TabIndex = 80
        Me.Controls.Add(Me.Label34)
        '
        'TxtWasPcs
        '
        Me.TxtWasPcs.Location = New System.Drawing.Point(364, 250)
        Me.TxtWasPcs.Name = "TxtWasPcs"
        Me.TxtWasPcs.Size = New System.Drawing.Size(110, 24)
        Me.TxtWasPcs.TabIndex = 81
        Me.Controls.Add(Me.TxtWasPcs)
        '
        'TxtWasFix
        '
        Me.TxtWasFix.Location = New System.Drawing.Point(482, 250)
        Me.TxtWasFix.Name = "TxtWasFix"
        Me.TxtWasFix.Size = New System.Drawing.Size(110, 24)
        Me.TxtWasFix.TabIndex = 82
        Me.Controls.Add(Me.TxtWasFix)
        '
        'TxtWasPer
        '
        Me.TxtWasPer.Location = New System.Drawing.Point(600, 250)
        Me.TxtWasPer.Name = "TxtWasPer"
        Me.TxtWasPer.Size = New System.Drawing.Size(110, 24)
        Me.TxtWasPer.TabIndex = 83
        Me.Controls.Add(Me.TxtWasPer)
        '
        'TxtWasgm
        '
        Me.TxtWasgm.Location = New System.Drawing.Point(718, 250)
        Me.TxtWasgm.Name = "TxtWasgm"
        Me.TxtWasgm.Size = New System.Drawing.Size(110, 24)
        Me.TxtWasgm.TabIndex = 84
        Me.Controls.Add(Me.TxtWasgm)
        '
        'TxtHMpcs
        '
        Me.TxtHMpcs.Location = New System.Drawing.Point(836, 250)
        Me.TxtHMpcs.Name = "TxtHMpcs"
        Me.TxtHMpcs.Size = New System.Drawing.Size(110, 24)
        Me.TxtHMpcs.TabIndex = 85
        Me.Controls.Add(Me.TxtHMpcs)
        '
        'TxtHMfix
        '
        Me.TxtHMfix.Location = New System.Drawing.Point(954, 250)
        Me.TxtHMfix.Name = "TxtHMfix"
        Me.TxtHMfix.Size = New System.Drawing.Size(110, 24)
        Me.TxtHMfix.TabIndex = 86
        Me.Controls.Add(Me.TxtHMfix)
        '
        'TxtHMper
        '
        Me.TxtHMper.Location = New System.Drawing.Point(1072, 250)
        Me.TxtHMper.Name = "TxtHMper"
        Me.TxtHMper.Size = New System.Drawing.Size(110, 24)
        Me.TxtHMper.TabIndex = 87
        Me.Controls.Add(Me.TxtHMper)
        '
        'TxtHMgm
        '
        Me.TxtHMgm.Location = New System.Drawing.Point(10, 280)
        Me.TxtHMgm.Name = "TxtHMgm"
        Me.TxtHMgm.Size = New System.Drawing.Size(110, 24)
        Me.TxtHMgm.TabIndex = 88
        Me.Controls.Add(Me.TxtHMgm)
        '
        'TxtMCpcs
        '
        Me.TxtMCpcs.Location = New System.Drawing.Point(128, 280)
        Me.TxtMCpcs.Name = "TxtMCpcs"
        Me.TxtMCpcs.Size = New System.Drawing.Size(110, 24)
        Me.TxtMCpcs.TabIndex = 89
        Me.Controls.Add(Me.TxtMCpcs)
        '
        'TxtMCfix
        '
        Me.TxtMCfix.Location = New System.Drawing.Point(246, 280)
        Me.TxtMCfix.Name = "TxtMCfix"
        Me.TxtMCfix.Size = New System.Drawing.Size(110, 24)
        Me.TxtMCfix.TabIndex = 90
        Me.Controls.Add(Me.TxtMCfix)
        '
        'TxtMCper
        '
        Me.TxtMCper.Location = New System.Drawing.Point(364, 280)
        Me.TxtMCper.Name = "TxtMCper"
        Me.TxtMCper.Size = New System.Drawing.Size(110, 24)
        Me.TxtMCper.TabIndex = 91
        Me.Controls.Add(Me.TxtMCper)
        '
        'TxtMCgm
        '
        Me.TxtMCgm.Location = New System.Drawing.Point(482, 280)
        Me.TxtMCgm.Name = "TxtMCgm"
        Me.TxtMCgm.Size = New System.Drawing.Size(110, 24)
        Me.TxtMCgm.TabIndex = 92
        Me.Controls.Add(Me.TxtMCgm)
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(600, 280)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(110, 20)
        Me.Label35.TabIndex = 93
        Me.Controls.Add(Me.Label35)
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(718, 280)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(110, 20)
        Me.Label36.TabIndex = 94
        Me.Controls.Add(Me.Label36)
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(836, 280)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(110, 20)
        Me.Label37.TabIndex = 95
        Me.Controls.Add(Me.Label37)
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(954, 280)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(110, 20)
        Me.Label38.TabIndex = 96
        Me.Controls.Add(Me.Label38)
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(1072, 280)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(110, 20)
        Me.Label39.TabIndex = 97
        Me.Controls.Add(Me.Label39)
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(10, 310)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(110, 20)
        Me.Label40.TabIndex = 98
        Me.Controls.Add(Me.Label40)
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(128, 310)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(110, 20)
        Me.Label41.TabIndex = 99
        Me.Controls.Add(Me.Label41)
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(246, 310)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(110, 20)
        Me.Label42.TabIndex = 100
        Me.Controls.Add(Me.Label42)
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(364, 310)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(110, 20)
        Me.Label43.TabIndex = 101
        Me.Controls.Add(Me.Label43)
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(482, 310)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(110, 20)
        Me.Label45.TabIndex = 102
        Me.Controls.Add(Me.Label45)
        '
        'Label46
        '
        Me.Label46.Location = New System.Drawing.Point(600, 310)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(110, 20)
        Me.Label46.TabIndex = 103
        Me.Controls.Add(Me.Label46)
        '
        'Label47
        '
        Me.Label47.Location = New System.Drawing.Point(718, 310)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(110, 20)
        Me.Label47.TabIndex = 104
        Me.Controls.Add(Me.Label47)
        '
        'Label130
        '
        Me.Label130.Location = New System.Drawing.Point(836, 310)
        Me.Label130.Name = "Label130"
        Me.Label130.Size = New System.Drawing.Size(110, 20)
        Me.Label130.TabIndex = 105
        Me.Controls.Add(Me.Label130)
        '
        'CboSize
        '
        Me.CboSize.Location = New System.Drawing.Point(954, 310)
        Me.CboSize.Name = "CboSize"
        Me.CboSize.Size = New System.Drawing.Size(150, 24)
        Me.CboSize.TabIndex = 106
        Me.Controls.Add(Me.CboSize)
        '
        'CboTagType
        '
        Me.CboTagType.Location = New System.Drawing.Point(10, 340)
        Me.CboTagType.Name = "CboTagType"
        Me.CboTagType.Size = New System.Drawing.Size(150, 24)
        Me.CboTagType.TabIndex = 107
        Me.Controls.Add(Me.CboTagType)
        '
        'TxtOrdRepNo
        '
        Me.TxtOrdRepNo.Location = New System.Drawing.Point(168, 340)
        Me.TxtOrdRepNo.Name = "TxtOrdRepNo"
        Me.TxtOrdRepNo.Size = New System.Drawing.Size(110, 24)
        Me.TxtOrdRepNo.TabIndex = 108
        Me.Controls.Add(Me.TxtOrdRepNo)
        '
        'TxtRateId
        '
        Me.TxtRateId.Location = New System.Drawing.Point(286, 340)
        Me.TxtRateId.Name = "TxtRateId"
        Me.TxtRateId.Size = New System.Drawing.Size(110, 24)
        Me.TxtRateId.TabIndex = 109
        Me.Controls.Add(Me.TxtRateId)
        '
        'TextBox61
        '
        Me.TextBox61.Location = New System.Drawing.Point(404, 340)
        Me.TextBox61.Name = "TextBox61"
        Me.TextBox61.Size = New System.Drawing.Size(110, 24)
        Me.TextBox61.TabIndex = 110
        Me.Controls.Add(Me.TextBox61)
        '
        'TextBox62
        '
        Me.TextBox62.Location = New System.Drawing.Point(522, 340)
        Me.TextBox62.Name = "TextBox62"
        Me.TextBox62.Size = New System.Drawing.Size(110, 24)
        Me.TextBox62.TabIndex = 111
        Me.Controls.Add(Me.TextBox62)
        '
        'TextBox63
        '
        Me.TextBox63.Location = New System.Drawing.Point(640, 340)
        Me.TextBox63.Name = "TextBox63"
        Me.TextBox63.Size = New System.Drawing.Size(110, 24)
        Me.TextBox63.TabIndex = 112
        Me.Controls.Add(Me.TextBox63)
        '
        'TextBox64
        '
        Me.TextBox64.Location = New System.Drawing.Point(758, 340)
        Me.TextBox64.Name = "TextBox64"
        Me.TextBox64.Size = New System.Drawing.Size(110, 24)
        Me.TextBox64.TabIndex = 113
        Me.Controls.Add(Me.TextBox64)
        '
        'TextBox65
        '
        Me.TextBox65.Location = New System.Drawing.Point(876, 340)
        Me.TextBox65.Name = "TextBox65"
        Me.TextBox65.Size = New System.Drawing.Size(110, 24)
        Me.TextBox65.TabIndex = 114
        Me.Controls.Add(Me.TextBox65)
        '
        'CboSubProName
        '
        Me.CboSubProName.Location = New System.Drawing.Point(994, 340)
        Me.CboSubProName.Name = "CboSubProName"
        Me.CboSubProName.Size = New System.Drawing.Size(150, 24)
        Me.CboSubProName.TabIndex = 115
        Me.Controls.Add(Me.CboSubProName)
        '
        'CboProName
        '
        Me.CboProName.Location = New System.Drawing.Point(10, 370)
        Me.CboProName.Name = "CboProName"
        Me.CboProName.Size = New System.Drawing.Size(150, 24)
        Me.CboProName.TabIndex = 116
        Me.Controls.Add(Me.CboProName)
        '
        'Label48
        '
        Me.Label48.Location = New System.Drawing.Point(168, 370)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(110, 20)
        Me.Label48.TabIndex = 117
        Me.Controls.Add(Me.Label48)
        '
        'TextBox66
        '
        Me.TextBox66.Location = New System.Drawing.Point(286, 370)
        Me.TextBox66.Name = "TextBox66"
        Me.TextBox66.Size = New System.Drawing.Size(110, 24)
        Me.TextBox66.TabIndex = 118
        Me.Controls.Add(Me.TextBox66)
        '
        'Label49
        '
        Me.Label49.Location = New System.Drawing.Point(404, 370)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(110, 20)
        Me.Label49.TabIndex = 119
        Me.Controls.Add(Me.Label49)
        '
        'Label50
        '
        Me.Label50.Location = New System.Drawing.Point(522, 370)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(110, 20)
        Me.Label50.TabIndex = 120
        Me.Controls.Add(Me.Label50)
        '
        'Label51
        '
        Me.Label51.Location = New System.Drawing.Point(640, 370)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(110, 20)
        Me.Label51.TabIndex = 121
        Me.Controls.Add(Me.Label51)
        '
        'Label52
        '
        Me.Label52.Location = New System.Drawing.Point(758, 370)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(110, 20)
        Me.Label52.TabIndex = 122
        Me.Controls.Add(Me.Label52)
        '
        'TxtSilverBullion
        '
        Me.TxtSilverBullion.Location = New System.Drawing.Point(876, 370)
        Me.TxtSilverBullion.Name = "TxtSilverBullion"
        Me.TxtSilverBullion.Size = New System.Drawing.Size(110, 24)
        Me.TxtSilverBullion.TabIndex = 123
        Me.Controls.Add(Me.TxtSilverBullion)
        '
        'TxtGoldBullion
        '
        Me.TxtGoldBullion.Location = New System.Drawing.Point(994, 370)
        Me.TxtGoldBullion.Name = "TxtGoldBullion"
        Me.TxtGoldBullion.Size = New System.Drawing.Size(110, 24)
        Me.TxtGoldBullion.TabIndex = 124
        Me.Controls.Add(Me.TxtGoldBullion)
        '
        'Label53
        '
        Me.Label53.Location = New System.Drawing.Point(1112, 370)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(110, 20)
        Me.Label53.TabIndex = 125
        Me.Controls.Add(Me.Label53)
        '
        'Label54
        '
        Me.Label54.Location = New System.Drawing.Point(10, 400)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(110, 20)
        Me.Label54.TabIndex = 126
        Me.Controls.Add(Me.Label54)
        '
        'Label55
        '
        Me.Label55.Location = New System.Drawing.Point(128, 400)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(110, 20)
        Me.Label55.TabIndex = 127
        Me.Controls.Add(Me.Label55)
        '
        'txtEstNo
        '
        Me.txtEstNo.Location = New System.Drawing.Point(246, 400)
        Me.txtEstNo.Name = "txtEstNo"
        Me.txtEstNo.Size = New System.Drawing.Size(110, 24)
        Me.txtEstNo.TabIndex = 128
        Me.Controls.Add(Me.txtEstNo)
        '
        'TxtDiaTax
        '
        Me.TxtDiaTax.Location = New System.Drawing.Point(364, 400)
        Me.TxtDiaTax.Name = "TxtDiaTax"
        Me.TxtDiaTax.Size = New System.Drawing.Size(110, 24)
        Me.TxtDiaTax.TabIndex = 129
        Me.Controls.Add(Me.TxtDiaTax)
        '
        'TxtStnTax
        '
        Me.TxtStnTax.Location = New System.Drawing.Point(482, 400)
        Me.TxtStnTax.Name = "TxtStnTax"
        Me.TxtStnTax.Size = New System.Drawing.Size(110, 24)
        Me.TxtStnTax.TabIndex = 130
        Me.Controls.Add(Me.TxtStnTax)
        '
        'Label151
        '
        Me.Label151.Location = New System.Drawing.Point(600, 400)
        Me.Label151.Name = "Label151"
        Me.Label151.Size = New System.Drawing.Size(110, 20)
        Me.Label151.TabIndex = 131
        Me.Controls.Add(Me.Label151)
        '
        'Label56
        '
        Me.Label56.Location = New System.Drawing.Point(718, 400)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(110, 20)
        Me.Label56.TabIndex = 132
        Me.Controls.Add(Me.Label56)
        '
        'Label57
        '
        Me.Label57.Location = New System.Drawing.Point(836, 400)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(110, 20)
        Me.Label57.TabIndex = 133
        Me.Controls.Add(Me.Label57)
        '
        'Label58
        '
        Me.Label58.Location = New System.Drawing.Point(954, 400)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(110, 20)
        Me.Label58.TabIndex = 134
        Me.Controls.Add(Me.Label58)
        '
        'Label59
        '
        Me.Label59.Location = New System.Drawing.Point(1072, 400)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(110, 20)
        Me.Label59.TabIndex = 135
        Me.Controls.Add(Me.Label59)
        '
        'Label60
        '
        Me.Label60.Location = New System.Drawing.Point(10, 430)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(110, 20)
        Me.Label60.TabIndex = 136
        Me.Controls.Add(Me.Label60)
        '
        'Label61
        '
        Me.Label61.Location = New System.Drawing.Point(128, 430)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(110, 20)
        Me.Label61.TabIndex = 137
        Me.Controls.Add(Me.Label61)
        '
        'Label62
        '
        Me.Label62.Location = New System.Drawing.Point(246, 430)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(110, 20)
        Me.Label62.TabIndex = 138
        Me.Controls.Add(Me.Label62)
        '
        'Label131
        '
        Me.Label131.Location = New System.Drawing.Point(364, 430)
        Me.Label131.Name = "Label131"
        Me.Label131.Size = New System.Drawing.Size(110, 20)
        Me.Label131.TabIndex = 139
        Me.Controls.Add(Me.Label131)
        '
        'Label63
        '
        Me.Label63.Location = New System.Drawing.Point(482, 430)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(110, 20)
        Me.Label63.TabIndex = 140
        Me.Controls.Add(Me.Label63)
        '
        'Label64
        '
        Me.Label64.Location = New System.Drawing.Point(600, 430)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(110, 20)
        Me.Label64.TabIndex = 141
        Me.Controls.Add(Me.Label64)
        '
        'CboWas
        '
        Me.CboWas.Location = New System.Drawing.Point(718, 430)
        Me.CboWas.Name = "CboWas"
        Me.CboWas.Size = New System.Drawing.Size(150, 24)
        Me.CboWas.TabIndex = 142
        Me.Controls.Add(Me.CboWas)
        '
        'CboHm
        '
        Me.CboHm.Location = New System.Drawing.Point(876, 430)
        Me.CboHm.Name = "CboHm"
        Me.CboHm.Size = New System.Drawing.Size(150, 24)
        Me.CboHm.TabIndex = 143
        Me.Controls.Add(Me.CboHm)
        '
        'Label148
        '
        Me.Label148.Location = New System.Drawing.Point(1034, 430)
        Me.Label148.Name = "Label148"
        Me.Label148.Size = New System.Drawing.Size(110, 20)
        Me.Label148.TabIndex = 144
        Me.Controls.Add(Me.Label148)
        '
        'Label149
        '
        Me.Label149.Location = New System.Drawing.Point(10, 460)
        Me.Label149.Name = "Label149"
        Me.Label149.Size = New System.Drawing.Size(110, 20)
        Me.Label149.TabIndex = 145
        Me.Controls.Add(Me.Label149)
        '
        'Label65
        '
        Me.Label65.Location = New System.Drawing.Point(128, 460)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(110, 20)
        Me.Label65.TabIndex = 146
        Me.Controls.Add(Me.Label65)
        '
        'Label167
        '
        Me.Label167.Location = New System.Drawing.Point(246, 460)
        Me.Label167.Name = "Label167"
        Me.Label167.Size = New System.Drawing.Size(110, 20)
        Me.Label167.TabIndex = 147
        Me.Controls.Add(Me.Label167)
        '
        'TxtTagGrsWt
        '
        Me.TxtTagGrsWt.Location = New System.Drawing.Point(364, 460)
        Me.TxtTagGrsWt.Name = "TxtTagGrsWt"
        Me.TxtTagGrsWt.Size = New System.Drawing.Size(110, 24)
        Me.TxtTagGrsWt.TabIndex = 148
        Me.Controls.Add(Me.TxtTagGrsWt)
        '
        'TxtTagPcs
        '
        Me.TxtTagPcs.Location = New System.Drawing.Point(482, 460)
        Me.TxtTagPcs.Name = "TxtTagPcs"
        Me.TxtTagPcs.Size = New System.Drawing.Size(110, 24)
        Me.TxtTagPcs.TabIndex = 149
        Me.Controls.Add(Me.TxtTagPcs)
        '
        'TxtTagDiaWt
        '
        Me.TxtTagDiaWt.Location = New System.Drawing.Point(600, 460)
        Me.TxtTagDiaWt.Name = "TxtTagDiaWt"
        Me.TxtTagDiaWt.Size = New System.Drawing.Size(110, 24)
        Me.TxtTagDiaWt.TabIndex = 150
        Me.Controls.Add(Me.TxtTagDiaWt)
        '
        'TxtTagStWt
        '
        Me.TxtTagStWt.Location = New System.Drawing.Point(718, 460)
        Me.TxtTagStWt.Name = "TxtTagStWt"
        Me.TxtTagStWt.Size = New System.Drawing.Size(110, 24)
        Me.TxtTagStWt.TabIndex = 151
        Me.Controls.Add(Me.TxtTagStWt)
        '
        'TxtTagDiaAmt
        '
        Me.TxtTagDiaAmt.Location = New System.Drawing.Point(836, 460)
        Me.TxtTagDiaAmt.Name = "TxtTagDiaAmt"
        Me.TxtTagDiaAmt.Size = New System.Drawing.Size(110, 24)
        Me.TxtTagDiaAmt.TabIndex = 152
        Me.Controls.Add(Me.TxtTagDiaAmt)
        '
        'TxtTagStAmt
        '
        Me.TxtTagStAmt.Location = New System.Drawing.Point(954, 460)
        Me.TxtTagStAmt.Name = "TxtTagStAmt"
        Me.TxtTagStAmt.Size = New System.Drawing.Size(110, 24)
        Me.TxtTagStAmt.TabIndex = 153
        Me.Controls.Add(Me.TxtTagStAmt)
        '
        'TxtTagNetWt
        '
        Me.TxtTagNetWt.Location = New System.Drawing.Point(1072, 460)
        Me.TxtTagNetWt.Name = "TxtTagNetWt"
        Me.TxtTagNetWt.Size = New System.Drawing.Size(110, 24)
        Me.TxtTagNetWt.TabIndex = 154
        Me.Controls.Add(Me.TxtTagNetWt)
        '
        'TxtTagRateId
        '
        Me.TxtTagRateId.Location = New System.Drawing.Point(10, 490)
        Me.TxtTagRateId.Name = "TxtTagRateId"
        Me.TxtTagRateId.Size = New System.Drawing.Size(110, 24)
        Me.TxtTagRateId.TabIndex = 155
        Me.Controls.Add(Me.TxtTagRateId)
        '
        'TxtTagStPcs
        '
        Me.TxtTagStPcs.Location = New System.Drawing.Point(128, 490)
        Me.TxtTagStPcs.Name = "TxtTagStPcs"
        Me.TxtTagStPcs.Size = New System.Drawing.Size(110, 24)
        Me.TxtTagStPcs.TabIndex = 156
        Me.Controls.Add(Me.TxtTagStPcs)
        '
        'TxtTagDiaPcs
        '
        Me.TxtTagDiaPcs.Location = New System.Drawing.Point(246, 490)
        Me.TxtTagDiaPcs.Name = "TxtTagDiaPcs"
        Me.TxtTagDiaPcs.Size = New System.Drawing.Size(110, 24)
        Me.TxtTagDiaPcs.TabIndex = 157
        Me.Controls.Add(Me.TxtTagDiaPcs)
        '
        'TxtStonePcs
        '
        Me.TxtStonePcs.Location = New System.Drawing.Point(364, 490)
        Me.TxtStonePcs.Name = "TxtStonePcs"
        Me.TxtStonePcs.Size = New System.Drawing.Size(110, 24)
        Me.TxtStonePcs.TabIndex = 158
        Me.Controls.Add(Me.TxtStonePcs)
        '
        'TxtDiamondPcs
        '
        Me.TxtDiamondPcs.Location = New System.Drawing.Point(482, 490)
        Me.TxtDiamondPcs.Name = "TxtDiamondPcs"
        Me.TxtDiamondPcs.Size = New System.Drawing.Size(110, 24)
        Me.TxtDiamondPcs.TabIndex = 159
        Me.Controls.Add(Me.TxtDiamondPcs)
        '
        'Label215
        '
        Me.Label215.Location = New System.Drawing.Point(600, 490)
        Me.Label215.Name = "Label215"
        Me.Label215.Size = New System.Drawing.Size(110, 20)
        Me.Label215.TabIndex = 160
        Me.Controls.Add(Me.Label215)
        '
        'Label141
        '
        Me.Label141.Location = New System.Drawing.Point(718, 490)
        Me.Label141.Name = "Label141"
        Me.Label141.Size = New System.Drawing.Size(110, 20)
        Me.Label141.TabIndex = 161
        Me.Controls.Add(Me.Label141)
        '
        'Label192
        '
        Me.Label192.Location = New System.Drawing.Point(836, 490)
        Me.Label192.Name = "Label192"
        Me.Label192.Size = New System.Drawing.Size(110, 20)
        Me.Label192.TabIndex = 162
        Me.Controls.Add(Me.Label192)
        '
        'Label140
        '
        Me.Label140.Location = New System.Drawing.Point(954, 490)
        Me.Label140.Name = "Label140"
        Me.Label140.Size = New System.Drawing.Size(110, 20)
        Me.Label140.TabIndex = 163
        Me.Controls.Add(Me.Label140)
        '
        'Label139
        '
        Me.Label139.Location = New System.Drawing.Point(1072, 490)
        Me.Label139.Name = "Label139"
        Me.Label139.Size = New System.Drawing.Size(110, 20)
        Me.Label139.TabIndex = 164
        Me.Controls.Add(Me.Label139)
        '
        'Label138
        '
        Me.Label138.Location = New System.Drawing.Point(10, 520)
        Me.Label138.Name = "Label138"
        Me.Label138.Size = New System.Drawing.Size(110, 20)
        Me.Label138.TabIndex = 165
        Me.Controls.Add(Me.Label138)
        '
        'Label137
        '
        Me.Label137.Location = New System.Drawing.Point(128, 520)
        Me.Label137.Name = "Label137"
        Me.Label137.Size = New System.Drawing.Size(110, 20)
        Me.Label137.TabIndex = 166
        Me.Controls.Add(Me.Label137)
        '
        'TxtMaker
        '
        Me.TxtMaker.Location = New System.Drawing.Point(246, 520)
        Me.TxtMaker.Name = "TxtMaker"
        Me.TxtMaker.Size = New System.Drawing.Size(110, 24)
        Me.TxtMaker.TabIndex = 167
        Me.Controls.Add(Me.TxtMaker)
        '
        'TextBox51
        '
        Me.TextBox51.Location = New System.Drawing.Point(364, 520)
        Me.TextBox51.Name = "TextBox51"
        Me.TextBox51.Size = New System.Drawing.Size(110, 24)
        Me.TextBox51.TabIndex = 168
        Me.Controls.Add(Me.TextBox51)
        '
        'TextBox52
        '
        Me.TextBox52.Location = New System.Drawing.Point(482, 520)
        Me.TextBox52.Name = "TextBox52"
        Me.TextBox52.Size = New System.Drawing.Size(110, 24)
        Me.TextBox52.TabIndex = 169
        Me.Controls.Add(Me.TextBox52)
        '
        'TextBox53
        '
        Me.TextBox53.Location = New System.Drawing.Point(600, 520)
        Me.TextBox53.Name = "TextBox53"
        Me.TextBox53.Size = New System.Drawing.Size(110, 24)
        Me.TextBox53.TabIndex = 170
        Me.Controls.Add(Me.TextBox53)
        '
        'TextBox54
        '
        Me.TextBox54.Location = New System.Drawing.Point(718, 520)
        Me.TextBox54.Name = "TextBox54"
        Me.TextBox54.Size = New System.Drawing.Size(110, 24)
        Me.TextBox54.TabIndex = 171
        Me.Controls.Add(Me.TextBox54)
        '
        'TextBox55
        '
        Me.TextBox55.Location = New System.Drawing.Point(836, 520)
        Me.TextBox55.Name = "TextBox55"
        Me.TextBox55.Size = New System.Drawing.Size(110, 24)
        Me.TextBox55.TabIndex = 172
        Me.Controls.Add(Me.TextBox55)
        '
        'TxtOtherAmt
        '
        Me.TxtOtherAmt.Location = New System.Drawing.Point(954, 520)
        Me.TxtOtherAmt.Name = "TxtOtherAmt"
        Me.TxtOtherAmt.Size = New System.Drawing.Size(110, 24)
        Me.TxtOtherAmt.TabIndex = 173
        Me.Controls.Add(Me.TxtOtherAmt)
        '
        'TxtRate
        '
        Me.TxtRate.Location = New System.Drawing.Point(1072, 520)
        Me.TxtRate.Name = "TxtRate"
        Me.TxtRate.Size = New System.Drawing.Size(110, 24)
        Me.TxtRate.TabIndex = 174
        Me.Controls.Add(Me.TxtRate)
        '
        'CboMetal
        '
        Me.CboMetal.Location = New System.Drawing.Point(10, 550)
        Me.CboMetal.Name = "CboMetal"
        Me.CboMetal.Size = New System.Drawing.Size(150, 24)
        Me.CboMetal.TabIndex = 175
        Me.Controls.Add(Me.CboMetal)
        '
        'TextBox24
        '
        Me.TextBox24.Location = New System.Drawing.Point(168, 550)
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New System.Drawing.Size(110, 24)
        Me.TextBox24.TabIndex = 176
        Me.Controls.Add(Me.TextBox24)
        '
        'TextBox23
        '
        Me.TextBox23.Location = New System.Drawing.Point(286, 550)
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New System.Drawing.Size(110, 24)
        Me.TextBox23.TabIndex = 177
        Me.Controls.Add(Me.TextBox23)
        '
        'TxtTotWt
        '
        Me.TxtTotWt.Location = New System.Drawing.Point(404, 550)
        Me.TxtTotWt.Name = "TxtTotWt"
        Me.TxtTotWt.Size = New System.Drawing.Size(110, 24)
        Me.TxtTotWt.TabIndex = 178
        Me.Controls.Add(Me.TxtTotWt)
        '
        'TxtMC
        '
        Me.TxtMC.Location = New System.Drawing.Point(522, 550)
        Me.TxtMC.Name = "TxtMC"
        Me.TxtMC.Size = New System.Drawing.Size(110, 24)
        Me.TxtMC.TabIndex = 179
        Me.Controls.Add(Me.TxtMC)
        '
        'TxtPureWt
        '
        Me.TxtPureWt.Location = New System.Drawing.Point(640, 550)
        Me.TxtPureWt.Name = "TxtPureWt"
        Me.TxtPureWt.Size = New System.Drawing.Size(110, 24)
        Me.TxtPureWt.TabIndex = 180
        Me.Controls.Add(Me.TxtPureWt)
        '
        'TxtNTPurity
        '
        Me.TxtNTPurity.Location = New System.Drawing.Point(758, 550)
        Me.TxtNTPurity.Name = "TxtNTPurity"
        Me.TxtNTPurity.Size = New System.Drawing.Size(110, 24)
        Me.TxtNTPurity.TabIndex = 181
        Me.Controls.Add(Me.TxtNTPurity)
        '
        'TxtWasP
        '
        Me.TxtWasP.Location = New System.Drawing.Point(876, 550)
        Me.TxtWasP.Name = "TxtWasP"
        Me.TxtWasP.Size = New System.Drawing.Size(110, 24)
        Me.TxtWasP.TabIndex = 182
        Me.Controls.Add(Me.TxtWasP)
        '
        'TxtPuritys
        '
        Me.TxtPuritys.Location = New System.Drawing.Point(994, 550)
        Me.TxtPuritys.Name = "TxtPuritys"
        Me.TxtPuritys.Size = New System.Drawing.Size(110, 24)
        Me.TxtPuritys.TabIndex = 183
        Me.Controls.Add(Me.TxtPuritys)
        '
        'TxtWastage
        '
        Me.TxtWastage.Location = New System.Drawing.Point(1112, 550)
        Me.TxtWastage.Name = "TxtWastage"
        Me.TxtWastage.Size = New System.Drawing.Size(110, 24)
        Me.TxtWastage.TabIndex = 184
        Me.Controls.Add(Me.TxtWastage)
        '
        'TxtNetWt
        '
        Me.TxtNetWt.Location = New System.Drawing.Point(10, 580)
        Me.TxtNetWt.Name = "TxtNetWt"
        Me.TxtNetWt.Size = New System.Drawing.Size(110, 24)
        Me.TxtNetWt.TabIndex = 185
        Me.Controls.Add(Me.TxtNetWt)
        '
        'TxtStnWt
        '
        Me.TxtStnWt.Location = New System.Drawing.Point(128, 580)
        Me.TxtStnWt.Name = "TxtStnWt"
        Me.TxtStnWt.Size = New System.Drawing.Size(110, 24)
        Me.TxtStnWt.TabIndex = 186
        Me.Controls.Add(Me.TxtStnWt)
        '
        'TxtGrsWt
        '
        Me.TxtGrsWt.Location = New System.Drawing.Point(246, 580)
        Me.TxtGrsWt.Name = "TxtGrsWt"
        Me.TxtGrsWt.Size = New System.Drawing.Size(110, 24)
        Me.TxtGrsWt.TabIndex = 187
        Me.Controls.Add(Me.TxtGrsWt)
        '
        'TxtQty
        '
        Me.TxtQty.Location = New System.Drawing.Point(364, 580)
        Me.TxtQty.Name = "TxtQty"
        Me.TxtQty.Size = New System.Drawing.Size(110, 24)
        Me.TxtQty.TabIndex = 188
        Me.Controls.Add(Me.TxtQty)
        '
        'TxtOpAmt
        '
        Me.TxtOpAmt.Location = New System.Drawing.Point(482, 580)
        Me.TxtOpAmt.Name = "TxtOpAmt"
        Me.TxtOpAmt.Size = New System.Drawing.Size(110, 24)
        Me.TxtOpAmt.TabIndex = 189
        Me.Controls.Add(Me.TxtOpAmt)
        '
        'Label86
        '
        Me.Label86.Location = New System.Drawing.Point(600, 580)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(110, 20)
        Me.Label86.TabIndex = 190
        Me.Controls.Add(Me.Label86)
        '
        'TxtOpWeight
        '
        Me.TxtOpWeight.Location = New System.Drawing.Point(718, 580)
        Me.TxtOpWeight.Name = "TxtOpWeight"
        Me.TxtOpWeight.Size = New System.Drawing.Size(110, 24)
        Me.TxtOpWeight.TabIndex = 191
        Me.Controls.Add(Me.TxtOpWeight)
        '
        'Label87
        '
        Me.Label87.Location = New System.Drawing.Point(836, 580)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(110, 20)
        Me.Label87.TabIndex = 192
        Me.Controls.Add(Me.Label87)
        '
        'CmbParty
        '
        Me.CmbParty.Location = New System.Drawing.Point(954, 580)
        Me.CmbParty.Name = "CmbParty"
        Me.CmbParty.Size = New System.Drawing.Size(150, 24)
        Me.CmbParty.TabIndex = 193
        Me.Controls.Add(Me.CmbParty)
        '
        'TxtHMValCheck
        '
        Me.TxtHMValCheck.Location = New System.Drawing.Point(1112, 580)
        Me.TxtHMValCheck.Name = "TxtHMValCheck"
        Me.TxtHMValCheck.Size = New System.Drawing.Size(110, 24)
        Me.TxtHMValCheck.TabIndex = 194
        Me.Controls.Add(Me.TxtHMValCheck)
        '
        'TxtMCValCheck
        '
        Me.TxtMCValCheck.Location = New System.Drawing.Point(10, 610)
        Me.TxtMCValCheck.Name = "TxtMCValCheck"
        Me.TxtMCValCheck.Size = New System.Drawing.Size(110, 24)
        Me.TxtMCValCheck.TabIndex = 195
        Me.Controls.Add(Me.TxtMCValCheck)
        '
        'TxtWasValCheck
        '
        Me.TxtWasValCheck.Location = New System.Drawing.Point(128, 610)
        Me.TxtWasValCheck.Name = "TxtWasValCheck"
        Me.TxtWasValCheck.Size = New System.Drawing.Size(110, 24)
        Me.TxtWasValCheck.TabIndex = 196
        Me.Controls.Add(Me.TxtWasValCheck)
        '
        'TxtBal
        '
        Me.TxtBal.Location = New System.Drawing.Point(246, 610)
        Me.TxtBal.Name = "TxtBal"
        Me.TxtBal.Size = New System.Drawing.Size(110, 24)
        Me.TxtBal.TabIndex = 197
        Me.Controls.Add(Me.TxtBal)
        '
        'TxtDr
        '
        Me.TxtDr.Location = New System.Drawing.Point(364, 610)
        Me.TxtDr.Name = "TxtDr"
        Me.TxtDr.Size = New System.Drawing.Size(110, 24)
        Me.TxtDr.TabIndex = 198
        Me.Controls.Add(Me.TxtDr)
        '
        'TxtCr
        '
        Me.TxtCr.Location = New System.Drawing.Point(482, 610)
        Me.TxtCr.Name = "TxtCr"
        Me.TxtCr.Size = New System.Drawing.Size(110, 24)
        Me.TxtCr.TabIndex = 199
        Me.Controls.Add(Me.TxtCr)
        '
        'Label183
        '
        Me.Label183.Location = New System.Drawing.Point(600, 610)
        Me.Label183.Name = "Label183"
        Me.Label183.Size = New System.Drawing.Size(110, 20)
        Me.Label183.TabIndex = 200
        Me.Controls.Add(Me.Label183)
        '
        'Label184
        '
        Me.Label184.Location = New System.Drawing.Point(718, 610)
        Me.Label184.Name = "Label184"
        Me.Label184.Size = New System.Drawing.Size(110, 20)
        Me.Label184.TabIndex = 201
        Me.Controls.Add(Me.Label184)
        '
        'Label185
        '
        Me.Label185.Location = New System.Drawing.Point(836, 610)
        Me.Label185.Name = "Label185"
        Me.Label185.Size = New System.Drawing.Size(110, 20)
        Me.Label185.TabIndex = 202
        Me.Controls.Add(Me.Label185)
        '
        'Label182
        '
        Me.Label182.Location = New System.Drawing.Point(954, 610)
        Me.Label182.Name = "Label182"
        Me.Label182.Size = New System.Drawing.Size(110, 20)
        Me.Label182.TabIndex = 203
        Me.Controls.Add(Me.Label182)
        '
        'DtpToDate
        '
        Me.DtpToDate.Location = New System.Drawing.Point(1072, 610)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(120, 24)
        Me.DtpToDate.TabIndex = 204
        Me.Controls.Add(Me.DtpToDate)
        '
        'DtpFrDate
        '
        Me.DtpFrDate.Location = New System.Drawing.Point(10, 640)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(120, 24)
        Me.DtpFrDate.TabIndex = 205
        Me.Controls.Add(Me.DtpFrDate)
        '
        'Label181
        '
        Me.Label181.Location = New System.Drawing.Point(138, 640)
        Me.Label181.Name = "Label181"
        Me.Label181.Size = New System.Drawing.Size(110, 20)
        Me.Label181.TabIndex = 206
        Me.Controls.Add(Me.Label181)
        '
        'CboOrderNo
        '
        Me.CboOrderNo.Location = New System.Drawing.Point(256, 640)
        Me.CboOrderNo.Name = "CboOrderNo"
        Me.CboOrderNo.Size = New System.Drawing.Size(150, 24)
        Me.CboOrderNo.TabIndex = 207
        Me.Controls.Add(Me.CboOrderNo)
        '
        'Label180
        '
        Me.Label180.Location = New System.Drawing.Point(414, 640)
        Me.Label180.Name = "Label180"
        Me.Label180.Size = New System.Drawing.Size(110, 20)
        Me.Label180.TabIndex = 208
        Me.Controls.Add(Me.Label180)
        '
        'CboBranch
        '
        Me.CboBranch.Location = New System.Drawing.Point(532, 640)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(150, 24)
        Me.CboBranch.TabIndex = 209
        Me.Controls.Add(Me.CboBranch)
        '
        'Label191
        '
        Me.Label191.Location = New System.Drawing.Point(690, 640)
        Me.Label191.Name = "Label191"
        Me.Label191.Size = New System.Drawing.Size(110, 20)
        Me.Label191.TabIndex = 210
        Me.Controls.Add(Me.Label191)
        '
        'Label214
        '
        Me.Label214.Location = New System.Drawing.Point(808, 640)
        Me.Label214.Name = "Label214"
        Me.Label214.Size = New System.Drawing.Size(110, 20)
        Me.Label214.TabIndex = 211
        Me.Controls.Add(Me.Label214)
        '
        'Label66
        '
        Me.Label66.Location = New System.Drawing.Point(926, 640)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(110, 20)
        Me.Label66.TabIndex = 212
        Me.Controls.Add(Me.Label66)
        '
        'TxtWasVal
        '
        Me.TxtWasVal.Location = New System.Drawing.Point(1044, 640)
        Me.TxtWasVal.Name = "TxtWasVal"
        Me.TxtWasVal.Size = New System.Drawing.Size(110, 24)
        Me.TxtWasVal.TabIndex = 213
        Me.Controls.Add(Me.TxtWasVal)
        '
        'TxtWasAmt
        '
        Me.TxtWasAmt.Location = New System.Drawing.Point(10, 670)
        Me.TxtWasAmt.Name = "TxtWasAmt"
        Me.TxtWasAmt.Size = New System.Drawing.Size(110, 24)
        Me.TxtWasAmt.TabIndex = 214
        Me.Controls.Add(Me.TxtWasAmt)
        '
        'ChkSalWasGrsWt
        '
        Me.ChkSalWasGrsWt.Location = New System.Drawing.Point(128, 670)
        Me.ChkSalWasGrsWt.Name = "ChkSalWasGrsWt"
        Me.ChkSalWasGrsWt.Size = New System.Drawing.Size(130, 22)
        Me.ChkSalWasGrsWt.TabIndex = 215
        Me.ChkSalWasGrsWt.Text = "SalWasGrsWt"
        Me.Controls.Add(Me.ChkSalWasGrsWt)
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(266, 670)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(90, 30)
        Me.Button3.TabIndex = 216
        Me.Button3.Text = "Button3"
        Me.Controls.Add(Me.Button3)
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(364, 670)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(90, 30)
        Me.Button4.TabIndex = 217
        Me.Button4.Text = "Button4"
        Me.Controls.Add(Me.Button4)
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(462, 670)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(90, 30)
        Me.Button5.TabIndex = 218
        Me.Button5.Text = "Button5"
        Me.Controls.Add(Me.Button5)
        '
        'DtpBillDate
        '
        Me.DtpBillDate.Location = New System.Drawing.Point(560, 670)
        Me.DtpBillDate.Name = "DtpBillDate"
        Me.DtpBillDate.Size = New System.Drawing.Size(120, 24)
        Me.DtpBillDate.TabIndex = 219
        Me.Controls.Add(Me.DtpBillDate)
        '
        'TxtEstTime
        '
        Me.TxtEstTime.Location = New System.Drawing.Point(688, 670)
        Me.TxtEstTime.Name = "TxtEstTime"
        Me.TxtEstTime.Size = New System.Drawing.Size(110, 24)
        Me.TxtEstTime.TabIndex = 220
        Me.Controls.Add(Me.TxtEstTime)
        '
        'TxtRemarks
        '
        Me.TxtRemarks.Location = New System.Drawing.Point(806, 670)
        Me.TxtRemarks.Name = "TxtRemarks"
        Me.TxtRemarks.Size = New System.Drawing.Size(110, 24)
        Me.TxtRemarks.TabIndex = 221
        Me.Controls.Add(Me.TxtRemarks)
        '
        'TxtRecIssNo
        '
        Me.TxtRecIssNo.Location = New System.Drawing.Point(924, 670)
        Me.TxtRecIssNo.Name = "TxtRecIssNo"
        Me.TxtRecIssNo.Size = New System.Drawing.Size(110, 24)
        Me.TxtRecIssNo.TabIndex = 222
        Me.Controls.Add(Me.TxtRecIssNo)
        '
        'RadioShow
        '
        Me.RadioShow.Location = New System.Drawing.Point(1042, 670)
        Me.RadioShow.Name = "RadioShow"
        Me.RadioShow.Size = New System.Drawing.Size(90, 22)
        Me.RadioShow.TabIndex = 223
        Me.RadioShow.Text = "Show"
        Me.Controls.Add(Me.RadioShow)
        '
        'RadioModify
        '
        Me.RadioModify.Location = New System.Drawing.Point(1140, 670)
        Me.RadioModify.Name = "RadioModify"
        Me.RadioModify.Size = New System.Drawing.Size(90, 22)
        Me.RadioModify.TabIndex = 224
        Me.RadioModify.Text = "Modify"
        Me.Controls.Add(Me.RadioModify)
        '
        'RadioNew
        '
        Me.RadioNew.Location = New System.Drawing.Point(10, 706)
        Me.RadioNew.Name = "RadioNew"
        Me.RadioNew.Size = New System.Drawing.Size(90, 22)
        Me.RadioNew.TabIndex = 225
        Me.RadioNew.Text = "New"
        Me.Controls.Add(Me.RadioNew)
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(108, 706)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(90, 30)
        Me.cmdSave.TabIndex = 226
        Me.cmdSave.Text = "Save"
        Me.Controls.Add(Me.cmdSave)
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(206, 706)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(90, 30)
        Me.Button1.TabIndex = 227
        Me.Button1.Text = "Button1"
        Me.Controls.Add(Me.Button1)
        '
        'cmdlogin
        '
        Me.cmdlogin.Location = New System.Drawing.Point(304, 706)
        Me.cmdlogin.Name = "cmdlogin"
        Me.cmdlogin.Size = New System.Drawing.Size(90, 30)
        Me.cmdlogin.TabIndex = 228
        Me.cmdlogin.Text = "login"
        Me.Controls.Add(Me.cmdlogin)
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(402, 706)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(110, 20)
        Me.Label5.TabIndex = 229
        Me.Controls.Add(Me.Label5)
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(520, 706)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 20)
        Me.Label3.TabIndex = 230
        Me.Controls.Add(Me.Label3)
        '
        'CboCashCounter
        '
        Me.CboCashCounter.Location = New System.Drawing.Point(638, 706)
        Me.CboCashCounter.Name = "CboCashCounter"
        Me.CboCashCounter.Size = New System.Drawing.Size(150, 24)
        Me.CboCashCounter.TabIndex = 231
        Me.Controls.Add(Me.CboCashCounter)
        '
        'CboSASubName
        '
        Me.CboSASubName.Location = New System.Drawing.Point(796, 706)
        Me.CboSASubName.Name = "CboSASubName"
        Me.CboSASubName.Size = New System.Drawing.Size(150, 24)
        Me.CboSASubName.TabIndex = 232
        Me.Controls.Add(Me.CboSASubName)
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(954, 706)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(110, 20)
        Me.Label7.TabIndex = 233
        Me.Controls.Add(Me.Label7)
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(1072, 706)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(110, 20)
        Me.Label1.TabIndex = 234
        Me.Controls.Add(Me.Label1)
        '
        'Label75
        '
        Me.Label75.Location = New System.Drawing.Point(10, 742)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(110, 20)
        Me.Label75.TabIndex = 235
        Me.Controls.Add(Me.Label75)
        '
        'TxtEstNos
        '
        Me.TxtEstNos.Location = New System.Drawing.Point(128, 742)
        Me.TxtEstNos.Name = "TxtEstNos"
        Me.TxtEstNos.Size = New System.Drawing.Size(110, 24)
        Me.TxtEstNos.TabIndex = 236
        Me.Controls.Add(Me.TxtEstNos)
        '
        'TxtStoneAmt
        '
        Me.TxtStoneAmt.Location = New System.Drawing.Point(246, 742)
        Me.TxtStoneAmt.Name = "TxtStoneAmt"
        Me.TxtStoneAmt.Size = New System.Drawing.Size(110, 24)
        Me.TxtStoneAmt.TabIndex = 237
        Me.Controls.Add(Me.TxtStoneAmt)
        '
        'TxtHM
        '
        Me.TxtHM.Location = New System.Drawing.Point(364, 742)
        Me.TxtHM.Name = "TxtHM"
        Me.TxtHM.Size = New System.Drawing.Size(110, 24)
        Me.TxtHM.TabIndex = 238
        Me.Controls.Add(Me.TxtHM)
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(482, 742)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(110, 24)
        Me.TextBox3.TabIndex = 239
        Me.Controls.Add(Me.TextBox3)
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(600, 742)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(110, 20)
        Me.Label6.TabIndex = 240
        Me.Controls.Add(Me.Label6)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(718, 742)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 20)
        Me.Label2.TabIndex = 241
        Me.Controls.Add(Me.Label2)
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(836, 742)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 20)
        Me.Label4.TabIndex = 242
        Me.Controls.Add(Me.Label4)
        '
        'TxtTotalAmt
        '
        Me.TxtTotalAmt.Location = New System.Drawing.Point(954, 742)
        Me.TxtTotalAmt.Name = "TxtTotalAmt"
        Me.TxtTotalAmt.Size = New System.Drawing.Size(110, 24)
        Me.TxtTotalAmt.TabIndex = 243
        Me.Controls.Add(Me.TxtTotalAmt)
        '
        'PanelFind
        '
        Me.PanelFind.Location = New System.Drawing.Point(10, 772)
        Me.PanelFind.Name = "PanelFind"
        Me.PanelFind.Size = New System.Drawing.Size(200, 100)
        Me.PanelFind.TabIndex = 244
        Me.Controls.Add(Me.PanelFind)
        '
        'LstSt
        '
        Me.LstSt.Location = New System.Drawing.Point(218, 772)
        Me.LstSt.Name = "LstSt"
        Me.LstSt.Size = New System.Drawing.Size(300, 150)
        Me.LstSt.TabIndex = 245
        Me.Controls.Add(Me.LstSt)
        '
        'Panel6
        '
        Me.Panel6.Location = New System.Drawing.Point(526, 772)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(200, 100)
        Me.Panel6.TabIndex = 246
        Me.Controls.Add(Me.Panel6)
        '
        'PhotoPicture
        '
        Me.PhotoPicture.Location = New System.Drawing.Point(734, 772)
        Me.PhotoPicture.Name = "PhotoPicture"
        Me.PhotoPicture.Size = New System.Drawing.Size(100, 100)
        Me.PhotoPicture.TabIndex = 247
        Me.Controls.Add(Me.PhotoPicture)
        '
        'LstStone
        '
        Me.LstStone.Location = New System.Drawing.Point(842, 772)
        Me.LstStone.Name = "LstStone"
        Me.LstStone.Size = New System.Drawing.Size(300, 150)
        Me.LstStone.TabIndex = 248
        Me.Controls.Add(Me.LstStone)
        '
        'ListView1
        '
        Me.ListView1.Location = New System.Drawing.Point(10, 928)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(300, 150)
        Me.ListView1.TabIndex = 249
        Me.Controls.Add(Me.ListView1)
        '
        'FirstFrame
        '
        Me.FirstFrame.Location = New System.Drawing.Point(318, 928)
        Me.FirstFrame.Name = "FirstFrame"
        Me.FirstFrame.Size = New System.Drawing.Size(200, 100)
        Me.FirstFrame.TabIndex = 250
        Me.Controls.Add(Me.FirstFrame)
        '
        'MsfShow
        '
        Me.MsfShow.Location = New System.Drawing.Point(526, 928)
        Me.MsfShow.Name = "MsfShow"
        Me.MsfShow.Size = New System.Drawing.Size(560, 200)
        Me.MsfShow.TabIndex = 251
        Me.MsfShow.Rows.Count = 1
        Me.MsfShow.Cols.Count = 5
        Me.Controls.Add(Me.MsfShow)
        '
        'LstAddress
        '
        Me.LstAddress.Location = New System.Drawing.Point(10, 1134)
        Me.LstAddress.Name = "LstAddress"
        Me.LstAddress.Size = New System.Drawing.Size(300, 150)
        Me.LstAddress.TabIndex = 252
        Me.Controls.Add(Me.LstAddress)
        '
        'MsfSaProduct
        '
        Me.MsfSaProduct.Location = New System.Drawing.Point(318, 1134)
        Me.MsfSaProduct.Name = "MsfSaProduct"
        Me.MsfSaProduct.Size = New System.Drawing.Size(560, 200)
        Me.MsfSaProduct.TabIndex = 253
        Me.MsfSaProduct.Rows.Count = 1
        Me.MsfSaProduct.Cols.Count = 5
        Me.Controls.Add(Me.MsfSaProduct)
        '
        'MsfDetails
        '
        Me.MsfDetails.Location = New System.Drawing.Point(10, 1340)
        Me.MsfDetails.Name = "MsfDetails"
        Me.MsfDetails.Size = New System.Drawing.Size(560, 200)
        Me.MsfDetails.TabIndex = 254
        Me.MsfDetails.Rows.Count = 1
        Me.MsfDetails.Cols.Count = 5
        Me.Controls.Add(Me.MsfDetails)
        '
        'Msf
        '
        Me.Msf.Location = New System.Drawing.Point(578, 1340)
        Me.Msf.Name = "Msf"
        Me.Msf.Size = New System.Drawing.Size(560, 200)
        Me.Msf.TabIndex = 255
        Me.Msf.Rows.Count = 1
        Me.Msf.Cols.Count = 5
        Me.Controls.Add(Me.Msf)
        '
        'PanelEstimate
        '
        Me.PanelEstimate.Location = New System.Drawing.Point(10, 1546)
        Me.PanelEstimate.Name = "PanelEstimate"
        Me.PanelEstimate.Size = New System.Drawing.Size(200, 100)
        Me.PanelEstimate.TabIndex = 256
        Me.Controls.Add(Me.PanelEstimate)
        '
        'cusflx
        '
        Me.cusflx.Location = New System.Drawing.Point(218, 1546)
        Me.cusflx.Name = "cusflx"
        Me.cusflx.Size = New System.Drawing.Size(560, 200)
        Me.cusflx.TabIndex = 257
        Me.cusflx.Rows.Count = 1
        Me.cusflx.Cols.Count = 5
        Me.Controls.Add(Me.cusflx)
        '
        'PanelOrder
        '
        Me.PanelOrder.Location = New System.Drawing.Point(786, 1546)
        Me.PanelOrder.Name = "PanelOrder"
        Me.PanelOrder.Size = New System.Drawing.Size(200, 100)
        Me.PanelOrder.TabIndex = 258
        Me.Controls.Add(Me.PanelOrder)
        '
        'MsfSmithTrans
        '
        Me.MsfSmithTrans.Location = New System.Drawing.Point(10, 1752)
        Me.MsfSmithTrans.Name = "MsfSmithTrans"
        Me.MsfSmithTrans.Size = New System.Drawing.Size(560, 200)
        Me.MsfSmithTrans.TabIndex = 259
        Me.MsfSmithTrans.Rows.Count = 1
        Me.MsfSmithTrans.Cols.Count = 5
        Me.Controls.Add(Me.MsfSmithTrans)
        '
        'FrmSmithReturn
        '
        Me.ClientSize = New System.Drawing.Size(1250, 1962)
        Me.Name = "FrmSmithReturn"
        Me.Text = "SmithReturn"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
