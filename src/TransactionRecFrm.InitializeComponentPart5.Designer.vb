Partial Class TransactionRecFrm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TransactionRecFrm))
        Label82.AutoSize = True
        Label82.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label82.ForeColor = System.Drawing.Color.Blue
        Label82.Location = New System.Drawing.Point(5, 140)
        Label82.Name = "Label82"
        Label82.Size = New System.Drawing.Size(33, 15)
        Label82.TabIndex = 609
        Label82.Text = "Type"
        CboTypeLot.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        CboTypeLot.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        CboTypeLot.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboTypeLot.FormattingEnabled = True
        CboTypeLot.Location = New System.Drawing.Point(44, 138)
        CboTypeLot.Name = "CboTypeLot"
        CboTypeLot.Size = New System.Drawing.Size(91, 21)
        CboTypeLot.TabIndex = 608
        TxtRateLot.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtRateLot.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtRateLot.Location = New System.Drawing.Point(902, 138)
        TxtRateLot.Name = "TxtRateLot"
        TxtRateLot.Size = New System.Drawing.Size(91, 20)
        TxtRateLot.TabIndex = 607
        TxtRateLot.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Label81.AutoSize = True
        Label81.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label81.ForeColor = System.Drawing.Color.Blue
        Label81.Location = New System.Drawing.Point(863, 140)
        Label81.Name = "Label81"
        Label81.Size = New System.Drawing.Size(33, 15)
        Label81.TabIndex = 606
        Label81.Text = "Rate"
        Label79.AutoSize = True
        Label79.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label79.ForeColor = System.Drawing.Color.Blue
        Label79.Location = New System.Drawing.Point(750, 140)
        Label79.Name = "Label79"
        Label79.Size = New System.Drawing.Size(37, 15)
        Label79.TabIndex = 603
        Label79.Text = "Purity"
        TxtPurityLot.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtPurityLot.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtPurityLot.Location = New System.Drawing.Point(793, 138)
        TxtPurityLot.Name = "TxtPurityLot"
        TxtPurityLot.Size = New System.Drawing.Size(64, 20)
        TxtPurityLot.TabIndex = 602
        TxtPurityLot.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        TxtHMLot.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtHMLot.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtHMLot.Location = New System.Drawing.Point(653, 138)
        TxtHMLot.Name = "TxtHMLot"
        TxtHMLot.Size = New System.Drawing.Size(91, 20)
        TxtHMLot.TabIndex = 597
        TxtHMLot.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        TxtMCLot.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtMCLot.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtMCLot.Location = New System.Drawing.Point(451, 138)
        TxtMCLot.Name = "TxtMCLot"
        TxtMCLot.Size = New System.Drawing.Size(91, 20)
        TxtMCLot.TabIndex = 595
        TxtMCLot.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        TxtWasLot.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtWasLot.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtWasLot.Location = New System.Drawing.Point(250, 138)
        TxtWasLot.Name = "TxtWasLot"
        TxtWasLot.Size = New System.Drawing.Size(91, 20)
        TxtWasLot.TabIndex = 593
        TxtWasLot.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Label75.AutoSize = True
        Label75.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label75.ForeColor = System.Drawing.Color.Blue
        Label75.Location = New System.Drawing.Point(548, 141)
        Label75.Name = "Label75"
        Label75.Size = New System.Drawing.Size(27, 15)
        Label75.TabIndex = 599
        Label75.Text = "HM"
        CboMCLot.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        CboMCLot.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        CboMCLot.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboMCLot.FormattingEnabled = True
        CboMCLot.Location = New System.Drawing.Point(379, 138)
        CboMCLot.Name = "CboMCLot"
        CboMCLot.Size = New System.Drawing.Size(66, 21)
        CboMCLot.TabIndex = 594
        CboWasLot.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        CboWasLot.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        CboWasLot.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboWasLot.FormattingEnabled = True
        CboWasLot.Location = New System.Drawing.Point(178, 138)
        CboWasLot.Name = "CboWasLot"
        CboWasLot.Size = New System.Drawing.Size(66, 21)
        CboWasLot.TabIndex = 592
        CboHMLot.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        CboHMLot.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        CboHMLot.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboHMLot.FormattingEnabled = True
        CboHMLot.Location = New System.Drawing.Point(581, 138)
        CboHMLot.Name = "CboHMLot"
        CboHMLot.Size = New System.Drawing.Size(66, 21)
        CboHMLot.TabIndex = 596
        Label76.AutoSize = True
        Label76.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label76.ForeColor = System.Drawing.Color.Blue
        Label76.Location = New System.Drawing.Point(141, 140)
        Label76.Name = "Label76"
        Label76.Size = New System.Drawing.Size(31, 15)
        Label76.TabIndex = 598
        Label76.Text = "Was"
        Label77.AutoSize = True
        Label77.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label77.ForeColor = System.Drawing.Color.Blue
        Label77.Location = New System.Drawing.Point(347, 140)
        Label77.Name = "Label77"
        Label77.Size = New System.Drawing.Size(26, 15)
        Label77.TabIndex = 591
        Label77.Text = "MC"
        ChkEntrypoint.AutoSize = True
        ChkEntrypoint.BackColor = System.Drawing.Color.Transparent
        ChkEntrypoint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChkEntrypoint.ForeColor = System.Drawing.Color.Blue
        ChkEntrypoint.Location = New System.Drawing.Point(995, 33)
        ChkEntrypoint.Name = "ChkEntrypoint"
        ChkEntrypoint.Size = New System.Drawing.Size(15, 14)
        ChkEntrypoint.TabIndex = 810
        ChkEntrypoint.UseVisualStyleBackColor = False
        ChkTranType.AutoSize = True
        ChkTranType.BackColor = System.Drawing.Color.Transparent
        ChkTranType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChkTranType.ForeColor = System.Drawing.Color.Blue
        ChkTranType.Location = New System.Drawing.Point(611, 15)
        ChkTranType.Name = "ChkTranType"
        ChkTranType.Size = New System.Drawing.Size(15, 14)
        ChkTranType.TabIndex = 700
        ChkTranType.UseVisualStyleBackColor = False
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1020, 622)
        Me.Controls.Add(Me.FrameLot)
        Me.Controls.Add(Me.FrameOutStanding)
        Me.Controls.Add(Me.PhotoPictureLogo)
        Me.Controls.Add(Me.TxtFilters)
        Me.Controls.Add(Me.MSFView)
        Me.Controls.Add(Me.MsfSales)
        Me.Controls.Add(Me.ChkLazerPrint)
        Me.Controls.Add(Me.Msf)
        Me.Controls.Add(Me.cmdReport)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.cmbParty1)
        Me.Controls.Add(Me.LblDateTime)
        Me.Controls.Add(Me.LblUserName)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.LblTrans)
        Me.Controls.Add(Me.Label60)
        Me.Controls.Add(Me.Label61)
        Me.Controls.Add(Me.DtpToDate)
        Me.Controls.Add(Me.DtpFrDate)
        Me.Controls.Add(Me.CboMetal)
        Me.Controls.Add(Me.ChkFilter)
        Me.Controls.Add(Me.Label65)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.CboCashCounter)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.ChkEntrypoint)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "TransactionRecFrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ORNAMENTS RECEIPTS / ISSUE"
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfSales, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSFView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PhotoPictureLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameOutStanding.ResumeLayout(False)
        Me.FrameOutStanding.PerformLayout()
        CType(Me.MsfOutStanding, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameLot.ResumeLayout(False)
        Me.FrameLot.PerformLayout()
        CType(Me.MsfPurchaseDetails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfTaged, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
