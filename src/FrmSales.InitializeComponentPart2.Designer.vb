Partial Class FrmSales
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSales))
        Me.FrameDenomination.Controls.Add(Me.Txt100)
        Me.FrameDenomination.Controls.Add(Me.Txt500)
        Me.FrameDenomination.Controls.Add(Me.Txt1000)
        Me.FrameDenomination.Controls.Add(Me.Label231)
        Me.FrameDenomination.Controls.Add(Me.Label232)
        Me.FrameDenomination.Controls.Add(Me.Label233)
        Me.FrameDenomination.Controls.Add(Me.Label234)
        Me.FrameDenomination.Controls.Add(Me.Label235)
        Me.FrameDenomination.Controls.Add(Me.Label236)
        Me.FrameDenomination.Controls.Add(Me.Label237)
        Me.FrameDenomination.Controls.Add(Me.Label238)
        Me.FrameDenomination.Controls.Add(Me.Label239)
        Me.FrameDenomination.Controls.Add(Me.Label240)
        Me.FrameDenomination.Controls.Add(Me.TxtTot200)
        Me.FrameDenomination.Controls.Add(Me.Label241)
        Me.FrameDenomination.Controls.Add(Me.TxtQty200)
        Me.FrameDenomination.Controls.Add(Me.Txt200)
        Me.FrameDenomination.Controls.Add(Me.Label242)
        Me.FrameDenomination.Location = New System.Drawing.Point(0, 123)
        Me.FrameDenomination.Name = "FrameDenomination"
        Me.FrameDenomination.Size = New System.Drawing.Size(48, 40)
        Me.FrameDenomination.TabIndex = 743
        Me.FrameDenomination.Visible = False
        '
        'TxtQty
        '
        Me.TxtQty.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtQty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtQty.Location = New System.Drawing.Point(183, 193)
        Me.TxtQty.Name = "TxtQty"
        Me.TxtQty.Size = New System.Drawing.Size(115, 22)
        Me.TxtQty.TabIndex = 98
        Me.TxtQty.Visible = False
        '
        'TxtTot2000
        '
        Me.TxtTot2000.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTot2000.Location = New System.Drawing.Point(292, 4)
        Me.TxtTot2000.Name = "TxtTot2000"
        Me.TxtTot2000.Size = New System.Drawing.Size(184, 29)
        Me.TxtTot2000.TabIndex = 96
        Me.TxtTot2000.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label221
        '
        Me.Label221.AutoSize = True
        Me.Label221.BackColor = System.Drawing.Color.Transparent
        Me.Label221.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label221.ForeColor = System.Drawing.Color.Blue
        Me.Label221.Location = New System.Drawing.Point(105, 6)
        Me.Label221.Name = "Label221"
        Me.Label221.Size = New System.Drawing.Size(29, 37)
        Me.Label221.TabIndex = 95
        Me.Label221.Text = "*"
        '
        'TxtQty2000
        '
        Me.TxtQty2000.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtQty2000.Location = New System.Drawing.Point(141, 4)
        Me.TxtQty2000.Name = "TxtQty2000"
        Me.TxtQty2000.Size = New System.Drawing.Size(109, 29)
        Me.TxtQty2000.TabIndex = 9
        Me.TxtQty2000.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Txt2000
        '
        Me.Txt2000.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Txt2000.Location = New System.Drawing.Point(4, 5)
        Me.Txt2000.Name = "Txt2000"
        Me.Txt2000.Size = New System.Drawing.Size(96, 26)
        Me.Txt2000.TabIndex = 93
        Me.Txt2000.Text = "2000"
        Me.Txt2000.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label222
        '
        Me.Label222.AutoSize = True
        Me.Label222.BackColor = System.Drawing.Color.Transparent
        Me.Label222.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label222.ForeColor = System.Drawing.Color.Blue
        Me.Label222.Location = New System.Drawing.Point(256, 3)
        Me.Label222.Name = "Label222"
        Me.Label222.Size = New System.Drawing.Size(30, 31)
        Me.Label222.TabIndex = 97
        Me.Label222.Text = "="
        '
        'TxtTotalAmt
        '
        Me.TxtTotalAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotalAmt.Location = New System.Drawing.Point(292, 376)
        Me.TxtTotalAmt.Name = "TxtTotalAmt"
        Me.TxtTotalAmt.Size = New System.Drawing.Size(184, 29)
        Me.TxtTotalAmt.TabIndex = 78
        Me.TxtTotalAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotCoins
        '
        Me.TxtTotCoins.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotCoins.Location = New System.Drawing.Point(292, 345)
        Me.TxtTotCoins.Name = "TxtTotCoins"
        Me.TxtTotCoins.Size = New System.Drawing.Size(184, 29)
        Me.TxtTotCoins.TabIndex = 77
        Me.TxtTotCoins.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTot1
        '
        Me.TxtTot1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTot1.Location = New System.Drawing.Point(292, 314)
        Me.TxtTot1.Name = "TxtTot1"
        Me.TxtTot1.Size = New System.Drawing.Size(184, 29)
        Me.TxtTot1.TabIndex = 76
        Me.TxtTot1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTot2
        '
        Me.TxtTot2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTot2.Location = New System.Drawing.Point(292, 283)
        Me.TxtTot2.Name = "TxtTot2"
        Me.TxtTot2.Size = New System.Drawing.Size(184, 29)
        Me.TxtTot2.TabIndex = 75
        Me.TxtTot2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTot5
        '
        Me.TxtTot5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTot5.Location = New System.Drawing.Point(292, 252)
        Me.TxtTot5.Name = "TxtTot5"
        Me.TxtTot5.Size = New System.Drawing.Size(184, 29)
        Me.TxtTot5.TabIndex = 74
        Me.TxtTot5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTot10
        '
        Me.TxtTot10.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTot10.Location = New System.Drawing.Point(292, 221)
        Me.TxtTot10.Name = "TxtTot10"
        Me.TxtTot10.Size = New System.Drawing.Size(184, 29)
        Me.TxtTot10.TabIndex = 73
        Me.TxtTot10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTot20
        '
        Me.TxtTot20.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTot20.Location = New System.Drawing.Point(292, 190)
        Me.TxtTot20.Name = "TxtTot20"
        Me.TxtTot20.Size = New System.Drawing.Size(184, 29)
        Me.TxtTot20.TabIndex = 72
        Me.TxtTot20.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTot50
        '
        Me.TxtTot50.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTot50.Location = New System.Drawing.Point(292, 159)
        Me.TxtTot50.Name = "TxtTot50"
        Me.TxtTot50.Size = New System.Drawing.Size(184, 29)
        Me.TxtTot50.TabIndex = 71
        Me.TxtTot50.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTot100
        '
        Me.TxtTot100.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTot100.Location = New System.Drawing.Point(292, 128)
        Me.TxtTot100.Name = "TxtTot100"
        Me.TxtTot100.Size = New System.Drawing.Size(184, 29)
        Me.TxtTot100.TabIndex = 70
        Me.TxtTot100.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTot500
        '
        Me.TxtTot500.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTot500.Location = New System.Drawing.Point(292, 66)
        Me.TxtTot500.Name = "TxtTot500"
        Me.TxtTot500.Size = New System.Drawing.Size(184, 29)
        Me.TxtTot500.TabIndex = 69
        Me.TxtTot500.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTot1000
        '
        Me.TxtTot1000.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTot1000.Location = New System.Drawing.Point(292, 35)
        Me.TxtTot1000.Name = "TxtTot1000"
        Me.TxtTot1000.Size = New System.Drawing.Size(184, 29)
        Me.TxtTot1000.TabIndex = 68
        Me.TxtTot1000.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label223
        '
        Me.Label223.AutoSize = True
        Me.Label223.BackColor = System.Drawing.Color.Transparent
        Me.Label223.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label223.ForeColor = System.Drawing.Color.Blue
        Me.Label223.Location = New System.Drawing.Point(105, 315)
        Me.Label223.Name = "Label223"
        Me.Label223.Size = New System.Drawing.Size(29, 37)
        Me.Label223.TabIndex = 67
        Me.Label223.Text = "*"
        '
        'Label224
        '
        Me.Label224.AutoSize = True
        Me.Label224.BackColor = System.Drawing.Color.Transparent
        Me.Label224.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label224.ForeColor = System.Drawing.Color.Blue
        Me.Label224.Location = New System.Drawing.Point(105, 280)
        Me.Label224.Name = "Label224"
        Me.Label224.Size = New System.Drawing.Size(29, 37)
        Me.Label224.TabIndex = 66
        Me.Label224.Text = "*"
        '
        'Label225
        '
        Me.Label225.AutoSize = True
        Me.Label225.BackColor = System.Drawing.Color.Transparent
        Me.Label225.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label225.ForeColor = System.Drawing.Color.Blue
        Me.Label225.Location = New System.Drawing.Point(105, 250)
        Me.Label225.Name = "Label225"
        Me.Label225.Size = New System.Drawing.Size(29, 37)
        Me.Label225.TabIndex = 65
        Me.Label225.Text = "*"
        '
        'Label226
        '
        Me.Label226.AutoSize = True
        Me.Label226.BackColor = System.Drawing.Color.Transparent
        Me.Label226.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label226.ForeColor = System.Drawing.Color.Blue
        Me.Label226.Location = New System.Drawing.Point(105, 220)
        Me.Label226.Name = "Label226"
        Me.Label226.Size = New System.Drawing.Size(29, 37)
        Me.Label226.TabIndex = 64
        Me.Label226.Text = "*"
        '
        'Label227
        '
        Me.Label227.AutoSize = True
        Me.Label227.BackColor = System.Drawing.Color.Transparent
        Me.Label227.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label227.ForeColor = System.Drawing.Color.Blue
        Me.Label227.Location = New System.Drawing.Point(105, 190)
        Me.Label227.Name = "Label227"
        Me.Label227.Size = New System.Drawing.Size(29, 37)
        Me.Label227.TabIndex = 63
        Me.Label227.Text = "*"
        '
        'Label228
        '
        Me.Label228.AutoSize = True
        Me.Label228.BackColor = System.Drawing.Color.Transparent
        Me.Label228.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label228.ForeColor = System.Drawing.Color.Blue
        Me.Label228.Location = New System.Drawing.Point(105, 159)
        Me.Label228.Name = "Label228"
        Me.Label228.Size = New System.Drawing.Size(29, 37)
        Me.Label228.TabIndex = 62
        Me.Label228.Text = "*"
        '
        'Label229
        '
        Me.Label229.AutoSize = True
        Me.Label229.BackColor = System.Drawing.Color.Transparent
        Me.Label229.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label229.ForeColor = System.Drawing.Color.Blue
        Me.Label229.Location = New System.Drawing.Point(105, 129)
        Me.Label229.Name = "Label229"
        Me.Label229.Size = New System.Drawing.Size(29, 37)
        Me.Label229.TabIndex = 58
        Me.Label229.Text = "*"
        '
        'Label230
        '
        Me.Label230.AutoSize = True
        Me.Label230.BackColor = System.Drawing.Color.Transparent
        Me.Label230.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label230.ForeColor = System.Drawing.Color.Blue
        Me.Label230.Location = New System.Drawing.Point(105, 67)
        Me.Label230.Name = "Label230"
        Me.Label230.Size = New System.Drawing.Size(29, 37)
        Me.Label230.TabIndex = 57
        Me.Label230.Text = "*"
        '
        'TxtTotQty
        '
        Me.TxtTotQty.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotQty.Location = New System.Drawing.Point(141, 376)
        Me.TxtTotQty.Name = "TxtTotQty"
        Me.TxtTotQty.Size = New System.Drawing.Size(109, 29)
        Me.TxtTotQty.TabIndex = 21
        Me.TxtTotQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtQtyCoin
        '
        Me.TxtQtyCoin.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtQtyCoin.Location = New System.Drawing.Point(141, 345)
        Me.TxtQtyCoin.Name = "TxtQtyCoin"
        Me.TxtQtyCoin.Size = New System.Drawing.Size(109, 29)
        Me.TxtQtyCoin.TabIndex = 20
        Me.TxtQtyCoin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtQty1
        '
        Me.TxtQty1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtQty1.Location = New System.Drawing.Point(141, 314)
        Me.TxtQty1.Name = "TxtQty1"
        Me.TxtQty1.Size = New System.Drawing.Size(109, 29)
        Me.TxtQty1.TabIndex = 19
        Me.TxtQty1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtQty2
        '
        Me.TxtQty2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtQty2.Location = New System.Drawing.Point(141, 283)
        Me.TxtQty2.Name = "TxtQty2"
        Me.TxtQty2.Size = New System.Drawing.Size(109, 29)
        Me.TxtQty2.TabIndex = 18
        Me.TxtQty2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtQty5
        '
        Me.TxtQty5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtQty5.Location = New System.Drawing.Point(141, 252)
        Me.TxtQty5.Name = "TxtQty5"
        Me.TxtQty5.Size = New System.Drawing.Size(109, 29)
        Me.TxtQty5.TabIndex = 17
        Me.TxtQty5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtQty10
        '
        Me.TxtQty10.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtQty10.Location = New System.Drawing.Point(141, 221)
        Me.TxtQty10.Name = "TxtQty10"
        Me.TxtQty10.Size = New System.Drawing.Size(109, 29)
        Me.TxtQty10.TabIndex = 16
        Me.TxtQty10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtQty20
        '
        Me.TxtQty20.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtQty20.Location = New System.Drawing.Point(141, 190)
        Me.TxtQty20.Name = "TxtQty20"
        Me.TxtQty20.Size = New System.Drawing.Size(109, 29)
        Me.TxtQty20.TabIndex = 15
        Me.TxtQty20.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtQty50
        '
        Me.TxtQty50.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtQty50.Location = New System.Drawing.Point(141, 159)
        Me.TxtQty50.Name = "TxtQty50"
        Me.TxtQty50.Size = New System.Drawing.Size(109, 29)
        Me.TxtQty50.TabIndex = 14
        Me.TxtQty50.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtQty100
        '
        Me.TxtQty100.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtQty100.Location = New System.Drawing.Point(141, 128)
        Me.TxtQty100.Name = "TxtQty100"
        Me.TxtQty100.Size = New System.Drawing.Size(109, 29)
        Me.TxtQty100.TabIndex = 13
        Me.TxtQty100.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtQty500
        '
        Me.TxtQty500.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtQty500.Location = New System.Drawing.Point(141, 66)
        Me.TxtQty500.Name = "TxtQty500"
        Me.TxtQty500.Size = New System.Drawing.Size(109, 29)
        Me.TxtQty500.TabIndex = 11
        Me.TxtQty500.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtQty1000
        '
        Me.TxtQty1000.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtQty1000.Location = New System.Drawing.Point(141, 35)
        Me.TxtQty1000.Name = "TxtQty1000"
        Me.TxtQty1000.Size = New System.Drawing.Size(109, 29)
        Me.TxtQty1000.TabIndex = 10
        Me.TxtQty1000.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(4, 377)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(96, 26)
        Me.TextBox1.TabIndex = 10
        Me.TextBox1.Text = "Total"
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox20
        '
        Me.TextBox20.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox20.Location = New System.Drawing.Point(4, 346)
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(96, 26)
        Me.TextBox20.TabIndex = 9
        Me.TextBox20.Text = "Coins"
        Me.TextBox20.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Txt1
        '
        Me.Txt1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Txt1.Location = New System.Drawing.Point(4, 315)
        Me.Txt1.Name = "Txt1"
        Me.Txt1.Size = New System.Drawing.Size(96, 26)
        Me.Txt1.TabIndex = 8
        Me.Txt1.Text = "1"
        Me.Txt1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Txt2
        '
        Me.Txt2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Txt2.Location = New System.Drawing.Point(4, 284)
        Me.Txt2.Name = "Txt2"
        Me.Txt2.Size = New System.Drawing.Size(96, 26)
        Me.Txt2.TabIndex = 7
        Me.Txt2.Text = "2"
        Me.Txt2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Txt5
        '
        Me.Txt5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Txt5.Location = New System.Drawing.Point(4, 253)
        Me.Txt5.Name = "Txt5"
        Me.Txt5.Size = New System.Drawing.Size(96, 26)
        Me.Txt5.TabIndex = 6
        Me.Txt5.Text = "5"
        Me.Txt5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Txt10
        '
        Me.Txt10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Txt10.Location = New System.Drawing.Point(4, 222)
        Me.Txt10.Name = "Txt10"
        Me.Txt10.Size = New System.Drawing.Size(96, 26)
        Me.Txt10.TabIndex = 5
        Me.Txt10.Text = "10"
        Me.Txt10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Txt20
        '
        Me.Txt20.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Txt20.Location = New System.Drawing.Point(4, 191)
        Me.Txt20.Name = "Txt20"
        Me.Txt20.Size = New System.Drawing.Size(96, 26)
        Me.Txt20.TabIndex = 4
        Me.Txt20.Text = "20"
        Me.Txt20.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Txt50
        '
        Me.Txt50.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Txt50.Location = New System.Drawing.Point(4, 160)
        Me.Txt50.Name = "Txt50"
        Me.Txt50.Size = New System.Drawing.Size(96, 26)
        Me.Txt50.TabIndex = 3
        Me.Txt50.Text = "50"
        Me.Txt50.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Txt100
        '
        Me.Txt100.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Txt100.Location = New System.Drawing.Point(4, 129)
        Me.Txt100.Name = "Txt100"
        Me.Txt100.Size = New System.Drawing.Size(96, 26)
        Me.Txt100.TabIndex = 2
        Me.Txt100.Text = "100"
        Me.Txt100.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Txt500
        '
        Me.Txt500.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Txt500.Location = New System.Drawing.Point(4, 67)
        Me.Txt500.Name = "Txt500"
        Me.Txt500.Size = New System.Drawing.Size(96, 26)
        Me.Txt500.TabIndex = 1
        Me.Txt500.Text = "500"
        Me.Txt500.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Txt1000
        '
        Me.Txt1000.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Txt1000.Location = New System.Drawing.Point(4, 36)
        Me.Txt1000.Name = "Txt1000"
        Me.Txt1000.Size = New System.Drawing.Size(96, 26)
        Me.Txt1000.TabIndex = 0
        Me.Txt1000.Text = "1000"
        Me.Txt1000.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label231
        '
        Me.Label231.AutoSize = True
        Me.Label231.BackColor = System.Drawing.Color.Transparent
        Me.Label231.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label231.ForeColor = System.Drawing.Color.Blue
        Me.Label231.Location = New System.Drawing.Point(105, 38)
        Me.Label231.Name = "Label231"
        Me.Label231.Size = New System.Drawing.Size(29, 37)
        Me.Label231.TabIndex = 56
        Me.Label231.Text = "*"
        '
        'Label232
        '
        Me.Label232.AutoSize = True
        Me.Label232.BackColor = System.Drawing.Color.Transparent
        Me.Label232.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label232.ForeColor = System.Drawing.Color.Blue
        Me.Label232.Location = New System.Drawing.Point(256, 313)
        Me.Label232.Name = "Label232"
        Me.Label232.Size = New System.Drawing.Size(30, 31)
        Me.Label232.TabIndex = 87
        Me.Label232.Text = "="
        '
        'Label233
        '
        Me.Label233.AutoSize = True
        Me.Label233.BackColor = System.Drawing.Color.Transparent
        Me.Label233.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label233.ForeColor = System.Drawing.Color.Blue
        Me.Label233.Location = New System.Drawing.Point(256, 282)
        Me.Label233.Name = "Label233"
        Me.Label233.Size = New System.Drawing.Size(30, 31)
        Me.Label233.TabIndex = 86
        Me.Label233.Text = "="
        '
        'Label234
        '
        Me.Label234.AutoSize = True
        Me.Label234.BackColor = System.Drawing.Color.Transparent
        Me.Label234.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label234.ForeColor = System.Drawing.Color.Blue
        Me.Label234.Location = New System.Drawing.Point(256, 251)
        Me.Label234.Name = "Label234"
        Me.Label234.Size = New System.Drawing.Size(30, 31)
        Me.Label234.TabIndex = 85
        Me.Label234.Text = "="
        '
        'Label235
        '
        Me.Label235.AutoSize = True
        Me.Label235.BackColor = System.Drawing.Color.Transparent
        Me.Label235.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label235.ForeColor = System.Drawing.Color.Blue
        Me.Label235.Location = New System.Drawing.Point(256, 220)
        Me.Label235.Name = "Label235"
        Me.Label235.Size = New System.Drawing.Size(30, 31)
        Me.Label235.TabIndex = 84
        Me.Label235.Text = "="
        '
        'Label236
        '
        Me.Label236.AutoSize = True
        Me.Label236.BackColor = System.Drawing.Color.Transparent
        Me.Label236.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label236.ForeColor = System.Drawing.Color.Blue
        Me.Label236.Location = New System.Drawing.Point(256, 189)
        Me.Label236.Name = "Label236"
        Me.Label236.Size = New System.Drawing.Size(30, 31)
        Me.Label236.TabIndex = 83
        Me.Label236.Text = "="
        '
        'Label237
        '
        Me.Label237.AutoSize = True
        Me.Label237.BackColor = System.Drawing.Color.Transparent
        Me.Label237.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label237.ForeColor = System.Drawing.Color.Blue
        Me.Label237.Location = New System.Drawing.Point(256, 158)
        Me.Label237.Name = "Label237"
        Me.Label237.Size = New System.Drawing.Size(30, 31)
        Me.Label237.TabIndex = 82
        Me.Label237.Text = "="
        '
        'Label238
        '
        Me.Label238.AutoSize = True
        Me.Label238.BackColor = System.Drawing.Color.Transparent
        Me.Label238.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label238.ForeColor = System.Drawing.Color.Blue
        Me.Label238.Location = New System.Drawing.Point(256, 127)
        Me.Label238.Name = "Label238"
        Me.Label238.Size = New System.Drawing.Size(30, 31)
        Me.Label238.TabIndex = 81
        Me.Label238.Text = "="
        '
        'Label239
        '
        Me.Label239.AutoSize = True
        Me.Label239.BackColor = System.Drawing.Color.Transparent
        Me.Label239.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label239.ForeColor = System.Drawing.Color.Blue
        Me.Label239.Location = New System.Drawing.Point(256, 65)
        Me.Label239.Name = "Label239"
        Me.Label239.Size = New System.Drawing.Size(30, 31)
        Me.Label239.TabIndex = 80
        Me.Label239.Text = "="
        '
        'Label240
        '
        Me.Label240.AutoSize = True
        Me.Label240.BackColor = System.Drawing.Color.Transparent
        Me.Label240.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label240.ForeColor = System.Drawing.Color.Blue
        Me.Label240.Location = New System.Drawing.Point(256, 34)
        Me.Label240.Name = "Label240"
        Me.Label240.Size = New System.Drawing.Size(30, 31)
        Me.Label240.TabIndex = 79
        Me.Label240.Text = "="
        '
        'TxtTot200
        '
        Me.TxtTot200.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTot200.Location = New System.Drawing.Point(292, 97)
        Me.TxtTot200.Name = "TxtTot200"
        Me.TxtTot200.Size = New System.Drawing.Size(184, 29)
        Me.TxtTot200.TabIndex = 91
        Me.TxtTot200.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label241
        '
        Me.Label241.AutoSize = True
        Me.Label241.BackColor = System.Drawing.Color.Transparent
        Me.Label241.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label241.ForeColor = System.Drawing.Color.Blue
        Me.Label241.Location = New System.Drawing.Point(105, 101)
        Me.Label241.Name = "Label241"
        Me.Label241.Size = New System.Drawing.Size(29, 37)
        Me.Label241.TabIndex = 90
        Me.Label241.Text = "*"
        '
        'TxtQty200
        '
        Me.TxtQty200.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtQty200.Location = New System.Drawing.Point(141, 97)
        Me.TxtQty200.Name = "TxtQty200"
        Me.TxtQty200.Size = New System.Drawing.Size(109, 29)
        Me.TxtQty200.TabIndex = 12
        Me.TxtQty200.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Txt200
        '
        Me.Txt200.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Txt200.Location = New System.Drawing.Point(4, 98)
        Me.Txt200.Name = "Txt200"
        Me.Txt200.Size = New System.Drawing.Size(96, 26)
        Me.Txt200.TabIndex = 88
        Me.Txt200.Text = "200"
        Me.Txt200.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label242
        '
        Me.Label242.AutoSize = True
        Me.Label242.BackColor = System.Drawing.Color.Transparent
        Me.Label242.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label242.ForeColor = System.Drawing.Color.Blue
        Me.Label242.Location = New System.Drawing.Point(256, 96)
        Me.Label242.Name = "Label242"
        Me.Label242.Size = New System.Drawing.Size(30, 31)
        Me.Label242.TabIndex = 92
        Me.Label242.Text = "="
        '
        'MsfChitWas
        '
        Me.MsfChitWas.BackColor = System.Drawing.Color.White
        Me.MsfChitWas.ColumnInfo = "7,1,0,0,0,115,Columns:"
        Me.MsfChitWas.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.MsfChitWas.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfChitWas.Location = New System.Drawing.Point(0, 264)
        Me.MsfChitWas.Name = "MsfChitWas"
        Me.MsfChitWas.Rows.DefaultSize = 23
        Me.MsfChitWas.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.MsfChitWas.Size = New System.Drawing.Size(98, 111)
        Me.MsfChitWas.StyleInfo = resources.GetString("MsfChitWas.StyleInfo")
        Me.MsfChitWas.TabIndex = 742
        Me.MsfChitWas.Visible = False
        '
        'cusflx
        '
        Me.cusflx.AllowEditing = False
        Me.cusflx.ColumnInfo = "10,0,0,0,0,115,Columns:"
        Me.cusflx.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cusflx.Location = New System.Drawing.Point(601, 233)
        Me.cusflx.Name = "cusflx"
        Me.cusflx.Rows.DefaultSize = 23
        Me.cusflx.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.cusflx.Size = New System.Drawing.Size(32, 104)
        Me.cusflx.StyleInfo = resources.GetString("cusflx.StyleInfo")
        Me.cusflx.TabIndex = 711
        Me.cusflx.Visible = False
        '
        'TxtRemarks
        '
        Me.TxtRemarks.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRemarks.Location = New System.Drawing.Point(87, 534)
        Me.TxtRemarks.MaxLength = 100
        Me.TxtRemarks.Name = "TxtRemarks"
        Me.TxtRemarks.Size = New System.Drawing.Size(403, 22)
        Me.TxtRemarks.TabIndex = 741
        '
        'MsfChit
        '
        Me.MsfChit.BackColor = System.Drawing.Color.PowderBlue
        Me.MsfChit.ColumnInfo = "7,1,0,0,0,105,Columns:"
        Me.MsfChit.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.MsfChit.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfChit.Location = New System.Drawing.Point(0, 175)
        Me.MsfChit.Name = "MsfChit"
        Me.MsfChit.Rows.DefaultSize = 21
        Me.MsfChit.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.MsfChit.Size = New System.Drawing.Size(98, 199)
        Me.MsfChit.StyleInfo = resources.GetString("MsfChit.StyleInfo")
        Me.MsfChit.TabIndex = 732
        Me.MsfChit.Visible = False
        '
        'FrameWastage
        '
        Me.FrameWastage.Controls.Add(Me.LstSt)
        Me.FrameWastage.Controls.Add(Me.Button2)
        Me.FrameWastage.Controls.Add(Me.Button6)
        Me.FrameWastage.Controls.Add(Me.LblProduct)
        Me.FrameWastage.Controls.Add(Me.MsfWastage)
        Me.FrameWastage.Controls.Add(Me.PanelEstimate)
        Me.FrameWastage.Controls.Add(Me.TxtMaker)
        Me.FrameWastage.Controls.Add(Me.CboStProcode)
        Me.FrameWastage.Controls.Add(Me.TxtStTaxs)
        Me.FrameWastage.Controls.Add(Me.Label192)
        Me.FrameWastage.Controls.Add(Me.TxtStAmtWOTax)
        Me.FrameWastage.Controls.Add(Me.Label30)
        Me.FrameWastage.Controls.Add(Me.Label166)
        Me.FrameWastage.Controls.Add(Me.CboStSubcode)
        Me.FrameWastage.Controls.Add(Me.Label57)
        Me.FrameWastage.Controls.Add(Me.Label158)
        Me.FrameWastage.Controls.Add(Me.CboStSize)
        Me.FrameWastage.Controls.Add(Me.CboPCW)
        Me.FrameWastage.Controls.Add(Me.Label29)
        Me.FrameWastage.Controls.Add(Me.TxtStRate)
        Me.FrameWastage.Controls.Add(Me.Label65)
        Me.FrameWastage.Controls.Add(Me.Label58)
        Me.FrameWastage.Controls.Add(Me.TxtStPcs)
        Me.FrameWastage.Controls.Add(Me.TxtStWt)
        Me.FrameWastage.Controls.Add(Me.Label32)
        Me.FrameWastage.Controls.Add(Me.Label56)
        Me.FrameWastage.Controls.Add(Me.TxtStAmt)
        Me.FrameWastage.Controls.Add(Me.Label167)
        Me.FrameWastage.Location = New System.Drawing.Point(1, 2)
        Me.FrameWastage.Name = "FrameWastage"
        Me.FrameWastage.Size = New System.Drawing.Size(10, 38)
        Me.FrameWastage.TabIndex = 669
        Me.FrameWastage.Visible = False
        '
        'LstSt
        '
        Me.LstSt.AllowColumnReorder = True
        Me.LstSt.AllowDrop = True
        Me.LstSt.AutoArrange = False
        Me.LstSt.BackColor = System.Drawing.Color.PowderBlue
        Me.LstSt.BackgroundImageTiled = True
        Me.LstSt.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstSt.ForeColor = System.Drawing.Color.Black
        Me.LstSt.FullRowSelect = True
        Me.LstSt.GridLines = True
        Me.LstSt.LabelEdit = True
        Me.LstSt.Location = New System.Drawing.Point(451, 297)
        Me.LstSt.MultiSelect = False
        Me.LstSt.Name = "LstSt"
        Me.LstSt.Size = New System.Drawing.Size(768, 150)
        Me.LstSt.TabIndex = 480
        Me.LstSt.UseCompatibleStateImageBehavior = False
        Me.LstSt.View = System.Windows.Forms.View.Details
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button2.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.Blue
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(214, 453)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(84, 30)
        Me.Button2.TabIndex = 534
        Me.Button2.Text = "Close"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button6.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.Button6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button6.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.ForeColor = System.Drawing.Color.Blue
        Me.Button6.Image = CType(resources.GetObject("Button6.Image"), System.Drawing.Image)
        Me.Button6.Location = New System.Drawing.Point(127, 453)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(84, 30)
        Me.Button6.TabIndex = 533
        Me.Button6.Text = "Save"
        Me.Button6.UseVisualStyleBackColor = False
        '
        'LblProduct
        '
        Me.LblProduct.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.LblProduct.ForeColor = System.Drawing.Color.Blue
        Me.LblProduct.Location = New System.Drawing.Point(61, 4)
        Me.LblProduct.Name = "LblProduct"
        Me.LblProduct.Size = New System.Drawing.Size(342, 24)
        Me.LblProduct.TabIndex = 532
        Me.LblProduct.Text = "Product"
        Me.LblProduct.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'MsfWastage
        '
        Me.MsfWastage.ColumnInfo = "10,0,0,0,0,115,Columns:"
        Me.MsfWastage.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfWastage.ForeColor = System.Drawing.Color.Black
        Me.MsfWastage.Location = New System.Drawing.Point(4, 32)
        Me.MsfWastage.Name = "MsfWastage"
        Me.MsfWastage.Rows.DefaultSize = 23
        Me.MsfWastage.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfWastage.Size = New System.Drawing.Size(394, 415)
        Me.MsfWastage.StyleInfo = resources.GetString("MsfWastage.StyleInfo")
        Me.MsfWastage.TabIndex = 531
        '
        'PanelEstimate
        '
        Me.PanelEstimate.BackColor = System.Drawing.Color.Transparent
        Me.PanelEstimate.Controls.Add(Me.Panel1)
        Me.PanelEstimate.Controls.Add(Me.TxtHMValCheck)
        Me.PanelEstimate.Controls.Add(Me.TxtMCValCheck)
        Me.PanelEstimate.Controls.Add(Me.TxtWasValCheck)
        Me.PanelEstimate.Controls.Add(Me.PanelOrder)
        Me.PanelEstimate.Controls.Add(Me.FrameFinal)
        Me.PanelEstimate.Controls.Add(Me.CboBranch)
        Me.PanelEstimate.Controls.Add(Me.Label191)
        Me.PanelEstimate.Controls.Add(Me.TxtDealerTagID)
        Me.PanelEstimate.Controls.Add(Me.Label165)
        Me.PanelEstimate.Controls.Add(Me.Label163)
        Me.PanelEstimate.Controls.Add(Me.LblTrans)
        Me.PanelEstimate.Controls.Add(Me.Label162)
        Me.PanelEstimate.Controls.Add(Me.Label161)
        Me.PanelEstimate.Controls.Add(Me.Label160)
        Me.PanelEstimate.Controls.Add(Me.Label159)
        Me.PanelEstimate.Controls.Add(Me.CboTransactionType)
        Me.PanelEstimate.Controls.Add(Me.TxtPurity)
        Me.PanelEstimate.Controls.Add(Me.lblUserCode)
        Me.PanelEstimate.Controls.Add(Me.Label24)
        Me.PanelEstimate.Controls.Add(Me.CboSettings)
        Me.PanelEstimate.Controls.Add(Me.TxtPictPath)
        Me.PanelEstimate.Controls.Add(Me.lblUserName)
        Me.PanelEstimate.Controls.Add(Me.Label150)
        Me.PanelEstimate.Controls.Add(Me.CboMC)
        Me.PanelEstimate.Controls.Add(Me.Label147)
        Me.PanelEstimate.Controls.Add(Me.Panel6)
        Me.PanelEstimate.Controls.Add(Me.LstStone)
        Me.PanelEstimate.Controls.Add(Me.ListView1)
        Me.PanelEstimate.Controls.Add(Me.Label31)
        Me.PanelEstimate.Controls.Add(Me.TextBox58)
        Me.PanelEstimate.Controls.Add(Me.TextBox59)
        Me.PanelEstimate.Controls.Add(Me.TextBox60)
        Me.PanelEstimate.Controls.Add(Me.Label33)
        Me.PanelEstimate.Controls.Add(Me.Label34)
        Me.PanelEstimate.Controls.Add(Me.TxtWasPcs)
        Me.PanelEstimate.Controls.Add(Me.TxtWasFix)
        Me.PanelEstimate.Controls.Add(Me.TxtWasPer)
        Me.PanelEstimate.Controls.Add(Me.TxtWasgm)
        Me.PanelEstimate.Controls.Add(Me.TxtHMpcs)
        Me.PanelEstimate.Controls.Add(Me.TxtHMfix)
        Me.PanelEstimate.Controls.Add(Me.TxtHMper)
        Me.PanelEstimate.Controls.Add(Me.TxtHMgm)
        Me.PanelEstimate.Controls.Add(Me.TxtMCpcs)
        Me.PanelEstimate.Controls.Add(Me.TxtMCfix)
        Me.PanelEstimate.Controls.Add(Me.TxtMCper)
        Me.PanelEstimate.Controls.Add(Me.TxtMCgm)
        Me.PanelEstimate.Controls.Add(Me.Label35)
        Me.PanelEstimate.Controls.Add(Me.Label36)
        Me.PanelEstimate.Controls.Add(Me.Label37)
        Me.PanelEstimate.Controls.Add(Me.Label38)
        Me.PanelEstimate.Controls.Add(Me.Label39)
        Me.PanelEstimate.Controls.Add(Me.Label40)
        Me.PanelEstimate.Controls.Add(Me.Label41)
        Me.PanelEstimate.Controls.Add(Me.Label42)
        Me.PanelEstimate.Controls.Add(Me.Label43)
        Me.PanelEstimate.Controls.Add(Me.Label45)
        Me.PanelEstimate.Controls.Add(Me.Label46)
        Me.PanelEstimate.Controls.Add(Me.Label47)
        Me.PanelEstimate.Controls.Add(Me.Label130)
        Me.PanelEstimate.Controls.Add(Me.CboSize)
        Me.PanelEstimate.Controls.Add(Me.CboTagType)
        Me.PanelEstimate.Controls.Add(Me.TxtOrdRepNo)
        Me.PanelEstimate.Controls.Add(Me.TxtRateId)
        Me.PanelEstimate.Controls.Add(Me.TextBox61)
        Me.PanelEstimate.Controls.Add(Me.TextBox62)
        Me.PanelEstimate.Controls.Add(Me.TextBox63)
        Me.PanelEstimate.Controls.Add(Me.TextBox64)
        Me.PanelEstimate.Controls.Add(Me.TextBox65)
        Me.PanelEstimate.Controls.Add(Me.CboSubProName)
        Me.PanelEstimate.Controls.Add(Me.CboProName)
        Me.PanelEstimate.Controls.Add(Me.Label48)
        Me.PanelEstimate.Controls.Add(Me.TextBox66)
        Me.PanelEstimate.Controls.Add(Me.Label49)
        Me.PanelEstimate.Controls.Add(Me.Label50)
        Me.PanelEstimate.Controls.Add(Me.Label51)
        Me.PanelEstimate.Controls.Add(Me.Label52)
        Me.PanelEstimate.Controls.Add(Me.TxtSilverBullion)
        Me.PanelEstimate.Controls.Add(Me.TxtGoldBullion)
        Me.PanelEstimate.Controls.Add(Me.Label53)
        Me.PanelEstimate.Controls.Add(Me.Label54)
        Me.PanelEstimate.Controls.Add(Me.Label55)
        Me.PanelEstimate.Controls.Add(Me.txtEstNo)
        Me.PanelEstimate.Controls.Add(Me.TxtDiaTax)
        Me.PanelEstimate.Controls.Add(Me.TxtStnTax)
        Me.PanelEstimate.Controls.Add(Me.Label151)
        Me.PanelEstimate.Controls.Add(Me.Label59)
        Me.PanelEstimate.Controls.Add(Me.Label60)
        Me.PanelEstimate.Controls.Add(Me.Label61)
        Me.PanelEstimate.Controls.Add(Me.Label62)
        Me.PanelEstimate.Controls.Add(Me.Label131)
        Me.PanelEstimate.Controls.Add(Me.Label63)
        Me.PanelEstimate.Controls.Add(Me.Label64)
        Me.PanelEstimate.Controls.Add(Me.CboWas)
        Me.PanelEstimate.Controls.Add(Me.CboHm)
        Me.PanelEstimate.Controls.Add(Me.Label148)
        Me.PanelEstimate.Controls.Add(Me.Label149)
        Me.PanelEstimate.Controls.Add(Me.TxtTagGrsWt)
        Me.PanelEstimate.Controls.Add(Me.TxtTagPcs)
        Me.PanelEstimate.Controls.Add(Me.TxtTagDiaWt)
        Me.PanelEstimate.Controls.Add(Me.TxtTagStWt)
        Me.PanelEstimate.Controls.Add(Me.TxtTagDiaAmt)
        Me.PanelEstimate.Controls.Add(Me.TxtTagStAmt)
        Me.PanelEstimate.Controls.Add(Me.TxtTagNetWt)
        Me.PanelEstimate.Controls.Add(Me.TxtTagRateId)
        Me.PanelEstimate.Controls.Add(Me.TxtTagStPcs)
        Me.PanelEstimate.Controls.Add(Me.TxtTagDiaPcs)
        Me.PanelEstimate.Controls.Add(Me.TxtStonePcs)
        Me.PanelEstimate.Controls.Add(Me.TxtDiamondPcs)
        Me.PanelEstimate.Controls.Add(Me.Label215)
        Me.PanelEstimate.Controls.Add(Me.Label214)
        Me.PanelEstimate.Controls.Add(Me.Label66)
        Me.PanelEstimate.Controls.Add(Me.TxtWasVal)
    End Sub

End Class
