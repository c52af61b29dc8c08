Partial Class FrmEstimate
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEstimate))
        '
        'Button6
        '
        Button6.Size = New System.Drawing.Size(84, 30)
        Button6.TabIndex = 533
        Button6.Text = "Save"
        Button6.UseVisualStyleBackColor = False
        '
        'LblProduct
        '
        LblProduct.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        LblProduct.ForeColor = System.Drawing.Color.Blue
        LblProduct.Location = New System.Drawing.Point(6, 4)
        LblProduct.Name = "LblProduct"
        LblProduct.Size = New System.Drawing.Size(397, 24)
        LblProduct.TabIndex = 532
        LblProduct.Text = "Product"
        LblProduct.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'MsfWastage
        '
        MsfWastage.ColumnInfo = "10,0,0,0,0,115,Columns:"
        MsfWastage.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        MsfWastage.ForeColor = System.Drawing.Color.Black
        MsfWastage.Location = New System.Drawing.Point(4, 32)
        MsfWastage.Name = "MsfWastage"
        MsfWastage.Rows.DefaultSize = 23
        MsfWastage.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        MsfWastage.Size = New System.Drawing.Size(394, 415)
        MsfWastage.StyleInfo = resources.GetString("MsfWastage.StyleInfo")
        MsfWastage.TabIndex = 531
        '
        'LstSt
        '
        LstSt.AllowColumnReorder = True
        LstSt.AllowDrop = True
        LstSt.AutoArrange = False
        LstSt.BackColor = System.Drawing.Color.PowderBlue
        LstSt.BackgroundImageTiled = True
        LstSt.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        LstSt.ForeColor = System.Drawing.Color.Black
        LstSt.FullRowSelect = True
        LstSt.GridLines = True
        LstSt.LabelEdit = True
        LstSt.Location = New System.Drawing.Point(451, 297)
        LstSt.MultiSelect = False
        LstSt.Name = "LstSt"
        LstSt.Size = New System.Drawing.Size(768, 150)
        LstSt.TabIndex = 480
        LstSt.UseCompatibleStateImageBehavior = False
        LstSt.View = System.Windows.Forms.View.Details
        '
        'CboStProcode
        '
        CboStProcode.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        CboStProcode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        CboStProcode.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        CboStProcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboStProcode.FormattingEnabled = True
        CboStProcode.Location = New System.Drawing.Point(576, 134)
        CboStProcode.Name = "CboStProcode"
        CboStProcode.Size = New System.Drawing.Size(341, 23)
        CboStProcode.TabIndex = 464
        '
        'Label65
        '
        Label65.AutoSize = True
        Label65.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label65.ForeColor = System.Drawing.Color.Blue
        Label65.Location = New System.Drawing.Point(483, 243)
        Label65.Name = "Label65"
        Label65.Size = New System.Drawing.Size(84, 15)
        Label65.TabIndex = 475
        Label65.Text = "St_Dia Pieces"
        '
        'TxtMaker
        '
        TxtMaker.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtMaker.Enabled = False
        TxtMaker.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtMaker.Location = New System.Drawing.Point(812, 214)
        TxtMaker.Name = "TxtMaker"
        TxtMaker.Size = New System.Drawing.Size(104, 20)
        TxtMaker.TabIndex = 588
        TxtMaker.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label58
        '
        Label58.AutoSize = True
        Label58.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label58.ForeColor = System.Drawing.Color.Blue
        Label58.Location = New System.Drawing.Point(660, 243)
        Label58.Name = "Label58"
        Label58.Size = New System.Drawing.Size(21, 15)
        Label58.TabIndex = 476
        Label58.Text = "Wt"
        '
        'Label192
        '
        Label192.AutoSize = True
        Label192.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label192.ForeColor = System.Drawing.Color.Blue
        Label192.Location = New System.Drawing.Point(774, 217)
        Label192.Name = "Label192"
        Label192.Size = New System.Drawing.Size(42, 15)
        Label192.TabIndex = 589
        Label192.Text = "Maker"
        '
        'Label57
        '
        Label57.AutoSize = True
        Label57.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label57.ForeColor = System.Drawing.Color.Blue
        Label57.Location = New System.Drawing.Point(483, 165)
        Label57.Name = "Label57"
        Label57.Size = New System.Drawing.Size(48, 15)
        Label57.TabIndex = 479
        Label57.Text = "SubPro"
        '
        'Label56
        '
        Label56.AutoSize = True
        Label56.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label56.ForeColor = System.Drawing.Color.Blue
        Label56.Location = New System.Drawing.Point(774, 267)
        Label56.Name = "Label56"
        Label56.Size = New System.Drawing.Size(34, 15)
        Label56.TabIndex = 478
        Label56.Text = "Total"
        '
        'Label151
        '
        Label151.AutoSize = True
        Label151.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label151.ForeColor = System.Drawing.Color.Black
        Label151.Location = New System.Drawing.Point(701, 134)
        Label151.Name = "Label151"
        Label151.Size = New System.Drawing.Size(45, 15)
        Label151.TabIndex = 556
        Label151.Text = "EstNo"
        '
        'TxtStTaxs
        '
        TxtStTaxs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtStTaxs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtStTaxs.Location = New System.Drawing.Point(686, 264)
        TxtStTaxs.Name = "TxtStTaxs"
        TxtStTaxs.Size = New System.Drawing.Size(84, 20)
        TxtStTaxs.TabIndex = 570
        TxtStTaxs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label30
        '
        Label30.AutoSize = True
        Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label30.ForeColor = System.Drawing.Color.Blue
        Label30.Location = New System.Drawing.Point(483, 138)
        Label30.Name = "Label30"
        Label30.Size = New System.Drawing.Size(60, 15)
        Label30.TabIndex = 473
        Label30.Text = "St_Pcode"
        '
        'TxtStAmtWOTax
        '
        TxtStAmtWOTax.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtStAmtWOTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtStAmtWOTax.Location = New System.Drawing.Point(576, 264)
        TxtStAmtWOTax.Name = "TxtStAmtWOTax"
        TxtStAmtWOTax.Size = New System.Drawing.Size(84, 20)
        TxtStAmtWOTax.TabIndex = 568
        TxtStAmtWOTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CboPCW
        '
        CboPCW.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        CboPCW.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        CboPCW.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        CboPCW.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboPCW.FormattingEnabled = True
        CboPCW.Location = New System.Drawing.Point(576, 213)
        CboPCW.Name = "CboPCW"
        CboPCW.Size = New System.Drawing.Size(195, 23)
        CboPCW.TabIndex = 466
        '
        'Label166
        '
        Label166.AutoSize = True
        Label166.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label166.ForeColor = System.Drawing.Color.Blue
        Label166.Location = New System.Drawing.Point(483, 267)
        Label166.Name = "Label166"
        Label166.Size = New System.Drawing.Size(49, 15)
        Label166.TabIndex = 569
        Label166.Text = "Amount"
        '
        'Label29
        '
        Label29.AutoSize = True
        Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label29.ForeColor = System.Drawing.Color.Blue
        Label29.Location = New System.Drawing.Point(483, 217)
        Label29.Name = "Label29"
        Label29.Size = New System.Drawing.Size(58, 15)
        Label29.TabIndex = 474
        Label29.Text = "Pcs/Ct/Wt"
        '
        'TxtStPcs
        '
        TxtStPcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtStPcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtStPcs.Location = New System.Drawing.Point(576, 240)
        TxtStPcs.Name = "TxtStPcs"
        TxtStPcs.Size = New System.Drawing.Size(84, 20)
        TxtStPcs.TabIndex = 467
        TxtStPcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtStWt
        '
        TxtStWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtStWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtStWt.Location = New System.Drawing.Point(686, 240)
        TxtStWt.Name = "TxtStWt"
        TxtStWt.Size = New System.Drawing.Size(84, 20)
        TxtStWt.TabIndex = 468
        TxtStWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtStRate
        '
        TxtStRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtStRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtStRate.Location = New System.Drawing.Point(812, 240)
        TxtStRate.Name = "TxtStRate"
        TxtStRate.Size = New System.Drawing.Size(104, 20)
        TxtStRate.TabIndex = 469
        TxtStRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label32
        '
        Label32.AutoSize = True
        Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label32.ForeColor = System.Drawing.Color.Blue
        Label32.Location = New System.Drawing.Point(774, 243)
        Label32.Name = "Label32"
        Label32.Size = New System.Drawing.Size(33, 15)
        Label32.TabIndex = 477
        Label32.Text = "Rate"
        '
        'TxtStAmt
        '
        TxtStAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtStAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtStAmt.Location = New System.Drawing.Point(812, 264)
        TxtStAmt.Name = "TxtStAmt"
        TxtStAmt.Size = New System.Drawing.Size(104, 20)
        TxtStAmt.TabIndex = 470
        TxtStAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CboStSubcode
        '
        CboStSubcode.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        CboStSubcode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        CboStSubcode.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        CboStSubcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboStSubcode.FormattingEnabled = True
        CboStSubcode.Location = New System.Drawing.Point(576, 161)
        CboStSubcode.Name = "CboStSubcode"
        CboStSubcode.Size = New System.Drawing.Size(341, 23)
        CboStSubcode.TabIndex = 465
        '
        'Label158
        '
        Label158.AutoSize = True
        Label158.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label158.ForeColor = System.Drawing.Color.Blue
        Label158.Location = New System.Drawing.Point(483, 191)
        Label158.Name = "Label158"
        Label158.Size = New System.Drawing.Size(70, 15)
        Label158.TabIndex = 560
        Label158.Text = "Size/Sieves"
        '
        'CboStSize
        '
        CboStSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        CboStSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        CboStSize.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        CboStSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboStSize.FormattingEnabled = True
        CboStSize.Location = New System.Drawing.Point(576, 188)
        CboStSize.Name = "CboStSize"
        CboStSize.Size = New System.Drawing.Size(341, 21)
        CboStSize.TabIndex = 559
        '
        'Label167
        '
        Label167.AutoSize = True
        Label167.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label167.ForeColor = System.Drawing.Color.Blue
        Label167.Location = New System.Drawing.Point(659, 267)
        Label167.Name = "Label167"
        Label167.Size = New System.Drawing.Size(27, 15)
        Label167.TabIndex = 571
        Label167.Text = "Tax"
        '
        'LstSales
        '
        LstSales.AllowColumnReorder = True
        LstSales.AllowDrop = True
        LstSales.AutoArrange = False
        LstSales.BackColor = System.Drawing.Color.WhiteSmoke
        LstSales.BackgroundImageTiled = True
        LstSales.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        LstSales.ForeColor = System.Drawing.Color.Black
        LstSales.FullRowSelect = True
        LstSales.GridLines = True
        LstSales.LabelEdit = True
        LstSales.Location = New System.Drawing.Point(615, 63)
        LstSales.MultiSelect = False
        LstSales.Name = "LstSales"
        LstSales.Size = New System.Drawing.Size(20, 20)
        LstSales.TabIndex = 725
        LstSales.UseCompatibleStateImageBehavior = False
        LstSales.View = System.Windows.Forms.View.Details
        LstSales.Visible = False
        '
        'LstPurchase
        '
        LstPurchase.AllowColumnReorder = True
        LstPurchase.AllowDrop = True
        LstPurchase.AutoArrange = False
        LstPurchase.BackColor = System.Drawing.Color.WhiteSmoke
        LstPurchase.BackgroundImageTiled = True
        LstPurchase.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        LstPurchase.ForeColor = System.Drawing.Color.Black
        LstPurchase.FullRowSelect = True
        LstPurchase.GridLines = True
        LstPurchase.LabelEdit = True
        LstPurchase.Location = New System.Drawing.Point(607, 57)
        LstPurchase.MultiSelect = False
        LstPurchase.Name = "LstPurchase"
        LstPurchase.Size = New System.Drawing.Size(20, 20)
        LstPurchase.TabIndex = 724
        LstPurchase.UseCompatibleStateImageBehavior = False
        LstPurchase.View = System.Windows.Forms.View.Details
        LstPurchase.Visible = False
        '
        'LblSavExist
        '
        LblSavExist.AutoSize = True
        LblSavExist.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        LblSavExist.ForeColor = System.Drawing.Color.Red
        LblSavExist.Location = New System.Drawing.Point(323, 68)
        LblSavExist.Name = "LblSavExist"
        LblSavExist.Size = New System.Drawing.Size(75, 19)
        LblSavExist.TabIndex = 723
        LblSavExist.Text = "SAVINGS"
        '
        'MsfView
        '
        MsfView.AllowEditing = False
        MsfView.ColumnInfo = "10,0,0,0,0,95,Columns:"
        MsfView.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        MsfView.ForeColor = System.Drawing.Color.Black
        MsfView.Location = New System.Drawing.Point(823, 3)
        MsfView.Name = "MsfView"
        MsfView.Rows.DefaultSize = 19
        MsfView.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        MsfView.Size = New System.Drawing.Size(229, 110)
        MsfView.StyleInfo = resources.GetString("MsfView.StyleInfo")
        MsfView.TabIndex = 716
        '
        'CboOnlineType
        '
        CboOnlineType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        CboOnlineType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        CboOnlineType.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        CboOnlineType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboOnlineType.FormattingEnabled = True
        CboOnlineType.Location = New System.Drawing.Point(488, -61)
        CboOnlineType.Name = "CboOnlineType"
        CboOnlineType.Size = New System.Drawing.Size(259, 23)
        CboOnlineType.TabIndex = 670
        CboOnlineType.Visible = False
        '
        'Label5
        '
        Label5.AutoSize = True
        Label5.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Label5.ForeColor = System.Drawing.Color.Blue
        Label5.Location = New System.Drawing.Point(323, 36)
        Label5.Name = "Label5"
        Label5.Size = New System.Drawing.Size(38, 19)
        Label5.TabIndex = 5
        Label5.Text = "Time"
        '
        'MsfSaProduct
        '
        MsfSaProduct.ColumnInfo = "10,0,0,0,0,95,Columns:"
        MsfSaProduct.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        MsfSaProduct.ForeColor = System.Drawing.Color.Black
        MsfSaProduct.Location = New System.Drawing.Point(367, 84)
        MsfSaProduct.Name = "MsfSaProduct"
        MsfSaProduct.Rows.DefaultSize = 19
        MsfSaProduct.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        MsfSaProduct.Size = New System.Drawing.Size(34, 30)
        MsfSaProduct.StyleInfo = resources.GetString("MsfSaProduct.StyleInfo")
        MsfSaProduct.TabIndex = 668
        MsfSaProduct.Visible = False
        '
        'TxtStaffName
        '
        TxtStaffName.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        TxtStaffName.Location = New System.Drawing.Point(1007, 407)
        TxtStaffName.Name = "TxtStaffName"
        TxtStaffName.Size = New System.Drawing.Size(217, 26)
        TxtStaffName.TabIndex = 665
        '
        'Button3
        '
        Button3.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Button3.Cursor = System.Windows.Forms.Cursors.Hand
        Button3.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Button3.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Button3.ForeColor = System.Drawing.Color.Blue
        Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Button3.Location = New System.Drawing.Point(1056, 42)
        Button3.Name = "Button3"
        Button3.Size = New System.Drawing.Size(84, 31)
        Button3.TabIndex = 11
        Button3.Text = "Delete"
        Button3.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Button4.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Button4.Cursor = System.Windows.Forms.Cursors.Hand
        Button4.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Button4.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Button4.ForeColor = System.Drawing.Color.Blue
        Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Button4.Location = New System.Drawing.Point(1056, 81)
        Button4.Name = "Button4"
        Button4.Size = New System.Drawing.Size(84, 31)
        Button4.TabIndex = 12
        Button4.Text = "Another"
        Button4.UseVisualStyleBackColor = False
        '
        'Button5
        '
        Button5.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Button5.Cursor = System.Windows.Forms.Cursors.Hand
        Button5.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Button5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Button5.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Button5.ForeColor = System.Drawing.Color.Blue
        Button5.Image = CType(resources.GetObject("Button5.Image"), System.Drawing.Image)
        Button5.Location = New System.Drawing.Point(1141, 81)
        Button5.Name = "Button5"
        Button5.Size = New System.Drawing.Size(84, 31)
        Button5.TabIndex = 13
        Button5.Text = "Close"
        Button5.UseVisualStyleBackColor = False
        '
        'DtpBillDate
        '
        DtpBillDate.CustomFormat = "dd/MMM/yyyy"
        DtpBillDate.Enabled = False
        DtpBillDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DtpBillDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        DtpBillDate.Location = New System.Drawing.Point(200, 35)
        DtpBillDate.Name = "DtpBillDate"
        DtpBillDate.Size = New System.Drawing.Size(117, 22)
        DtpBillDate.TabIndex = 265
        '
        'TxtPanNo1
        '
        TxtPanNo1.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        TxtPanNo1.Location = New System.Drawing.Point(1007, 434)
        TxtPanNo1.Name = "TxtPanNo1"
        TxtPanNo1.Size = New System.Drawing.Size(217, 26)
        TxtPanNo1.TabIndex = 56
        '
        'Label23
        '
        Label23.AutoSize = True
        Label23.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Label23.ForeColor = System.Drawing.Color.Blue
        Label23.Location = New System.Drawing.Point(943, 438)
        Label23.Name = "Label23"
        Label23.Size = New System.Drawing.Size(40, 19)
        Label23.TabIndex = 55
        Label23.Text = "PAN"
        '
        'Label22
        '
        Label22.AutoSize = True
        Label22.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Label22.ForeColor = System.Drawing.Color.Blue
        Label22.Location = New System.Drawing.Point(943, 411)
        Label22.Name = "Label22"
        Label22.Size = New System.Drawing.Size(37, 19)
        Label22.TabIndex = 53
        Label22.Text = "Staff"
        '
        'Label21
        '
        Label21.AutoSize = True
        Label21.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Label21.ForeColor = System.Drawing.Color.Blue
        Label21.Location = New System.Drawing.Point(308, 438)
        Label21.Name = "Label21"
        Label21.Size = New System.Drawing.Size(82, 19)
        Label21.TabIndex = 51
        Label21.Text = "Ope_Credit"
        '
        'TxtSilverRate
        '
        TxtSilverRate.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        TxtSilverRate.Location = New System.Drawing.Point(1007, 488)
        TxtSilverRate.Name = "TxtSilverRate"
        TxtSilverRate.Size = New System.Drawing.Size(217, 26)
        TxtSilverRate.TabIndex = 50
        '
        'TxtGoldRate
        '
        TxtGoldRate.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        TxtGoldRate.Location = New System.Drawing.Point(1007, 461)
        TxtGoldRate.Name = "TxtGoldRate"
        TxtGoldRate.Size = New System.Drawing.Size(217, 26)
        TxtGoldRate.TabIndex = 49
        '
        'TxtPayAmount
        '
        TxtPayAmount.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        TxtPayAmount.Location = New System.Drawing.Point(723, 488)
        TxtPayAmount.Name = "TxtPayAmount"
        TxtPayAmount.Size = New System.Drawing.Size(217, 26)
        TxtPayAmount.TabIndex = 48
        '
        'TxtRecAmount
        '
        TxtRecAmount.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        TxtRecAmount.Location = New System.Drawing.Point(723, 461)
        TxtRecAmount.Name = "TxtRecAmount"
        TxtRecAmount.Size = New System.Drawing.Size(217, 26)
        TxtRecAmount.TabIndex = 47
        '
        'TxtEstPNetAmount
        '
        TxtEstPNetAmount.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        TxtEstPNetAmount.Location = New System.Drawing.Point(404, 488)
        TxtEstPNetAmount.Name = "TxtEstPNetAmount"
        TxtEstPNetAmount.Size = New System.Drawing.Size(217, 26)
        TxtEstPNetAmount.TabIndex = 44
        '
        'TxtEstPDiscount
        '
        TxtEstPDiscount.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        TxtEstPDiscount.Location = New System.Drawing.Point(404, 461)
        TxtEstPDiscount.Name = "TxtEstPDiscount"
        TxtEstPDiscount.Size = New System.Drawing.Size(217, 26)
        TxtEstPDiscount.TabIndex = 43
        '
        'TxtEstPAmount
        '
        TxtEstPAmount.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        TxtEstPAmount.Location = New System.Drawing.Point(404, 407)
        TxtEstPAmount.Name = "TxtEstPAmount"
        TxtEstPAmount.Size = New System.Drawing.Size(217, 26)
        TxtEstPAmount.TabIndex = 42
        '
        'TxtEstSNetAmount
        '
        TxtEstSNetAmount.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        TxtEstSNetAmount.Location = New System.Drawing.Point(88, 488)
        TxtEstSNetAmount.Name = "TxtEstSNetAmount"
        TxtEstSNetAmount.Size = New System.Drawing.Size(217, 26)
        TxtEstSNetAmount.TabIndex = 41
        '
        'TxtEstDiscount
        '
        TxtEstDiscount.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        TxtEstDiscount.Location = New System.Drawing.Point(88, 461)
        TxtEstDiscount.Name = "TxtEstDiscount"
        TxtEstDiscount.Size = New System.Drawing.Size(217, 26)
        TxtEstDiscount.TabIndex = 40
        '
        'TxtEstSRAmount
        '
        TxtEstSRAmount.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        TxtEstSRAmount.Location = New System.Drawing.Point(88, 434)
        TxtEstSRAmount.Name = "TxtEstSRAmount"
        TxtEstSRAmount.Size = New System.Drawing.Size(217, 26)
        TxtEstSRAmount.TabIndex = 39
        '
        'TxtEstSAmount
        '
        TxtEstSAmount.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        TxtEstSAmount.Location = New System.Drawing.Point(88, 407)
        TxtEstSAmount.Name = "TxtEstSAmount"
        TxtEstSAmount.Size = New System.Drawing.Size(217, 26)
        TxtEstSAmount.TabIndex = 38
        '
        'Label20
        '
        Label20.AutoSize = True
        Label20.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Label20.ForeColor = System.Drawing.Color.Blue
        Label20.Location = New System.Drawing.Point(937, 492)
        Label20.Name = "Label20"
        Label20.Size = New System.Drawing.Size(71, 19)
        Label20.TabIndex = 37
        Label20.Text = "SilverRate"
        '
        'Label19
        '
        Label19.AutoSize = True
        Label19.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Label19.ForeColor = System.Drawing.Color.Blue
        Label19.Location = New System.Drawing.Point(938, 465)
        Label19.Name = "Label19"
        Label19.Size = New System.Drawing.Size(71, 19)
        Label19.TabIndex = 36
        Label19.Text = "Gold Rate"
        '
        'Label18
        '
        Label18.AutoSize = True
        Label18.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Label18.ForeColor = System.Drawing.Color.Blue
        Label18.Location = New System.Drawing.Point(624, 492)
        Label18.Name = "Label18"
        Label18.Size = New System.Drawing.Size(71, 19)
        Label18.TabIndex = 35
        Label18.Text = "To be Pay"
        '
        'Label17
        '
        Label17.AutoSize = True
        Label17.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Label17.ForeColor = System.Drawing.Color.Blue
        Label17.Location = New System.Drawing.Point(624, 465)
        Label17.Name = "Label17"
        Label17.Size = New System.Drawing.Size(96, 19)
        Label17.TabIndex = 34
        Label17.Text = "To be Receive"
        '
        'Label14
        '
        Label14.AutoSize = True
        Label14.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Label14.ForeColor = System.Drawing.Color.Blue
        Label14.Location = New System.Drawing.Point(308, 492)
        Label14.Name = "Label14"
        Label14.Size = New System.Drawing.Size(93, 19)
        Label14.TabIndex = 31
        Label14.Text = "Purchase Amt"
        '
        'Label13
        '
        Label13.AutoSize = True
        Label13.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Label13.ForeColor = System.Drawing.Color.Blue
        Label13.Location = New System.Drawing.Point(308, 465)
        Label13.Name = "Label13"
        Label13.Size = New System.Drawing.Size(62, 19)
        Label13.TabIndex = 30
        Label13.Text = "Discount"
        '
        'Label12
        '
        Label12.AutoSize = True
        Label12.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Label12.ForeColor = System.Drawing.Color.Blue
        Label12.Location = New System.Drawing.Point(2, 492)
        Label12.Name = "Label12"
        Label12.Size = New System.Drawing.Size(83, 19)
        Label12.TabIndex = 29
        Label12.Text = "Net Amount"
        '
        'Label11
        '
        Label11.AutoSize = True
        Label11.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Label11.ForeColor = System.Drawing.Color.Blue
        Label11.Location = New System.Drawing.Point(2, 465)
        Label11.Name = "Label11"
        Label11.Size = New System.Drawing.Size(62, 19)
        Label11.TabIndex = 28
        Label11.Text = "Discount"
        '
        'Label10
        '
        Label10.AutoSize = True
        Label10.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label10.ForeColor = System.Drawing.Color.Blue
        Label10.Location = New System.Drawing.Point(2, 438)
        Label10.Name = "Label10"
        Label10.Size = New System.Drawing.Size(85, 19)
        Label10.TabIndex = 27
        Label10.Text = "Sales Return"
        '
        'Label9
        '
        Label9.AutoSize = True
        Label9.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Label9.ForeColor = System.Drawing.Color.Blue
        Label9.Location = New System.Drawing.Point(308, 411)
        Label9.Name = "Label9"
        Label9.Size = New System.Drawing.Size(64, 19)
        Label9.TabIndex = 26
        Label9.Text = "Purchase"
        '
        'Label8
        '
        Label8.AutoSize = True
        Label8.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label8.ForeColor = System.Drawing.Color.Blue
        Label8.Location = New System.Drawing.Point(2, 411)
        Label8.Name = "Label8"
        Label8.Size = New System.Drawing.Size(41, 19)
        Label8.TabIndex = 25
        Label8.Text = "Sales"
        '
        'LstAddress
        '
        LstAddress.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        LstAddress.FormattingEnabled = True
        LstAddress.ItemHeight = 15
        LstAddress.Location = New System.Drawing.Point(497, 30)
        LstAddress.Name = "LstAddress"
        LstAddress.Size = New System.Drawing.Size(323, 49)
        LstAddress.TabIndex = 23
        '
        'TabEstimate
        '
        TabEstimate.Controls.Add(TabSA)
        TabEstimate.Controls.Add(TabPU)
        TabEstimate.Controls.Add(TabSR)
        TabEstimate.Controls.Add(TabSStone)
        TabEstimate.Controls.Add(TabPStone)
        TabEstimate.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        TabEstimate.Location = New System.Drawing.Point(5, 93)
        TabEstimate.Name = "TabEstimate"
        TabEstimate.SelectedIndex = 0
        TabEstimate.Size = New System.Drawing.Size(1226, 310)
        TabEstimate.TabIndex = 24
        '
        'TabSA
        '
        TabSA.BackColor = System.Drawing.SystemColors.ActiveCaption
        TabSA.Controls.Add(CmbVendor)
        TabSA.Controls.Add(TextBox24)
        TabSA.Controls.Add(TextBox23)
        TabSA.Controls.Add(TextBox5)
        TabSA.Controls.Add(TxtTSalTotal)
        TabSA.Controls.Add(TxtTSalTax)
        TabSA.Controls.Add(TxtTSalAmt)
        TabSA.Controls.Add(TxtTSalDisc)
        TabSA.Controls.Add(TxtTSalAmtWODisc)
        TabSA.Controls.Add(TxtTPartlySalWt)
        TabSA.Controls.Add(TxtTSalNetWt)
        TabSA.Controls.Add(TxtTSalStWt)
        TabSA.Controls.Add(TxtTSalGrsWt)
        TabSA.Controls.Add(TxtTSalPcs)
        TabSA.Controls.Add(MsfSA)
        TabSA.Controls.Add(TxtTagNo)
        TabSA.Controls.Add(TxtPcs)
        TabSA.Controls.Add(ChkPartlySal)
        TabSA.Controls.Add(TxtGrsWt)
        TabSA.Controls.Add(TxtDisc)
        TabSA.Controls.Add(TxtLessWt)
        TabSA.Controls.Add(TxtNetWt)
        TabSA.Controls.Add(TxtRate)
        TabSA.Controls.Add(TxtSalStAmt)
        TabSA.Controls.Add(TxtHM)
        TabSA.Controls.Add(TxtSAmt)
        TabSA.Controls.Add(TxtTotal)
        TabSA.Controls.Add(TxtMethod)
        TabSA.Controls.Add(TxtTax)
        TabSA.Controls.Add(TxtSalAmt)
        TabSA.Controls.Add(TxtPartlyWt)
        TabSA.Controls.Add(TxtSalManCodeS)
        TabSA.Controls.Add(CboSASubName)
        TabSA.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TabSA.Location = New System.Drawing.Point(4, 28)
        TabSA.Name = "TabSA"
        TabSA.Padding = New System.Windows.Forms.Padding(3)
        TabSA.Size = New System.Drawing.Size(1218, 278)
        TabSA.TabIndex = 0
        TabSA.Text = "Sales Estimate"
        '
        'CmbVendor
        '
        CmbVendor.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        CmbVendor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        CmbVendor.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        CmbVendor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CmbVendor.FormattingEnabled = True
        CmbVendor.Location = New System.Drawing.Point(468, 59)
        CmbVendor.Name = "CmbVendor"
        CmbVendor.Size = New System.Drawing.Size(341, 21)
        CmbVendor.TabIndex = 590
        CmbVendor.Visible = False
        '
        'TextBox24
        '
        TextBox24.BorderStyle = System.Windows.Forms.BorderStyle.None
        TextBox24.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        TextBox24.Location = New System.Drawing.Point(1193, 256)
        TextBox24.Name = "TextBox24"
        TextBox24.Size = New System.Drawing.Size(22, 20)
        TextBox24.TabIndex = 529
        '
        'TextBox23
        '
        TextBox23.BorderStyle = System.Windows.Forms.BorderStyle.None
        TextBox23.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        TextBox23.Location = New System.Drawing.Point(2, 256)
        TextBox23.Name = "TextBox23"
        TextBox23.Size = New System.Drawing.Size(233, 20)
        TextBox23.TabIndex = 528
        TextBox23.Text = "SALES DETAILS"
        '
        'TextBox5
        '
        TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.None
        TextBox5.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        TextBox5.Location = New System.Drawing.Point(556, 256)
        TextBox5.Name = "TextBox5"
        TextBox5.Size = New System.Drawing.Size(253, 20)
        TextBox5.TabIndex = 527
        '
        'TxtTSalTotal
        '
        TxtTSalTotal.BorderStyle = System.Windows.Forms.BorderStyle.None
        TxtTSalTotal.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtTSalTotal.Location = New System.Drawing.Point(1102, 256)
        TxtTSalTotal.Name = "TxtTSalTotal"
        TxtTSalTotal.Size = New System.Drawing.Size(90, 20)
        TxtTSalTotal.TabIndex = 283
        '
        'TxtTSalTax
        '
        TxtTSalTax.BorderStyle = System.Windows.Forms.BorderStyle.None
        TxtTSalTax.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        TxtTSalTax.Location = New System.Drawing.Point(1040, 256)
        TxtTSalTax.Name = "TxtTSalTax"
        TxtTSalTax.Size = New System.Drawing.Size(61, 20)
        TxtTSalTax.TabIndex = 282
        '
        'TxtTSalAmt
        '
        TxtTSalAmt.BorderStyle = System.Windows.Forms.BorderStyle.None
        TxtTSalAmt.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        TxtTSalAmt.Location = New System.Drawing.Point(950, 256)
        TxtTSalAmt.Name = "TxtTSalAmt"
        TxtTSalAmt.Size = New System.Drawing.Size(89, 20)
        TxtTSalAmt.TabIndex = 281
        '
        'TxtTSalDisc
        '
        TxtTSalDisc.BorderStyle = System.Windows.Forms.BorderStyle.None
        TxtTSalDisc.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        TxtTSalDisc.Location = New System.Drawing.Point(900, 256)
        TxtTSalDisc.Name = "TxtTSalDisc"
        TxtTSalDisc.Size = New System.Drawing.Size(49, 20)
        TxtTSalDisc.TabIndex = 280
        '
        'TxtTSalAmtWODisc
        '
        TxtTSalAmtWODisc.BorderStyle = System.Windows.Forms.BorderStyle.None
        TxtTSalAmtWODisc.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        TxtTSalAmtWODisc.Location = New System.Drawing.Point(810, 256)
        TxtTSalAmtWODisc.Name = "TxtTSalAmtWODisc"
        TxtTSalAmtWODisc.Size = New System.Drawing.Size(89, 20)
        TxtTSalAmtWODisc.TabIndex = 279
        '
        'TxtTPartlySalWt
        '
        TxtTPartlySalWt.BorderStyle = System.Windows.Forms.BorderStyle.None
        TxtTPartlySalWt.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        TxtTPartlySalWt.Location = New System.Drawing.Point(495, 256)
        TxtTPartlySalWt.Name = "TxtTPartlySalWt"
        TxtTPartlySalWt.Size = New System.Drawing.Size(60, 20)
        TxtTPartlySalWt.TabIndex = 278
        '
        'TxtTSalNetWt
        '
        TxtTSalNetWt.BorderStyle = System.Windows.Forms.BorderStyle.None
        TxtTSalNetWt.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        TxtTSalNetWt.Location = New System.Drawing.Point(421, 256)
        TxtTSalNetWt.Name = "TxtTSalNetWt"
        TxtTSalNetWt.Size = New System.Drawing.Size(73, 20)
        TxtTSalNetWt.TabIndex = 277
        '
        'TxtTSalStWt
        '
        TxtTSalStWt.BorderStyle = System.Windows.Forms.BorderStyle.None
        TxtTSalStWt.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        TxtTSalStWt.Location = New System.Drawing.Point(362, 256)
        TxtTSalStWt.Name = "TxtTSalStWt"
        TxtTSalStWt.Size = New System.Drawing.Size(58, 20)
        TxtTSalStWt.TabIndex = 276
        '
        'TxtTSalGrsWt
        '
        TxtTSalGrsWt.BorderStyle = System.Windows.Forms.BorderStyle.None
        TxtTSalGrsWt.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        TxtTSalGrsWt.Location = New System.Drawing.Point(286, 256)
        TxtTSalGrsWt.Name = "TxtTSalGrsWt"
        TxtTSalGrsWt.Size = New System.Drawing.Size(75, 20)
        TxtTSalGrsWt.TabIndex = 275
        '
        'TxtTSalPcs
        '
        TxtTSalPcs.BorderStyle = System.Windows.Forms.BorderStyle.None
        TxtTSalPcs.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        TxtTSalPcs.Location = New System.Drawing.Point(236, 256)
        TxtTSalPcs.Name = "TxtTSalPcs"
        TxtTSalPcs.Size = New System.Drawing.Size(49, 20)
        TxtTSalPcs.TabIndex = 274
        '
        'MsfSA
        '
        MsfSA.ColumnInfo = "10,0,0,0,0,95,Columns:"
        MsfSA.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        MsfSA.ForeColor = System.Drawing.Color.Black
        MsfSA.Location = New System.Drawing.Point(0, 0)
        MsfSA.Name = "MsfSA"
        MsfSA.Rows.DefaultSize = 19
        MsfSA.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        MsfSA.Size = New System.Drawing.Size(1215, 254)
        MsfSA.StyleInfo = resources.GetString("MsfSA.StyleInfo")
        MsfSA.TabIndex = 273
        '
        'TxtTagNo
        '
        TxtTagNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtTagNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtTagNo.Location = New System.Drawing.Point(90, 25)
        TxtTagNo.Name = "TxtTagNo"
        TxtTagNo.Size = New System.Drawing.Size(93, 20)
        TxtTagNo.TabIndex = 400
        TxtTagNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtPcs
        '
        TxtPcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtPcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtPcs.Location = New System.Drawing.Point(224, 25)
        TxtPcs.Name = "TxtPcs"
        TxtPcs.Size = New System.Drawing.Size(49, 20)
        TxtPcs.TabIndex = 403
        TxtPcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ChkPartlySal
        '
        ChkPartlySal.AutoSize = True
        ChkPartlySal.Location = New System.Drawing.Point(203, 40)
        ChkPartlySal.Name = "ChkPartlySal"
        ChkPartlySal.Size = New System.Drawing.Size(15, 14)
        ChkPartlySal.TabIndex = 401
        ChkPartlySal.UseVisualStyleBackColor = True
        '
        'TxtGrsWt
        '
        TxtGrsWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtGrsWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtGrsWt.Location = New System.Drawing.Point(277, 25)
        TxtGrsWt.Name = "TxtGrsWt"
        TxtGrsWt.Size = New System.Drawing.Size(75, 20)
        TxtGrsWt.TabIndex = 404
        TxtGrsWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtDisc
        '
        TxtDisc.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtDisc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtDisc.Location = New System.Drawing.Point(304, 40)
        TxtDisc.Name = "TxtDisc"
        TxtDisc.Size = New System.Drawing.Size(93, 20)
        TxtDisc.TabIndex = 402
        TxtDisc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtLessWt
        '
        TxtLessWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtLessWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtLessWt.Location = New System.Drawing.Point(377, 25)
        TxtLessWt.Name = "TxtLessWt"
        TxtLessWt.Size = New System.Drawing.Size(93, 20)
        TxtLessWt.TabIndex = 405
        TxtLessWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtNetWt
        '
        TxtNetWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtNetWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtNetWt.Location = New System.Drawing.Point(476, 25)
        TxtNetWt.Name = "TxtNetWt"
        TxtNetWt.Size = New System.Drawing.Size(93, 20)
        TxtNetWt.TabIndex = 406
        TxtNetWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtRate
        '
        TxtRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))

    End Sub

End Class
