Partial Class TransactionRecFrm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TransactionRecFrm))
        Me.CmdEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdEdit.Size = New System.Drawing.Size(76, 26)
        Me.CmdEdit.TabIndex = 2
        Me.CmdEdit.Text = "&Edit"
        Me.CmdEdit.UseVisualStyleBackColor = False
        'CmdDelete
        Me.CmdDelete.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdDelete.AutoEllipsis = True
        Me.CmdDelete.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdDelete.BackColor = System.Drawing.Color.Transparent
        Me.CmdDelete.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdDelete.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdDelete.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.ForeColor = System.Drawing.Color.Blue
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(235, 3)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdDelete.Size = New System.Drawing.Size(76, 26)
        Me.CmdDelete.TabIndex = 3
        Me.CmdDelete.Text = "&Delete"
        Me.CmdDelete.UseVisualStyleBackColor = False
        'CmdExit
        Me.CmdExit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdExit.AutoEllipsis = True
        Me.CmdExit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdExit.BackColor = System.Drawing.Color.Transparent
        Me.CmdExit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdExit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdExit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdExit.ForeColor = System.Drawing.Color.Blue
        Me.CmdExit.Image = CType(resources.GetObject("CmdExit.Image"), System.Drawing.Image)
        Me.CmdExit.Location = New System.Drawing.Point(389, 3)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(76, 26)
        Me.CmdExit.TabIndex = 5
        Me.CmdExit.Text = "E&xit"
        Me.CmdExit.UseVisualStyleBackColor = False
        'cmdMain
        Me.cmdMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdMain.AutoEllipsis = True
        Me.cmdMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdMain.BackColor = System.Drawing.Color.Transparent
        Me.cmdMain.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdMain.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdMain.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.cmdMain.FlatAppearance.BorderSize = 0
        Me.cmdMain.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.cmdMain.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdMain.Location = New System.Drawing.Point(53, 8)
        Me.cmdMain.Name = "cmdMain"
        Me.cmdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMain.Size = New System.Drawing.Size(24, 15)
        Me.cmdMain.TabIndex = 98
        Me.cmdMain.Text = "Main"
        Me.cmdMain.UseVisualStyleBackColor = False
        'Label30
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(557, 15)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(47, 13)
        Me.Label30.TabIndex = 151
        Me.Label30.Text = "Dummy"
        Me.Label30.Visible = False
        'GroupBox3
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.LstAddress)
        Me.GroupBox3.Controls.Add(Me.TxtTotTds)
        Me.GroupBox3.Controls.Add(Me.TxtTotTcs)
        Me.GroupBox3.Controls.Add(Me.Label23)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.TxtOpAmt)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.TxtBalamount)
        Me.GroupBox3.Controls.Add(Me.TxtCurAmount)
        Me.GroupBox3.Controls.Add(Me.TxtBalWeight)
        Me.GroupBox3.Controls.Add(Me.TxtCurWeight)
        Me.GroupBox3.Controls.Add(Me.TxtOpWeight)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Controls.Add(Me.Label25)
        Me.GroupBox3.Controls.Add(Me.Label24)
        Me.GroupBox3.Controls.Add(Me.TxtCurRate)
        Me.GroupBox3.Controls.Add(Me.TxtCalcAmt)
        Me.GroupBox3.Controls.Add(Me.TxtTotCAmount)
        Me.GroupBox3.Controls.Add(Me.Panel6)
        Me.GroupBox3.Location = New System.Drawing.Point(9, 534)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(997, 89)
        Me.GroupBox3.TabIndex = 41
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Pcs"
        'LstAddress
        Me.LstAddress.AllowColumnReorder = True
        Me.LstAddress.AllowDrop = True
        Me.LstAddress.AutoArrange = False
        Me.LstAddress.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstAddress.BackgroundImageTiled = True
        Me.LstAddress.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstAddress.ForeColor = System.Drawing.Color.Black
        Me.LstAddress.FullRowSelect = True
        Me.LstAddress.GridLines = True
        Me.LstAddress.LabelEdit = True
        Me.LstAddress.Location = New System.Drawing.Point(420, 4)
        Me.LstAddress.MultiSelect = False
        Me.LstAddress.Name = "LstAddress"
        Me.LstAddress.Size = New System.Drawing.Size(223, 83)
        Me.LstAddress.TabIndex = 624
        Me.LstAddress.UseCompatibleStateImageBehavior = False
        Me.LstAddress.View = System.Windows.Forms.View.Details
        'TxtTotTds
        Me.TxtTotTds.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotTds.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotTds.ForeColor = System.Drawing.Color.Black
        Me.TxtTotTds.Location = New System.Drawing.Point(904, 4)
        Me.TxtTotTds.Name = "TxtTotTds"
        Me.TxtTotTds.Size = New System.Drawing.Size(84, 20)
        Me.TxtTotTds.TabIndex = 623
        Me.TxtTotTds.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'TxtTotTcs
        Me.TxtTotTcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotTcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotTcs.ForeColor = System.Drawing.Color.Black
        Me.TxtTotTcs.Location = New System.Drawing.Point(790, 4)
        Me.TxtTotTcs.Name = "TxtTotTcs"
        Me.TxtTotTcs.Size = New System.Drawing.Size(84, 20)
        Me.TxtTotTcs.TabIndex = 622
        Me.TxtTotTcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label23
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(220, 66)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(97, 15)
        Me.Label23.TabIndex = 36
        Me.Label23.Text = "Balance Amount"
        'Label18
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(11, 66)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(93, 15)
        Me.Label18.TabIndex = 33
        Me.Label18.Text = "Balance Weight"
        'Label13
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(220, 42)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(94, 15)
        Me.Label13.TabIndex = 32
        Me.Label13.Text = "Receipt Amount"
        'TxtOpAmt
        Me.TxtOpAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOpAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOpAmt.Location = New System.Drawing.Point(321, 15)
        Me.TxtOpAmt.Name = "TxtOpAmt"
        Me.TxtOpAmt.Size = New System.Drawing.Size(94, 20)
        Me.TxtOpAmt.TabIndex = 31
        Me.TxtOpAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label12
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(220, 18)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(92, 15)
        Me.Label12.TabIndex = 30
        Me.Label12.Text = "Openig Amount"
        'TxtBalamount
        Me.TxtBalamount.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBalamount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBalamount.Location = New System.Drawing.Point(321, 63)
        Me.TxtBalamount.Name = "TxtBalamount"
        Me.TxtBalamount.Size = New System.Drawing.Size(94, 20)
        Me.TxtBalamount.TabIndex = 22
        Me.TxtBalamount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'TxtCurAmount
        Me.TxtCurAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCurAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCurAmount.Location = New System.Drawing.Point(321, 39)
        Me.TxtCurAmount.Name = "TxtCurAmount"
        Me.TxtCurAmount.Size = New System.Drawing.Size(94, 20)
        Me.TxtCurAmount.TabIndex = 21
        Me.TxtCurAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'TxtBalWeight
        Me.TxtBalWeight.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBalWeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBalWeight.Location = New System.Drawing.Point(115, 63)
        Me.TxtBalWeight.Name = "TxtBalWeight"
        Me.TxtBalWeight.Size = New System.Drawing.Size(94, 20)
        Me.TxtBalWeight.TabIndex = 19
        Me.TxtBalWeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'TxtCurWeight
        Me.TxtCurWeight.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCurWeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCurWeight.Location = New System.Drawing.Point(115, 39)
        Me.TxtCurWeight.Name = "TxtCurWeight"
        Me.TxtCurWeight.Size = New System.Drawing.Size(94, 20)
        Me.TxtCurWeight.TabIndex = 18
        Me.TxtCurWeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'TxtOpWeight
        Me.TxtOpWeight.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOpWeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOpWeight.Location = New System.Drawing.Point(115, 15)
        Me.TxtOpWeight.Name = "TxtOpWeight"
        Me.TxtOpWeight.Size = New System.Drawing.Size(94, 20)
        Me.TxtOpWeight.TabIndex = 17
        Me.TxtOpWeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label16
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(11, 42)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(90, 15)
        Me.Label16.TabIndex = 14
        Me.Label16.Text = "Receipt Weight"
        'Label15
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(11, 18)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(95, 15)
        Me.Label15.TabIndex = 13
        Me.Label15.Text = "Opening Weight"
        'Label19
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(115, 18)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(82, 13)
        Me.Label19.TabIndex = 34
        Me.Label19.Text = "Convert Rate"
        Me.Label19.Visible = False
        'Label24
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(127, 66)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(82, 13)
        Me.Label24.TabIndex = 37
        Me.Label24.Text = "Total Amount"
        Me.Label24.Visible = False
        'TxtCurRate
        Me.TxtCurRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCurRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCurRate.Location = New System.Drawing.Point(115, 63)
        Me.TxtCurRate.Name = "TxtCurRate"
        Me.TxtCurRate.Size = New System.Drawing.Size(94, 20)
        Me.TxtCurRate.TabIndex = 20
        Me.TxtCurRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtCurRate.Visible = False
        'TxtCalcAmt
        Me.TxtCalcAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCalcAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCalcAmt.Location = New System.Drawing.Point(114, 63)
        Me.TxtCalcAmt.Name = "TxtCalcAmt"
        Me.TxtCalcAmt.Size = New System.Drawing.Size(94, 20)
        Me.TxtCalcAmt.TabIndex = 38
        Me.TxtCalcAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtCalcAmt.Visible = False
        'TxtTotCAmount
        Me.TxtTotCAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotCAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotCAmount.Location = New System.Drawing.Point(114, 63)
        Me.TxtTotCAmount.Name = "TxtTotCAmount"
        Me.TxtTotCAmount.Size = New System.Drawing.Size(94, 20)
        Me.TxtTotCAmount.TabIndex = 35
        Me.TxtTotCAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtTotCAmount.Visible = False
        'Panel6
        Me.Panel6.BackColor = System.Drawing.Color.Transparent
        Me.Panel6.Controls.Add(Me.TxtTotStnPcs)
        Me.Panel6.Controls.Add(Me.TxtTotDiaPcs)
        Me.Panel6.Controls.Add(Me.Label156)
        Me.Panel6.Controls.Add(Me.TxtTotDiaWtGm)
        Me.Panel6.Controls.Add(Me.TxtTotStWtGm)
        Me.Panel6.Controls.Add(Me.TxtTotDiaWtTot)
        Me.Panel6.Controls.Add(Me.TxtTotStWtTot)
        Me.Panel6.Controls.Add(Me.TxtTotDiaWtCt)
        Me.Panel6.Controls.Add(Me.TxtTotStWtCt)
        Me.Panel6.Controls.Add(Me.TxtPurDiaAmt)
        Me.Panel6.Controls.Add(Me.TxtPurDiaWt)
        Me.Panel6.Controls.Add(Me.Label143)
        Me.Panel6.Controls.Add(Me.Label142)
        Me.Panel6.Controls.Add(Me.TxtTSalDiaAmt)
        Me.Panel6.Controls.Add(Me.TxtTSalDiaWt)
        Me.Panel6.Controls.Add(Me.TxtTotStWt)
        Me.Panel6.Controls.Add(Me.TxtTotStAmt)
        Me.Panel6.Controls.Add(Me.TxtTotDiaWt)
        Me.Panel6.Controls.Add(Me.Label47)
        Me.Panel6.Controls.Add(Me.TxtTotDiaAmt)
        Me.Panel6.Controls.Add(Me.Label48)
        Me.Panel6.Controls.Add(Me.Label154)
        Me.Panel6.Controls.Add(Me.Label44)
        Me.Panel6.Controls.Add(Me.Label155)
        Me.Panel6.Controls.Add(Me.Label152)
        Me.Panel6.Controls.Add(Me.Label153)
        Me.Panel6.Location = New System.Drawing.Point(654, 30)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(336, 44)
        Me.Panel6.TabIndex = 585
        'TxtTotStnPcs
        Me.TxtTotStnPcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotStnPcs.Enabled = False
        Me.TxtTotStnPcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotStnPcs.ForeColor = System.Drawing.Color.Black
        Me.TxtTotStnPcs.Location = New System.Drawing.Point(164, 22)
        Me.TxtTotStnPcs.Name = "TxtTotStnPcs"
        Me.TxtTotStnPcs.Size = New System.Drawing.Size(85, 22)
        Me.TxtTotStnPcs.TabIndex = 559
        Me.TxtTotStnPcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'TxtTotDiaPcs
        Me.TxtTotDiaPcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotDiaPcs.Enabled = False
        Me.TxtTotDiaPcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotDiaPcs.ForeColor = System.Drawing.Color.Black
        Me.TxtTotDiaPcs.Location = New System.Drawing.Point(164, 0)
        Me.TxtTotDiaPcs.Name = "TxtTotDiaPcs"
        Me.TxtTotDiaPcs.Size = New System.Drawing.Size(85, 22)
        Me.TxtTotDiaPcs.TabIndex = 560
        Me.TxtTotDiaPcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label156
        Me.Label156.AutoSize = True
        Me.Label156.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label156.ForeColor = System.Drawing.Color.White
        Me.Label156.Location = New System.Drawing.Point(2, 165)
        Me.Label156.Name = "Label156"
        Me.Label156.Size = New System.Drawing.Size(56, 19)
        Me.Label156.TabIndex = 557
        Me.Label156.Text = "Weight"
        'TxtTotDiaWtGm
        Me.TxtTotDiaWtGm.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotDiaWtGm.Enabled = False
        Me.TxtTotDiaWtGm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotDiaWtGm.ForeColor = System.Drawing.Color.Black
        Me.TxtTotDiaWtGm.Location = New System.Drawing.Point(234, 192)
        Me.TxtTotDiaWtGm.Name = "TxtTotDiaWtGm"
        Me.TxtTotDiaWtGm.Size = New System.Drawing.Size(75, 22)
        Me.TxtTotDiaWtGm.TabIndex = 551
        Me.TxtTotDiaWtGm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'TxtTotStWtGm
        Me.TxtTotStWtGm.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotStWtGm.Enabled = False
        Me.TxtTotStWtGm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotStWtGm.ForeColor = System.Drawing.Color.Black
        Me.TxtTotStWtGm.Location = New System.Drawing.Point(207, 165)
        Me.TxtTotStWtGm.Name = "TxtTotStWtGm"
        Me.TxtTotStWtGm.Size = New System.Drawing.Size(75, 22)
        Me.TxtTotStWtGm.TabIndex = 552
        Me.TxtTotStWtGm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'TxtTotDiaWtTot
        Me.TxtTotDiaWtTot.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotDiaWtTot.Enabled = False
        Me.TxtTotDiaWtTot.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotDiaWtTot.ForeColor = System.Drawing.Color.Black
        Me.TxtTotDiaWtTot.Location = New System.Drawing.Point(32, 165)
        Me.TxtTotDiaWtTot.Name = "TxtTotDiaWtTot"
        Me.TxtTotDiaWtTot.Size = New System.Drawing.Size(75, 22)
        Me.TxtTotDiaWtTot.TabIndex = 549
        Me.TxtTotDiaWtTot.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'TxtTotStWtTot
        Me.TxtTotStWtTot.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotStWtTot.Enabled = False
        Me.TxtTotStWtTot.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotStWtTot.ForeColor = System.Drawing.Color.Black
        Me.TxtTotStWtTot.Location = New System.Drawing.Point(87, 192)
        Me.TxtTotStWtTot.Name = "TxtTotStWtTot"
        Me.TxtTotStWtTot.Size = New System.Drawing.Size(75, 22)
        Me.TxtTotStWtTot.TabIndex = 550
        Me.TxtTotStWtTot.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'TxtTotDiaWtCt
        Me.TxtTotDiaWtCt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotDiaWtCt.Enabled = False
        Me.TxtTotDiaWtCt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotDiaWtCt.ForeColor = System.Drawing.Color.Black
        Me.TxtTotDiaWtCt.Location = New System.Drawing.Point(153, 192)
        Me.TxtTotDiaWtCt.Name = "TxtTotDiaWtCt"
        Me.TxtTotDiaWtCt.Size = New System.Drawing.Size(75, 22)
        Me.TxtTotDiaWtCt.TabIndex = 547
        Me.TxtTotDiaWtCt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'TxtTotStWtCt
        Me.TxtTotStWtCt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotStWtCt.Enabled = False
        Me.TxtTotStWtCt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotStWtCt.ForeColor = System.Drawing.Color.Black
        Me.TxtTotStWtCt.Location = New System.Drawing.Point(142, 165)
        Me.TxtTotStWtCt.Name = "TxtTotStWtCt"
        Me.TxtTotStWtCt.Size = New System.Drawing.Size(75, 22)
        Me.TxtTotStWtCt.TabIndex = 548
        Me.TxtTotStWtCt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'TxtPurDiaAmt
        Me.TxtPurDiaAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPurDiaAmt.Enabled = False
        Me.TxtPurDiaAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPurDiaAmt.ForeColor = System.Drawing.Color.Black
        Me.TxtPurDiaAmt.Location = New System.Drawing.Point(142, 577)
        Me.TxtPurDiaAmt.Name = "TxtPurDiaAmt"
        Me.TxtPurDiaAmt.Size = New System.Drawing.Size(74, 22)
        Me.TxtPurDiaAmt.TabIndex = 546
        Me.TxtPurDiaAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'TxtPurDiaWt
        Me.TxtPurDiaWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPurDiaWt.Enabled = False
        Me.TxtPurDiaWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPurDiaWt.ForeColor = System.Drawing.Color.Black
        Me.TxtPurDiaWt.Location = New System.Drawing.Point(142, 537)
        Me.TxtPurDiaWt.Name = "TxtPurDiaWt"
        Me.TxtPurDiaWt.Size = New System.Drawing.Size(74, 22)
        Me.TxtPurDiaWt.TabIndex = 545
        Me.TxtPurDiaWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label143
        Me.Label143.AutoSize = True
        Me.Label143.BackColor = System.Drawing.Color.Transparent
        Me.Label143.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label143.ForeColor = System.Drawing.Color.White
        Me.Label143.Location = New System.Drawing.Point(1, 578)
        Me.Label143.Name = "Label143"
        Me.Label143.Size = New System.Drawing.Size(61, 19)
        Me.Label143.TabIndex = 530
        Me.Label143.Text = "DiaAmt"
        'Label142
        Me.Label142.AutoSize = True
        Me.Label142.BackColor = System.Drawing.Color.Transparent
        Me.Label142.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label142.ForeColor = System.Drawing.Color.White
        Me.Label142.Location = New System.Drawing.Point(6, 539)
        Me.Label142.Name = "Label142"
        Me.Label142.Size = New System.Drawing.Size(53, 19)
        Me.Label142.TabIndex = 529
        Me.Label142.Text = "DiaWt"
        'TxtTSalDiaAmt
        Me.TxtTSalDiaAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTSalDiaAmt.Enabled = False
        Me.TxtTSalDiaAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTSalDiaAmt.ForeColor = System.Drawing.Color.Black
        Me.TxtTSalDiaAmt.Location = New System.Drawing.Point(60, 577)
        Me.TxtTSalDiaAmt.Name = "TxtTSalDiaAmt"
        Me.TxtTSalDiaAmt.Size = New System.Drawing.Size(81, 22)
        Me.TxtTSalDiaAmt.TabIndex = 521
        Me.TxtTSalDiaAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'TxtTSalDiaWt
        Me.TxtTSalDiaWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTSalDiaWt.Enabled = False
        Me.TxtTSalDiaWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTSalDiaWt.ForeColor = System.Drawing.Color.Black
        Me.TxtTSalDiaWt.Location = New System.Drawing.Point(60, 537)
        Me.TxtTSalDiaWt.Name = "TxtTSalDiaWt"
        Me.TxtTSalDiaWt.Size = New System.Drawing.Size(81, 22)
        Me.TxtTSalDiaWt.TabIndex = 520
        Me.TxtTSalDiaWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'TxtTotStWt
        Me.TxtTotStWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotStWt.Enabled = False
        Me.TxtTotStWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotStWt.ForeColor = System.Drawing.Color.Black
        Me.TxtTotStWt.Location = New System.Drawing.Point(78, 22)
        Me.TxtTotStWt.Name = "TxtTotStWt"
        Me.TxtTotStWt.Size = New System.Drawing.Size(85, 22)
        Me.TxtTotStWt.TabIndex = 410
        Me.TxtTotStWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'TxtTotStAmt
        Me.TxtTotStAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotStAmt.Enabled = False
        Me.TxtTotStAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotStAmt.ForeColor = System.Drawing.Color.Black
        Me.TxtTotStAmt.Location = New System.Drawing.Point(250, 23)
        Me.TxtTotStAmt.Name = "TxtTotStAmt"
        Me.TxtTotStAmt.Size = New System.Drawing.Size(85, 22)
        Me.TxtTotStAmt.TabIndex = 411
        Me.TxtTotStAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'TxtTotDiaWt
        Me.TxtTotDiaWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotDiaWt.Enabled = False
        Me.TxtTotDiaWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotDiaWt.ForeColor = System.Drawing.Color.Black
        Me.TxtTotDiaWt.Location = New System.Drawing.Point(78, 0)
        Me.TxtTotDiaWt.Name = "TxtTotDiaWt"
        Me.TxtTotDiaWt.Size = New System.Drawing.Size(85, 22)
        Me.TxtTotDiaWt.TabIndex = 412
        Me.TxtTotDiaWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label47
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.Color.White
        Me.Label47.Location = New System.Drawing.Point(-4, 189)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(69, 19)
        Me.Label47.TabIndex = 428
        Me.Label47.Text = "Diamond"
        Me.Label47.Visible = False
        'TxtTotDiaAmt
        Me.TxtTotDiaAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotDiaAmt.Enabled = False
        Me.TxtTotDiaAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotDiaAmt.ForeColor = System.Drawing.Color.Black
        Me.TxtTotDiaAmt.Location = New System.Drawing.Point(250, 1)
        Me.TxtTotDiaAmt.Name = "TxtTotDiaAmt"
        Me.TxtTotDiaAmt.Size = New System.Drawing.Size(85, 22)
        Me.TxtTotDiaAmt.TabIndex = 413
        Me.TxtTotDiaAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label48
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.ForeColor = System.Drawing.Color.White
        Me.Label48.Location = New System.Drawing.Point(6, 163)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(47, 19)
        Me.Label48.TabIndex = 427
        Me.Label48.Text = "Stone"
        Me.Label48.Visible = False
        'Label154
        Me.Label154.AutoSize = True
        Me.Label154.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label154.ForeColor = System.Drawing.Color.White
        Me.Label154.Location = New System.Drawing.Point(81, 0)
        Me.Label154.Name = "Label154"
        Me.Label154.Size = New System.Drawing.Size(56, 19)
        Me.Label154.TabIndex = 555
        Me.Label154.Text = "Weight"
        Me.Label154.Visible = False
        'Label44
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.ForeColor = System.Drawing.Color.White
        Me.Label44.Location = New System.Drawing.Point(263, -2)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(61, 19)
        Me.Label44.TabIndex = 558
        Me.Label44.Text = "Amount"
        Me.Label44.Visible = False
        'Label155
        Me.Label155.AutoSize = True
        Me.Label155.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label155.ForeColor = System.Drawing.Color.White
        Me.Label155.Location = New System.Drawing.Point(163, -2)
        Me.Label155.Name = "Label155"
        Me.Label155.Size = New System.Drawing.Size(52, 19)
        Me.Label155.TabIndex = 556
        Me.Label155.Text = "Pieces"
        Me.Label155.Visible = False
        'Label152
        Me.Label152.AutoSize = True
        Me.Label152.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label152.ForeColor = System.Drawing.Color.Blue
        Me.Label152.Location = New System.Drawing.Point(-4, 4)
        Me.Label152.Name = "Label152"
        Me.Label152.Size = New System.Drawing.Size(80, 15)
        Me.Label152.TabIndex = 553
        Me.Label152.Text = "D Wt.Pcs.Amt"
        'Label153
        Me.Label153.AutoSize = True
        Me.Label153.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label153.ForeColor = System.Drawing.Color.Blue
        Me.Label153.Location = New System.Drawing.Point(-4, 23)
        Me.Label153.Name = "Label153"
        Me.Label153.Size = New System.Drawing.Size(79, 15)
        Me.Label153.TabIndex = 554
        Me.Label153.Text = "S Wt.Pcs.Amt"
        'GroupBox2
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.Label67)
        Me.GroupBox2.Controls.Add(Me.TxtCreditDays)
        Me.GroupBox2.Controls.Add(Me.ChkRecIss)
        Me.GroupBox2.Controls.Add(Me.ChkLot)
        Me.GroupBox2.Controls.Add(Me.CboCategory)
        Me.GroupBox2.Controls.Add(Me.Label63)
        Me.GroupBox2.Controls.Add(Me.CboTaxType)
        Me.GroupBox2.Controls.Add(Me.CboRecIss)
        Me.GroupBox2.Controls.Add(Me.CboTrantype)
        Me.GroupBox2.Controls.Add(Me.TextBox2)
        Me.GroupBox2.Controls.Add(Me.Label27)
        Me.GroupBox2.Controls.Add(Me.CboPBranch)
        Me.GroupBox2.Controls.Add(Me.CboBranch)
        Me.GroupBox2.Controls.Add(Me.TxtOPWt)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.TxtBullion)
        Me.GroupBox2.Controls.Add(Me.TxtBillNo)
        Me.GroupBox2.Controls.Add(Me.DtpBillDate)
        Me.GroupBox2.Controls.Add(Me.DtpTranDate)
        Me.GroupBox2.Controls.Add(Me.CmbParty)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label26)
        Me.GroupBox2.Controls.Add(Me.CboMetalType)
        Me.GroupBox2.Controls.Add(Me.ChkOpe)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.Label62)
        Me.GroupBox2.Controls.Add(Me.ChkTranType)
        Me.GroupBox2.Controls.Add(Me.Label33)
        Me.GroupBox2.Controls.Add(Me.Label30)
        Me.GroupBox2.Location = New System.Drawing.Point(10, 47)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(997, 94)
        Me.GroupBox2.TabIndex = 39
        Me.GroupBox2.TabStop = False
        'Label67
        Me.Label67.AutoSize = True
        Me.Label67.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.ForeColor = System.Drawing.Color.Blue
        Me.Label67.Location = New System.Drawing.Point(847, 43)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(69, 15)
        Me.Label67.TabIndex = 697
        Me.Label67.Text = "Credit Days"
        'TxtCreditDays
        Me.TxtCreditDays.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCreditDays.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCreditDays.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCreditDays.Location = New System.Drawing.Point(920, 40)
        Me.TxtCreditDays.Name = "TxtCreditDays"
        Me.TxtCreditDays.Size = New System.Drawing.Size(76, 21)
        Me.TxtCreditDays.TabIndex = 698
        'ChkRecIss
        Me.ChkRecIss.AutoSize = True
        Me.ChkRecIss.BackColor = System.Drawing.Color.Transparent
        Me.ChkRecIss.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkRecIss.ForeColor = System.Drawing.Color.Blue
        Me.ChkRecIss.Location = New System.Drawing.Point(524, 43)
        Me.ChkRecIss.Name = "ChkRecIss"
        Me.ChkRecIss.Size = New System.Drawing.Size(15, 14)
        Me.ChkRecIss.TabIndex = 696
        Me.ChkRecIss.UseVisualStyleBackColor = False
        'ChkLot
        Me.ChkLot.AutoSize = True
        Me.ChkLot.BackColor = System.Drawing.Color.Transparent
        Me.ChkLot.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkLot.ForeColor = System.Drawing.Color.Blue
        Me.ChkLot.Location = New System.Drawing.Point(847, 69)
        Me.ChkLot.Name = "ChkLot"
        Me.ChkLot.Size = New System.Drawing.Size(117, 19)
        Me.ChkLot.TabIndex = 695
        Me.ChkLot.Text = "LOT GENERATE"
        Me.ChkLot.UseVisualStyleBackColor = False
        'CboCategory
        Me.CboCategory.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCategory.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.CboCategory.FormattingEnabled = True
        Me.CboCategory.Location = New System.Drawing.Point(48, 11)
        Me.CboCategory.Name = "CboCategory"
        Me.CboCategory.Size = New System.Drawing.Size(119, 23)
        Me.CboCategory.TabIndex = 602
        'Label63
        Me.Label63.AutoSize = True
        Me.Label63.BackColor = System.Drawing.Color.Transparent
        Me.Label63.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.Label63.ForeColor = System.Drawing.Color.Blue
        Me.Label63.Location = New System.Drawing.Point(5, 15)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(33, 15)
        Me.Label63.TabIndex = 603
        Me.Label63.Text = "Type"
        'CboTaxType
        Me.CboTaxType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboTaxType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboTaxType.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboTaxType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!)
        Me.CboTaxType.FormattingEnabled = True
        Me.CboTaxType.Location = New System.Drawing.Point(847, 12)
        Me.CboTaxType.Name = "CboTaxType"
        Me.CboTaxType.Size = New System.Drawing.Size(153, 21)
        Me.CboTaxType.TabIndex = 601
        'Label27
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Blue
        Me.Label27.Location = New System.Drawing.Point(557, 43)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(61, 15)
        Me.Label27.TabIndex = 18
        Me.Label27.Text = "P_Branch"
        'CboPBranch
        Me.CboPBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboPBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboPBranch.FormattingEnabled = True
        Me.CboPBranch.Location = New System.Drawing.Point(625, 39)
        Me.CboPBranch.Name = "CboPBranch"
        Me.CboPBranch.Size = New System.Drawing.Size(220, 23)
        Me.CboPBranch.TabIndex = 4
        'CboBranch
        Me.CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranch.FormattingEnabled = True
        Me.CboBranch.Location = New System.Drawing.Point(48, 39)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(153, 23)
        Me.CboBranch.TabIndex = 2
        'TxtOPWt
        Me.TxtOPWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOPWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOPWt.ForeColor = System.Drawing.Color.Black
        Me.TxtOPWt.Location = New System.Drawing.Point(48, 68)
        Me.TxtOPWt.Name = "TxtOPWt"
        Me.TxtOPWt.Size = New System.Drawing.Size(153, 21)
        Me.TxtOPWt.TabIndex = 5
        Me.TxtOPWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label17
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(5, 70)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(45, 15)
        Me.Label17.TabIndex = 10
        Me.Label17.Text = "Weight"
        'Label4
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(371, 71)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 15)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Bill Date"
        'Label2
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(560, 71)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 15)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Bill No"
        'TxtBullion
        Me.TxtBullion.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBullion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBullion.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtBullion.Location = New System.Drawing.Point(762, 68)
        Me.TxtBullion.Name = "TxtBullion"
        Me.TxtBullion.Size = New System.Drawing.Size(83, 21)
        Me.TxtBullion.TabIndex = 9
        Me.TxtBullion.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'TxtBillNo
        Me.TxtBillNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBillNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBillNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtBillNo.Location = New System.Drawing.Point(625, 68)
        Me.TxtBillNo.Name = "TxtBillNo"
        Me.TxtBillNo.Size = New System.Drawing.Size(95, 21)
        Me.TxtBillNo.TabIndex = 8
        'DtpBillDate
        Me.DtpBillDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpBillDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpBillDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpBillDate.Location = New System.Drawing.Point(432, 68)
        Me.DtpBillDate.Name = "DtpBillDate"
        Me.DtpBillDate.Size = New System.Drawing.Size(107, 21)
        Me.DtpBillDate.TabIndex = 7
        'DtpTranDate
        Me.DtpTranDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpTranDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpTranDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpTranDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpTranDate.Location = New System.Drawing.Point(251, 68)
        Me.DtpTranDate.Name = "DtpTranDate"
        Me.DtpTranDate.Size = New System.Drawing.Size(114, 21)
        Me.DtpTranDate.TabIndex = 6
        'CmbParty
        Me.CmbParty.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmbParty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbParty.FormattingEnabled = True
        Me.CmbParty.Location = New System.Drawing.Point(251, 11)
        Me.CmbParty.Name = "CmbParty"
        Me.CmbParty.Size = New System.Drawing.Size(288, 23)
        Me.CmbParty.TabIndex = 0
        'Label5
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(720, 71)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(45, 15)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Bullion"
        'Label26
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Blue
        Me.Label26.Location = New System.Drawing.Point(5, 43)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(46, 15)
        Me.Label26.TabIndex = 16
        Me.Label26.Text = "Branch"
        'CboMetalType
        Me.CboMetalType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboMetalType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboMetalType.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboMetalType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.CboMetalType.FormattingEnabled = True
        Me.CboMetalType.Location = New System.Drawing.Point(251, 39)
        Me.CboMetalType.Name = "CboMetalType"
        Me.CboMetalType.Size = New System.Drawing.Size(114, 23)
        Me.CboMetalType.TabIndex = 157
        'ChkOpe
        Me.ChkOpe.AutoSize = True
        Me.ChkOpe.BackColor = System.Drawing.Color.Transparent
        Me.ChkOpe.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkOpe.ForeColor = System.Drawing.Color.Blue
        Me.ChkOpe.Location = New System.Drawing.Point(168, 13)
        Me.ChkOpe.Name = "ChkOpe"
        Me.ChkOpe.Size = New System.Drawing.Size(49, 19)
        Me.ChkOpe.TabIndex = 699
        Me.ChkOpe.Text = "Ope"
        Me.ChkOpe.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ChkOpe.UseVisualStyleBackColor = False
        'Label3
        Me.Label3.AutoSize = True
    End Sub

End Class
