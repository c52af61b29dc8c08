Partial Class FrmDeliveryChallan
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDeliveryChallan))
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(216, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 15)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Date"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(217, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 15)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Party"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.Label62.ForeColor = System.Drawing.Color.Blue
        Me.Label62.Location = New System.Drawing.Point(217, 42)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(33, 15)
        Me.Label62.TabIndex = 156
        Me.Label62.Text = "Type"
        '
        'LblDateTime
        '
        Me.LblDateTime.BackColor = System.Drawing.Color.Transparent
        Me.LblDateTime.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblDateTime.ForeColor = System.Drawing.Color.Blue
        Me.LblDateTime.Location = New System.Drawing.Point(521, 624)
        Me.LblDateTime.Name = "LblDateTime"
        Me.LblDateTime.Size = New System.Drawing.Size(490, 23)
        Me.LblDateTime.TabIndex = 43
        Me.LblDateTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'LblUserName
        '
        Me.LblUserName.BackColor = System.Drawing.Color.Transparent
        Me.LblUserName.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblUserName.ForeColor = System.Drawing.Color.Blue
        Me.LblUserName.Location = New System.Drawing.Point(10, 622)
        Me.LblUserName.Name = "LblUserName"
        Me.LblUserName.Size = New System.Drawing.Size(490, 23)
        Me.LblUserName.TabIndex = 42
        Me.LblUserName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CboMC
        '
        Me.CboMC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboMC.FormattingEnabled = True
        Me.CboMC.Location = New System.Drawing.Point(247, 138)
        Me.CboMC.Name = "CboMC"
        Me.CboMC.Size = New System.Drawing.Size(91, 21)
        Me.CboMC.TabIndex = 22
        '
        'TxtWasPcs
        '
        Me.TxtWasPcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWasPcs.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtWasPcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWasPcs.Location = New System.Drawing.Point(288, 60)
        Me.TxtWasPcs.Name = "TxtWasPcs"
        Me.TxtWasPcs.Size = New System.Drawing.Size(49, 20)
        Me.TxtWasPcs.TabIndex = 554
        Me.TxtWasPcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtHMpcs
        '
        Me.TxtHMpcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtHMpcs.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtHMpcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHMpcs.Location = New System.Drawing.Point(405, 86)
        Me.TxtHMpcs.Name = "TxtHMpcs"
        Me.TxtHMpcs.Size = New System.Drawing.Size(91, 20)
        Me.TxtHMpcs.TabIndex = 556
        Me.TxtHMpcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtMCpcs
        '
        Me.TxtMCpcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMCpcs.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMCpcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMCpcs.Location = New System.Drawing.Point(247, 164)
        Me.TxtMCpcs.Name = "TxtMCpcs"
        Me.TxtMCpcs.Size = New System.Drawing.Size(91, 20)
        Me.TxtMCpcs.TabIndex = 555
        Me.TxtMCpcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CboWas
        '
        Me.CboWas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboWas.FormattingEnabled = True
        Me.CboWas.Location = New System.Drawing.Point(247, 60)
        Me.CboWas.Name = "CboWas"
        Me.CboWas.Size = New System.Drawing.Size(41, 21)
        Me.CboWas.TabIndex = 19
        '
        'CboHm
        '
        Me.CboHm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboHm.FormattingEnabled = True
        Me.CboHm.Location = New System.Drawing.Point(405, 60)
        Me.CboHm.Name = "CboHm"
        Me.CboHm.Size = New System.Drawing.Size(91, 21)
        Me.CboHm.TabIndex = 25
        '
        'Label148
        '
        Me.Label148.AutoSize = True
        Me.Label148.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label148.ForeColor = System.Drawing.Color.Blue
        Me.Label148.Location = New System.Drawing.Point(184, 62)
        Me.Label148.Name = "Label148"
        Me.Label148.Size = New System.Drawing.Size(59, 15)
        Me.Label148.TabIndex = 557
        Me.Label148.Text = "Was Sele"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.Blue
        Me.Label35.Location = New System.Drawing.Point(5, 141)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(60, 15)
        Me.Label35.TabIndex = 52
        Me.Label35.Text = "ThreadWt"
        '
        'TxtThreadWt
        '
        Me.TxtThreadWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtThreadWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtThreadWt.Location = New System.Drawing.Point(93, 138)
        Me.TxtThreadWt.Name = "TxtThreadWt"
        Me.TxtThreadWt.Size = New System.Drawing.Size(91, 20)
        Me.TxtThreadWt.TabIndex = 16
        Me.TxtThreadWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.Blue
        Me.Label34.Location = New System.Drawing.Point(5, 168)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(40, 15)
        Me.Label34.TabIndex = 50
        Me.Label34.Text = "NetWt"
        '
        'TxtNetWt
        '
        Me.TxtNetWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtNetWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNetWt.Location = New System.Drawing.Point(93, 164)
        Me.TxtNetWt.Name = "TxtNetWt"
        Me.TxtNetWt.Size = New System.Drawing.Size(91, 20)
        Me.TxtNetWt.TabIndex = 17
        Me.TxtNetWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.Blue
        Me.Label32.Location = New System.Drawing.Point(5, 115)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(51, 15)
        Me.Label32.TabIndex = 48
        Me.Label32.Text = "LessWT"
        '
        'TxtLessWt
        '
        Me.TxtLessWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLessWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLessWt.Location = New System.Drawing.Point(93, 112)
        Me.TxtLessWt.Name = "TxtLessWt"
        Me.TxtLessWt.Size = New System.Drawing.Size(91, 20)
        Me.TxtLessWt.TabIndex = 15
        Me.TxtLessWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotWastage
        '
        Me.TxtTotWastage.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotWastage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotWastage.ForeColor = System.Drawing.Color.Black
        Me.TxtTotWastage.Location = New System.Drawing.Point(174, 372)
        Me.TxtTotWastage.Name = "TxtTotWastage"
        Me.TxtTotWastage.Size = New System.Drawing.Size(84, 20)
        Me.TxtTotWastage.TabIndex = 46
        Me.TxtTotWastage.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.Blue
        Me.Label31.Location = New System.Drawing.Point(184, 89)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(55, 15)
        Me.Label31.TabIndex = 45
        Me.Label31.Text = "Was Wal"
        '
        'TxtTotTax
        '
        Me.TxtTotTax.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotTax.ForeColor = System.Drawing.Color.Black
        Me.TxtTotTax.Location = New System.Drawing.Point(790, 372)
        Me.TxtTotTax.Name = "TxtTotTax"
        Me.TxtTotTax.Size = New System.Drawing.Size(84, 20)
        Me.TxtTotTax.TabIndex = 43
        Me.TxtTotTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.Label58)
        Me.GroupBox1.Controls.Add(Me.TxtPurit)
        Me.GroupBox1.Controls.Add(Me.CboStSize)
        Me.GroupBox1.Controls.Add(Me.TxtStnTax)
        Me.GroupBox1.Controls.Add(Me.TxtDiaTax)
        Me.GroupBox1.Controls.Add(Me.TxtTaxPer)
        Me.GroupBox1.Controls.Add(Me.TxtHMfix)
        Me.GroupBox1.Controls.Add(Me.TxtHMper)
        Me.GroupBox1.Controls.Add(Me.TxtHMgm)
        Me.GroupBox1.Controls.Add(Me.TxtMCfix)
        Me.GroupBox1.Controls.Add(Me.TxtMCper)
        Me.GroupBox1.Controls.Add(Me.TxtMCgm)
        Me.GroupBox1.Controls.Add(Me.TxtWasgm)
        Me.GroupBox1.Controls.Add(Me.TxtWasPer)
        Me.GroupBox1.Controls.Add(Me.TxtWasFix)
        Me.GroupBox1.Controls.Add(Me.Label54)
        Me.GroupBox1.Controls.Add(Me.Label53)
        Me.GroupBox1.Controls.Add(Me.Label52)
        Me.GroupBox1.Controls.Add(Me.Label51)
        Me.GroupBox1.Controls.Add(Me.Label50)
        Me.GroupBox1.Controls.Add(Me.TxtStTaxPer)
        Me.GroupBox1.Controls.Add(Me.TxtStTax)
        Me.GroupBox1.Controls.Add(Me.LstSt)
        Me.GroupBox1.Controls.Add(Me.LstStone)
        Me.GroupBox1.Controls.Add(Me.CboStSubcode)
        Me.GroupBox1.Controls.Add(Me.TxtStAmt)
        Me.GroupBox1.Controls.Add(Me.TxtStRate)
        Me.GroupBox1.Controls.Add(Me.TxtStWt)
        Me.GroupBox1.Controls.Add(Me.TxtStPcs)
        Me.GroupBox1.Controls.Add(Me.CboPCW)
        Me.GroupBox1.Controls.Add(Me.CboStProcode)
        Me.GroupBox1.Controls.Add(Me.Label40)
        Me.GroupBox1.Controls.Add(Me.Label41)
        Me.GroupBox1.Controls.Add(Me.Label43)
        Me.GroupBox1.Controls.Add(Me.Label37)
        Me.GroupBox1.Controls.Add(Me.TxtRemarks)
        Me.GroupBox1.Controls.Add(Me.Label36)
        Me.GroupBox1.Controls.Add(Me.TxtOthRemarks)
        Me.GroupBox1.Controls.Add(Me.TxtHallMark)
        Me.GroupBox1.Controls.Add(Me.CboMC)
        Me.GroupBox1.Controls.Add(Me.TxtWasPcs)
        Me.GroupBox1.Controls.Add(Me.TxtHMpcs)
        Me.GroupBox1.Controls.Add(Me.TxtMCpcs)
        Me.GroupBox1.Controls.Add(Me.CboWas)
        Me.GroupBox1.Controls.Add(Me.CboHm)
        Me.GroupBox1.Controls.Add(Me.Label148)
        Me.GroupBox1.Controls.Add(Me.Label35)
        Me.GroupBox1.Controls.Add(Me.TxtThreadWt)
        Me.GroupBox1.Controls.Add(Me.Label34)
        Me.GroupBox1.Controls.Add(Me.TxtNetWt)
        Me.GroupBox1.Controls.Add(Me.Label32)
        Me.GroupBox1.Controls.Add(Me.TxtLessWt)
        Me.GroupBox1.Controls.Add(Me.TxtTotWastage)
        Me.GroupBox1.Controls.Add(Me.Label31)
        Me.GroupBox1.Controls.Add(Me.TxtWastage)
        Me.GroupBox1.Controls.Add(Me.TxtTotTax)
        Me.GroupBox1.Controls.Add(Me.TxtTotAm)
        Me.GroupBox1.Controls.Add(Me.Label29)
        Me.GroupBox1.Controls.Add(Me.TxtTotal)
        Me.GroupBox1.Controls.Add(Me.TxtTax)
        Me.GroupBox1.Controls.Add(Me.ChkAdjustWt)
        Me.GroupBox1.Controls.Add(Me.LstAdd)
        Me.GroupBox1.Controls.Add(Me.TxtDummy)
        Me.GroupBox1.Controls.Add(Me.Label22)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.TxtTotPieces)
        Me.GroupBox1.Controls.Add(Me.TxtTotWeight)
        Me.GroupBox1.Controls.Add(Me.TxtTotAmount)
        Me.GroupBox1.Controls.Add(Me.TxtTotOthers)
        Me.GroupBox1.Controls.Add(Me.txtTotMc)
        Me.GroupBox1.Controls.Add(Me.TxtTotPureWeight)
        Me.GroupBox1.Controls.Add(Me.TxtPurity)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.TxtAmount)
        Me.GroupBox1.Controls.Add(Me.TxtOthers)
        Me.GroupBox1.Controls.Add(Me.TxtMc)
        Me.GroupBox1.Controls.Add(Me.TxtRate)
        Me.GroupBox1.Controls.Add(Me.TxtPureWeight)
        Me.GroupBox1.Controls.Add(Me.TxtWeight)
        Me.GroupBox1.Controls.Add(Me.TxtPieces)
        Me.GroupBox1.Controls.Add(Me.CmbSubProduct)
        Me.GroupBox1.Controls.Add(Me.CmbProduct)
        Me.GroupBox1.Controls.Add(Me.Label46)
        Me.GroupBox1.Controls.Add(Me.Label49)
        Me.GroupBox1.Controls.Add(Me.Label55)
        Me.GroupBox1.Controls.Add(Me.Label38)
        Me.GroupBox1.Controls.Add(Me.Label59)
        Me.GroupBox1.Controls.Add(Me.Label45)
        Me.GroupBox1.Controls.Add(Me.Label135)
        Me.GroupBox1.Controls.Add(Me.Label42)
        Me.GroupBox1.Controls.Add(Me.Label57)
        Me.GroupBox1.Controls.Add(Me.Label39)
        Me.GroupBox1.Controls.Add(Me.CmbStParty)
        Me.GroupBox1.Controls.Add(Me.TxtAlloy)
        Me.GroupBox1.Controls.Add(Me.ChkVendorProduct)
        Me.GroupBox1.Controls.Add(Me.Label64)
        Me.GroupBox1.Controls.Add(Me.TxtTagNo)
        Me.GroupBox1.Controls.Add(Me.TxtRndOff)
        Me.GroupBox1.Controls.Add(Me.Label66)
        Me.GroupBox1.Controls.Add(Me.Label56)
        Me.GroupBox1.Controls.Add(Me.TxtTcs)
        Me.GroupBox1.Controls.Add(Me.TxtTcsPer)
        Me.GroupBox1.Controls.Add(Me.Label28)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.TxtTds)
        Me.GroupBox1.Controls.Add(Me.TxtTdsPer)
        Me.GroupBox1.Controls.Add(Me.Label74)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.TxtOWt)
        Me.GroupBox1.Controls.Add(Me.ChkOWt)
        Me.GroupBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(8, Byte), Integer))
        Me.GroupBox1.Location = New System.Drawing.Point(10, 140)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(997, 398)
        Me.GroupBox1.TabIndex = 40
        Me.GroupBox1.TabStop = False
        '
        'TxtWastage
        '
        Me.TxtWastage.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWastage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWastage.Location = New System.Drawing.Point(247, 86)
        Me.TxtWastage.Name = "TxtWastage"
        Me.TxtWastage.ReadOnly = True
        Me.TxtWastage.Size = New System.Drawing.Size(91, 20)
        Me.TxtWastage.TabIndex = 21
        Me.TxtWastage.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotAm
        '
        Me.TxtTotAm.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotAm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotAm.ForeColor = System.Drawing.Color.Black
        Me.TxtTotAm.Location = New System.Drawing.Point(683, 372)
        Me.TxtTotAm.Name = "TxtTotAm"
        Me.TxtTotAm.Size = New System.Drawing.Size(84, 20)
        Me.TxtTotAm.TabIndex = 42
        Me.TxtTotAm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Blue
        Me.Label29.Location = New System.Drawing.Point(497, 192)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(34, 15)
        Me.Label29.TabIndex = 41
        Me.Label29.Text = "Total"
        '
        'TxtTotal
        '
        Me.TxtTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotal.Location = New System.Drawing.Point(535, 189)
        Me.TxtTotal.Name = "TxtTotal"
        Me.TxtTotal.Size = New System.Drawing.Size(116, 20)
        Me.TxtTotal.TabIndex = 36
        Me.TxtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTax
        '
        Me.TxtTax.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTax.Location = New System.Drawing.Point(575, 86)
        Me.TxtTax.Name = "TxtTax"
        Me.TxtTax.Size = New System.Drawing.Size(76, 20)
        Me.TxtTax.TabIndex = 34
        Me.TxtTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ChkAdjustWt
        '
        Me.ChkAdjustWt.AutoSize = True
        Me.ChkAdjustWt.BackColor = System.Drawing.Color.Transparent
        Me.ChkAdjustWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkAdjustWt.ForeColor = System.Drawing.Color.Blue
        Me.ChkAdjustWt.Location = New System.Drawing.Point(617, 7)
        Me.ChkAdjustWt.Name = "ChkAdjustWt"
        Me.ChkAdjustWt.Size = New System.Drawing.Size(59, 19)
        Me.ChkAdjustWt.TabIndex = 37
        Me.ChkAdjustWt.Text = "Adjust"
        Me.ChkAdjustWt.UseVisualStyleBackColor = False
        '
        'LstAdd
        '
        Me.LstAdd.AllowColumnReorder = True
        Me.LstAdd.AllowDrop = True
        Me.LstAdd.AutoArrange = False
        Me.LstAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstAdd.BackgroundImageTiled = True
        Me.LstAdd.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstAdd.ForeColor = System.Drawing.Color.Black
        Me.LstAdd.FullRowSelect = True
        Me.LstAdd.GridLines = True
        Me.LstAdd.LabelEdit = True
        Me.LstAdd.Location = New System.Drawing.Point(6, 216)
        Me.LstAdd.MultiSelect = False
        Me.LstAdd.Name = "LstAdd"
        Me.LstAdd.Size = New System.Drawing.Size(645, 154)
        Me.LstAdd.TabIndex = 36
        Me.LstAdd.UseCompatibleStateImageBehavior = False
        Me.LstAdd.View = System.Windows.Forms.View.Details
        '
        'TxtDummy
        '
        Me.TxtDummy.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDummy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDummy.ForeColor = System.Drawing.Color.Black
        Me.TxtDummy.Location = New System.Drawing.Point(384, 372)
        Me.TxtDummy.Name = "TxtDummy"
        Me.TxtDummy.Size = New System.Drawing.Size(68, 20)
        Me.TxtDummy.TabIndex = 32
        Me.TxtDummy.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Blue
        Me.Label22.Location = New System.Drawing.Point(5, 192)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(41, 15)
        Me.Label22.TabIndex = 31
        Me.Label22.Text = "Touch"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(5, 36)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(71, 15)
        Me.Label21.TabIndex = 30
        Me.Label21.Text = "SubProduct"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Blue
        Me.Label20.Location = New System.Drawing.Point(184, 9)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(49, 15)
        Me.Label20.TabIndex = 29
        Me.Label20.Text = "Product"
        '
        'TxtTotPieces
        '
        Me.TxtTotPieces.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotPieces.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotPieces.ForeColor = System.Drawing.Color.Black
        Me.TxtTotPieces.Location = New System.Drawing.Point(6, 372)
        Me.TxtTotPieces.Name = "TxtTotPieces"
        Me.TxtTotPieces.Size = New System.Drawing.Size(42, 20)
        Me.TxtTotPieces.TabIndex = 28
        Me.TxtTotPieces.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotWeight
        '
        Me.TxtTotWeight.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotWeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotWeight.ForeColor = System.Drawing.Color.Black
        Me.TxtTotWeight.Location = New System.Drawing.Point(69, 372)
        Me.TxtTotWeight.Name = "TxtTotWeight"
        Me.TxtTotWeight.Size = New System.Drawing.Size(84, 20)
        Me.TxtTotWeight.TabIndex = 27
        Me.TxtTotWeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotAmount
        '
        Me.TxtTotAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotAmount.ForeColor = System.Drawing.Color.Black
        Me.TxtTotAmount.Location = New System.Drawing.Point(897, 372)
        Me.TxtTotAmount.Name = "TxtTotAmount"
        Me.TxtTotAmount.Size = New System.Drawing.Size(91, 20)
        Me.TxtTotAmount.TabIndex = 26
        Me.TxtTotAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotOthers
        '
        Me.TxtTotOthers.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotOthers.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotOthers.ForeColor = System.Drawing.Color.Black
        Me.TxtTotOthers.Location = New System.Drawing.Point(578, 372)
        Me.TxtTotOthers.Name = "TxtTotOthers"
        Me.TxtTotOthers.Size = New System.Drawing.Size(84, 20)
        Me.TxtTotOthers.TabIndex = 25
        Me.TxtTotOthers.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotMc
        '
        Me.txtTotMc.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtTotMc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotMc.ForeColor = System.Drawing.Color.Black
        Me.txtTotMc.Location = New System.Drawing.Point(473, 372)
        Me.txtTotMc.Name = "txtTotMc"
        Me.txtTotMc.Size = New System.Drawing.Size(84, 20)
        Me.txtTotMc.TabIndex = 24
        Me.txtTotMc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotPureWeight
        '
        Me.TxtTotPureWeight.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotPureWeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotPureWeight.ForeColor = System.Drawing.Color.Black
        Me.TxtTotPureWeight.Location = New System.Drawing.Point(279, 372)
        Me.TxtTotPureWeight.Name = "TxtTotPureWeight"
        Me.TxtTotPureWeight.Size = New System.Drawing.Size(84, 20)
        Me.TxtTotPureWeight.TabIndex = 23
        Me.TxtTotPureWeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtPurity
        '
        Me.TxtPurity.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPurity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPurity.Location = New System.Drawing.Point(93, 190)
        Me.TxtPurity.Name = "TxtPurity"
        Me.TxtPurity.Size = New System.Drawing.Size(91, 20)
        Me.TxtPurity.TabIndex = 18
        Me.TxtPurity.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(346, 141)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(43, 15)
        Me.Label11.TabIndex = 17
        Me.Label11.Text = "Others"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(184, 141)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(59, 15)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "Mak Sele"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(346, 192)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(33, 15)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Pure"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(5, 89)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(45, 15)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Weight"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(5, 62)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(44, 15)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Pieces"
        '
        'TxtAmount
        '
        Me.TxtAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAmount.Location = New System.Drawing.Point(535, 60)
        Me.TxtAmount.Name = "TxtAmount"
        Me.TxtAmount.Size = New System.Drawing.Size(116, 20)
        Me.TxtAmount.TabIndex = 32
        Me.TxtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtOthers
        '
        Me.TxtOthers.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOthers.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOthers.Location = New System.Drawing.Point(405, 138)
        Me.TxtOthers.Name = "TxtOthers"
        Me.TxtOthers.Size = New System.Drawing.Size(91, 20)
        Me.TxtOthers.TabIndex = 28
        Me.TxtOthers.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtMc
        '
        Me.TxtMc.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMc.Location = New System.Drawing.Point(247, 190)
        Me.TxtMc.Name = "TxtMc"
        Me.TxtMc.ReadOnly = True
        Me.TxtMc.Size = New System.Drawing.Size(91, 20)
        Me.TxtMc.TabIndex = 24
        Me.TxtMc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtRate
        '
        Me.TxtRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRate.Location = New System.Drawing.Point(601, 33)
        Me.TxtRate.Name = "TxtRate"
        Me.TxtRate.Size = New System.Drawing.Size(50, 20)
        Me.TxtRate.TabIndex = 31
        Me.TxtRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtPureWeight
        '
        Me.TxtPureWeight.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPureWeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPureWeight.Location = New System.Drawing.Point(405, 190)
        Me.TxtPureWeight.Name = "TxtPureWeight"
        Me.TxtPureWeight.Size = New System.Drawing.Size(91, 20)
        Me.TxtPureWeight.TabIndex = 30
        Me.TxtPureWeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtWeight
        '
        Me.TxtWeight.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWeight.Location = New System.Drawing.Point(93, 86)
        Me.TxtWeight.Name = "TxtWeight"
        Me.TxtWeight.Size = New System.Drawing.Size(91, 20)
        Me.TxtWeight.TabIndex = 14
        Me.TxtWeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtPieces
        '
        Me.TxtPieces.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPieces.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPieces.Location = New System.Drawing.Point(93, 60)
        Me.TxtPieces.Name = "TxtPieces"
        Me.TxtPieces.Size = New System.Drawing.Size(91, 20)
        Me.TxtPieces.TabIndex = 13
        Me.TxtPieces.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CmbSubProduct
        '
        Me.CmbSubProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmbSubProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbSubProduct.FormattingEnabled = True
        Me.CmbSubProduct.Location = New System.Drawing.Point(92, 33)
        Me.CmbSubProduct.Name = "CmbSubProduct"
        Me.CmbSubProduct.Size = New System.Drawing.Size(311, 21)
        Me.CmbSubProduct.TabIndex = 11
        '
        'CmbProduct
        '
        Me.CmbProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmbProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbProduct.FormattingEnabled = True
        Me.CmbProduct.Location = New System.Drawing.Point(247, 6)
        Me.CmbProduct.Name = "CmbProduct"
        Me.CmbProduct.Size = New System.Drawing.Size(249, 21)
        Me.CmbProduct.TabIndex = 10
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.Color.Black
        Me.Label46.Location = New System.Drawing.Point(371, 9)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(54, 15)
        Me.Label46.TabIndex = 579
        Me.Label46.Text = "SubPro"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.ForeColor = System.Drawing.Color.Blue
        Me.Label49.Location = New System.Drawing.Point(184, 115)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(32, 15)
        Me.Label49.TabIndex = 587
        Me.Label49.Text = "Alloy"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.ForeColor = System.Drawing.Color.Blue
        Me.Label55.Location = New System.Drawing.Point(772, 164)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(27, 15)
        Me.Label55.TabIndex = 602
        Me.Label55.Text = "Tax"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.Color.Blue
        Me.Label38.Location = New System.Drawing.Point(874, 111)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(34, 15)
        Me.Label38.TabIndex = 574
        Me.Label38.Text = "PCW"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.ForeColor = System.Drawing.Color.Blue
        Me.Label57.Location = New System.Drawing.Point(653, 109)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(70, 15)
        Me.Label57.TabIndex = 608
        Me.Label57.Text = "Size/Sieves"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.Color.Blue
        Me.Label39.Location = New System.Drawing.Point(653, 53)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(60, 15)
        Me.Label39.TabIndex = 573
        Me.Label39.Text = "St_Pcode"
        '
        'TxtAlloy
        '
        Me.TxtAlloy.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAlloy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAlloy.Location = New System.Drawing.Point(247, 112)
        Me.TxtAlloy.Name = "TxtAlloy"
        Me.TxtAlloy.Size = New System.Drawing.Size(91, 20)
        Me.TxtAlloy.TabIndex = 614
        Me.TxtAlloy.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ChkVendorProduct
        '
        Me.ChkVendorProduct.BackColor = System.Drawing.Color.Transparent
        Me.ChkVendorProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkVendorProduct.ForeColor = System.Drawing.Color.Blue
        Me.ChkVendorProduct.Location = New System.Drawing.Point(499, 6)
        Me.ChkVendorProduct.Name = "ChkVendorProduct"
        Me.ChkVendorProduct.Size = New System.Drawing.Size(110, 21)
        Me.ChkVendorProduct.TabIndex = 615
        Me.ChkVendorProduct.Text = "Vendor Product"
        Me.ChkVendorProduct.UseVisualStyleBackColor = False
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label64.ForeColor = System.Drawing.Color.Blue
        Me.Label64.Location = New System.Drawing.Point(5, 9)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(44, 15)
        Me.Label64.TabIndex = 616
        Me.Label64.Text = "TagNo"
        '
        'TxtTagNo
        '
        Me.TxtTagNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTagNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTagNo.Location = New System.Drawing.Point(92, 6)
        Me.TxtTagNo.Name = "TxtTagNo"
        Me.TxtTagNo.Size = New System.Drawing.Size(91, 20)
        Me.TxtTagNo.TabIndex = 617
        Me.TxtTagNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtRndOff
        '
        Me.TxtRndOff.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRndOff.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRndOff.Location = New System.Drawing.Point(535, 163)
        Me.TxtRndOff.Name = "TxtRndOff"
        Me.TxtRndOff.Size = New System.Drawing.Size(116, 20)
        Me.TxtRndOff.TabIndex = 618
        Me.TxtRndOff.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label66.ForeColor = System.Drawing.Color.Blue
        Me.Label66.Location = New System.Drawing.Point(497, 166)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(30, 15)
        Me.Label66.TabIndex = 619
        Me.Label66.Text = "Rnd"
        '
        'TxtTcs
        '
        Me.TxtTcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTcs.Location = New System.Drawing.Point(575, 112)
        Me.TxtTcs.Name = "TxtTcs"
        Me.TxtTcs.Size = New System.Drawing.Size(76, 20)
        Me.TxtTcs.TabIndex = 621
        Me.TxtTcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTcsPer
        '
        Me.TxtTcsPer.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTcsPer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTcsPer.Location = New System.Drawing.Point(535, 112)
        Me.TxtTcsPer.Name = "TxtTcsPer"
        Me.TxtTcsPer.Size = New System.Drawing.Size(39, 20)
        Me.TxtTcsPer.TabIndex = 620
        Me.TxtTcsPer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Blue
        Me.Label28.Location = New System.Drawing.Point(497, 115)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(40, 15)
        Me.Label28.TabIndex = 39
        Me.Label28.Text = "Tcs %"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(572, 36)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(33, 15)
        Me.Label9.TabIndex = 15
        Me.Label9.Text = "Rate"
        '
        'TxtTds
        '
        Me.TxtTds.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTds.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTds.Location = New System.Drawing.Point(575, 138)
        Me.TxtTds.Name = "TxtTds"
        Me.TxtTds.Size = New System.Drawing.Size(76, 20)
        Me.TxtTds.TabIndex = 624
        Me.TxtTds.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTdsPer
        '
        Me.TxtTdsPer.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTdsPer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTdsPer.Location = New System.Drawing.Point(535, 138)
        Me.TxtTdsPer.Name = "TxtTdsPer"
        Me.TxtTdsPer.Size = New System.Drawing.Size(39, 20)
        Me.TxtTdsPer.TabIndex = 623
        Me.TxtTdsPer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.ForeColor = System.Drawing.Color.Blue
        Me.Label74.Location = New System.Drawing.Point(497, 141)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(41, 15)
        Me.Label74.TabIndex = 622
        Me.Label74.Text = "Tds %"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(494, 63)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(49, 15)
        Me.Label14.TabIndex = 20
        Me.Label14.Text = "Amount"
        '
        'TxtOWt
        '
        Me.TxtOWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOWt.Location = New System.Drawing.Point(405, 33)
        Me.TxtOWt.Name = "TxtOWt"
        Me.TxtOWt.Size = New System.Drawing.Size(91, 21)
        Me.TxtOWt.TabIndex = 625
        Me.TxtOWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ChkOWt
        '
        Me.ChkOWt.AutoSize = True
        Me.ChkOWt.BackColor = System.Drawing.Color.Transparent
        Me.ChkOWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkOWt.ForeColor = System.Drawing.Color.Blue
        Me.ChkOWt.Location = New System.Drawing.Point(78, 35)
        Me.ChkOWt.Name = "ChkOWt"
        Me.ChkOWt.Size = New System.Drawing.Size(49, 19)
        Me.ChkOWt.TabIndex = 700
        Me.ChkOWt.Text = "Ope"
        Me.ChkOWt.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ChkOWt.UseVisualStyleBackColor = False
        '
        'LblTrans
        '
        Me.LblTrans.BackColor = System.Drawing.Color.Transparent
        Me.LblTrans.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTrans.ForeColor = System.Drawing.Color.Blue
        Me.LblTrans.Location = New System.Drawing.Point(12, 1)
        Me.LblTrans.Name = "LblTrans"
        Me.LblTrans.Size = New System.Drawing.Size(562, 20)
        Me.LblTrans.TabIndex = 38
        Me.LblTrans.Text = "DELIVERY CHALLAN"
        Me.LblTrans.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'cmdReport
        '
        Me.cmdReport.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdReport.AutoEllipsis = True
        Me.cmdReport.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdReport.BackColor = System.Drawing.Color.Transparent
        Me.cmdReport.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdReport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdReport.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdReport.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdReport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdReport.ForeColor = System.Drawing.Color.Blue
        Me.cmdReport.Image = CType(resources.GetObject("cmdReport.Image"), System.Drawing.Image)
        Me.cmdReport.Location = New System.Drawing.Point(941, 27)
        Me.cmdReport.Name = "cmdReport"
        Me.cmdReport.RightToLeft = System.Windows.Forms.RightToLeft.No
    End Sub

End Class
