Partial Class FrmRepairShop
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart9()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmRepairShop))
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Label193.ForeColor = Color.Blue
        Label193.Location = New System.Drawing.Point(-2, 472)
        Label193.Name = "Label193"
        Label193.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label193.Size = New System.Drawing.Size(58, 16)
        Label193.TabIndex = 54
        Label193.Text = "Pincode"
        Label194.AutoSize = True
        Label194.BackColor = System.Drawing.Color.Transparent
        Label194.Cursor = System.Windows.Forms.Cursors.Default
        Label194.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label194.ForeColor = System.Drawing.Color.Blue
        Label194.Location = New System.Drawing.Point(-2, 443)
        Label194.Name = "Label194"
        Label194.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label194.Size = New System.Drawing.Size(37, 16)
        Label194.TabIndex = 52
        Label194.Text = "Area"
        Label195.AutoSize = True
        Label195.BackColor = System.Drawing.Color.Transparent
        Label195.Cursor = System.Windows.Forms.Cursors.Default
        Label195.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label195.ForeColor = System.Drawing.Color.Blue
        Label195.Location = New System.Drawing.Point(-2, 355)
        Label195.Name = "Label195"
        Label195.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label195.Size = New System.Drawing.Size(59, 16)
        Label195.TabIndex = 51
        Label195.Text = "Door No"
        Label196.AutoSize = True
        Label196.BackColor = System.Drawing.Color.Transparent
        Label196.Cursor = System.Windows.Forms.Cursors.Default
        Label196.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label196.ForeColor = System.Drawing.Color.Blue
        Label196.Location = New System.Drawing.Point(-2, 328)
        Label196.Name = "Label196"
        Label196.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label196.Size = New System.Drawing.Size(29, 16)
        Label196.TabIndex = 48
        Label196.Text = "C/o"
        Label197.AutoSize = True
        Label197.BackColor = System.Drawing.Color.Transparent
        Label197.Cursor = System.Windows.Forms.Cursors.Default
        Label197.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label197.ForeColor = System.Drawing.Color.Blue
        Label197.Location = New System.Drawing.Point(-2, 384)
        Label197.Name = "Label197"
        Label197.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label197.Size = New System.Drawing.Size(66, 16)
        Label197.TabIndex = 56
        Label197.Text = "Address1"
        Label198.AutoSize = True
        Label198.BackColor = System.Drawing.Color.Transparent
        Label198.Cursor = System.Windows.Forms.Cursors.Default
        Label198.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label198.ForeColor = System.Drawing.Color.Blue
        Label198.Location = New System.Drawing.Point(-2, 414)
        Label198.Name = "Label198"
        Label198.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label198.Size = New System.Drawing.Size(66, 16)
        Label198.TabIndex = 57
        Label198.Text = "Address2"
        Label199.AutoSize = True
        Label199.BackColor = System.Drawing.Color.Transparent
        Label199.Cursor = System.Windows.Forms.Cursors.Default
        Label199.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label199.ForeColor = System.Drawing.Color.Blue
        Label199.Location = New System.Drawing.Point(385, 296)
        Label199.Name = "Label199"
        Label199.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label199.Size = New System.Drawing.Size(64, 16)
        Label199.TabIndex = 60
        Label199.Text = "CusCode"
        Label200.AutoSize = True
        Label200.BackColor = System.Drawing.Color.Transparent
        Label200.Cursor = System.Windows.Forms.Cursors.Default
        Label200.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label200.ForeColor = System.Drawing.Color.Blue
        Label200.Location = New System.Drawing.Point(292, 499)
        Label200.Name = "Label200"
        Label200.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label200.Size = New System.Drawing.Size(50, 16)
        Label200.TabIndex = 62
        Label200.Text = "PanNo"
        Label201.AutoSize = True
        Label201.BackColor = System.Drawing.Color.Transparent
        Label201.Cursor = System.Windows.Forms.Cursors.Default
        Label201.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label201.ForeColor = System.Drawing.Color.Blue
        Label201.Location = New System.Drawing.Point(294, 471)
        Label201.Name = "Label201"
        Label201.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label201.Size = New System.Drawing.Size(47, 16)
        Label201.TabIndex = 58
        Label201.Text = "Phone"
        ChkAddressE.AutoSize = True
        ChkAddressE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChkAddressE.ForeColor = System.Drawing.Color.Blue
        ChkAddressE.Location = New System.Drawing.Point(-2, 295)
        ChkAddressE.Name = "ChkAddressE"
        ChkAddressE.Size = New System.Drawing.Size(78, 20)
        ChkAddressE.TabIndex = 518
        ChkAddressE.Text = "Address"
        ChkAddressE.UseVisualStyleBackColor = True
        C1FlexGrid2.AllowEditing = False
        C1FlexGrid2.ColumnInfo = "10,1,0,0,0,115,Columns:"
        C1FlexGrid2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        C1FlexGrid2.Location = New System.Drawing.Point(467, 90)
        C1FlexGrid2.Name = "C1FlexGrid2"
        C1FlexGrid2.Rows.DefaultSize = 23
        C1FlexGrid2.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        C1FlexGrid2.Size = New System.Drawing.Size(501, 520)
        C1FlexGrid2.StyleInfo = resources.GetString("C1FlexGrid2.StyleInfo")
        C1FlexGrid2.TabIndex = 195
        C1FlexGrid2.Visible = False
        FrameColl.BackColor = System.Drawing.Color.Transparent
        FrameColl.Controls.Add(DataSalView)
        FrameColl.Controls.Add(DataColl)
        FrameColl.Location = New System.Drawing.Point(3, 0)
        FrameColl.Name = "FrameColl"
        FrameColl.Size = New System.Drawing.Size(1067, 129)
        FrameColl.TabIndex = 197
        DataSalView.AllowUserToDeleteRows = False
        DataSalView.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        DataSalView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataSalView.Location = New System.Drawing.Point(412, 6)
        DataSalView.MultiSelect = False
        DataSalView.Name = "DataSalView"
        DataSalView.ReadOnly = True
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataSalView.RowsDefaultCellStyle = DataGridViewCellStyle3
        DataSalView.Size = New System.Drawing.Size(595, 195)
        DataSalView.TabIndex = 88
        DataColl.AllowUserToDeleteRows = False
        DataColl.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        DataColl.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataColl.Location = New System.Drawing.Point(7, 6)
        DataColl.MultiSelect = False
        DataColl.Name = "DataColl"
        DataColl.ReadOnly = True
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataColl.RowsDefaultCellStyle = DataGridViewCellStyle1
        DataColl.Size = New System.Drawing.Size(400, 195)
        DataColl.TabIndex = 87
        cbosubProductv.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cbosubProductv.FormattingEnabled = True
        cbosubProductv.Location = New System.Drawing.Point(349, 43)
        cbosubProductv.Name = "cbosubProductv"
        cbosubProductv.Size = New System.Drawing.Size(319, 24)
        cbosubProductv.TabIndex = 210
        CmbParty1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CmbParty1.FormattingEnabled = True
        CmbParty1.Location = New System.Drawing.Point(718, 43)
        CmbParty1.Name = "CmbParty1"
        CmbParty1.Size = New System.Drawing.Size(249, 24)
        CmbParty1.TabIndex = 209
        Label202.AutoSize = True
        Label202.ForeColor = System.Drawing.Color.Blue
        Label202.Location = New System.Drawing.Point(3, 11)
        Label202.Name = "Label202"
        Label202.Size = New System.Drawing.Size(37, 16)
        Label202.TabIndex = 206
        Label202.Text = "Date"
        TxtSearchBillNoTo.Location = New System.Drawing.Point(162, 45)
        TxtSearchBillNoTo.Name = "TxtSearchBillNoTo"
        TxtSearchBillNoTo.Size = New System.Drawing.Size(126, 22)
        TxtSearchBillNoTo.TabIndex = 205
        DtpViewTo.CustomFormat = "dd/MMM/yyyy"
        DtpViewTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DtpViewTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        DtpViewTo.Location = New System.Drawing.Point(162, 6)
        DtpViewTo.Name = "DtpViewTo"
        DtpViewTo.Size = New System.Drawing.Size(126, 24)
        DtpViewTo.TabIndex = 204
        TxtToAmt.Location = New System.Drawing.Point(861, 8)
        TxtToAmt.Name = "TxtToAmt"
        TxtToAmt.Size = New System.Drawing.Size(106, 22)
        TxtToAmt.TabIndex = 203
        TxtFrAmt.Location = New System.Drawing.Point(718, 8)
        TxtFrAmt.Name = "TxtFrAmt"
        TxtFrAmt.Size = New System.Drawing.Size(106, 22)
        TxtFrAmt.TabIndex = 202
        TxtSearchBillNo.Location = New System.Drawing.Point(40, 45)
        TxtSearchBillNo.Name = "TxtSearchBillNo"
        TxtSearchBillNo.Size = New System.Drawing.Size(126, 22)
        TxtSearchBillNo.TabIndex = 201
        Label203.AutoSize = True
        Label203.ForeColor = System.Drawing.Color.Blue
        Label203.Location = New System.Drawing.Point(668, 48)
        Label203.Name = "Label203"
        Label203.Size = New System.Drawing.Size(45, 16)
        Label203.TabIndex = 199
        Label203.Text = "Name"
        Label204.AutoSize = True
        Label204.ForeColor = System.Drawing.Color.Blue
        Label204.Location = New System.Drawing.Point(831, 11)
        Label204.Name = "Label204"
        Label204.Size = New System.Drawing.Size(25, 16)
        Label204.TabIndex = 98
        Label204.Text = "To"
        Label205.AutoSize = True
        Label205.ForeColor = System.Drawing.Color.Blue
        Label205.Location = New System.Drawing.Point(668, 11)
        Label205.Name = "Label205"
        Label205.Size = New System.Drawing.Size(65, 16)
        Label205.TabIndex = 96
        Label205.Text = "Amt From"
        Label206.AutoSize = True
        Label206.ForeColor = System.Drawing.Color.Blue
        Label206.Location = New System.Drawing.Point(0, 47)
        Label206.Name = "Label206"
        Label206.Size = New System.Drawing.Size(44, 16)
        Label206.TabIndex = 94
        Label206.Text = "BillNo"
        cbouser.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cbouser.FormattingEnabled = True
        cbouser.Location = New System.Drawing.Point(471, 6)
        cbouser.Name = "cbouser"
        cbouser.Size = New System.Drawing.Size(196, 24)
        cbouser.TabIndex = 91
        CboNode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboNode.FormattingEnabled = True
        CboNode.Location = New System.Drawing.Point(349, 6)
        CboNode.Name = "CboNode"
        CboNode.Size = New System.Drawing.Size(93, 24)
        CboNode.TabIndex = 89
        Label207.AutoSize = True
        Label207.ForeColor = System.Drawing.Color.Blue
        Label207.Location = New System.Drawing.Point(292, 10)
        Label207.Name = "Label207"
        Label207.Size = New System.Drawing.Size(42, 16)
        Label207.TabIndex = 88
        Label207.Text = "Node"
        DtpView.CustomFormat = "dd/MMM/yyyy"
        DtpView.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DtpView.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        DtpView.Location = New System.Drawing.Point(40, 6)
        DtpView.Name = "DtpView"
        DtpView.Size = New System.Drawing.Size(126, 24)
        DtpView.TabIndex = 87
        DataView.AllowUserToDeleteRows = False
        DataView.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        DataView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataView.Location = New System.Drawing.Point(3, 210)
        DataView.Name = "DataView"
        DataView.ReadOnly = True
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataView.RowsDefaultCellStyle = DataGridViewCellStyle2
        DataView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        DataView.Size = New System.Drawing.Size(970, 437)
        DataView.TabIndex = 86
        Label208.AutoSize = True
        Label208.ForeColor = System.Drawing.Color.Blue
        Label208.Location = New System.Drawing.Point(292, 48)
        Label208.Name = "Label208"
        Label208.Size = New System.Drawing.Size(54, 16)
        Label208.TabIndex = 92
        Label208.Text = "Product"
        Label209.AutoSize = True
        Label209.ForeColor = System.Drawing.Color.Blue
        Label209.Location = New System.Drawing.Point(438, 11)
        Label209.Name = "Label209"
        Label209.Size = New System.Drawing.Size(37, 16)
        Label209.TabIndex = 90
        Label209.Text = "User"
        ComboBox5.FormattingEnabled = True
        ComboBox5.Location = New System.Drawing.Point(41, 80)
        ComboBox5.Name = "ComboBox5"
        ComboBox5.Size = New System.Drawing.Size(232, 24)
        ComboBox5.TabIndex = 211
        CboInspectionNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        CboInspectionNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboInspectionNo.FormattingEnabled = True
        CboInspectionNo.Location = New System.Drawing.Point(488, 270)
        CboInspectionNo.Name = "CboInspectionNo"
        CboInspectionNo.Size = New System.Drawing.Size(259, 23)
        CboInspectionNo.TabIndex = 693
        CboInspectionNo.Visible = False
        SKPrintDialog.UseEXDialog = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1234, 562)
        Me.Controls.Add(Me.CboInspectionNo)
        Me.Controls.Add(Me.FrameView)
        Me.Controls.Add(Me.FirstFrame)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmRepairShop"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "REPAIR SHOP"
        Me.FirstFrame.ResumeLayout(False)
        Me.FirstFrame.PerformLayout()
        CType(Me.cusflx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameCustomer.ResumeLayout(False)
        Me.FrameCustomer.PerformLayout()
        CType(Me.MsfView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.PhotoPictureLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.MsfEstFill, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameChit.ResumeLayout(False)
        Me.FrameChit.PerformLayout()
        Me.FrameCreditCard.ResumeLayout(False)
        Me.FrameCreditCard.PerformLayout()
        Me.FrameBank.ResumeLayout(False)
        Me.FrameBank.PerformLayout()
        Me.FrameWastage.ResumeLayout(False)
        CType(Me.MsfWastage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfSaProduct, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEstimate.ResumeLayout(False)
        Me.PanelEstimate.PerformLayout()
        Me.PanelOrder.ResumeLayout(False)
        Me.PanelOrder.PerformLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameFinal.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.PanelFind.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        CType(Me.PhotoPicture, System.ComponentModel.ISupportInitialize).EndInit()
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
        Me.FrameView.ResumeLayout(False)
        Me.FrameView.PerformLayout()
        Me.FrameCustomerE.ResumeLayout(False)
        Me.FrameCustomerE.PerformLayout()
        CType(Me.C1FlexGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameColl.ResumeLayout(False)
        CType(Me.DataSalView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataColl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
