Partial Class frmSavNewSavings
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSavNewSavings))
        cmdSignSnap.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdSignSnap.ForeColor = System.Drawing.Color.Blue
        cmdSignSnap.Image = CType(resources.GetObject("cmdSignSnap.Image"), System.Drawing.Image)
        cmdSignSnap.Location = New System.Drawing.Point(729, 286)
        cmdSignSnap.Name = "cmdSignSnap"
        cmdSignSnap.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdSignSnap.Size = New System.Drawing.Size(53, 29)
        cmdSignSnap.TabIndex = 262
        cmdSignSnap.Text = "Snap"
        cmdSignSnap.UseVisualStyleBackColor = False
        '
        'cmdSignCamara
        '
        cmdSignCamara.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        cmdSignCamara.AutoEllipsis = True
        cmdSignCamara.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        cmdSignCamara.BackColor = System.Drawing.Color.LightGray
        cmdSignCamara.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        cmdSignCamara.Cursor = System.Windows.Forms.Cursors.Hand
        cmdSignCamara.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        cmdSignCamara.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        cmdSignCamara.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        cmdSignCamara.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdSignCamara.ForeColor = System.Drawing.Color.Blue
        cmdSignCamara.Image = CType(resources.GetObject("cmdSignCamara.Image"), System.Drawing.Image)
        cmdSignCamara.Location = New System.Drawing.Point(729, 252)
        cmdSignCamara.Name = "cmdSignCamara"
        cmdSignCamara.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdSignCamara.Size = New System.Drawing.Size(53, 29)
        cmdSignCamara.TabIndex = 261
        cmdSignCamara.Text = "Camara"
        cmdSignCamara.UseVisualStyleBackColor = False
        '
        'cmdSignFile
        '
        cmdSignFile.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        cmdSignFile.AutoEllipsis = True
        cmdSignFile.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        cmdSignFile.BackColor = System.Drawing.Color.LightGray
        cmdSignFile.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        cmdSignFile.Cursor = System.Windows.Forms.Cursors.Hand
        cmdSignFile.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        cmdSignFile.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        cmdSignFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        cmdSignFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdSignFile.ForeColor = System.Drawing.Color.Blue
        cmdSignFile.Image = CType(resources.GetObject("cmdSignFile.Image"), System.Drawing.Image)
        cmdSignFile.Location = New System.Drawing.Point(729, 218)
        cmdSignFile.Name = "cmdSignFile"
        cmdSignFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdSignFile.Size = New System.Drawing.Size(53, 29)
        cmdSignFile.TabIndex = 260
        cmdSignFile.Text = "File"
        cmdSignFile.UseVisualStyleBackColor = False
        '
        'Label15
        '
        Label15.AutoSize = True
        Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label15.ForeColor = System.Drawing.Color.Blue
        Label15.Location = New System.Drawing.Point(4, 347)
        Label15.Name = "Label15"
        Label15.Size = New System.Drawing.Size(42, 13)
        Label15.TabIndex = 127
        Label15.Text = "Interest"
        '
        'Label12
        '
        Label12.AutoSize = True
        Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label12.ForeColor = System.Drawing.Color.Blue
        Label12.Location = New System.Drawing.Point(4, 288)
        Label12.Name = "Label12"
        Label12.Size = New System.Drawing.Size(46, 13)
        Label12.TabIndex = 126
        Label12.Text = "Scheme"
        '
        'CboScheme
        '
        CboScheme.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        CboScheme.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        CboScheme.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        CboScheme.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboScheme.FormattingEnabled = True
        CboScheme.Location = New System.Drawing.Point(68, 284)
        CboScheme.Name = "CboScheme"
        CboScheme.Size = New System.Drawing.Size(278, 23)
        CboScheme.TabIndex = 125
        '
        'CboBranch
        '
        CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        CboBranch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        CboBranch.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        CboBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboBranch.FormattingEnabled = True
        CboBranch.Location = New System.Drawing.Point(395, 256)
        CboBranch.Name = "CboBranch"
        CboBranch.Size = New System.Drawing.Size(195, 23)
        CboBranch.TabIndex = 123
        '
        'PanelColMode
        '
        PanelColMode.Controls.Add(Label31)
        PanelColMode.Controls.Add(Label10)
        PanelColMode.Controls.Add(DtpChDate)
        PanelColMode.Controls.Add(TxtChDDNo)
        PanelColMode.Controls.Add(RadioOnline)
        PanelColMode.Controls.Add(RadioCredit)
        PanelColMode.Controls.Add(RadioMO)
        PanelColMode.Controls.Add(RadioDD)
        PanelColMode.Controls.Add(RadioCheque)
        PanelColMode.Controls.Add(RadioCash)
        PanelColMode.Controls.Add(Label9)
        PanelColMode.Controls.Add(Label39)
        PanelColMode.Location = New System.Drawing.Point(58, 394)
        PanelColMode.Name = "PanelColMode"
        PanelColMode.Size = New System.Drawing.Size(23, 20)
        PanelColMode.TabIndex = 118
        PanelColMode.Visible = False
        '
        'Label39
        '
        Label39.AutoSize = True
        Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label39.ForeColor = System.Drawing.Color.Blue
        Label39.Location = New System.Drawing.Point(3, 55)
        Label39.Name = "Label39"
        Label39.Size = New System.Drawing.Size(32, 13)
        Label39.TabIndex = 164
        Label39.Text = "Bank"
        '
        'Label26
        '
        Label26.AutoSize = True
        Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label26.ForeColor = System.Drawing.Color.Blue
        Label26.Location = New System.Drawing.Point(346, 261)
        Label26.Name = "Label26"
        Label26.Size = New System.Drawing.Size(41, 13)
        Label26.TabIndex = 124
        Label26.Text = "Branch"
        '
        'Label2
        '
        Label2.AutoSize = True
        Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label2.ForeColor = System.Drawing.Color.Blue
        Label2.Location = New System.Drawing.Point(255, 349)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(35, 13)
        Label2.TabIndex = 112
        Label2.Text = "Home"
        '
        'Label1
        '
        Label1.AutoSize = True
        Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label1.ForeColor = System.Drawing.Color.Blue
        Label1.Location = New System.Drawing.Point(4, 260)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(44, 13)
        Label1.TabIndex = 111
        Label1.Text = "Counter"
        '
        'CboCashCounter
        '
        CboCashCounter.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        CboCashCounter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        CboCashCounter.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        CboCashCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboCashCounter.FormattingEnabled = True
        CboCashCounter.Location = New System.Drawing.Point(68, 256)
        CboCashCounter.Name = "CboCashCounter"
        CboCashCounter.Size = New System.Drawing.Size(278, 21)
        CboCashCounter.TabIndex = 110
        '
        'LstAdd
        '
        LstAdd.AllowColumnReorder = True
        LstAdd.AllowDrop = True
        LstAdd.AutoArrange = False
        LstAdd.BackColor = System.Drawing.Color.WhiteSmoke
        LstAdd.BackgroundImageTiled = True
        LstAdd.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        LstAdd.ForeColor = System.Drawing.Color.Black
        LstAdd.FullRowSelect = True
        LstAdd.GridLines = True
        LstAdd.LabelEdit = True
        LstAdd.Location = New System.Drawing.Point(5, 554)
        LstAdd.MultiSelect = False
        LstAdd.Name = "LstAdd"
        LstAdd.Size = New System.Drawing.Size(582, 2)
        LstAdd.TabIndex = 109
        LstAdd.UseCompatibleStateImageBehavior = False
        LstAdd.View = System.Windows.Forms.View.Details
        '
        'cusflx
        '
        cusflx.AllowColumnReorder = True
        cusflx.AllowDrop = True
        cusflx.AutoArrange = False
        cusflx.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        cusflx.BackgroundImageTiled = True
        cusflx.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cusflx.ForeColor = System.Drawing.Color.Black
        cusflx.FullRowSelect = True
        cusflx.GridLines = True
        cusflx.LabelEdit = True
        cusflx.Location = New System.Drawing.Point(68, 69)
        cusflx.MultiSelect = False
        cusflx.Name = "cusflx"
        cusflx.Size = New System.Drawing.Size(522, 183)
        cusflx.TabIndex = 103
        cusflx.UseCompatibleStateImageBehavior = False
        cusflx.View = System.Windows.Forms.View.Details
        '
        'LstAll
        '
        LstAll.AllowColumnReorder = True
        LstAll.AllowDrop = True
        LstAll.AutoArrange = False
        LstAll.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        LstAll.BackgroundImageTiled = True
        LstAll.Enabled = False
        LstAll.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        LstAll.ForeColor = System.Drawing.Color.Blue
        LstAll.FullRowSelect = True
        LstAll.GridLines = True
        LstAll.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        LstAll.LabelEdit = True
        LstAll.Location = New System.Drawing.Point(68, 0)
        LstAll.MultiSelect = False
        LstAll.Name = "LstAll"
        LstAll.Size = New System.Drawing.Size(522, 67)
        LstAll.TabIndex = 102
        LstAll.UseCompatibleStateImageBehavior = False
        LstAll.View = System.Windows.Forms.View.Details
        '
        'Label13
        '
        Label13.AutoSize = True
        Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label13.ForeColor = System.Drawing.Color.Blue
        Label13.Location = New System.Drawing.Point(4, 12)
        Label13.Name = "Label13"
        Label13.Size = New System.Drawing.Size(31, 13)
        Label13.TabIndex = 101
        Label13.Text = "Party"
        '
        'Txtmonths
        '
        Txtmonths.BackColor = System.Drawing.Color.White
        Txtmonths.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Txtmonths.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Txtmonths.Location = New System.Drawing.Point(405, 257)
        Txtmonths.Name = "Txtmonths"
        Txtmonths.Size = New System.Drawing.Size(84, 20)
        Txtmonths.TabIndex = 133
        Txtmonths.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdNew
        '
        cmdNew.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        cmdNew.AutoEllipsis = True
        cmdNew.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        cmdNew.BackColor = System.Drawing.Color.Transparent
        cmdNew.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        cmdNew.Cursor = System.Windows.Forms.Cursors.Hand
        cmdNew.FlatAppearance.BorderColor = System.Drawing.Color.Red
        cmdNew.FlatAppearance.BorderSize = 0
        cmdNew.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        cmdNew.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        cmdNew.ForeColor = System.Drawing.Color.Red
        cmdNew.Location = New System.Drawing.Point(68, 131)
        cmdNew.Name = "cmdNew"
        cmdNew.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdNew.Size = New System.Drawing.Size(66, 29)
        cmdNew.TabIndex = 104
        cmdNew.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        cmdNew.UseVisualStyleBackColor = False
        '
        'Label18
        '
        Label18.AutoSize = True
        Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label18.ForeColor = System.Drawing.Color.Blue
        Label18.Location = New System.Drawing.Point(3, 317)
        Label18.Name = "Label18"
        Label18.Size = New System.Drawing.Size(55, 13)
        Label18.TabIndex = 144
        Label18.Text = "Introducer"
        '
        'cmdfocus
        '
        cmdfocus.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        cmdfocus.AutoEllipsis = True
        cmdfocus.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        cmdfocus.BackColor = System.Drawing.Color.Transparent
        cmdfocus.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        cmdfocus.Cursor = System.Windows.Forms.Cursors.Hand
        cmdfocus.FlatAppearance.BorderColor = System.Drawing.Color.Red
        cmdfocus.FlatAppearance.BorderSize = 0
        cmdfocus.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        cmdfocus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        cmdfocus.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        cmdfocus.ForeColor = System.Drawing.Color.Red
        cmdfocus.Location = New System.Drawing.Point(115, 225)
        cmdfocus.Name = "cmdfocus"
        cmdfocus.Padding = New System.Windows.Forms.Padding(0, 0, 14, 9)
        cmdfocus.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdfocus.Size = New System.Drawing.Size(58, 25)
        cmdfocus.TabIndex = 176
        cmdfocus.Text = "E&xit"
        cmdfocus.UseVisualStyleBackColor = False
        cmdfocus.Visible = False
        '
        'cmdlostfocus
        '
        cmdlostfocus.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        cmdlostfocus.AutoEllipsis = True
        cmdlostfocus.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        cmdlostfocus.BackColor = System.Drawing.Color.Transparent
        cmdlostfocus.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        cmdlostfocus.Cursor = System.Windows.Forms.Cursors.Hand
        cmdlostfocus.FlatAppearance.BorderColor = System.Drawing.Color.Red
        cmdlostfocus.FlatAppearance.BorderSize = 0
        cmdlostfocus.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        cmdlostfocus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        cmdlostfocus.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        cmdlostfocus.ForeColor = System.Drawing.Color.Red
        cmdlostfocus.Image = CType(resources.GetObject("cmdlostfocus.Image"), System.Drawing.Image)
        cmdlostfocus.Location = New System.Drawing.Point(142, 44)
        cmdlostfocus.Name = "cmdlostfocus"
        cmdlostfocus.Padding = New System.Windows.Forms.Padding(0, 0, 14, 9)
        cmdlostfocus.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdlostfocus.Size = New System.Drawing.Size(52, 18)
        cmdlostfocus.TabIndex = 175
        cmdlostfocus.Text = "E&xit"
        cmdlostfocus.UseVisualStyleBackColor = False
        cmdlostfocus.Visible = False
        '
        'cmdCloseCamara
        '
        cmdCloseCamara.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        cmdCloseCamara.AutoEllipsis = True
        cmdCloseCamara.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        cmdCloseCamara.BackColor = System.Drawing.Color.LightGray
        cmdCloseCamara.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        cmdCloseCamara.Cursor = System.Windows.Forms.Cursors.Hand
        cmdCloseCamara.FlatAppearance.BorderColor = System.Drawing.Color.Red
        cmdCloseCamara.FlatAppearance.BorderSize = 0
        cmdCloseCamara.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        cmdCloseCamara.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdCloseCamara.ForeColor = System.Drawing.SystemColors.ControlText
        cmdCloseCamara.Location = New System.Drawing.Point(729, 175)
        cmdCloseCamara.Name = "cmdCloseCamara"
        cmdCloseCamara.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdCloseCamara.Size = New System.Drawing.Size(53, 29)
        cmdCloseCamara.TabIndex = 183
        cmdCloseCamara.Text = "Stop"
        cmdCloseCamara.UseVisualStyleBackColor = False
        '
        'Label14
        '
        Label14.AutoSize = True
        Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label14.ForeColor = System.Drawing.Color.Blue
        Label14.Location = New System.Drawing.Point(124, 348)
        Label14.Name = "Label14"
        Label14.Size = New System.Drawing.Size(27, 13)
        Label14.TabIndex = 129
        Label14.Text = "Int%"
        '
        'ChkRestrict
        '
        ChkRestrict.AutoSize = True
        ChkRestrict.Enabled = False
        ChkRestrict.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChkRestrict.ForeColor = System.Drawing.Color.Blue
        ChkRestrict.Location = New System.Drawing.Point(199, 347)
        ChkRestrict.Name = "ChkRestrict"
        ChkRestrict.Size = New System.Drawing.Size(62, 17)
        ChkRestrict.TabIndex = 253
        ChkRestrict.Text = "Restrict"
        ChkRestrict.UseVisualStyleBackColor = True
        ChkRestrict.Visible = False
        '
        'CboMacSavNo
        '
        CboMacSavNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        CboMacSavNo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        CboMacSavNo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        CboMacSavNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboMacSavNo.FormattingEnabled = True
        CboMacSavNo.Location = New System.Drawing.Point(259, 461)
        CboMacSavNo.Name = "CboMacSavNo"
        CboMacSavNo.Size = New System.Drawing.Size(84, 23)
        CboMacSavNo.TabIndex = 255
        '
        'Label35
        '
        Label35.AutoSize = True
        Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label35.ForeColor = System.Drawing.Color.Blue
        Label35.Location = New System.Drawing.Point(193, 466)
        Label35.Name = "Label35"
        Label35.Size = New System.Drawing.Size(61, 13)
        Label35.TabIndex = 254
        Label35.Text = "MacSavNo"
        '
        'ChkBalance
        '
        ChkBalance.AutoSize = True
        ChkBalance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChkBalance.ForeColor = System.Drawing.Color.Blue
        ChkBalance.Location = New System.Drawing.Point(700, 52)
        ChkBalance.Name = "ChkBalance"
        ChkBalance.Size = New System.Drawing.Size(65, 17)
        ChkBalance.TabIndex = 256
        ChkBalance.Text = "Balance"
        ChkBalance.UseVisualStyleBackColor = True
        '
        'cmdNewAddress
        '
        cmdNewAddress.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        cmdNewAddress.AutoEllipsis = True
        cmdNewAddress.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        cmdNewAddress.BackColor = System.Drawing.Color.Transparent
        cmdNewAddress.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        cmdNewAddress.Cursor = System.Windows.Forms.Cursors.Hand
        cmdNewAddress.FlatAppearance.BorderColor = System.Drawing.Color.Red
        cmdNewAddress.FlatAppearance.BorderSize = 0
        cmdNewAddress.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        cmdNewAddress.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        cmdNewAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdNewAddress.ForeColor = System.Drawing.Color.Blue
        cmdNewAddress.Location = New System.Drawing.Point(4, 68)
        cmdNewAddress.Name = "cmdNewAddress"
        cmdNewAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdNewAddress.Size = New System.Drawing.Size(66, 29)
        cmdNewAddress.TabIndex = 105
        cmdNewAddress.Text = "&New"
        cmdNewAddress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        cmdNewAddress.UseVisualStyleBackColor = False
        '
        'Label36
        '
        Label36.AutoSize = True
        Label36.BackColor = System.Drawing.Color.Transparent
        Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label36.ForeColor = System.Drawing.Color.Blue
        Label36.Location = New System.Drawing.Point(588, 4)
        Label36.Name = "Label36"
        Label36.Size = New System.Drawing.Size(24, 13)
        Label36.TabIndex = 258
        Label36.Text = "Cell"
        '
        'cmdCell
        '
        cmdCell.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        cmdCell.AutoEllipsis = True
        cmdCell.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        cmdCell.BackColor = System.Drawing.Color.Transparent
        cmdCell.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        cmdCell.Cursor = System.Windows.Forms.Cursors.Hand
        cmdCell.FlatAppearance.BorderColor = System.Drawing.Color.Red
        cmdCell.FlatAppearance.BorderSize = 0
        cmdCell.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        cmdCell.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        cmdCell.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdCell.ForeColor = System.Drawing.Color.Blue
        cmdCell.Location = New System.Drawing.Point(0, 28)
        cmdCell.Name = "cmdCell"
        cmdCell.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdCell.Size = New System.Drawing.Size(66, 29)
        cmdCell.TabIndex = 259
        cmdCell.Text = "&Cell"
        cmdCell.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        cmdCell.UseVisualStyleBackColor = False
        '
        'TxtCellSearch
        '
        TxtCellSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtCellSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtCellSearch.Location = New System.Drawing.Point(612, 1)
        TxtCellSearch.Name = "TxtCellSearch"
        TxtCellSearch.Size = New System.Drawing.Size(153, 20)
        TxtCellSearch.TabIndex = 257
        '
        'Label37
        '
        Label37.AutoSize = True
        Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label37.ForeColor = System.Drawing.Color.Blue
        Label37.Location = New System.Drawing.Point(596, 204)
        Label37.Name = "Label37"
        Label37.Size = New System.Drawing.Size(52, 13)
        Label37.TabIndex = 265
        Label37.Text = "Signature"
        '
        'cmdSignCloseCamara
        '
        cmdSignCloseCamara.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        cmdSignCloseCamara.AutoEllipsis = True
        cmdSignCloseCamara.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        cmdSignCloseCamara.BackColor = System.Drawing.Color.LightGray
        cmdSignCloseCamara.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        cmdSignCloseCamara.Cursor = System.Windows.Forms.Cursors.Hand
        cmdSignCloseCamara.FlatAppearance.BorderColor = System.Drawing.Color.Red
        cmdSignCloseCamara.FlatAppearance.BorderSize = 0
        cmdSignCloseCamara.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        cmdSignCloseCamara.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdSignCloseCamara.ForeColor = System.Drawing.SystemColors.ControlText
        cmdSignCloseCamara.Location = New System.Drawing.Point(729, 320)
        cmdSignCloseCamara.Name = "cmdSignCloseCamara"
        cmdSignCloseCamara.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdSignCloseCamara.Size = New System.Drawing.Size(53, 29)
        cmdSignCloseCamara.TabIndex = 267
        cmdSignCloseCamara.Text = "Stop"
        cmdSignCloseCamara.UseVisualStyleBackColor = False
        '
        'CmdPrint
        '
        CmdPrint.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        CmdPrint.AutoEllipsis = True
        CmdPrint.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        CmdPrint.BackColor = System.Drawing.Color.LightGray
        CmdPrint.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        CmdPrint.Cursor = System.Windows.Forms.Cursors.Hand
        CmdPrint.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        CmdPrint.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        CmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        CmdPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CmdPrint.ForeColor = System.Drawing.Color.Blue
        CmdPrint.Image = My.Resources.Resources.Print
        CmdPrint.Location = New System.Drawing.Point(766, 26)
        CmdPrint.Name = "CmdPrint"
        CmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        CmdPrint.Size = New System.Drawing.Size(22, 21)
        CmdPrint.TabIndex = 278
        CmdPrint.UseVisualStyleBackColor = False
        '
        'Label40
        '
        Label40.AutoSize = True
        Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label40.ForeColor = System.Drawing.Color.Blue
        Label40.Location = New System.Drawing.Point(4, 522)
        Label40.Name = "Label40"
        Label40.Size = New System.Drawing.Size(29, 13)
        Label40.TabIndex = 280
        Label40.Text = "Staff"
        Label40.Visible = False
        '
        'CboStaff
        '
        CboStaff.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        CboStaff.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        CboStaff.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboStaff.FormattingEnabled = True
        CboStaff.Location = New System.Drawing.Point(68, 518)
        CboStaff.Name = "CboStaff"
        CboStaff.Size = New System.Drawing.Size(278, 21)
        CboStaff.TabIndex = 281
        CboStaff.Visible = False
        '
        'lblMaturityDates
        '
        lblMaturityDates.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblMaturityDates.ForeColor = System.Drawing.Color.Red
        lblMaturityDates.Location = New System.Drawing.Point(200, 484)
        lblMaturityDates.Name = "lblMaturityDates"
        lblMaturityDates.Size = New System.Drawing.Size(140, 30)
        lblMaturityDates.TabIndex = 489
        lblMaturityDates.Text = "Maturity On"
        lblMaturityDates.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxtIDProof
        '
        TxtIDProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtIDProof.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        TxtIDProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtIDProof.FormattingEnabled = True
        TxtIDProof.Location = New System.Drawing.Point(68, 404)
        TxtIDProof.Name = "TxtIDProof"
        TxtIDProof.Size = New System.Drawing.Size(126, 21)
        TxtIDProof.TabIndex = 491
        '
        'Label58
        '
        Label58.AutoSize = True
        Label58.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label58.ForeColor = System.Drawing.Color.Blue
        Label58.Location = New System.Drawing.Point(4, 408)
        Label58.Name = "Label58"
        Label58.Size = New System.Drawing.Size(46, 13)
        Label58.TabIndex = 492
        Label58.Text = "ID Proof"
        '
        'ChkBranch
        '
        ChkBranch.AutoSize = True
        ChkBranch.BackColor = System.Drawing.Color.Transparent
        ChkBranch.ForeColor = System.Drawing.Color.Blue
        ChkBranch.Location = New System.Drawing.Point(380, 289)
        ChkBranch.Name = "ChkBranch"
        ChkBranch.Size = New System.Drawing.Size(15, 14)
        ChkBranch.TabIndex = 495
        ChkBranch.UseVisualStyleBackColor = False
        '
        'TxtIDDetails
        '
        TxtIDDetails.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtIDDetails.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtIDDetails.Location = New System.Drawing.Point(232, 404)
        TxtIDDetails.Name = "TxtIDDetails"
        TxtIDDetails.Size = New System.Drawing.Size(111, 20)
        TxtIDDetails.TabIndex = 494
        '
        'TxtAmount
        '
        TxtAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtAmount.FormattingEnabled = True
        TxtAmount.Location = New System.Drawing.Point(231, 371)
        TxtAmount.Name = "TxtAmount"
        TxtAmount.Size = New System.Drawing.Size(112, 24)
        TxtAmount.TabIndex = 268
        '
        'FrameCollection
        '
        FrameCollection.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        FrameCollection.Controls.Add(TxtAdvance)
        FrameCollection.Controls.Add(Label74)
        FrameCollection.Controls.Add(TxtCheque)
        FrameCollection.Controls.Add(TxtCreditCard)
        FrameCollection.Controls.Add(TxtCash)
        FrameCollection.Controls.Add(Label73)
        FrameCollection.Controls.Add(Label75)
        FrameCollection.Controls.Add(Label77)
        FrameCollection.Location = New System.Drawing.Point(346, 317)
        FrameCollection.Name = "FrameCollection"
        FrameCollection.Size = New System.Drawing.Size(246, 124)
        FrameCollection.TabIndex = 498
        '
        'TxtAdvance
        '
        TxtAdvance.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtAdvance.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        TxtAdvance.Location = New System.Drawing.Point(98, 94)
        TxtAdvance.Name = "TxtAdvance"
        TxtAdvance.Size = New System.Drawing.Size(142, 24)
        TxtAdvance.TabIndex = 699
        TxtAdvance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label74
        '
        Label74.AutoSize = True
        Label74.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label74.ForeColor = System.Drawing.Color.Blue
        Label74.Location = New System.Drawing.Point(8, 96)
        Label74.Name = "Label74"
        Label74.Size = New System.Drawing.Size(71, 20)
        Label74.TabIndex = 700
        Label74.Text = "Advance"
        '
        'TxtCheque
        '
        TxtCheque.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtCheque.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        TxtCheque.Location = New System.Drawing.Point(98, 64)
        TxtCheque.Name = "TxtCheque"
        TxtCheque.Size = New System.Drawing.Size(142, 24)
        TxtCheque.TabIndex = 697
        TxtCheque.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtCreditCard
        '
        TxtCreditCard.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtCreditCard.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        TxtCreditCard.Location = New System.Drawing.Point(98, 34)
        TxtCreditCard.Name = "TxtCreditCard"
        TxtCreditCard.Size = New System.Drawing.Size(142, 24)
        TxtCreditCard.TabIndex = 696
        TxtCreditCard.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtCash
        '
        TxtCash.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtCash.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        TxtCash.Location = New System.Drawing.Point(98, 4)
        TxtCash.Name = "TxtCash"
        TxtCash.Size = New System.Drawing.Size(142, 24)
        TxtCash.TabIndex = 693
        TxtCash.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label73
        '
        Label73.AutoSize = True
        Label73.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label73.ForeColor = System.Drawing.Color.Blue
        Label73.Location = New System.Drawing.Point(8, 6)
        Label73.Name = "Label73"
        Label73.Size = New System.Drawing.Size(46, 20)
        Label73.TabIndex = 695
        Label73.Text = "Cash"
        '
        'Label75
        '
        Label75.AutoSize = True
        Label75.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label75.ForeColor = System.Drawing.Color.Blue
        Label75.Location = New System.Drawing.Point(8, 66)
        Label75.Name = "Label75"
        Label75.Size = New System.Drawing.Size(65, 20)
        Label75.TabIndex = 694
        Label75.Text = "Cheque"
        '
        'Label77
        '
        Label77.AutoSize = True
        Label77.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label77.ForeColor = System.Drawing.Color.Blue
        Label77.Location = New System.Drawing.Point(8, 36)
        Label77.Name = "Label77"
        Label77.Size = New System.Drawing.Size(89, 20)
        Label77.TabIndex = 698
        Label77.Text = "Credit Card"
        '
        'LblLineName
        '
        LblLineName.BackColor = System.Drawing.Color.Transparent
        LblLineName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        LblLineName.ForeColor = System.Drawing.Color.Blue
        LblLineName.Location = New System.Drawing.Point(345, 434)
        LblLineName.Name = "LblLineName"
        LblLineName.Size = New System.Drawing.Size(197, 21)
        LblLineName.TabIndex = 279
        LblLineName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtNominee
        '
        TxtNominee.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtNominee.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtNominee.Location = New System.Drawing.Point(68, 434)
        TxtNominee.Name = "TxtNominee"
        TxtNominee.Size = New System.Drawing.Size(126, 20)
        TxtNominee.TabIndex = 724
        '
        'Label76
        '
        Label76.AutoSize = True
        Label76.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label76.ForeColor = System.Drawing.Color.Blue
        Label76.Location = New System.Drawing.Point(4, 438)
        Label76.Name = "Label76"
        Label76.Size = New System.Drawing.Size(49, 13)
        Label76.TabIndex = 722
        Label76.Text = "Nominee"
        '
        'CboNomineeType
        '
        CboNomineeType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        CboNomineeType.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        CboNomineeType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboNomineeType.FormattingEnabled = True
        CboNomineeType.Location = New System.Drawing.Point(232, 434)
        CboNomineeType.Name = "CboNomineeType"
        CboNomineeType.Size = New System.Drawing.Size(111, 21)
        CboNomineeType.TabIndex = 721
        '
        'Label59
        '
        Label59.AutoSize = True
        Label59.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label59.ForeColor = System.Drawing.Color.Blue
        Label59.Location = New System.Drawing.Point(193, 407)
        Label59.Name = "Label59"
        Label59.Size = New System.Drawing.Size(35, 13)
        Label59.TabIndex = 493
        Label59.Text = "ID No"
        '
        'Label78
        '
        Label78.AutoSize = True
        Label78.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label78.ForeColor = System.Drawing.Color.Blue
        Label78.Location = New System.Drawing.Point(193, 438)
        Label78.Name = "Label78"
        Label78.Size = New System.Drawing.Size(31, 13)
        Label78.TabIndex = 723
        Label78.Text = "Type"
        '
        'TxtIFSCCode
        '
        TxtIFSCCode.AcceptsReturn = True
        TxtIFSCCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtIFSCCode.Cursor = System.Windows.Forms.Cursors.IBeam
        TxtIFSCCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        TxtIFSCCode.ForeColor = System.Drawing.SystemColors.WindowText
        TxtIFSCCode.Location = New System.Drawing.Point(445, 512)
        TxtIFSCCode.MaxLength = 0
        TxtIFSCCode.Name = "TxtIFSCCode"
        TxtIFSCCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        TxtIFSCCode.Size = New System.Drawing.Size(348, 20)
        TxtIFSCCode.TabIndex = 728
        '
        'TxtBankAcNo
        '
        TxtBankAcNo.AcceptsReturn = True
        TxtBankAcNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtBankAcNo.Cursor = System.Windows.Forms.Cursors.IBeam
        TxtBankAcNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        TxtBankAcNo.ForeColor = System.Drawing.SystemColors.WindowText
        TxtBankAcNo.Location = New System.Drawing.Point(445, 488)
        TxtBankAcNo.MaxLength = 0
        TxtBankAcNo.Name = "TxtBankAcNo"
        TxtBankAcNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        TxtBankAcNo.Size = New System.Drawing.Size(348, 20)
        TxtBankAcNo.TabIndex = 727
        '
        'CboBankName
        '
        CboBankName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        CboBankName.Cursor = System.Windows.Forms.Cursors.Default
        CboBankName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        CboBankName.ForeColor = System.Drawing.SystemColors.WindowText
        CboBankName.Location = New System.Drawing.Point(445, 461)
        CboBankName.Name = "CboBankName"
        CboBankName.RightToLeft = System.Windows.Forms.RightToLeft.No
        CboBankName.Size = New System.Drawing.Size(348, 23)
        CboBankName.TabIndex = 725
        '
        'Label79
        '
        Label79.AutoSize = True
        Label79.BackColor = System.Drawing.Color.Transparent
        Label79.Cursor = System.Windows.Forms.Cursors.Default
        Label79.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Label79.ForeColor = System.Drawing.Color.Blue
        Label79.Location = New System.Drawing.Point(351, 466)
        Label79.Name = "Label79"
        Label79.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label79.Size = New System.Drawing.Size(63, 13)
        Label79.TabIndex = 726
        Label79.Text = "Bank Name"
        '
        'Label80
        '
        Label80.AutoSize = True
        Label80.BackColor = System.Drawing.Color.Transparent
        Label80.Cursor = System.Windows.Forms.Cursors.Default
        Label80.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Label80.ForeColor = System.Drawing.Color.Blue
        Label80.Location = New System.Drawing.Point(351, 492)
        Label80.Name = "Label80"
        Label80.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label80.Size = New System.Drawing.Size(71, 13)
        Label80.TabIndex = 729
        Label80.Text = "Bank A/C No"
        '
        'Label88
        '
        Label88.AutoSize = True
        Label88.BackColor = System.Drawing.Color.Transparent
        Label88.Cursor = System.Windows.Forms.Cursors.Default
        Label88.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Label88.ForeColor = System.Drawing.Color.Blue
        Label88.Location = New System.Drawing.Point(351, 516)
        Label88.Name = "Label88"
        Label88.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label88.Size = New System.Drawing.Size(58, 13)
        Label88.TabIndex = 730
        Label88.Text = "IFSC Code"
        '
        'TxtMaturityDays
        '
        TxtMaturityDays.BackColor = System.Drawing.Color.White
        TxtMaturityDays.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtMaturityDays.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtMaturityDays.Location = New System.Drawing.Point(523, 536)
        TxtMaturityDays.Name = "TxtMaturityDays"
        TxtMaturityDays.Size = New System.Drawing.Size(84, 20)
        TxtMaturityDays.TabIndex = 731
        TxtMaturityDays.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        TxtMaturityDays.Visible = False
        '
        'CmdExit
        '
        CmdExit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        CmdExit.AutoEllipsis = True
        CmdExit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        CmdExit.BackColor = System.Drawing.Color.Transparent
        CmdExit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        CmdExit.Cursor = System.Windows.Forms.Cursors.Hand
        CmdExit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        CmdExit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        CmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        CmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CmdExit.ForeColor = System.Drawing.Color.Blue
        CmdExit.Image = CType(resources.GetObject("CmdExit.Image"), System.Drawing.Image)
        CmdExit.Location = New System.Drawing.Point(396, 6)
        CmdExit.Name = "CmdExit"
        CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        CmdExit.Size = New System.Drawing.Size(76, 24)
        CmdExit.TabIndex = 5
        CmdExit.Text = "E&XIT"
        CmdExit.UseVisualStyleBackColor = False
        '
        'cmdMain
        '
        cmdMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        cmdMain.AutoEllipsis = True
        cmdMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        cmdMain.BackColor = System.Drawing.Color.Transparent
        cmdMain.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        cmdMain.Cursor = System.Windows.Forms.Cursors.Hand
        cmdMain.FlatAppearance.BorderColor = System.Drawing.Color.Red
        cmdMain.FlatAppearance.BorderSize = 0
        cmdMain.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        cmdMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        cmdMain.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        cmdMain.Location = New System.Drawing.Point(187, 13)
        cmdMain.Name = "cmdMain"
        cmdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdMain.Size = New System.Drawing.Size(0, 0)
        cmdMain.TabIndex = 98
        cmdMain.Text = "&Main"
        cmdMain.UseVisualStyleBackColor = False
        '
        'CmdBack
        '
        CmdBack.Location = New System.Drawing.Point(142, 11)
        CmdBack.Name = "CmdBack"
        CmdBack.Size = New System.Drawing.Size(0, 0)
        CmdBack.TabIndex = 99
        CmdBack.Text = "&Back"
        CmdBack.UseVisualStyleBackColor = True
        '
        'CmdSave
        '
        CmdSave.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        CmdSave.AutoEllipsis = True
        CmdSave.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        CmdSave.BackColor = System.Drawing.Color.Transparent
        CmdSave.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        CmdSave.Cursor = System.Windows.Forms.Cursors.Hand
        CmdSave.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        CmdSave.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        CmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CmdSave.ForeColor = System.Drawing.Color.Blue
        CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)

    End Sub
End Class
