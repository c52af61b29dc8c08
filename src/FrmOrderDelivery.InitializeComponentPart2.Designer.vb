Partial Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmOrderDelivery))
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
        'TextBox37
        '
        Me.TextBox37.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox37.Location = New System.Drawing.Point(4, 346)
        Me.TextBox37.Name = "TextBox37"
        Me.TextBox37.Size = New System.Drawing.Size(96, 26)
        Me.TextBox37.TabIndex = 9
        Me.TextBox37.Text = "Coins"
        Me.TextBox37.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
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
        Me.MsfChitWas.Location = New System.Drawing.Point(0, 265)
        Me.MsfChitWas.Name = "MsfChitWas"
        Me.MsfChitWas.Rows.DefaultSize = 23
        Me.MsfChitWas.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.MsfChitWas.Size = New System.Drawing.Size(987, 111)
        Me.MsfChitWas.StyleInfo = resources.GetString("MsfChitWas.StyleInfo")
        Me.MsfChitWas.TabIndex = 747
        Me.MsfChitWas.Visible = False
        '
        'TxtChitDiscount
        '
        Me.TxtChitDiscount.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtChitDiscount.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtChitDiscount.Location = New System.Drawing.Point(880, 507)
        Me.TxtChitDiscount.Name = "TxtChitDiscount"
        Me.TxtChitDiscount.Size = New System.Drawing.Size(107, 24)
        Me.TxtChitDiscount.TabIndex = 746
        Me.TxtChitDiscount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MsfChit
        '
        Me.MsfChit.BackColor = System.Drawing.Color.PowderBlue
        Me.MsfChit.ColumnInfo = "7,1,0,0,0,115,Columns:"
        Me.MsfChit.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.MsfChit.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfChit.Location = New System.Drawing.Point(0, 175)
        Me.MsfChit.Name = "MsfChit"
        Me.MsfChit.Rows.DefaultSize = 23
        Me.MsfChit.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.MsfChit.Size = New System.Drawing.Size(987, 201)
        Me.MsfChit.StyleInfo = resources.GetString("MsfChit.StyleInfo")
        Me.MsfChit.TabIndex = 744
        Me.MsfChit.Visible = False
        '
        'PanelFind
        '
        Me.PanelFind.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelFind.Controls.Add(Me.CboFind)
        Me.PanelFind.Location = New System.Drawing.Point(134, 33)
        Me.PanelFind.Name = "PanelFind"
        Me.PanelFind.Size = New System.Drawing.Size(110, 71)
        Me.PanelFind.TabIndex = 483
        Me.PanelFind.Visible = False
        '
        'CboFind
        '
        Me.CboFind.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CboFind.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboFind.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CboFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboFind.FormattingEnabled = True
        Me.CboFind.Location = New System.Drawing.Point(2, 0)
        Me.CboFind.Name = "CboFind"
        Me.CboFind.Size = New System.Drawing.Size(378, 23)
        Me.CboFind.TabIndex = 11
        '
        'CboTaxType
        '
        Me.CboTaxType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboTaxType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboTaxType.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboTaxType.Font = New System.Drawing.Font("Times New Roman", 10.0!, System.Drawing.FontStyle.Bold)
        Me.CboTaxType.FormattingEnabled = True
        Me.CboTaxType.Location = New System.Drawing.Point(989, 508)
        Me.CboTaxType.Name = "CboTaxType"
        Me.CboTaxType.Size = New System.Drawing.Size(131, 23)
        Me.CboTaxType.TabIndex = 724
        '
        'FrameBank
        '
        Me.FrameBank.Controls.Add(Me.CboChequeBank)
        Me.FrameBank.Controls.Add(Me.Label217)
        Me.FrameBank.Controls.Add(Me.TxtPrintFormat)
        Me.FrameBank.Controls.Add(Me.LstSales)
        Me.FrameBank.Controls.Add(Me.LstPurStone)
        Me.FrameBank.Controls.Add(Me.LstPurchase)
        Me.FrameBank.Controls.Add(Me.LstCollection)
        Me.FrameBank.Controls.Add(Me.DtpChqDate)
        Me.FrameBank.Controls.Add(Me.TxtBankCharges)
        Me.FrameBank.Controls.Add(Me.TxtBankTotNos)
        Me.FrameBank.Controls.Add(Me.Label109)
        Me.FrameBank.Controls.Add(Me.TxtBankTotAmt)
        Me.FrameBank.Controls.Add(Me.Label110)
        Me.FrameBank.Controls.Add(Me.LstBank)
        Me.FrameBank.Controls.Add(Me.Label111)
        Me.FrameBank.Controls.Add(Me.TxtChqNo)
        Me.FrameBank.Controls.Add(Me.TxtChqAmt)
        Me.FrameBank.Controls.Add(Me.CboBank)
        Me.FrameBank.Controls.Add(Me.Label112)
        Me.FrameBank.Controls.Add(Me.Label113)
        Me.FrameBank.Controls.Add(Me.TxtBankCharge)
        Me.FrameBank.Controls.Add(Me.Label114)
        Me.FrameBank.Controls.Add(Me.Label115)
        Me.FrameBank.Location = New System.Drawing.Point(428, 173)
        Me.FrameBank.Name = "FrameBank"
        Me.FrameBank.Size = New System.Drawing.Size(397, 206)
        Me.FrameBank.TabIndex = 56
        Me.FrameBank.TabStop = False
        Me.FrameBank.Visible = False
        '
        'CboChequeBank
        '
        Me.CboChequeBank.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboChequeBank.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboChequeBank.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboChequeBank.FormattingEnabled = True
        Me.CboChequeBank.Location = New System.Drawing.Point(71, 11)
        Me.CboChequeBank.Name = "CboChequeBank"
        Me.CboChequeBank.Size = New System.Drawing.Size(324, 21)
        Me.CboChequeBank.TabIndex = 717
        '
        'Label217
        '
        Me.Label217.AutoSize = True
        Me.Label217.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label217.ForeColor = System.Drawing.Color.Blue
        Me.Label217.Location = New System.Drawing.Point(2, 15)
        Me.Label217.Name = "Label217"
        Me.Label217.Size = New System.Drawing.Size(72, 13)
        Me.Label217.TabIndex = 718
        Me.Label217.Text = "Cheque Bank"
        '
        'TxtPrintFormat
        '
        Me.TxtPrintFormat.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPrintFormat.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPrintFormat.Location = New System.Drawing.Point(145, 90)
        Me.TxtPrintFormat.Name = "TxtPrintFormat"
        Me.TxtPrintFormat.Size = New System.Drawing.Size(107, 26)
        Me.TxtPrintFormat.TabIndex = 716
        Me.TxtPrintFormat.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtPrintFormat.Visible = False
        '
        'LstSales
        '
        Me.LstSales.AllowColumnReorder = True
        Me.LstSales.AllowDrop = True
        Me.LstSales.AutoArrange = False
        Me.LstSales.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LstSales.BackgroundImageTiled = True
        Me.LstSales.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstSales.ForeColor = System.Drawing.Color.Black
        Me.LstSales.FullRowSelect = True
        Me.LstSales.GridLines = True
        Me.LstSales.LabelEdit = True
        Me.LstSales.Location = New System.Drawing.Point(204, 109)
        Me.LstSales.MultiSelect = False
        Me.LstSales.Name = "LstSales"
        Me.LstSales.Size = New System.Drawing.Size(20, 20)
        Me.LstSales.TabIndex = 691
        Me.LstSales.UseCompatibleStateImageBehavior = False
        Me.LstSales.View = System.Windows.Forms.View.Details
        Me.LstSales.Visible = False
        '
        'LstPurStone
        '
        Me.LstPurStone.AllowColumnReorder = True
        Me.LstPurStone.AllowDrop = True
        Me.LstPurStone.AutoArrange = False
        Me.LstPurStone.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LstPurStone.BackgroundImageTiled = True
        Me.LstPurStone.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstPurStone.ForeColor = System.Drawing.Color.Black
        Me.LstPurStone.FullRowSelect = True
        Me.LstPurStone.GridLines = True
        Me.LstPurStone.LabelEdit = True
        Me.LstPurStone.Location = New System.Drawing.Point(196, 101)
        Me.LstPurStone.MultiSelect = False
        Me.LstPurStone.Name = "LstPurStone"
        Me.LstPurStone.Size = New System.Drawing.Size(20, 20)
        Me.LstPurStone.TabIndex = 690
        Me.LstPurStone.UseCompatibleStateImageBehavior = False
        Me.LstPurStone.View = System.Windows.Forms.View.Details
        Me.LstPurStone.Visible = False
        '
        'LstPurchase
        '
        Me.LstPurchase.AllowColumnReorder = True
        Me.LstPurchase.AllowDrop = True
        Me.LstPurchase.AutoArrange = False
        Me.LstPurchase.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LstPurchase.BackgroundImageTiled = True
        Me.LstPurchase.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstPurchase.ForeColor = System.Drawing.Color.Black
        Me.LstPurchase.FullRowSelect = True
        Me.LstPurchase.GridLines = True
        Me.LstPurchase.LabelEdit = True
        Me.LstPurchase.Location = New System.Drawing.Point(188, 93)
        Me.LstPurchase.MultiSelect = False
        Me.LstPurchase.Name = "LstPurchase"
        Me.LstPurchase.Size = New System.Drawing.Size(20, 20)
        Me.LstPurchase.TabIndex = 688
        Me.LstPurchase.UseCompatibleStateImageBehavior = False
        Me.LstPurchase.View = System.Windows.Forms.View.Details
        Me.LstPurchase.Visible = False
        '
        'LstCollection
        '
        Me.LstCollection.AllowColumnReorder = True
        Me.LstCollection.AllowDrop = True
        Me.LstCollection.AutoArrange = False
        Me.LstCollection.BackColor = System.Drawing.Color.White
        Me.LstCollection.BackgroundImageTiled = True
        Me.LstCollection.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstCollection.ForeColor = System.Drawing.Color.Black
        Me.LstCollection.FullRowSelect = True
        Me.LstCollection.GridLines = True
        Me.LstCollection.LabelEdit = True
        Me.LstCollection.Location = New System.Drawing.Point(150, 51)
        Me.LstCollection.MultiSelect = False
        Me.LstCollection.Name = "LstCollection"
        Me.LstCollection.Size = New System.Drawing.Size(96, 105)
        Me.LstCollection.TabIndex = 531
        Me.LstCollection.UseCompatibleStateImageBehavior = False
        Me.LstCollection.View = System.Windows.Forms.View.Details
        Me.LstCollection.Visible = False
        '
        'DtpChqDate
        '
        Me.DtpChqDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpChqDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpChqDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpChqDate.Location = New System.Drawing.Point(292, 40)
        Me.DtpChqDate.Name = "DtpChqDate"
        Me.DtpChqDate.Size = New System.Drawing.Size(101, 21)
        Me.DtpChqDate.TabIndex = 530
        '
        'TxtBankCharges
        '
        Me.TxtBankCharges.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBankCharges.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBankCharges.Location = New System.Drawing.Point(154, 183)
        Me.TxtBankCharges.Name = "TxtBankCharges"
        Me.TxtBankCharges.Size = New System.Drawing.Size(99, 20)
        Me.TxtBankCharges.TabIndex = 65
        Me.TxtBankCharges.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtBankTotNos
        '
        Me.TxtBankTotNos.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBankTotNos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBankTotNos.Location = New System.Drawing.Point(64, 183)
        Me.TxtBankTotNos.Name = "TxtBankTotNos"
        Me.TxtBankTotNos.Size = New System.Drawing.Size(50, 20)
        Me.TxtBankTotNos.TabIndex = 63
        Me.TxtBankTotNos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label109
        '
        Me.Label109.AutoSize = True
        Me.Label109.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label109.ForeColor = System.Drawing.Color.Blue
        Me.Label109.Location = New System.Drawing.Point(5, 186)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(53, 13)
        Me.Label109.TabIndex = 64
        Me.Label109.Text = "Total Nos"
        '
        'TxtBankTotAmt
        '
        Me.TxtBankTotAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBankTotAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBankTotAmt.Location = New System.Drawing.Point(292, 183)
        Me.TxtBankTotAmt.Name = "TxtBankTotAmt"
        Me.TxtBankTotAmt.Size = New System.Drawing.Size(101, 20)
        Me.TxtBankTotAmt.TabIndex = 61
        Me.TxtBankTotAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label110
        '
        Me.Label110.AutoSize = True
        Me.Label110.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label110.ForeColor = System.Drawing.Color.Blue
        Me.Label110.Location = New System.Drawing.Point(252, 186)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(43, 13)
        Me.Label110.TabIndex = 62
        Me.Label110.Text = "Amount"
        '
        'LstBank
        '
        Me.LstBank.AllowColumnReorder = True
        Me.LstBank.AllowDrop = True
        Me.LstBank.AutoArrange = False
        Me.LstBank.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstBank.BackgroundImageTiled = True
        Me.LstBank.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstBank.ForeColor = System.Drawing.Color.Black
        Me.LstBank.FullRowSelect = True
        Me.LstBank.GridLines = True
        Me.LstBank.LabelEdit = True
        Me.LstBank.Location = New System.Drawing.Point(5, 94)
        Me.LstBank.MultiSelect = False
        Me.LstBank.Name = "LstBank"
        Me.LstBank.Size = New System.Drawing.Size(388, 86)
        Me.LstBank.TabIndex = 58
        Me.LstBank.UseCompatibleStateImageBehavior = False
        Me.LstBank.View = System.Windows.Forms.View.Details
        '
        'Label111
        '
        Me.Label111.AutoSize = True
        Me.Label111.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label111.ForeColor = System.Drawing.Color.Blue
        Me.Label111.Location = New System.Drawing.Point(5, 73)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(40, 13)
        Me.Label111.TabIndex = 57
        Me.Label111.Text = "ChqNo"
        '
        'TxtChqNo
        '
        Me.TxtChqNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtChqNo.Location = New System.Drawing.Point(71, 69)
        Me.TxtChqNo.Name = "TxtChqNo"
        Me.TxtChqNo.Size = New System.Drawing.Size(103, 20)
        Me.TxtChqNo.TabIndex = 54
        Me.TxtChqNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtChqAmt
        '
        Me.TxtChqAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtChqAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtChqAmt.Location = New System.Drawing.Point(292, 69)
        Me.TxtChqAmt.Name = "TxtChqAmt"
        Me.TxtChqAmt.Size = New System.Drawing.Size(101, 20)
        Me.TxtChqAmt.TabIndex = 51
        Me.TxtChqAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CboBank
        '
        Me.CboBank.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBank.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboBank.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboBank.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBank.FormattingEnabled = True
        Me.CboBank.Location = New System.Drawing.Point(71, 40)
        Me.CboBank.Name = "CboBank"
        Me.CboBank.Size = New System.Drawing.Size(218, 21)
        Me.CboBank.TabIndex = 49
        '
        'Label112
        '
        Me.Label112.AutoSize = True
        Me.Label112.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label112.ForeColor = System.Drawing.Color.Blue
        Me.Label112.Location = New System.Drawing.Point(5, 44)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(63, 13)
        Me.Label112.TabIndex = 56
        Me.Label112.Text = "Bank Name"
        '
        'Label113
        '
        Me.Label113.AutoSize = True
        Me.Label113.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label113.ForeColor = System.Drawing.Color.Blue
        Me.Label113.Location = New System.Drawing.Point(113, 185)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(46, 13)
        Me.Label113.TabIndex = 66
        Me.Label113.Text = "Charges"
        '
        'TxtBankCharge
        '
        Me.TxtBankCharge.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBankCharge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBankCharge.Location = New System.Drawing.Point(198, 69)
        Me.TxtBankCharge.Name = "TxtBankCharge"
        Me.TxtBankCharge.Size = New System.Drawing.Size(56, 20)
        Me.TxtBankCharge.TabIndex = 528
        Me.TxtBankCharge.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label114
        '
        Me.Label114.AutoSize = True
        Me.Label114.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label114.ForeColor = System.Drawing.Color.Blue
        Me.Label114.Location = New System.Drawing.Point(166, 48)
        Me.Label114.Name = "Label114"
    End Sub

End Class
