Partial Class FrmEstimate
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart7()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEstimate))
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        '
        'ListView3
        '
        Me.ListView3.Location = New System.Drawing.Point(5, 165)
        Me.ListView3.MultiSelect = False
        Me.ListView3.Name = "ListView3"
        Me.ListView3.Size = New System.Drawing.Size(1207, 109)
        Me.ListView3.TabIndex = 755
        Me.ListView3.UseCompatibleStateImageBehavior = False
        Me.ListView3.View = System.Windows.Forms.View.Details
        '
        'CboStSubcodeP
        '
        Me.CboStSubcodeP.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboStSubcodeP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboStSubcodeP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboStSubcodeP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboStSubcodeP.FormattingEnabled = True
        Me.CboStSubcodeP.Location = New System.Drawing.Point(100, 34)
        Me.CboStSubcodeP.Name = "CboStSubcodeP"
        Me.CboStSubcodeP.Size = New System.Drawing.Size(341, 23)
        Me.CboStSubcodeP.TabIndex = 740
        '
        'TxtStAmtP
        '
        Me.TxtStAmtP.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtStAmtP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtStAmtP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtStAmtP.Location = New System.Drawing.Point(336, 137)
        Me.TxtStAmtP.Name = "TxtStAmtP"
        Me.TxtStAmtP.Size = New System.Drawing.Size(104, 20)
        Me.TxtStAmtP.TabIndex = 745
        Me.TxtStAmtP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label76.ForeColor = System.Drawing.Color.Blue
        Me.Label76.Location = New System.Drawing.Point(295, 116)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(33, 15)
        Me.Label76.TabIndex = 750
        Me.Label76.Text = "Rate"
        '
        'TxtStRateP
        '
        Me.TxtStRateP.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtStRateP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtStRateP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtStRateP.Location = New System.Drawing.Point(336, 113)
        Me.TxtStRateP.Name = "TxtStRateP"
        Me.TxtStRateP.Size = New System.Drawing.Size(104, 20)
        Me.TxtStRateP.TabIndex = 744
        Me.TxtStRateP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtStWtP
        '
        Me.TxtStWtP.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtStWtP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtStWtP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtStWtP.Location = New System.Drawing.Point(210, 113)
        Me.TxtStWtP.Name = "TxtStWtP"
        Me.TxtStWtP.Size = New System.Drawing.Size(84, 20)
        Me.TxtStWtP.TabIndex = 743
        Me.TxtStWtP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtStPcsP
        '
        Me.TxtStPcsP.BackColor = System.Drawing.Color.White
        Me.TxtStPcsP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtStPcsP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtStPcsP.Location = New System.Drawing.Point(100, 113)
        Me.TxtStPcsP.Name = "TxtStPcsP"
        Me.TxtStPcsP.Size = New System.Drawing.Size(84, 20)
        Me.TxtStPcsP.TabIndex = 742
        Me.TxtStPcsP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label77.ForeColor = System.Drawing.Color.Blue
        Me.Label77.Location = New System.Drawing.Point(7, 90)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(58, 15)
        Me.Label77.TabIndex = 747
        Me.Label77.Text = "Pcs/Ct/Wt"
        '
        'CboPCWP
        '
        Me.CboPCWP.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboPCWP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboPCWP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboPCWP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboPCWP.FormattingEnabled = True
        Me.CboPCWP.Location = New System.Drawing.Point(100, 86)
        Me.CboPCWP.Name = "CboPCWP"
        Me.CboPCWP.Size = New System.Drawing.Size(195, 23)
        Me.CboPCWP.TabIndex = 741
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label78.ForeColor = System.Drawing.Color.Blue
        Me.Label78.Location = New System.Drawing.Point(7, 11)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(60, 15)
        Me.Label78.TabIndex = 746
        Me.Label78.Text = "St_Pcode"
        '
        'CboStProcodeP
        '
        Me.CboStProcodeP.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboStProcodeP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboStProcodeP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboStProcodeP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboStProcodeP.FormattingEnabled = True
        Me.CboStProcodeP.Location = New System.Drawing.Point(100, 7)
        Me.CboStProcodeP.Name = "CboStProcodeP"
        Me.CboStProcodeP.Size = New System.Drawing.Size(341, 23)
        Me.CboStProcodeP.TabIndex = 739
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label79.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label79.Location = New System.Drawing.Point(128, 184)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(61, 19)
        Me.Label79.TabIndex = 738
        Me.Label79.Text = "WasPcs"
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label80.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label80.Location = New System.Drawing.Point(135, 203)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(75, 19)
        Me.Label80.TabIndex = 737
        Me.Label80.Text = "WasFixed"
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label81.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label81.Location = New System.Drawing.Point(136, 187)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(81, 19)
        Me.Label81.TabIndex = 736
        Me.Label81.Text = "WasPer %"
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label82.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label82.Location = New System.Drawing.Point(141, 165)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(63, 19)
        Me.Label82.TabIndex = 734
        Me.Label82.Text = "Mc_Pcs"
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label83.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label83.Location = New System.Drawing.Point(141, 168)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(77, 19)
        Me.Label83.TabIndex = 733
        Me.Label83.Text = "Mc_Fixed"
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label84.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label84.Location = New System.Drawing.Point(107, 168)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(83, 19)
        Me.Label84.TabIndex = 732
        Me.Label84.Text = "Mc_Per %"
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label85.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label85.Location = New System.Drawing.Point(196, 168)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(64, 19)
        Me.Label85.TabIndex = 730
        Me.Label85.Text = "Hm_Pcs"
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label86.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label86.Location = New System.Drawing.Point(95, 168)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(74, 19)
        Me.Label86.TabIndex = 729
        Me.Label86.Text = "HMFixed"
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label87.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label87.Location = New System.Drawing.Point(124, 168)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(80, 19)
        Me.Label87.TabIndex = 728
        Me.Label87.Text = "HMPer %"
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label88.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label88.Location = New System.Drawing.Point(84, 165)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(84, 19)
        Me.Label88.TabIndex = 735
        Me.Label88.Text = "Was_Gram"
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label89.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label89.Location = New System.Drawing.Point(47, 168)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(82, 19)
        Me.Label89.TabIndex = 731
        Me.Label89.Text = "MC_Gram"
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label90.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label90.Location = New System.Drawing.Point(52, 168)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(83, 19)
        Me.Label90.TabIndex = 727
        Me.Label90.Text = "HM_Gram"
        '
        'TextBox10
        '
        Me.TextBox10.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TextBox10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox10.Location = New System.Drawing.Point(663, 189)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(93, 20)
        Me.TextBox10.TabIndex = 756
        Me.TextBox10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox11
        '
        Me.TextBox11.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox11.Location = New System.Drawing.Point(675, 198)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(75, 20)
        Me.TextBox11.TabIndex = 757
        Me.TextBox11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox12
        '
        Me.TextBox12.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox12.Location = New System.Drawing.Point(675, 198)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(75, 20)
        Me.TextBox12.TabIndex = 758
        Me.TextBox12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label91.ForeColor = System.Drawing.Color.Black
        Me.Label91.Location = New System.Drawing.Point(225, 7)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(45, 15)
        Me.Label91.TabIndex = 759
        Me.Label91.Text = "EstNo"
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label92.ForeColor = System.Drawing.Color.Blue
        Me.Label92.Location = New System.Drawing.Point(295, 140)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(34, 15)
        Me.Label92.TabIndex = 752
        Me.Label92.Text = "Total"
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label93.ForeColor = System.Drawing.Color.Blue
        Me.Label93.Location = New System.Drawing.Point(7, 38)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(48, 15)
        Me.Label93.TabIndex = 753
        Me.Label93.Text = "SubPro"
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label94.ForeColor = System.Drawing.Color.Blue
        Me.Label94.Location = New System.Drawing.Point(184, 116)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(21, 15)
        Me.Label94.TabIndex = 749
        Me.Label94.Text = "Wt"
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label95.ForeColor = System.Drawing.Color.Blue
        Me.Label95.Location = New System.Drawing.Point(7, 116)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(84, 15)
        Me.Label95.TabIndex = 748
        Me.Label95.Text = "St_Dia Pieces"
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label96.ForeColor = System.Drawing.Color.Blue
        Me.Label96.Location = New System.Drawing.Point(183, 140)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(27, 15)
        Me.Label96.TabIndex = 765
        Me.Label96.Text = "Tax"
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(641, 188)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(135, 26)
        Me.TextBox13.TabIndex = 751
        Me.TextBox13.Visible = False
        '
        'TxtNames
        '
        Me.TxtNames.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtNames.Location = New System.Drawing.Point(497, 2)
        Me.TxtNames.Name = "TxtNames"
        Me.TxtNames.Size = New System.Drawing.Size(323, 26)
        Me.TxtNames.TabIndex = 22
        '
        'TxtEstTime
        '
        Me.TxtEstTime.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtEstTime.Location = New System.Drawing.Point(389, 33)
        Me.TxtEstTime.Name = "TxtEstTime"
        Me.TxtEstTime.Size = New System.Drawing.Size(106, 26)
        Me.TxtEstTime.TabIndex = 21
        '
        'TxtEstFrom
        '
        Me.TxtEstFrom.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtEstFrom.Location = New System.Drawing.Point(389, 17)
        Me.TxtEstFrom.Name = "TxtEstFrom"
        Me.TxtEstFrom.Size = New System.Drawing.Size(106, 26)
        Me.TxtEstFrom.TabIndex = 20
        Me.TxtEstFrom.Visible = False
        '
        'TxtCell
        '
        Me.TxtCell.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtCell.Location = New System.Drawing.Point(200, 64)
        Me.TxtCell.Name = "TxtCell"
        Me.TxtCell.Size = New System.Drawing.Size(117, 26)
        Me.TxtCell.TabIndex = 19
        '
        'TxtCusID
        '
        Me.TxtCusID.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtCusID.Location = New System.Drawing.Point(49, 64)
        Me.TxtCusID.Name = "TxtCusID"
        Me.TxtCusID.Size = New System.Drawing.Size(79, 26)
        Me.TxtCusID.TabIndex = 18
        '
        'TxtRecIssNo
        '
        Me.TxtRecIssNo.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtRecIssNo.Location = New System.Drawing.Point(49, 33)
        Me.TxtRecIssNo.Name = "TxtRecIssNo"
        Me.TxtRecIssNo.Size = New System.Drawing.Size(79, 26)
        Me.TxtRecIssNo.TabIndex = 17
        '
        'RadioShow
        '
        Me.RadioShow.AutoSize = True
        Me.RadioShow.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.RadioShow.ForeColor = System.Drawing.Color.Blue
        Me.RadioShow.Location = New System.Drawing.Point(255, 5)
        Me.RadioShow.Name = "RadioShow"
        Me.RadioShow.Size = New System.Drawing.Size(62, 23)
        Me.RadioShow.TabIndex = 16
        Me.RadioShow.Text = "Show"
        Me.RadioShow.UseVisualStyleBackColor = True
        '
        'RadioModify
        '
        Me.RadioModify.AutoSize = True
        Me.RadioModify.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.RadioModify.ForeColor = System.Drawing.Color.Blue
        Me.RadioModify.Location = New System.Drawing.Point(145, 5)
        Me.RadioModify.Name = "RadioModify"
        Me.RadioModify.Size = New System.Drawing.Size(71, 23)
        Me.RadioModify.TabIndex = 15
        Me.RadioModify.Text = "Modify"
        Me.RadioModify.UseVisualStyleBackColor = True
        '
        'RadioNew
        '
        Me.RadioNew.AutoSize = True
        Me.RadioNew.Checked = True
        Me.RadioNew.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.RadioNew.ForeColor = System.Drawing.Color.Blue
        Me.RadioNew.Location = New System.Drawing.Point(49, 5)
        Me.RadioNew.Name = "RadioNew"
        Me.RadioNew.Size = New System.Drawing.Size(57, 23)
        Me.RadioNew.TabIndex = 14
        Me.RadioNew.TabStop = True
        Me.RadioNew.Text = "&New"
        Me.RadioNew.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSave.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSave.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.ForeColor = System.Drawing.Color.Blue
        Me.cmdSave.Image = CType(resources.GetObject("cmdSave.Image"), System.Drawing.Image)
        Me.cmdSave.Location = New System.Drawing.Point(1141, 42)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(84, 31)
        Me.cmdSave.TabIndex = 10
        Me.cmdSave.Text = "&Save"
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        'cmdReSet
        '
        Me.cmdReSet.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdReSet.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdReSet.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdReSet.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdReSet.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdReSet.ForeColor = System.Drawing.Color.Blue
        Me.cmdReSet.Image = CType(resources.GetObject("cmdReSet.Image"), System.Drawing.Image)
        Me.cmdReSet.Location = New System.Drawing.Point(1141, 3)
        Me.cmdReSet.Name = "cmdReSet"
        Me.cmdReSet.Size = New System.Drawing.Size(84, 31)
        Me.cmdReSet.TabIndex = 9
        Me.cmdReSet.Text = "ReSet"
        Me.cmdReSet.UseVisualStyleBackColor = False
        '
        'cmdlogin
        '
        Me.cmdlogin.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdlogin.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdlogin.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdlogin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdlogin.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdlogin.ForeColor = System.Drawing.Color.Blue
        Me.cmdlogin.Image = CType(resources.GetObject("cmdlogin.Image"), System.Drawing.Image)
        Me.cmdlogin.Location = New System.Drawing.Point(1056, 3)
        Me.cmdlogin.Name = "cmdlogin"
        Me.cmdlogin.Size = New System.Drawing.Size(84, 31)
        Me.cmdlogin.TabIndex = 8
        Me.cmdlogin.Text = "&Print"
        Me.cmdlogin.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(389, 7)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(109, 19)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "Customer Name"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(334, 21)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(42, 19)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "From"
        Me.Label6.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(145, 68)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 19)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Mobile"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(145, 37)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 19)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Date"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(3, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(25, 19)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "ID"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(3, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 19)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "No"
        '
        'CboBranchV
        '
        Me.CboBranchV.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranchV.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboBranchV.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboBranchV.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranchV.FormattingEnabled = True
        Me.CboBranchV.Location = New System.Drawing.Point(88, 517)
        Me.CboBranchV.Name = "CboBranchV"
        Me.CboBranchV.Size = New System.Drawing.Size(217, 24)
        Me.CboBranchV.TabIndex = 714
        Me.CboBranchV.Visible = False
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label71.ForeColor = System.Drawing.Color.Blue
        Me.Label71.Location = New System.Drawing.Point(2, 520)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(87, 19)
        Me.Label71.TabIndex = 715
        Me.Label71.Text = "View Branch"
        '
        'TxtCrOpeBalance
        '
        Me.TxtCrOpeBalance.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TxtCrOpeBalance.Location = New System.Drawing.Point(404, 434)
        Me.TxtCrOpeBalance.Name = "TxtCrOpeBalance"
        Me.TxtCrOpeBalance.Size = New System.Drawing.Size(217, 26)
        Me.TxtCrOpeBalance.TabIndex = 727
        '
        'TextBox20
        '
        Me.TextBox20.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TextBox20.Location = New System.Drawing.Point(404, 434)
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(217, 26)
        Me.TextBox20.TabIndex = 52
        Me.TextBox20.Visible = False
        '
        'TxtLastVisitDate
        '
        Me.TxtLastVisitDate.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TxtLastVisitDate.Location = New System.Drawing.Point(404, 516)
        Me.TxtLastVisitDate.Name = "TxtLastVisitDate"
        Me.TxtLastVisitDate.Size = New System.Drawing.Size(536, 26)
        Me.TxtLastVisitDate.TabIndex = 729
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label72.ForeColor = System.Drawing.Color.Blue
        Me.Label72.Location = New System.Drawing.Point(308, 520)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(61, 19)
        Me.Label72.TabIndex = 728
        Me.Label72.Text = "LastVisit"
        '
        'Label97
        '
        Me.Label97.AutoSize = True
        Me.Label97.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label97.ForeColor = System.Drawing.Color.Blue
        Me.Label97.Location = New System.Drawing.Point(937, 520)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(74, 19)
        Me.Label97.TabIndex = 730
        Me.Label97.Text = "View Type"
        '
        'TxtChitCard
        '
        Me.TxtChitCard.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtChitCard.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TxtChitCard.Location = New System.Drawing.Point(723, 407)
        Me.TxtChitCard.Name = "TxtChitCard"
        Me.TxtChitCard.Size = New System.Drawing.Size(217, 26)
        Me.TxtChitCard.TabIndex = 747
        Me.TxtChitCard.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label103
        '
        Me.Label103.AutoSize = True
        Me.Label103.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label103.ForeColor = System.Drawing.Color.Blue
        Me.Label103.Location = New System.Drawing.Point(624, 411)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(69, 19)
        Me.Label103.TabIndex = 746
        Me.Label103.Text = "Chit Card"
        '
        'TxtChitDiscount
        '
        Me.TxtChitDiscount.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtChitDiscount.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TxtChitDiscount.Location = New System.Drawing.Point(723, 434)
        Me.TxtChitDiscount.Name = "TxtChitDiscount"
        Me.TxtChitDiscount.Size = New System.Drawing.Size(217, 26)
        Me.TxtChitDiscount.TabIndex = 749
        Me.TxtChitDiscount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(624, 411)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(78, 19)
        Me.Label15.TabIndex = 32
        Me.Label15.Text = "Closing No"
        Me.Label15.Visible = False
        '
        'TxtSavClosingNo
        '
        Me.TxtSavClosingNo.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TxtSavClosingNo.Location = New System.Drawing.Point(723, 407)
        Me.TxtSavClosingNo.Name = "TxtSavClosingNo"
        Me.TxtSavClosingNo.Size = New System.Drawing.Size(217, 26)
        Me.TxtSavClosingNo.TabIndex = 45
        Me.TxtSavClosingNo.Visible = False
        '
        'TxtEstChitAmount
        '
        Me.TxtEstChitAmount.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TxtEstChitAmount.Location = New System.Drawing.Point(723, 434)
        Me.TxtEstChitAmount.Name = "TxtEstChitAmount"
        Me.TxtEstChitAmount.Size = New System.Drawing.Size(217, 26)
        Me.TxtEstChitAmount.TabIndex = 46
        Me.TxtEstChitAmount.Visible = False
        '
        'Label219
        '
        Me.Label219.AutoSize = True
        Me.Label219.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label219.ForeColor = System.Drawing.Color.Blue
        Me.Label219.Location = New System.Drawing.Point(624, 438)
        Me.Label219.Name = "Label219"
        Me.Label219.Size = New System.Drawing.Size(65, 19)
        Me.Label219.TabIndex = 748
        Me.Label219.Text = "Chit Disc"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(624, 438)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(85, 19)
        Me.Label16.TabIndex = 33
        Me.Label16.Text = "Chit Amount"
        Me.Label16.Visible = False
        '
        'SkTimer
        '
        Me.SkTimer.Enabled = True
        Me.SkTimer.Interval = 1000
        '
        'FrameView
        '
        Me.FrameView.BackColor = System.Drawing.Color.Transparent
        Me.FrameView.Controls.Add(Me.DataSalView)
        Me.FrameView.Controls.Add(Me.DataView)
        Me.FrameView.Controls.Add(Me.FrameCustomerE)
        Me.FrameView.Controls.Add(Me.cbosubProductv)
        Me.FrameView.Controls.Add(Me.CmbParty1)
        Me.FrameView.Controls.Add(Me.Label205)
        Me.FrameView.Controls.Add(Me.TxtSearchBillNoTo)
        Me.FrameView.Controls.Add(Me.DtpViewTo)
        Me.FrameView.Controls.Add(Me.TxtToAmt)
        Me.FrameView.Controls.Add(Me.TxtFrAmt)
        Me.FrameView.Controls.Add(Me.TxtSearchBillNo)
        Me.FrameView.Controls.Add(Me.Label206)
        Me.FrameView.Controls.Add(Me.Label207)
        Me.FrameView.Controls.Add(Me.Label208)
        Me.FrameView.Controls.Add(Me.Label209)
        Me.FrameView.Controls.Add(Me.cbouser)
        Me.FrameView.Controls.Add(Me.CboNode)
        Me.FrameView.Controls.Add(Me.Label210)
        Me.FrameView.Controls.Add(Me.DtpView)
        Me.FrameView.Controls.Add(Me.Label211)
        Me.FrameView.Controls.Add(Me.Label212)
        Me.FrameView.Controls.Add(Me.CboViewType)
        Me.FrameView.Controls.Add(Me.Label213)
        Me.FrameView.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameView.Location = New System.Drawing.Point(35, 10)
        Me.FrameView.Name = "FrameView"
        Me.FrameView.Size = New System.Drawing.Size(10, 78)
        Me.FrameView.TabIndex = 665
        Me.FrameView.Visible = False
        '
        'DataSalView
        '
        Me.DataSalView.AllowUserToDeleteRows = False
        Me.DataSalView.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DataSalView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataSalView.Location = New System.Drawing.Point(6, 405)
        Me.DataSalView.MultiSelect = False
        Me.DataSalView.Name = "DataSalView"
        Me.DataSalView.ReadOnly = True
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataSalView.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.DataSalView.Size = New System.Drawing.Size(972, 244)
        Me.DataSalView.TabIndex = 212
        '
        'DataView
        '
        Me.DataView.AllowUserToDeleteRows = False
        Me.DataView.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DataView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataView.Location = New System.Drawing.Point(7, 107)
        Me.DataView.Name = "DataView"
        Me.DataView.ReadOnly = True
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataView.RowsDefaultCellStyle = DataGridViewCellStyle6
        Me.DataView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataView.Size = New System.Drawing.Size(970, 295)
        Me.DataView.TabIndex = 86
        '
        'FrameCustomerE
        '
        Me.FrameCustomerE.Controls.Add(Me.CusflxE)
        Me.FrameCustomerE.Controls.Add(Me.TxtPanNoE)
        Me.FrameCustomerE.Controls.Add(Me.TxtCusCodeE)
        Me.FrameCustomerE.Controls.Add(Me.Label193)
        Me.FrameCustomerE.Controls.Add(Me.Label194)
        Me.FrameCustomerE.Controls.Add(Me.TxtPhoneE)
        Me.FrameCustomerE.Controls.Add(Me.TxtAdd3E)
        Me.FrameCustomerE.Controls.Add(Me.TxtAdd2E)
        Me.FrameCustomerE.Controls.Add(Me.CboCityE)
        Me.FrameCustomerE.Controls.Add(Me.CboAreaE)
        Me.FrameCustomerE.Controls.Add(Me.TxtAdd1E)
        Me.FrameCustomerE.Controls.Add(Me.TxtDoorNoE)
        Me.FrameCustomerE.Controls.Add(Me.TxtCoE)
        Me.FrameCustomerE.Controls.Add(Me.TxtNameE)
        Me.FrameCustomerE.Controls.Add(Me.TxtPinCodeE)
        Me.FrameCustomerE.Controls.Add(Me.TxtCellE)
        Me.FrameCustomerE.Controls.Add(Me.Label195)
        Me.FrameCustomerE.Controls.Add(Me.Label196)
        Me.FrameCustomerE.Controls.Add(Me.Label197)
        Me.FrameCustomerE.Controls.Add(Me.Label198)
        Me.FrameCustomerE.Controls.Add(Me.Label199)
        Me.FrameCustomerE.Controls.Add(Me.Label200)
        Me.FrameCustomerE.Controls.Add(Me.Label201)
        Me.FrameCustomerE.Controls.Add(Me.Label202)
        Me.FrameCustomerE.Controls.Add(Me.Label203)
        Me.FrameCustomerE.Controls.Add(Me.Label204)
        Me.FrameCustomerE.Controls.Add(Me.ChkAddressE)
        Me.FrameCustomerE.Location = New System.Drawing.Point(224, -38)
        Me.FrameCustomerE.Name = "FrameCustomerE"
        Me.FrameCustomerE.Size = New System.Drawing.Size(54, 53)
        Me.FrameCustomerE.TabIndex = 196
        Me.FrameCustomerE.TabStop = False
        Me.FrameCustomerE.Visible = False
        '
        'CusflxE
        '
        Me.CusflxE.AllowColumnReorder = True
        Me.CusflxE.AllowDrop = True
        Me.CusflxE.AutoArrange = False
        Me.CusflxE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CusflxE.BackgroundImageTiled = True
        Me.CusflxE.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CusflxE.ForeColor = System.Drawing.Color.Black
        Me.CusflxE.FullRowSelect = True
        Me.CusflxE.GridLines = True
        Me.CusflxE.LabelEdit = True
        Me.CusflxE.Location = New System.Drawing.Point(6, 11)
        Me.CusflxE.MultiSelect = False
        Me.CusflxE.Name = "CusflxE"
        Me.CusflxE.Size = New System.Drawing.Size(529, 275)
        Me.CusflxE.TabIndex = 517
        Me.CusflxE.UseCompatibleStateImageBehavior = False
        Me.CusflxE.View = System.Windows.Forms.View.Details
        Me.CusflxE.Visible = False
        '
        'TxtPanNoE
        '
        Me.TxtPanNoE.AcceptsReturn = True
        Me.TxtPanNoE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPanNoE.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPanNoE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPanNoE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPanNoE.Location = New System.Drawing.Point(339, 496)
        Me.TxtPanNoE.MaxLength = 0
        Me.TxtPanNoE.Name = "TxtPanNoE"
        Me.TxtPanNoE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPanNoE.Size = New System.Drawing.Size(197, 26)
        Me.TxtPanNoE.TabIndex = 61
        '
        'TxtCusCodeE
        '
        Me.TxtCusCodeE.AcceptsReturn = True
        Me.TxtCusCodeE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCusCodeE.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCusCodeE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCusCodeE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCusCodeE.Location = New System.Drawing.Point(443, 292)
        Me.TxtCusCodeE.MaxLength = 0
        Me.TxtCusCodeE.Name = "TxtCusCodeE"
        Me.TxtCusCodeE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCusCodeE.Size = New System.Drawing.Size(93, 26)
        Me.TxtCusCodeE.TabIndex = 59
        '
        'Label193
        '
        Me.Label193.AutoSize = True
        Me.Label193.BackColor = System.Drawing.Color.Transparent
        Me.Label193.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label193.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label193.ForeColor = System.Drawing.Color.Blue
        Me.Label193.Location = New System.Drawing.Point(301, 441)
        Me.Label193.Name = "Label193"
        Me.Label193.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label193.Size = New System.Drawing.Size(30, 16)
        Me.Label193.TabIndex = 53
        Me.Label193.Text = "City"
        '
        'Label194
        '
        Me.Label194.AutoSize = True
        Me.Label194.BackColor = System.Drawing.Color.Transparent
        Me.Label194.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label194.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label194.ForeColor = System.Drawing.Color.Blue
        Me.Label194.Location = New System.Drawing.Point(174, 354)
        Me.Label194.Name = "Label194"
        Me.Label194.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label194.Size = New System.Drawing.Size(59, 16)
        Me.Label194.TabIndex = 50
        Me.Label194.Text = "Address"
        '
        'TxtPhoneE
        '
        Me.TxtPhoneE.AcceptsReturn = True
        Me.TxtPhoneE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPhoneE.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPhoneE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPhoneE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPhoneE.Location = New System.Drawing.Point(339, 467)
        Me.TxtPhoneE.MaxLength = 0
        Me.TxtPhoneE.Name = "TxtPhoneE"
        Me.TxtPhoneE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPhoneE.Size = New System.Drawing.Size(198, 26)
        Me.TxtPhoneE.TabIndex = 47
        '
        'TxtAdd3E
        '
        Me.TxtAdd3E.AcceptsReturn = True
        Me.TxtAdd3E.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAdd3E.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAdd3E.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAdd3E.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAdd3E.Location = New System.Drawing.Point(60, 408)
        Me.TxtAdd3E.MaxLength = 0
        Me.TxtAdd3E.Name = "TxtAdd3E"
        Me.TxtAdd3E.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAdd3E.Size = New System.Drawing.Size(476, 26)
        Me.TxtAdd3E.TabIndex = 41
        '
        'TxtAdd2E
        '
        Me.TxtAdd2E.AcceptsReturn = True
        Me.TxtAdd2E.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAdd2E.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAdd2E.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAdd2E.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAdd2E.Location = New System.Drawing.Point(60, 379)
        Me.TxtAdd2E.MaxLength = 0
        Me.TxtAdd2E.Name = "TxtAdd2E"
        Me.TxtAdd2E.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAdd2E.Size = New System.Drawing.Size(476, 26)
        Me.TxtAdd2E.TabIndex = 40
        '
        'CboCityE
        '
        Me.CboCityE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCityE.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboCityE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCityE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboCityE.Location = New System.Drawing.Point(338, 437)
        Me.CboCityE.Name = "CboCityE"
        Me.CboCityE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboCityE.Size = New System.Drawing.Size(201, 26)
        Me.CboCityE.TabIndex = 44
        '
        'CboAreaE
        '
        Me.CboAreaE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboAreaE.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboAreaE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboAreaE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboAreaE.Location = New System.Drawing.Point(60, 437)
        Me.CboAreaE.Name = "CboAreaE"
        Me.CboAreaE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboAreaE.Size = New System.Drawing.Size(233, 26)
        Me.CboAreaE.TabIndex = 43
        '
        'TxtAdd1E
        '
        Me.TxtAdd1E.AcceptsReturn = True
        Me.TxtAdd1E.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAdd1E.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAdd1E.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAdd1E.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAdd1E.Location = New System.Drawing.Point(233, 350)
        Me.TxtAdd1E.MaxLength = 0
        Me.TxtAdd1E.Name = "TxtAdd1E"
        Me.TxtAdd1E.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAdd1E.Size = New System.Drawing.Size(303, 26)
        Me.TxtAdd1E.TabIndex = 39
        '
        'TxtDoorNoE
        '
        Me.TxtDoorNoE.AcceptsReturn = True
        Me.TxtDoorNoE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDoorNoE.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtDoorNoE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDoorNoE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtDoorNoE.Location = New System.Drawing.Point(60, 350)
        Me.TxtDoorNoE.MaxLength = 0
        Me.TxtDoorNoE.Name = "TxtDoorNoE"
        Me.TxtDoorNoE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtDoorNoE.Size = New System.Drawing.Size(110, 26)
        Me.TxtDoorNoE.TabIndex = 38
        '
        'TxtCoE
        '
        Me.TxtCoE.AcceptsReturn = True
        Me.TxtCoE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCoE.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCoE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCoE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCoE.Location = New System.Drawing.Point(60, 321)
        Me.TxtCoE.MaxLength = 0
        Me.TxtCoE.Name = "TxtCoE"
        Me.TxtCoE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCoE.Size = New System.Drawing.Size(476, 26)
        Me.TxtCoE.TabIndex = 37
        '
        'TxtNameE
        '
        Me.TxtNameE.AcceptsReturn = True
        Me.TxtNameE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtNameE.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtNameE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNameE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtNameE.Location = New System.Drawing.Point(60, 292)
        Me.TxtNameE.MaxLength = 0
        Me.TxtNameE.Name = "TxtNameE"
        Me.TxtNameE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtNameE.Size = New System.Drawing.Size(328, 26)
        Me.TxtNameE.TabIndex = 36
        '
        'TxtPinCodeE
        '
        Me.TxtPinCodeE.AcceptsReturn = True
        Me.TxtPinCodeE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPinCodeE.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPinCodeE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPinCodeE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPinCodeE.Location = New System.Drawing.Point(60, 467)
        Me.TxtPinCodeE.MaxLength = 0
        Me.TxtPinCodeE.Name = "TxtPinCodeE"
        Me.TxtPinCodeE.RightToLeft = System.Windows.Forms.RightToLeft.No
    End Sub

End Class
