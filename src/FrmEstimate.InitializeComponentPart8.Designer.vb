Partial Class FrmEstimate
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart8()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEstimate))
        Me.TxtPinCodeE.Size = New System.Drawing.Size(231, 26)
        Me.TxtPinCodeE.TabIndex = 45
        Me.TxtCellE.AcceptsReturn = True
        Me.TxtCellE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCellE.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCellE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCellE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCellE.Location = New System.Drawing.Point(60, 496)
        Me.TxtCellE.MaxLength = 0
        Me.TxtCellE.Name = "TxtCellE"
        Me.TxtCellE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCellE.Size = New System.Drawing.Size(231, 26)
        Me.TxtCellE.TabIndex = 42
        Me.Label195.AutoSize = True
        Me.Label195.BackColor = System.Drawing.Color.Transparent
        Me.Label195.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label195.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label195.ForeColor = System.Drawing.Color.Blue
        Me.Label195.Location = New System.Drawing.Point(-2, 500)
        Me.Label195.Name = "Label195"
        Me.Label195.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label195.Size = New System.Drawing.Size(52, 16)
        Me.Label195.TabIndex = 55
        Me.Label195.Text = "Cell No"
        Me.Label196.AutoSize = True
        Me.Label196.BackColor = System.Drawing.Color.Transparent
        Me.Label196.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label196.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label196.ForeColor = System.Drawing.Color.Blue
        Me.Label196.Location = New System.Drawing.Point(-2, 472)
        Me.Label196.Name = "Label196"
        Me.Label196.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label196.Size = New System.Drawing.Size(58, 16)
        Me.Label196.TabIndex = 54
        Me.Label196.Text = "Pincode"
        Me.Label197.AutoSize = True
        Me.Label197.BackColor = System.Drawing.Color.Transparent
        Me.Label197.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label197.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label197.ForeColor = System.Drawing.Color.Blue
        Me.Label197.Location = New System.Drawing.Point(-2, 443)
        Me.Label197.Name = "Label197"
        Me.Label197.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label197.Size = New System.Drawing.Size(37, 16)
        Me.Label197.TabIndex = 52
        Me.Label197.Text = "Area"
        Me.Label198.AutoSize = True
        Me.Label198.BackColor = System.Drawing.Color.Transparent
        Me.Label198.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label198.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label198.ForeColor = System.Drawing.Color.Blue
        Me.Label198.Location = New System.Drawing.Point(-2, 355)
        Me.Label198.Name = "Label198"
        Me.Label198.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label198.Size = New System.Drawing.Size(59, 16)
        Me.Label198.TabIndex = 51
        Me.Label198.Text = "Door No"
        Me.Label199.AutoSize = True
        Me.Label199.BackColor = System.Drawing.Color.Transparent
        Me.Label199.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label199.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label199.ForeColor = System.Drawing.Color.Blue
        Me.Label199.Location = New System.Drawing.Point(-2, 328)
        Me.Label199.Name = "Label199"
        Me.Label199.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label199.Size = New System.Drawing.Size(29, 16)
        Me.Label199.TabIndex = 48
        Me.Label199.Text = "C/o"
        Me.Label200.AutoSize = True
        Me.Label200.BackColor = System.Drawing.Color.Transparent
        Me.Label200.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label200.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label200.ForeColor = System.Drawing.Color.Blue
        Me.Label200.Location = New System.Drawing.Point(-2, 384)
        Me.Label200.Name = "Label200"
        Me.Label200.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label200.Size = New System.Drawing.Size(66, 16)
        Me.Label200.TabIndex = 56
        Me.Label200.Text = "Address1"
        Me.Label201.AutoSize = True
        Me.Label201.BackColor = System.Drawing.Color.Transparent
        Me.Label201.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label201.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label201.ForeColor = System.Drawing.Color.Blue
        Me.Label201.Location = New System.Drawing.Point(-2, 414)
        Me.Label201.Name = "Label201"
        Me.Label201.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label201.Size = New System.Drawing.Size(66, 16)
        Me.Label201.TabIndex = 57
        Me.Label201.Text = "Address2"
        Me.Label202.AutoSize = True
        Me.Label202.BackColor = System.Drawing.Color.Transparent
        Me.Label202.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label202.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label202.ForeColor = System.Drawing.Color.Blue
        Me.Label202.Location = New System.Drawing.Point(385, 296)
        Me.Label202.Name = "Label202"
        Me.Label202.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label202.Size = New System.Drawing.Size(64, 16)
        Me.Label202.TabIndex = 60
        Me.Label202.Text = "CusCode"
        Me.Label203.AutoSize = True
        Me.Label203.BackColor = System.Drawing.Color.Transparent
        Me.Label203.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label203.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label203.ForeColor = System.Drawing.Color.Blue
        Me.Label203.Location = New System.Drawing.Point(292, 499)
        Me.Label203.Name = "Label203"
        Me.Label203.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label203.Size = New System.Drawing.Size(50, 16)
        Me.Label203.TabIndex = 62
        Me.Label203.Text = "PanNo"
        Me.Label204.AutoSize = True
        Me.Label204.BackColor = System.Drawing.Color.Transparent
        Me.Label204.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label204.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label204.ForeColor = System.Drawing.Color.Blue
        Me.Label204.Location = New System.Drawing.Point(294, 471)
        Me.Label204.Name = "Label204"
        Me.Label204.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label204.Size = New System.Drawing.Size(47, 16)
        Me.Label204.TabIndex = 58
        Me.Label204.Text = "Phone"
        Me.ChkAddressE.AutoSize = True
        Me.ChkAddressE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkAddressE.ForeColor = System.Drawing.Color.Blue
        Me.ChkAddressE.Location = New System.Drawing.Point(-2, 295)
        Me.ChkAddressE.Name = "ChkAddressE"
        Me.ChkAddressE.Size = New System.Drawing.Size(78, 20)
        Me.ChkAddressE.TabIndex = 518
        Me.ChkAddressE.Text = "Address"
        Me.ChkAddressE.UseVisualStyleBackColor = True
        Me.cbosubProductv.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbosubProductv.FormattingEnabled = True
        Me.cbosubProductv.Location = New System.Drawing.Point(349, 43)
        Me.cbosubProductv.Name = "cbosubProductv"
        Me.cbosubProductv.Size = New System.Drawing.Size(319, 24)
        Me.cbosubProductv.TabIndex = 210
        Me.CmbParty1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbParty1.FormattingEnabled = True
        Me.CmbParty1.Location = New System.Drawing.Point(718, 43)
        Me.CmbParty1.Name = "CmbParty1"
        Me.CmbParty1.Size = New System.Drawing.Size(249, 24)
        Me.CmbParty1.TabIndex = 209
        Me.Label205.AutoSize = True
        Me.Label205.ForeColor = System.Drawing.Color.Blue
        Me.Label205.Location = New System.Drawing.Point(3, 11)
        Me.Label205.Name = "Label205"
        Me.Label205.Size = New System.Drawing.Size(37, 16)
        Me.Label205.TabIndex = 206
        Me.Label205.Text = "Date"
        Me.TxtSearchBillNoTo.Location = New System.Drawing.Point(162, 45)
        Me.TxtSearchBillNoTo.Name = "TxtSearchBillNoTo"
        Me.TxtSearchBillNoTo.Size = New System.Drawing.Size(126, 22)
        Me.TxtSearchBillNoTo.TabIndex = 205
        Me.DtpViewTo.CustomFormat = "dd/MMM/yyyy"
        Me.DtpViewTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpViewTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpViewTo.Location = New System.Drawing.Point(162, 6)
        Me.DtpViewTo.Name = "DtpViewTo"
        Me.DtpViewTo.Size = New System.Drawing.Size(126, 24)
        Me.DtpViewTo.TabIndex = 204
        Me.TxtToAmt.Location = New System.Drawing.Point(861, 8)
        Me.TxtToAmt.Name = "TxtToAmt"
        Me.TxtToAmt.Size = New System.Drawing.Size(106, 22)
        Me.TxtToAmt.TabIndex = 203
        Me.TxtFrAmt.Location = New System.Drawing.Point(718, 8)
        Me.TxtFrAmt.Name = "TxtFrAmt"
        Me.TxtFrAmt.Size = New System.Drawing.Size(106, 22)
        Me.TxtFrAmt.TabIndex = 202
        Me.TxtSearchBillNo.Location = New System.Drawing.Point(40, 45)
        Me.TxtSearchBillNo.Name = "TxtSearchBillNo"
        Me.TxtSearchBillNo.Size = New System.Drawing.Size(126, 22)
        Me.TxtSearchBillNo.TabIndex = 201
        Me.Label206.AutoSize = True
        Me.Label206.ForeColor = System.Drawing.Color.Blue
        Me.Label206.Location = New System.Drawing.Point(668, 48)
        Me.Label206.Name = "Label206"
        Me.Label206.Size = New System.Drawing.Size(45, 16)
        Me.Label206.TabIndex = 199
        Me.Label206.Text = "Name"
        Me.Label207.AutoSize = True
        Me.Label207.ForeColor = System.Drawing.Color.Blue
        Me.Label207.Location = New System.Drawing.Point(831, 11)
        Me.Label207.Name = "Label207"
        Me.Label207.Size = New System.Drawing.Size(25, 16)
        Me.Label207.TabIndex = 98
        Me.Label207.Text = "To"
        Me.Label208.AutoSize = True
        Me.Label208.ForeColor = System.Drawing.Color.Blue
        Me.Label208.Location = New System.Drawing.Point(668, 11)
        Me.Label208.Name = "Label208"
        Me.Label208.Size = New System.Drawing.Size(65, 16)
        Me.Label208.TabIndex = 96
        Me.Label208.Text = "Amt From"
        Me.Label209.AutoSize = True
        Me.Label209.ForeColor = System.Drawing.Color.Blue
        Me.Label209.Location = New System.Drawing.Point(0, 47)
        Me.Label209.Name = "Label209"
        Me.Label209.Size = New System.Drawing.Size(44, 16)
        Me.Label209.TabIndex = 94
        Me.Label209.Text = "BillNo"
        Me.cbouser.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbouser.FormattingEnabled = True
        Me.cbouser.Location = New System.Drawing.Point(471, 6)
        Me.cbouser.Name = "cbouser"
        Me.cbouser.Size = New System.Drawing.Size(196, 24)
        Me.cbouser.TabIndex = 91
        Me.CboNode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboNode.FormattingEnabled = True
        Me.CboNode.Location = New System.Drawing.Point(349, 6)
        Me.CboNode.Name = "CboNode"
        Me.CboNode.Size = New System.Drawing.Size(93, 24)
        Me.CboNode.TabIndex = 89
        Me.Label210.AutoSize = True
        Me.Label210.ForeColor = System.Drawing.Color.Blue
        Me.Label210.Location = New System.Drawing.Point(292, 10)
        Me.Label210.Name = "Label210"
        Me.Label210.Size = New System.Drawing.Size(42, 16)
        Me.Label210.TabIndex = 88
        Me.Label210.Text = "Node"
        Me.DtpView.CustomFormat = "dd/MMM/yyyy"
        Me.DtpView.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpView.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpView.Location = New System.Drawing.Point(40, 6)
        Me.DtpView.Name = "DtpView"
        Me.DtpView.Size = New System.Drawing.Size(126, 24)
        Me.DtpView.TabIndex = 87
        Me.Label211.AutoSize = True
        Me.Label211.ForeColor = System.Drawing.Color.Blue
        Me.Label211.Location = New System.Drawing.Point(292, 48)
        Me.Label211.Name = "Label211"
        Me.Label211.Size = New System.Drawing.Size(54, 16)
        Me.Label211.TabIndex = 92
        Me.Label211.Text = "Product"
        Me.Label212.AutoSize = True
        Me.Label212.ForeColor = System.Drawing.Color.Blue
        Me.Label212.Location = New System.Drawing.Point(438, 11)
        Me.Label212.Name = "Label212"
        Me.Label212.Size = New System.Drawing.Size(37, 16)
        Me.Label212.TabIndex = 90
        Me.Label212.Text = "User"
        Me.CboViewType.FormattingEnabled = True
        Me.CboViewType.Location = New System.Drawing.Point(41, 80)
        Me.CboViewType.Name = "CboViewType"
        Me.CboViewType.Size = New System.Drawing.Size(926, 24)
        Me.CboViewType.TabIndex = 211
        Me.Label213.AutoSize = True
        Me.Label213.ForeColor = System.Drawing.Color.Blue
        Me.Label213.Location = New System.Drawing.Point(3, 82)
        Me.Label213.Name = "Label213"
        Me.Label213.Size = New System.Drawing.Size(40, 16)
        Me.Label213.TabIndex = 213
        Me.Label213.Text = "Type"
        Me.CboCashCounter.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCashCounter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCashCounter.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboCashCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCashCounter.FormattingEnabled = True
        Me.CboCashCounter.Location = New System.Drawing.Point(150, 52)
        Me.CboCashCounter.Name = "CboCashCounter"
        Me.CboCashCounter.Size = New System.Drawing.Size(225, 21)
        Me.CboCashCounter.TabIndex = 693
        Me.CboCashCounter.Visible = False
        Me.MsfTagedShow.AllowEditing = False
        Me.MsfTagedShow.ColumnInfo = "10,0,0,0,0,90,Columns:"
        Me.MsfTagedShow.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.MsfTagedShow.ForeColor = System.Drawing.Color.Black
        Me.MsfTagedShow.Location = New System.Drawing.Point(609, 264)
        Me.MsfTagedShow.Name = "MsfTagedShow"
        Me.MsfTagedShow.Rows.DefaultSize = 18
        Me.MsfTagedShow.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.MsfTagedShow.Size = New System.Drawing.Size(16, 35)
        Me.MsfTagedShow.StyleInfo = resources.GetString("MsfTagedShow.StyleInfo")
        Me.MsfTagedShow.TabIndex = 738
        Me.MsfTagedShow.Visible = False
        Me.MsfTagID.AllowEditing = False
        Me.MsfTagID.ColumnInfo = "10,0,0,0,0,90,Columns:"
        Me.MsfTagID.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.MsfTagID.ForeColor = System.Drawing.Color.Black
        Me.MsfTagID.Location = New System.Drawing.Point(610, 264)
        Me.MsfTagID.Name = "MsfTagID"
        Me.MsfTagID.Rows.DefaultSize = 18
        Me.MsfTagID.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.MsfTagID.Size = New System.Drawing.Size(16, 35)
        Me.MsfTagID.StyleInfo = resources.GetString("MsfTagID.StyleInfo")
        Me.MsfTagID.TabIndex = 739
        Me.MsfTagID.Visible = False
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1263, 552)
        Me.Controls.Add(Me.MsfTagID)
        Me.Controls.Add(Me.MsfTagedShow)
        Me.Controls.Add(Me.CboCashCounter)
        Me.Controls.Add(Me.FrameView)
        Me.Controls.Add(Me.FirstFrame)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmEstimate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ESTIMATE"
        Me.FirstFrame.ResumeLayout(False)
        Me.FirstFrame.PerformLayout()
        Me.FrameChit.ResumeLayout(False)
        Me.FrameChit.PerformLayout()
        CType(Me.DataColl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfChitWas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfChit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelFind.ResumeLayout(False)
        Me.FrameWastage.ResumeLayout(False)
        Me.FrameWastage.PerformLayout()
        CType(Me.MsfWastage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfSaProduct, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabEstimate.ResumeLayout(False)
        Me.TabSA.ResumeLayout(False)
        Me.TabSA.PerformLayout()
        CType(Me.MsfSA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPU.ResumeLayout(False)
        Me.TabPU.PerformLayout()
        CType(Me.MsfPU, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabSR.ResumeLayout(False)
        Me.TabSR.PerformLayout()
        CType(Me.MsfSRDetails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfSR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabSStone.ResumeLayout(False)
        Me.PanelEstimate.ResumeLayout(False)
        Me.PanelEstimate.PerformLayout()
        CType(Me.cusflx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelOrder.ResumeLayout(False)
        Me.PanelOrder.PerformLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameFinal.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.FrameCustomer.ResumeLayout(False)
        Me.FrameCustomer.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        CType(Me.PhotoPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPStone.ResumeLayout(False)
        Me.TabPStone.PerformLayout()
        Me.FrameView.ResumeLayout(False)
        Me.FrameView.PerformLayout()
        CType(Me.DataSalView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameCustomerE.ResumeLayout(False)
        Me.FrameCustomerE.PerformLayout()
        CType(Me.MsfTagedShow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfTagID, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
