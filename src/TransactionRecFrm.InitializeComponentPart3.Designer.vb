Partial Class TransactionRecFrm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TransactionRecFrm))
        Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label3.ForeColor = System.Drawing.Color.Blue
        Label3.Location = New System.Drawing.Point(216, 70)
        Label3.Name = "Label3"
        Label3.Size = New System.Drawing.Size(33, 15)
        Label3.TabIndex = 7
        Label3.Text = "Date"
        Label1.AutoSize = True
        Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label1.ForeColor = System.Drawing.Color.Blue
        Label1.Location = New System.Drawing.Point(217, 15)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(34, 15)
        Label1.TabIndex = 5
        Label1.Text = "Party"
        Label62.AutoSize = True
        Label62.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Label62.ForeColor = System.Drawing.Color.Blue
        Label62.Location = New System.Drawing.Point(217, 42)
        Label62.Name = "Label62"
        Label62.Size = New System.Drawing.Size(33, 15)
        Label62.TabIndex = 156
        Label62.Text = "Type"
        LblDateTime.BackColor = System.Drawing.Color.Transparent
        LblDateTime.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        LblDateTime.ForeColor = System.Drawing.Color.Blue
        LblDateTime.Location = New System.Drawing.Point(521, 624)
        LblDateTime.Name = "LblDateTime"
        LblDateTime.Size = New System.Drawing.Size(490, 23)
        LblDateTime.TabIndex = 43
        LblDateTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Timer1.Enabled = True
        LblUserName.BackColor = System.Drawing.Color.Transparent
        LblUserName.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        LblUserName.ForeColor = System.Drawing.Color.Blue
        LblUserName.Location = New System.Drawing.Point(10, 622)
        LblUserName.Name = "LblUserName"
        LblUserName.Size = New System.Drawing.Size(490, 23)
        LblUserName.TabIndex = 42
        LblUserName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        CboMC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboMC.FormattingEnabled = True
        CboMC.Location = New System.Drawing.Point(247, 138)
        CboMC.Name = "CboMC"
        CboMC.Size = New System.Drawing.Size(91, 21)
        CboMC.TabIndex = 22
        TxtWasPcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtWasPcs.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtWasPcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtWasPcs.Location = New System.Drawing.Point(288, 60)
        TxtWasPcs.Name = "TxtWasPcs"
        TxtWasPcs.Size = New System.Drawing.Size(49, 20)
        TxtWasPcs.TabIndex = 554
        TxtWasPcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        TxtHMpcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtHMpcs.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtHMpcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtHMpcs.Location = New System.Drawing.Point(405, 86)
        TxtHMpcs.Name = "TxtHMpcs"
        TxtHMpcs.Size = New System.Drawing.Size(91, 20)
        TxtHMpcs.TabIndex = 556
        TxtHMpcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        TxtMCpcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtMCpcs.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtMCpcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtMCpcs.Location = New System.Drawing.Point(247, 164)
        TxtMCpcs.Name = "TxtMCpcs"
        TxtMCpcs.Size = New System.Drawing.Size(91, 20)
        TxtMCpcs.TabIndex = 555
        TxtMCpcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        CboWas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboWas.FormattingEnabled = True
        CboWas.Location = New System.Drawing.Point(247, 60)
        CboWas.Name = "CboWas"
        CboWas.Size = New System.Drawing.Size(41, 21)
        CboWas.TabIndex = 19
        CboHm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboHm.FormattingEnabled = True
        CboHm.Location = New System.Drawing.Point(405, 60)
        CboHm.Name = "CboHm"
        CboHm.Size = New System.Drawing.Size(91, 21)
        CboHm.TabIndex = 25
        Label148.AutoSize = True
        Label148.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label148.ForeColor = System.Drawing.Color.Blue
        Label148.Location = New System.Drawing.Point(184, 62)
        Label148.Name = "Label148"
        Label148.Size = New System.Drawing.Size(59, 15)
        Label148.TabIndex = 557
        Label148.Text = "Was Sele"
        Label35.AutoSize = True
        Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label35.ForeColor = System.Drawing.Color.Blue
        Label35.Location = New System.Drawing.Point(5, 141)
        Label35.Name = "Label35"
        Label35.Size = New System.Drawing.Size(60, 15)
        Label35.TabIndex = 52
        Label35.Text = "ThreadWt"
        TxtThreadWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtThreadWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtThreadWt.Location = New System.Drawing.Point(93, 138)
        TxtThreadWt.Name = "TxtThreadWt"
        TxtThreadWt.Size = New System.Drawing.Size(91, 20)
        TxtThreadWt.TabIndex = 16
        TxtThreadWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Label34.AutoSize = True
        Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label34.ForeColor = System.Drawing.Color.Blue
        Label34.Location = New System.Drawing.Point(5, 168)
        Label34.Name = "Label34"
        Label34.Size = New System.Drawing.Size(40, 15)
        Label34.TabIndex = 50
        Label34.Text = "NetWt"
        TxtNetWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtNetWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtNetWt.Location = New System.Drawing.Point(93, 164)
        TxtNetWt.Name = "TxtNetWt"
        TxtNetWt.Size = New System.Drawing.Size(91, 20)
        TxtNetWt.TabIndex = 17
        TxtNetWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Label32.AutoSize = True
        Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label32.ForeColor = System.Drawing.Color.Blue
        Label32.Location = New System.Drawing.Point(5, 115)
        Label32.Name = "Label32"
        Label32.Size = New System.Drawing.Size(51, 15)
        Label32.TabIndex = 48
        Label32.Text = "LessWT"
        TxtLessWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtLessWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtLessWt.Location = New System.Drawing.Point(93, 112)
        TxtLessWt.Name = "TxtLessWt"
        TxtLessWt.Size = New System.Drawing.Size(91, 20)
        TxtLessWt.TabIndex = 15
        TxtLessWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        TxtTotWastage.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtTotWastage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtTotWastage.ForeColor = System.Drawing.Color.Black
        TxtTotWastage.Location = New System.Drawing.Point(174, 372)
        TxtTotWastage.Name = "TxtTotWastage"
        TxtTotWastage.Size = New System.Drawing.Size(84, 20)
        TxtTotWastage.TabIndex = 46
        TxtTotWastage.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Label31.AutoSize = True
        Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label31.ForeColor = System.Drawing.Color.Blue
        Label31.Location = New System.Drawing.Point(184, 89)
        Label31.Name = "Label31"
        Label31.Size = New System.Drawing.Size(55, 15)
        Label31.TabIndex = 45
        Label31.Text = "Was Wal"
        TxtTotTax.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtTotTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtTotTax.ForeColor = System.Drawing.Color.Black
        TxtTotTax.Location = New System.Drawing.Point(790, 372)
        TxtTotTax.Name = "TxtTotTax"
        TxtTotTax.Size = New System.Drawing.Size(84, 20)
        TxtTotTax.TabIndex = 43
        TxtTotTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        GroupBox1.BackColor = System.Drawing.Color.Transparent
        GroupBox1.Controls.Add(Label58)
        GroupBox1.Controls.Add(TxtPurit)
        GroupBox1.Controls.Add(CboStSize)
        GroupBox1.Controls.Add(TxtStnTax)
        GroupBox1.Controls.Add(TxtDiaTax)
        GroupBox1.Controls.Add(TxtTaxPer)
        GroupBox1.Controls.Add(TxtHMfix)
        GroupBox1.Controls.Add(TxtHMper)
        GroupBox1.Controls.Add(TxtHMgm)
        GroupBox1.Controls.Add(TxtMCfix)
        GroupBox1.Controls.Add(TxtMCper)
        GroupBox1.Controls.Add(TxtMCgm)
        GroupBox1.Controls.Add(TxtWasgm)
        GroupBox1.Controls.Add(TxtWasPer)
        GroupBox1.Controls.Add(TxtWasFix)
        GroupBox1.Controls.Add(Label54)
        GroupBox1.Controls.Add(Label53)
        GroupBox1.Controls.Add(Label52)
        GroupBox1.Controls.Add(Label51)
        GroupBox1.Controls.Add(Label50)
        GroupBox1.Controls.Add(TxtStTaxPer)
        GroupBox1.Controls.Add(TxtStTax)
        GroupBox1.Controls.Add(LstSt)
        GroupBox1.Controls.Add(LstStone)
        GroupBox1.Controls.Add(CboStSubcode)
        GroupBox1.Controls.Add(TxtStAmt)
        GroupBox1.Controls.Add(TxtStRate)
        GroupBox1.Controls.Add(TxtStWt)
        GroupBox1.Controls.Add(TxtStPcs)
        GroupBox1.Controls.Add(CboPCW)
        GroupBox1.Controls.Add(CboStProcode)
        GroupBox1.Controls.Add(Label40)
        GroupBox1.Controls.Add(Label41)
        GroupBox1.Controls.Add(Label43)
        GroupBox1.Controls.Add(Label37)
        GroupBox1.Controls.Add(TxtRemarks)
        GroupBox1.Controls.Add(Label36)
        GroupBox1.Controls.Add(TxtOthRemarks)
        GroupBox1.Controls.Add(TxtHallMark)
        GroupBox1.Controls.Add(CboMC)
        GroupBox1.Controls.Add(TxtWasPcs)
        GroupBox1.Controls.Add(TxtHMpcs)
        GroupBox1.Controls.Add(TxtMCpcs)
        GroupBox1.Controls.Add(CboWas)
        GroupBox1.Controls.Add(CboHm)
        GroupBox1.Controls.Add(Label148)
        GroupBox1.Controls.Add(Label35)
        GroupBox1.Controls.Add(TxtThreadWt)
        GroupBox1.Controls.Add(Label34)
        GroupBox1.Controls.Add(TxtNetWt)
        GroupBox1.Controls.Add(Label32)
        GroupBox1.Controls.Add(TxtLessWt)
        GroupBox1.Controls.Add(TxtTotWastage)
        GroupBox1.Controls.Add(Label31)
        GroupBox1.Controls.Add(TxtWastage)
        GroupBox1.Controls.Add(TxtTotTax)
        GroupBox1.Controls.Add(TxtTotAm)
        GroupBox1.Controls.Add(Label29)
        GroupBox1.Controls.Add(TxtTotal)
        GroupBox1.Controls.Add(TxtTax)
        GroupBox1.Controls.Add(ChkAdjustWt)
        GroupBox1.Controls.Add(LstAdd)
        GroupBox1.Controls.Add(TxtDummy)
        GroupBox1.Controls.Add(Label22)
        GroupBox1.Controls.Add(Label21)
        GroupBox1.Controls.Add(Label20)
        GroupBox1.Controls.Add(TxtTotPieces)
        GroupBox1.Controls.Add(TxtTotWeight)
        GroupBox1.Controls.Add(TxtTotAmount)
        GroupBox1.Controls.Add(TxtTotOthers)
        GroupBox1.Controls.Add(txtTotMc)
        GroupBox1.Controls.Add(TxtTotPureWeight)
        GroupBox1.Controls.Add(TxtPurity)
        GroupBox1.Controls.Add(Label11)
        GroupBox1.Controls.Add(Label10)
        GroupBox1.Controls.Add(Label8)
        GroupBox1.Controls.Add(Label7)
        GroupBox1.Controls.Add(Label6)
        GroupBox1.Controls.Add(TxtAmount)
        GroupBox1.Controls.Add(TxtOthers)
        GroupBox1.Controls.Add(TxtMc)
        GroupBox1.Controls.Add(TxtRate)
        GroupBox1.Controls.Add(TxtPureWeight)
        GroupBox1.Controls.Add(TxtWeight)
        GroupBox1.Controls.Add(TxtPieces)
        GroupBox1.Controls.Add(CmbSubProduct)
        GroupBox1.Controls.Add(CmbProduct)
        GroupBox1.Controls.Add(Label46)
        GroupBox1.Controls.Add(Label49)
        GroupBox1.Controls.Add(Label55)
        GroupBox1.Controls.Add(Label38)
        GroupBox1.Controls.Add(Label59)
        GroupBox1.Controls.Add(Label45)
        GroupBox1.Controls.Add(Label135)
        GroupBox1.Controls.Add(Label42)
        GroupBox1.Controls.Add(Label57)
        GroupBox1.Controls.Add(Label39)
        GroupBox1.Controls.Add(CmbStParty)
        GroupBox1.Controls.Add(TxtAlloy)
        GroupBox1.Controls.Add(ChkVendorProduct)
        GroupBox1.Controls.Add(Label64)
        GroupBox1.Controls.Add(TxtTagNo)
        GroupBox1.Controls.Add(TxtRndOff)
        GroupBox1.Controls.Add(Label66)
        GroupBox1.Controls.Add(Label56)
        GroupBox1.Controls.Add(TxtTcs)
        GroupBox1.Controls.Add(TxtTcsPer)
        GroupBox1.Controls.Add(Label28)
        GroupBox1.Controls.Add(Label9)
        GroupBox1.Controls.Add(TxtTds)
        GroupBox1.Controls.Add(TxtTdsPer)
        GroupBox1.Controls.Add(Label74)
        GroupBox1.Controls.Add(Label14)
        GroupBox1.Controls.Add(TxtOWt)
        GroupBox1.Controls.Add(ChkOWt)
        GroupBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(8, Byte), Integer))
        GroupBox1.Location = New System.Drawing.Point(10, 140)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New System.Drawing.Size(997, 398)
        GroupBox1.TabIndex = 40
        GroupBox1.TabStop = False
        TxtWastage.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtWastage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtWastage.Location = New System.Drawing.Point(247, 86)
        TxtWastage.Name = "TxtWastage"
        TxtWastage.ReadOnly = True
        TxtWastage.Size = New System.Drawing.Size(91, 20)
        TxtWastage.TabIndex = 21
        TxtWastage.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        TxtTotAm.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtTotAm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtTotAm.ForeColor = System.Drawing.Color.Black
        TxtTotAm.Location = New System.Drawing.Point(683, 372)
        TxtTotAm.Name = "TxtTotAm"
        TxtTotAm.Size = New System.Drawing.Size(84, 20)
        TxtTotAm.TabIndex = 42
        TxtTotAm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Label29.AutoSize = True
        Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label29.ForeColor = System.Drawing.Color.Blue
        Label29.Location = New System.Drawing.Point(497, 192)
        Label29.Name = "Label29"
        Label29.Size = New System.Drawing.Size(34, 15)
        Label29.TabIndex = 41
        Label29.Text = "Total"
        TxtTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtTotal.Location = New System.Drawing.Point(535, 189)
        TxtTotal.Name = "TxtTotal"
        TxtTotal.Size = New System.Drawing.Size(116, 20)
        TxtTotal.TabIndex = 36
        TxtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        TxtTax.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtTax.Location = New System.Drawing.Point(575, 86)
        TxtTax.Name = "TxtTax"
        TxtTax.Size = New System.Drawing.Size(76, 20)
        TxtTax.TabIndex = 34
        TxtTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ChkAdjustWt.AutoSize = True
        ChkAdjustWt.BackColor = System.Drawing.Color.Transparent
        ChkAdjustWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChkAdjustWt.ForeColor = System.Drawing.Color.Blue
        ChkAdjustWt.Location = New System.Drawing.Point(617, 7)
        ChkAdjustWt.Name = "ChkAdjustWt"
        ChkAdjustWt.Size = New System.Drawing.Size(59, 19)
        ChkAdjustWt.TabIndex = 37
        ChkAdjustWt.Text = "Adjust"
        ChkAdjustWt.UseVisualStyleBackColor = False
        LstAdd.AllowColumnReorder = True
        LstAdd.AllowDrop = True
        LstAdd.AutoArrange = False
        LstAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        LstAdd.BackgroundImageTiled = True
        LstAdd.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        LstAdd.ForeColor = System.Drawing.Color.Black
        LstAdd.FullRowSelect = True
        LstAdd.GridLines = True
        LstAdd.LabelEdit = True
        LstAdd.Location = New System.Drawing.Point(6, 216)
        LstAdd.MultiSelect = False
        LstAdd.Name = "LstAdd"
        LstAdd.Size = New System.Drawing.Size(645, 154)
        LstAdd.TabIndex = 36
        LstAdd.UseCompatibleStateImageBehavior = False
        LstAdd.View = System.Windows.Forms.View.Details
        TxtDummy.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtDummy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtDummy.ForeColor = System.Drawing.Color.Black
        TxtDummy.Location = New System.Drawing.Point(384, 372)
        TxtDummy.Name = "TxtDummy"
        TxtDummy.Size = New System.Drawing.Size(68, 20)
        TxtDummy.TabIndex = 32
        TxtDummy.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Label22.AutoSize = True
        Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label22.ForeColor = System.Drawing.Color.Blue
        Label22.Location = New System.Drawing.Point(5, 192)
        Label22.Name = "Label22"
        Label22.Size = New System.Drawing.Size(41, 15)
        Label22.TabIndex = 31
        Label22.Text = "Touch"
        Label21.AutoSize = True
        Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label21.ForeColor = System.Drawing.Color.Blue
        Label21.Location = New System.Drawing.Point(5, 36)
        Label21.Name = "Label21"
        Label21.Size = New System.Drawing.Size(71, 15)
        Label21.TabIndex = 30
        Label21.Text = "SubProduct"
        Label20.AutoSize = True
        Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label20.ForeColor = System.Drawing.Color.Blue
        Label20.Location = New System.Drawing.Point(184, 9)
        Label20.Name = "Label20"
        Label20.Size = New System.Drawing.Size(49, 15)
        Label20.TabIndex = 29
        Label20.Text = "Product"
        TxtTotPieces.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtTotPieces.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtTotPieces.ForeColor = System.Drawing.Color.Black
        TxtTotPieces.Location = New System.Drawing.Point(6, 372)
        TxtTotPieces.Name = "TxtTotPieces"
        TxtTotPieces.Size = New System.Drawing.Size(42, 20)
        TxtTotPieces.TabIndex = 28
        TxtTotPieces.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        TxtTotWeight.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtTotWeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtTotWeight.ForeColor = System.Drawing.Color.Black
        TxtTotWeight.Location = New System.Drawing.Point(69, 372)
        TxtTotWeight.Name = "TxtTotWeight"
        TxtTotWeight.Size = New System.Drawing.Size(84, 20)
        TxtTotWeight.TabIndex = 27
        TxtTotWeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        TxtTotAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtTotAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtTotAmount.ForeColor = System.Drawing.Color.Black
        TxtTotAmount.Location = New System.Drawing.Point(897, 372)
        TxtTotAmount.Name = "TxtTotAmount"
        TxtTotAmount.Size = New System.Drawing.Size(91, 20)
        TxtTotAmount.TabIndex = 26
        TxtTotAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        TxtTotOthers.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtTotOthers.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtTotOthers.ForeColor = System.Drawing.Color.Black
        TxtTotOthers.Location = New System.Drawing.Point(578, 372)
        TxtTotOthers.Name = "TxtTotOthers"
        TxtTotOthers.Size = New System.Drawing.Size(84, 20)
        TxtTotOthers.TabIndex = 25
        TxtTotOthers.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        txtTotMc.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        txtTotMc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtTotMc.ForeColor = System.Drawing.Color.Black
        txtTotMc.Location = New System.Drawing.Point(473, 372)
        txtTotMc.Name = "txtTotMc"
        txtTotMc.Size = New System.Drawing.Size(84, 20)
        txtTotMc.TabIndex = 24
        txtTotMc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        TxtTotPureWeight.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtTotPureWeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtTotPureWeight.ForeColor = System.Drawing.Color.Black
        TxtTotPureWeight.Location = New System.Drawing.Point(279, 372)
        TxtTotPureWeight.Name = "TxtTotPureWeight"
        TxtTotPureWeight.Size = New System.Drawing.Size(84, 20)
        TxtTotPureWeight.TabIndex = 23
        TxtTotPureWeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        TxtPurity.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtPurity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtPurity.Location = New System.Drawing.Point(93, 190)
        TxtPurity.Name = "TxtPurity"
        TxtPurity.Size = New System.Drawing.Size(91, 20)
        TxtPurity.TabIndex = 18
        TxtPurity.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Label11.AutoSize = True
        Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label11.ForeColor = System.Drawing.Color.Blue
        Label11.Location = New System.Drawing.Point(346, 141)
        Label11.Name = "Label11"
        Label11.Size = New System.Drawing.Size(43, 15)
        Label11.TabIndex = 17
        Label11.Text = "Others"
        Label10.AutoSize = True
        Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label10.ForeColor = System.Drawing.Color.Blue
        Label10.Location = New System.Drawing.Point(184, 141)
        Label10.Name = "Label10"
        Label10.Size = New System.Drawing.Size(59, 15)
        Label10.TabIndex = 16
        Label10.Text = "Mak Sele"
        Label8.AutoSize = True
        Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label8.ForeColor = System.Drawing.Color.Blue
        Label8.Location = New System.Drawing.Point(346, 192)
        Label8.Name = "Label8"
        Label8.Size = New System.Drawing.Size(33, 15)
        Label8.TabIndex = 14
        Label8.Text = "Pure"
        Label7.AutoSize = True
        Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label7.ForeColor = System.Drawing.Color.Blue
        Label7.Location = New System.Drawing.Point(5, 89)
        Label7.Name = "Label7"
        Label7.Size = New System.Drawing.Size(45, 15)
        Label7.TabIndex = 13
        Label7.Text = "Weight"
        Label6.AutoSize = True
        Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label6.ForeColor = System.Drawing.Color.Blue
        Label6.Location = New System.Drawing.Point(5, 62)
        Label6.Name = "Label6"
        Label6.Size = New System.Drawing.Size(44, 15)
        Label6.TabIndex = 12
        Label6.Text = "Pieces"
        TxtAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtAmount.Location = New System.Drawing.Point(535, 60)
        TxtAmount.Name = "TxtAmount"
        TxtAmount.Size = New System.Drawing.Size(116, 20)
        TxtAmount.TabIndex = 32
        TxtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        TxtOthers.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtOthers.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtOthers.Location = New System.Drawing.Point(405, 138)
        TxtOthers.Name = "TxtOthers"
        TxtOthers.Size = New System.Drawing.Size(91, 20)
        TxtOthers.TabIndex = 28
        TxtOthers.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        TxtMc.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtMc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtMc.Location = New System.Drawing.Point(247, 190)
        TxtMc.Name = "TxtMc"
        TxtMc.ReadOnly = True
        TxtMc.Size = New System.Drawing.Size(91, 20)
        TxtMc.TabIndex = 24
        TxtMc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        TxtRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtRate.Location = New System.Drawing.Point(601, 33)
        TxtRate.Name = "TxtRate"
        TxtRate.Size = New System.Drawing.Size(50, 20)
        TxtRate.TabIndex = 31
        TxtRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        TxtPureWeight.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtPureWeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtPureWeight.Location = New System.Drawing.Point(405, 190)
        TxtPureWeight.Name = "TxtPureWeight"
        TxtPureWeight.Size = New System.Drawing.Size(91, 20)
        TxtPureWeight.TabIndex = 30
        TxtPureWeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        TxtWeight.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtWeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtWeight.Location = New System.Drawing.Point(93, 86)
        TxtWeight.Name = "TxtWeight"
        TxtWeight.Size = New System.Drawing.Size(91, 20)
        TxtWeight.TabIndex = 14
        TxtWeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        TxtPieces.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtPieces.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtPieces.Location = New System.Drawing.Point(93, 60)
        TxtPieces.Name = "TxtPieces"
        TxtPieces.Size = New System.Drawing.Size(91, 20)
        TxtPieces.TabIndex = 13
        TxtPieces.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        CmbSubProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        CmbSubProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CmbSubProduct.FormattingEnabled = True
        CmbSubProduct.Location = New System.Drawing.Point(92, 33)
        CmbSubProduct.Name = "CmbSubProduct"
        CmbSubProduct.Size = New System.Drawing.Size(311, 21)
        CmbSubProduct.TabIndex = 11
        CmbProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        CmbProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CmbProduct.FormattingEnabled = True
        CmbProduct.Location = New System.Drawing.Point(247, 6)
        CmbProduct.Name = "CmbProduct"
        CmbProduct.Size = New System.Drawing.Size(249, 21)
        CmbProduct.TabIndex = 10
        Label46.AutoSize = True
        Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label46.ForeColor = System.Drawing.Color.Black
        Label46.Location = New System.Drawing.Point(371, 9)
        Label46.Name = "Label46"
        Label46.Size = New System.Drawing.Size(54, 15)
        Label46.TabIndex = 579
        Label46.Text = "SubPro"
        Label49.AutoSize = True
        Label49.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label49.ForeColor = System.Drawing.Color.Blue
        Label49.Location = New System.Drawing.Point(184, 115)
        Label49.Name = "Label49"
        Label49.Size = New System.Drawing.Size(32, 15)
        Label49.TabIndex = 587
        Label49.Text = "Alloy"
        Label55.AutoSize = True
        Label55.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label55.ForeColor = System.Drawing.Color.Blue
        Label55.Location = New System.Drawing.Point(772, 164)
        Label55.Name = "Label55"
        Label55.Size = New System.Drawing.Size(27, 15)
        Label55.TabIndex = 602
        Label55.Text = "Tax"
        Label38.AutoSize = True
        Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label38.ForeColor = System.Drawing.Color.Blue
        Label38.Location = New System.Drawing.Point(874, 111)
        Label38.Name = "Label38"
        Label38.Size = New System.Drawing.Size(34, 15)
        Label38.TabIndex = 574
        Label38.Text = "PCW"
        Label57.AutoSize = True
        Label57.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label57.ForeColor = System.Drawing.Color.Blue
        Label57.Location = New System.Drawing.Point(653, 109)
        Label57.Name = "Label57"
        Label57.Size = New System.Drawing.Size(70, 15)
        Label57.TabIndex = 608
        Label57.Text = "Size/Sieves"
        Label39.AutoSize = True
        Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label39.ForeColor = System.Drawing.Color.Blue
        Label39.Location = New System.Drawing.Point(653, 53)
        Label39.Name = "Label39"
        Label39.Size = New System.Drawing.Size(60, 15)
        Label39.TabIndex = 573
        Label39.Text = "St_Pcode"
        TxtAlloy.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtAlloy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtAlloy.Location = New System.Drawing.Point(247, 112)
        TxtAlloy.Name = "TxtAlloy"
        TxtAlloy.Size = New System.Drawing.Size(91, 20)
        TxtAlloy.TabIndex = 614
        TxtAlloy.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ChkVendorProduct.BackColor = System.Drawing.Color.Transparent
        ChkVendorProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChkVendorProduct.ForeColor = System.Drawing.Color.Blue
        ChkVendorProduct.Location = New System.Drawing.Point(499, 6)
        ChkVendorProduct.Name = "ChkVendorProduct"
        ChkVendorProduct.Size = New System.Drawing.Size(110, 21)
        ChkVendorProduct.TabIndex = 615
        ChkVendorProduct.Text = "Vendor Product"
        ChkVendorProduct.UseVisualStyleBackColor = False
        Label64.AutoSize = True
        Label64.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label64.ForeColor = System.Drawing.Color.Blue
        Label64.Location = New System.Drawing.Point(5, 9)
        Label64.Name = "Label64"
        Label64.Size = New System.Drawing.Size(44, 15)
        Label64.TabIndex = 616
        Label64.Text = "TagNo"
        TxtTagNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtTagNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtTagNo.Location = New System.Drawing.Point(92, 6)
        TxtTagNo.Name = "TxtTagNo"
        TxtTagNo.Size = New System.Drawing.Size(91, 20)
        TxtTagNo.TabIndex = 617
        TxtTagNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        TxtRndOff.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtRndOff.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtRndOff.Location = New System.Drawing.Point(535, 163)
        TxtRndOff.Name = "TxtRndOff"
        TxtRndOff.Size = New System.Drawing.Size(116, 20)
        TxtRndOff.TabIndex = 618
        TxtRndOff.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Label66.AutoSize = True
        Label66.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label66.ForeColor = System.Drawing.Color.Blue
        Label66.Location = New System.Drawing.Point(497, 166)
        Label66.Name = "Label66"
        Label66.Size = New System.Drawing.Size(30, 15)
        Label66.TabIndex = 619
        Label66.Text = "Rnd"
        TxtTcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtTcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtTcs.Location = New System.Drawing.Point(575, 112)
        TxtTcs.Name = "TxtTcs"
        TxtTcs.Size = New System.Drawing.Size(76, 20)
        TxtTcs.TabIndex = 621
        TxtTcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        TxtTcsPer.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtTcsPer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtTcsPer.Location = New System.Drawing.Point(535, 112)
        TxtTcsPer.Name = "TxtTcsPer"
        TxtTcsPer.Size = New System.Drawing.Size(39, 20)
        TxtTcsPer.TabIndex = 620
        TxtTcsPer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Label28.AutoSize = True
        Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label28.ForeColor = System.Drawing.Color.Blue
        Label28.Location = New System.Drawing.Point(497, 115)
        Label28.Name = "Label28"
        Label28.Size = New System.Drawing.Size(40, 15)
        Label28.TabIndex = 39
        Label28.Text = "Tcs %"
        Label9.AutoSize = True
        Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label9.ForeColor = System.Drawing.Color.Blue
        Label9.Location = New System.Drawing.Point(572, 36)
        Label9.Name = "Label9"
        Label9.Size = New System.Drawing.Size(33, 15)
        Label9.TabIndex = 15
        Label9.Text = "Rate"
        TxtTds.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtTds.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtTds.Location = New System.Drawing.Point(575, 138)
        TxtTds.Name = "TxtTds"
        TxtTds.Size = New System.Drawing.Size(76, 20)
        TxtTds.TabIndex = 624
        TxtTds.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        TxtTdsPer.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtTdsPer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtTdsPer.Location = New System.Drawing.Point(535, 138)
        TxtTdsPer.Name = "TxtTdsPer"
        TxtTdsPer.Size = New System.Drawing.Size(39, 20)
        TxtTdsPer.TabIndex = 623
        TxtTdsPer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Label74.AutoSize = True
        Label74.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label74.ForeColor = System.Drawing.Color.Blue
        Label74.Location = New System.Drawing.Point(497, 141)
        Label74.Name = "Label74"
        Label74.Size = New System.Drawing.Size(41, 15)
        Label74.TabIndex = 622
        Label74.Text = "Tds %"
        Label14.AutoSize = True
        Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label14.ForeColor = System.Drawing.Color.Blue
        Label14.Location = New System.Drawing.Point(494, 63)
        Label14.Name = "Label14"
        Label14.Size = New System.Drawing.Size(49, 15)
        Label14.TabIndex = 20
        Label14.Text = "Amount"
        TxtOWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtOWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtOWt.Location = New System.Drawing.Point(405, 33)
        TxtOWt.Name = "TxtOWt"
        TxtOWt.Size = New System.Drawing.Size(91, 21)
        TxtOWt.TabIndex = 625
        TxtOWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ChkOWt.AutoSize = True
        ChkOWt.BackColor = System.Drawing.Color.Transparent
        ChkOWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChkOWt.ForeColor = System.Drawing.Color.Blue
        ChkOWt.Location = New System.Drawing.Point(78, 35)
        ChkOWt.Name = "ChkOWt"
        ChkOWt.Size = New System.Drawing.Size(49, 19)
        ChkOWt.TabIndex = 700
        ChkOWt.Text = "Ope"
        ChkOWt.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        ChkOWt.UseVisualStyleBackColor = False
        LblTrans.BackColor = System.Drawing.Color.Transparent
        LblTrans.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        LblTrans.ForeColor = System.Drawing.Color.Blue
        LblTrans.Location = New System.Drawing.Point(12, 1)
        LblTrans.Name = "LblTrans"
        LblTrans.Size = New System.Drawing.Size(562, 20)
        LblTrans.TabIndex = 38
        LblTrans.Text = "ORNAMENTS RECEIPTS / ISSUE"
        LblTrans.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        SkTimer.Interval = 1000
        cmdReport.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        cmdReport.AutoEllipsis = True
        cmdReport.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        cmdReport.BackColor = System.Drawing.Color.Transparent
        cmdReport.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        cmdReport.Cursor = System.Windows.Forms.Cursors.Hand
        cmdReport.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        cmdReport.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        cmdReport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        cmdReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdReport.ForeColor = System.Drawing.Color.Blue
        cmdReport.Image = CType(resources.GetObject("cmdReport.Image"), System.Drawing.Image)
        cmdReport.Location = New System.Drawing.Point(474, -2)
        cmdReport.Name = "cmdReport"
        cmdReport.RightToLeft = System.Windows.Forms.RightToLeft.No
    End Sub

End Class
