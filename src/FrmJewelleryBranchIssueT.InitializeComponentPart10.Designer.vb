Partial Class FrmJewelleryBranchIssueT
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart10()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmJewelleryBranchIssueT))
        Dim DataView_RowsDefaultCellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TxtFrAmt.Location = New System.Drawing.Point(718, 8)
        Me.TxtFrAmt.Name = "TxtFrAmt"
        Me.TxtFrAmt.Size = New System.Drawing.Size(106, 22)
        Me.TxtFrAmt.TabIndex = 202
        Me.TxtSearchBillNo.Location = New System.Drawing.Point(40, 45)
        Me.TxtSearchBillNo.Name = "TxtSearchBillNo"
        Me.TxtSearchBillNo.Size = New System.Drawing.Size(126, 22)
        Me.TxtSearchBillNo.TabIndex = 201
        Me.Label203.AutoSize = True
        Me.Label203.ForeColor = System.Drawing.Color.Blue
        Me.Label203.Location = New System.Drawing.Point(668, 48)
        Me.Label203.Name = "Label203"
        Me.Label203.Size = New System.Drawing.Size(45, 16)
        Me.Label203.TabIndex = 199
        Me.Label203.Text = "Name"
        Me.Label204.AutoSize = True
        Me.Label204.ForeColor = System.Drawing.Color.Blue
        Me.Label204.Location = New System.Drawing.Point(831, 11)
        Me.Label204.Name = "Label204"
        Me.Label204.Size = New System.Drawing.Size(25, 16)
        Me.Label204.TabIndex = 98
        Me.Label204.Text = "To"
        Me.Label205.AutoSize = True
        Me.Label205.ForeColor = System.Drawing.Color.Blue
        Me.Label205.Location = New System.Drawing.Point(668, 11)
        Me.Label205.Name = "Label205"
        Me.Label205.Size = New System.Drawing.Size(65, 16)
        Me.Label205.TabIndex = 96
        Me.Label205.Text = "Amt From"
        Me.Label206.AutoSize = True
        Me.Label206.ForeColor = System.Drawing.Color.Blue
        Me.Label206.Location = New System.Drawing.Point(0, 47)
        Me.Label206.Name = "Label206"
        Me.Label206.Size = New System.Drawing.Size(44, 16)
        Me.Label206.TabIndex = 94
        Me.Label206.Text = "BillNo"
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
        Me.Label207.AutoSize = True
        Me.Label207.ForeColor = System.Drawing.Color.Blue
        Me.Label207.Location = New System.Drawing.Point(292, 10)
        Me.Label207.Name = "Label207"
        Me.Label207.Size = New System.Drawing.Size(42, 16)
        Me.Label207.TabIndex = 88
        Me.Label207.Text = "Node"
        Me.DataView.AllowUserToDeleteRows = False
        Me.DataView.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DataView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataView.Location = New System.Drawing.Point(3, 210)
        Me.DataView.Name = "DataView"
        Me.DataView.ReadOnly = True
        DataView_RowsDefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataView.RowsDefaultCellStyle = DataView_RowsDefaultCellStyle
        Me.DataView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataView.Size = New System.Drawing.Size(970, 437)
        Me.DataView.TabIndex = 86
        Me.Label208.AutoSize = True
        Me.Label208.ForeColor = System.Drawing.Color.Blue
        Me.Label208.Location = New System.Drawing.Point(292, 48)
        Me.Label208.Name = "Label208"
        Me.Label208.Size = New System.Drawing.Size(54, 16)
        Me.Label208.TabIndex = 92
        Me.Label208.Text = "Product"
        Me.Label209.AutoSize = True
        Me.Label209.ForeColor = System.Drawing.Color.Blue
        Me.Label209.Location = New System.Drawing.Point(438, 11)
        Me.Label209.Name = "Label209"
        Me.Label209.Size = New System.Drawing.Size(37, 16)
        Me.Label209.TabIndex = 90
        Me.Label209.Text = "User"
        Me.ComboBox5.FormattingEnabled = True
        Me.ComboBox5.Location = New System.Drawing.Point(41, 80)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(232, 24)
        Me.ComboBox5.TabIndex = 211
        Me.CboInspectionNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboInspectionNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboInspectionNo.FormattingEnabled = True
        Me.CboInspectionNo.Location = New System.Drawing.Point(488, 270)
        Me.CboInspectionNo.Name = "CboInspectionNo"
        Me.CboInspectionNo.Size = New System.Drawing.Size(259, 23)
        Me.CboInspectionNo.TabIndex = 693
        Me.CboInspectionNo.Visible = False
        '
        'SKPrintDialog
        '
        Me.SKPrintDialog.UseEXDialog = True
        '
        'MsfTagedShow
        '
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
        Me.MsfTagedShow.TabIndex = 739
        Me.MsfTagedShow.Visible = False
        '
        'Label218
        '
        Me.Label218.AutoSize = True
        Me.Label218.BackColor = System.Drawing.Color.Transparent
        Me.Label218.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label218.ForeColor = System.Drawing.Color.Blue
        Me.Label218.Location = New System.Drawing.Point(2, 541)
        Me.Label218.Name = "Label218"
        Me.Label218.Size = New System.Drawing.Size(63, 19)
        Me.Label218.TabIndex = 740
        Me.Label218.Text = "Remarks"
        '
        'TxtRemarks
        '
        Me.TxtRemarks.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRemarks.Location = New System.Drawing.Point(87, 539)
        Me.TxtRemarks.MaxLength = 100
        Me.TxtRemarks.Name = "TxtRemarks"
        Me.TxtRemarks.Size = New System.Drawing.Size(1141, 22)
        Me.TxtRemarks.TabIndex = 741
        '
        'LblProcessing
        '
        Me.LblProcessing.BackColor = System.Drawing.Color.Transparent
        Me.LblProcessing.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblProcessing.ForeColor = System.Drawing.Color.Red
        Me.LblProcessing.Location = New System.Drawing.Point(3, 539)
        Me.LblProcessing.Name = "LblProcessing"
        Me.LblProcessing.Size = New System.Drawing.Size(1225, 23)
        Me.LblProcessing.TabIndex = 742
        Me.LblProcessing.Text = "Processing..."
        Me.LblProcessing.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LblProcessing.Visible = False
        '
        'FrmJewelleryBranchIssueT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1234, 562)
        Me.Controls.Add(Me.LblProcessing)
        Me.Controls.Add(Me.Label218)
        Me.Controls.Add(Me.TxtRemarks)
        Me.Controls.Add(Me.MsfTagedShow)
        Me.Controls.Add(Me.CboInspectionNo)
        Me.Controls.Add(Me.FrameView)
        Me.Controls.Add(Me.FirstFrame)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmJewelleryBranchIssueT"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BRANCH MARKING"
        Me.FirstFrame.ResumeLayout(False)
        Me.FirstFrame.PerformLayout()
        Me.PanelFind.ResumeLayout(False)
        CType(Me.MsfCustomerDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameBank.ResumeLayout(False)
        Me.FrameBank.PerformLayout()
        CType(Me.MsfAdvance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CusFlx1, System.ComponentModel.ISupportInitialize).EndInit()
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
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        CType(Me.PhotoPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabEstimate.ResumeLayout(False)
        Me.TabSA.ResumeLayout(False)
        Me.TabSA.PerformLayout()
        CType(Me.MsfSales, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.MsfC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataSalView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataColl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfTagedShow, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
