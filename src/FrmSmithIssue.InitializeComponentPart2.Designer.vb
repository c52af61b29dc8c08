Partial Class FrmSmithIssue
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSmithIssue))
        Me.TabTagNonTag.Controls.Add(Me.TextBox3)
        Me.TabTagNonTag.Location = New System.Drawing.Point(4, 25)
        Me.TabTagNonTag.Name = "TabTagNonTag"
        Me.TabTagNonTag.Padding = New System.Windows.Forms.Padding(3)
        Me.TabTagNonTag.Size = New System.Drawing.Size(1207, 265)
        Me.TabTagNonTag.TabIndex = 1
        Me.TabTagNonTag.Text = "Tag & Non Tag"
        Me.TabTagNonTag.UseVisualStyleBackColor = True
        '
        'TxtAmountO
        '
        Me.TxtAmountO.BackColor = System.Drawing.Color.PeachPuff
        Me.TxtAmountO.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtAmountO.Location = New System.Drawing.Point(1033, 234)
        Me.TxtAmountO.Name = "TxtAmountO"
        Me.TxtAmountO.Size = New System.Drawing.Size(125, 26)
        Me.TxtAmountO.TabIndex = 724
        Me.TxtAmountO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtPureWtO
        '
        Me.TxtPureWtO.BackColor = System.Drawing.Color.PeachPuff
        Me.TxtPureWtO.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtPureWtO.Location = New System.Drawing.Point(833, 234)
        Me.TxtPureWtO.Name = "TxtPureWtO"
        Me.TxtPureWtO.Size = New System.Drawing.Size(100, 26)
        Me.TxtPureWtO.TabIndex = 723
        Me.TxtPureWtO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtNetWtO
        '
        Me.TxtNetWtO.BackColor = System.Drawing.Color.PeachPuff
        Me.TxtNetWtO.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtNetWtO.Location = New System.Drawing.Point(658, 234)
        Me.TxtNetWtO.Name = "TxtNetWtO"
        Me.TxtNetWtO.Size = New System.Drawing.Size(100, 26)
        Me.TxtNetWtO.TabIndex = 722
        Me.TxtNetWtO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtStoneWtO
        '
        Me.TxtStoneWtO.BackColor = System.Drawing.Color.PeachPuff
        Me.TxtStoneWtO.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtStoneWtO.Location = New System.Drawing.Point(558, 234)
        Me.TxtStoneWtO.Name = "TxtStoneWtO"
        Me.TxtStoneWtO.Size = New System.Drawing.Size(100, 26)
        Me.TxtStoneWtO.TabIndex = 721
        Me.TxtStoneWtO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtGrsWtO
        '
        Me.TxtGrsWtO.BackColor = System.Drawing.Color.PeachPuff
        Me.TxtGrsWtO.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtGrsWtO.Location = New System.Drawing.Point(458, 234)
        Me.TxtGrsWtO.Name = "TxtGrsWtO"
        Me.TxtGrsWtO.Size = New System.Drawing.Size(100, 26)
        Me.TxtGrsWtO.TabIndex = 720
        Me.TxtGrsWtO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtQtyO
        '
        Me.TxtQtyO.BackColor = System.Drawing.Color.PeachPuff
        Me.TxtQtyO.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtQtyO.Location = New System.Drawing.Point(383, 234)
        Me.TxtQtyO.Name = "TxtQtyO"
        Me.TxtQtyO.Size = New System.Drawing.Size(75, 26)
        Me.TxtQtyO.TabIndex = 719
        Me.TxtQtyO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MsfSaTag
        '
        Me.MsfSaTag.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfSaTag.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfSaTag.ForeColor = System.Drawing.Color.Black
        Me.MsfSaTag.Location = New System.Drawing.Point(558, 68)
        Me.MsfSaTag.Name = "MsfSaTag"
        Me.MsfSaTag.Rows.DefaultSize = 19
        Me.MsfSaTag.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfSaTag.Size = New System.Drawing.Size(91, 90)
        Me.MsfSaTag.StyleInfo = resources.GetString("MsfSaTag.StyleInfo")
        Me.MsfSaTag.TabIndex = 716
        Me.MsfSaTag.Visible = False
        '
        'MsfTagNonTag
        '
        Me.MsfTagNonTag.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfTagNonTag.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfTagNonTag.ForeColor = System.Drawing.Color.Black
        Me.MsfTagNonTag.Location = New System.Drawing.Point(6, 3)
        Me.MsfTagNonTag.Name = "MsfTagNonTag"
        Me.MsfTagNonTag.Rows.DefaultSize = 19
        Me.MsfTagNonTag.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.MsfTagNonTag.Size = New System.Drawing.Size(1195, 228)
        Me.MsfTagNonTag.StyleInfo = resources.GetString("MsfTagNonTag.StyleInfo")
        Me.MsfTagNonTag.TabIndex = 295
        '
        'CboSaTaged
        '
        Me.CboSaTaged.FormattingEnabled = True
        Me.CboSaTaged.Location = New System.Drawing.Point(543, 101)
        Me.CboSaTaged.Name = "CboSaTaged"
        Me.CboSaTaged.Size = New System.Drawing.Size(121, 24)
        Me.CboSaTaged.TabIndex = 717
        '
        'TxtTagNo
        '
        Me.TxtTagNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTagNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTagNo.Location = New System.Drawing.Point(557, 103)
        Me.TxtTagNo.Name = "TxtTagNo"
        Me.TxtTagNo.Size = New System.Drawing.Size(93, 20)
        Me.TxtTagNo.TabIndex = 718
        Me.TxtTagNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox3
        '
        Me.TextBox3.BackColor = System.Drawing.Color.PeachPuff
        Me.TextBox3.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TextBox3.Location = New System.Drawing.Point(6, 234)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(1195, 26)
        Me.TextBox3.TabIndex = 725
        '
        'TabAmount
        '
        Me.TabAmount.Controls.Add(Me.TxtAmounts)
        Me.TabAmount.Controls.Add(Me.MsfSaAmount)
        Me.TabAmount.Controls.Add(Me.MsfAmount)
        Me.TabAmount.Controls.Add(Me.CboSaAmount)
        Me.TabAmount.Controls.Add(Me.TextBox1)
        Me.TabAmount.Controls.Add(Me.mTxtChqDate)
        Me.TabAmount.Location = New System.Drawing.Point(4, 25)
        Me.TabAmount.Name = "TabAmount"
        Me.TabAmount.Size = New System.Drawing.Size(1207, 265)
        Me.TabAmount.TabIndex = 2
        Me.TabAmount.Text = "Amount"
        Me.TabAmount.UseVisualStyleBackColor = True
        '
        'TxtAmounts
        '
        Me.TxtAmounts.BackColor = System.Drawing.Color.PeachPuff
        Me.TxtAmounts.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtAmounts.Location = New System.Drawing.Point(404, 236)
        Me.TxtAmounts.Name = "TxtAmounts"
        Me.TxtAmounts.Size = New System.Drawing.Size(100, 26)
        Me.TxtAmounts.TabIndex = 718
        Me.TxtAmounts.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MsfSaAmount
        '
        Me.MsfSaAmount.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfSaAmount.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfSaAmount.ForeColor = System.Drawing.Color.Black
        Me.MsfSaAmount.Location = New System.Drawing.Point(558, 68)
        Me.MsfSaAmount.Name = "MsfSaAmount"
        Me.MsfSaAmount.Rows.DefaultSize = 19
        Me.MsfSaAmount.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfSaAmount.Size = New System.Drawing.Size(91, 90)
        Me.MsfSaAmount.StyleInfo = resources.GetString("MsfSaAmount.StyleInfo")
        Me.MsfSaAmount.TabIndex = 716
        Me.MsfSaAmount.Visible = False
        '
        'MsfAmount
        '
        Me.MsfAmount.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfAmount.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfAmount.ForeColor = System.Drawing.Color.Black
        Me.MsfAmount.Location = New System.Drawing.Point(3, 5)
        Me.MsfAmount.Name = "MsfAmount"
        Me.MsfAmount.Rows.DefaultSize = 19
        Me.MsfAmount.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.MsfAmount.Size = New System.Drawing.Size(1201, 228)
        Me.MsfAmount.StyleInfo = resources.GetString("MsfAmount.StyleInfo")
        Me.MsfAmount.TabIndex = 296
        '
        'CboSaAmount
        '
        Me.CboSaAmount.FormattingEnabled = True
        Me.CboSaAmount.Location = New System.Drawing.Point(543, 101)
        Me.CboSaAmount.Name = "CboSaAmount"
        Me.CboSaAmount.Size = New System.Drawing.Size(121, 24)
        Me.CboSaAmount.TabIndex = 717
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.PeachPuff
        Me.TextBox1.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TextBox1.Location = New System.Drawing.Point(3, 236)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(1201, 26)
        Me.TextBox1.TabIndex = 719
        '
        'mTxtChqDate
        '
        Me.mTxtChqDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.mTxtChqDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mTxtChqDate.Location = New System.Drawing.Point(561, 121)
        Me.mTxtChqDate.Mask = "##-##-####"
        Me.mTxtChqDate.Name = "mTxtChqDate"
        Me.mTxtChqDate.Size = New System.Drawing.Size(85, 22)
        Me.mTxtChqDate.TabIndex = 720
        Me.mTxtChqDate.ValidatingType = GetType(Date)
        '
        'TxtReceiptPureWt
        '
        Me.TxtReceiptPureWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtReceiptPureWt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtReceiptPureWt.Location = New System.Drawing.Point(540, 91)
        Me.TxtReceiptPureWt.Name = "TxtReceiptPureWt"
        Me.TxtReceiptPureWt.Size = New System.Drawing.Size(119, 26)
        Me.TxtReceiptPureWt.TabIndex = 727
        Me.TxtReceiptPureWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtIssueAmt
        '
        Me.TxtIssueAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtIssueAmt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtIssueAmt.Location = New System.Drawing.Point(540, 118)
        Me.TxtIssueAmt.Name = "TxtIssueAmt"
        Me.TxtIssueAmt.Size = New System.Drawing.Size(119, 26)
        Me.TxtIssueAmt.TabIndex = 725
        Me.TxtIssueAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtIssuePureWt
        '
        Me.TxtIssuePureWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtIssuePureWt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtIssuePureWt.Location = New System.Drawing.Point(540, 64)
        Me.TxtIssuePureWt.Name = "TxtIssuePureWt"
        Me.TxtIssuePureWt.Size = New System.Drawing.Size(119, 26)
        Me.TxtIssuePureWt.TabIndex = 723
        Me.TxtIssuePureWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(472, 124)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 15)
        Me.Label6.TabIndex = 722
        Me.Label6.Text = "Issue_Amt"
        '
        'CboMetal
        '
        Me.CboMetal.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboMetal.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboMetal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboMetal.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.CboMetal.FormattingEnabled = True
        Me.CboMetal.Location = New System.Drawing.Point(64, 37)
        Me.CboMetal.Name = "CboMetal"
        Me.CboMetal.Size = New System.Drawing.Size(132, 27)
        Me.CboMetal.TabIndex = 718
        '
        'LstAddress
        '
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
        Me.LstAddress.Location = New System.Drawing.Point(667, 3)
        Me.LstAddress.MultiSelect = False
        Me.LstAddress.Name = "LstAddress"
        Me.LstAddress.Size = New System.Drawing.Size(468, 133)
        Me.LstAddress.TabIndex = 716
        Me.LstAddress.UseCompatibleStateImageBehavior = False
        Me.LstAddress.View = System.Windows.Forms.View.Details
        Me.LstAddress.Visible = False
        '
        'TextBox24
        '
        Me.TextBox24.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox24.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TextBox24.Location = New System.Drawing.Point(1203, 396)
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New System.Drawing.Size(22, 20)
        Me.TextBox24.TabIndex = 711
        '
        'TxtOpAmt
        '
        Me.TxtOpAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOpAmt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtOpAmt.Location = New System.Drawing.Point(571, 3)
        Me.TxtOpAmt.Name = "TxtOpAmt"
        Me.TxtOpAmt.Size = New System.Drawing.Size(88, 26)
        Me.TxtOpAmt.TabIndex = 697
        Me.TxtOpAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label86.ForeColor = System.Drawing.Color.Blue
        Me.Label86.Location = New System.Drawing.Point(408, 9)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(44, 15)
        Me.Label86.TabIndex = 696
        Me.Label86.Text = "Op_Wt"
        '
        'TxtOpWeight
        '
        Me.TxtOpWeight.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOpWeight.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtOpWeight.Location = New System.Drawing.Point(453, 3)
        Me.TxtOpWeight.Name = "TxtOpWeight"
        Me.TxtOpWeight.Size = New System.Drawing.Size(88, 26)
        Me.TxtOpWeight.TabIndex = 695
        Me.TxtOpWeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label87.ForeColor = System.Drawing.Color.Blue
        Me.Label87.Location = New System.Drawing.Point(544, 9)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(28, 15)
        Me.Label87.TabIndex = 694
        Me.Label87.Text = "Amt"
        '
        'CmbParty
        '
        Me.CmbParty.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CmbParty.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbParty.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmbParty.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.CmbParty.FormattingEnabled = True
        Me.CmbParty.Location = New System.Drawing.Point(64, 72)
        Me.CmbParty.Name = "CmbParty"
        Me.CmbParty.Size = New System.Drawing.Size(405, 27)
        Me.CmbParty.TabIndex = 693
        '
        'PanelEstimate
        '
        Me.PanelEstimate.BackColor = System.Drawing.Color.Transparent
        Me.PanelEstimate.Controls.Add(Me.TxtHMValCheck)
        Me.PanelEstimate.Controls.Add(Me.TxtMCValCheck)
        Me.PanelEstimate.Controls.Add(Me.TxtWasValCheck)
        Me.PanelEstimate.Controls.Add(Me.cusflx)
        Me.PanelEstimate.Controls.Add(Me.PanelOrder)
        Me.PanelEstimate.Controls.Add(Me.TxtMaker)
        Me.PanelEstimate.Controls.Add(Me.Label192)
        Me.PanelEstimate.Controls.Add(Me.CboBranch)
        Me.PanelEstimate.Controls.Add(Me.Label191)
        Me.PanelEstimate.Controls.Add(Me.TxtStTaxs)
        Me.PanelEstimate.Controls.Add(Me.TxtStAmtWOTax)
        Me.PanelEstimate.Controls.Add(Me.Label166)
        Me.PanelEstimate.Controls.Add(Me.TxtDealerTagID)
        Me.PanelEstimate.Controls.Add(Me.Label165)
        Me.PanelEstimate.Controls.Add(Me.Label163)
        Me.PanelEstimate.Controls.Add(Me.LblTrans)
        Me.PanelEstimate.Controls.Add(Me.Label162)
        Me.PanelEstimate.Controls.Add(Me.Label161)
        Me.PanelEstimate.Controls.Add(Me.Label160)
        Me.PanelEstimate.Controls.Add(Me.Label159)
        Me.PanelEstimate.Controls.Add(Me.CboStSize)
        Me.PanelEstimate.Controls.Add(Me.Label158)
        Me.PanelEstimate.Controls.Add(Me.CboTransactionType)
        Me.PanelEstimate.Controls.Add(Me.PanelFind)
        Me.PanelEstimate.Controls.Add(Me.TxtPurity)
        Me.PanelEstimate.Controls.Add(Me.lblUserCode)
        Me.PanelEstimate.Controls.Add(Me.Label24)
        Me.PanelEstimate.Controls.Add(Me.LstSt)
        Me.PanelEstimate.Controls.Add(Me.CboSettings)
        Me.PanelEstimate.Controls.Add(Me.TxtPictPath)
        Me.PanelEstimate.Controls.Add(Me.lblUserName)
        Me.PanelEstimate.Controls.Add(Me.Label150)
        Me.PanelEstimate.Controls.Add(Me.CboMC)
        Me.PanelEstimate.Controls.Add(Me.Label147)
        Me.PanelEstimate.Controls.Add(Me.Panel6)
        Me.PanelEstimate.Controls.Add(Me.LstStone)
        Me.PanelEstimate.Controls.Add(Me.ListView1)
        Me.PanelEstimate.Controls.Add(Me.CboStSubcode)
        Me.PanelEstimate.Controls.Add(Me.TxtStAmt)
        Me.PanelEstimate.Controls.Add(Me.Label32)
        Me.PanelEstimate.Controls.Add(Me.TxtStRate)
        Me.PanelEstimate.Controls.Add(Me.TxtStWt)
        Me.PanelEstimate.Controls.Add(Me.TxtStPcs)
        Me.PanelEstimate.Controls.Add(Me.Label29)
        Me.PanelEstimate.Controls.Add(Me.CboPCW)
        Me.PanelEstimate.Controls.Add(Me.Label30)
        Me.PanelEstimate.Controls.Add(Me.CboStProcode)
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
        Me.PanelEstimate.Controls.Add(Me.Label56)
        Me.PanelEstimate.Controls.Add(Me.Label57)
        Me.PanelEstimate.Controls.Add(Me.Label58)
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
        Me.PanelEstimate.Controls.Add(Me.Label65)
        Me.PanelEstimate.Controls.Add(Me.Label167)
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
        Me.PanelEstimate.Controls.Add(Me.TxtWasAmt)
        Me.PanelEstimate.Controls.Add(Me.ChkSalWasGrsWt)
        Me.PanelEstimate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelEstimate.ForeColor = System.Drawing.Color.Blue
        Me.PanelEstimate.Location = New System.Drawing.Point(117, -369)
        Me.PanelEstimate.Name = "PanelEstimate"
        Me.PanelEstimate.Size = New System.Drawing.Size(66, 365)
        Me.PanelEstimate.TabIndex = 663
        Me.PanelEstimate.Visible = False
        '
        'TxtHMValCheck
        '
        Me.TxtHMValCheck.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtHMValCheck.Enabled = False
        Me.TxtHMValCheck.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHMValCheck.Location = New System.Drawing.Point(436, 334)
        Me.TxtHMValCheck.Name = "TxtHMValCheck"
        Me.TxtHMValCheck.Size = New System.Drawing.Size(144, 20)
        Me.TxtHMValCheck.TabIndex = 597
        Me.TxtHMValCheck.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtHMValCheck.Visible = False
        '
        'TxtMCValCheck
        '
        Me.TxtMCValCheck.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMCValCheck.Enabled = False
        Me.TxtMCValCheck.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMCValCheck.Location = New System.Drawing.Point(428, 326)
        Me.TxtMCValCheck.Name = "TxtMCValCheck"
        Me.TxtMCValCheck.Size = New System.Drawing.Size(144, 20)
        Me.TxtMCValCheck.TabIndex = 596
        Me.TxtMCValCheck.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMCValCheck.Visible = False
        '
        'TxtWasValCheck
        '
        Me.TxtWasValCheck.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWasValCheck.Enabled = False
        Me.TxtWasValCheck.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWasValCheck.Location = New System.Drawing.Point(626, 135)
        Me.TxtWasValCheck.Name = "TxtWasValCheck"
        Me.TxtWasValCheck.Size = New System.Drawing.Size(144, 20)
        Me.TxtWasValCheck.TabIndex = 595
        Me.TxtWasValCheck.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtWasValCheck.Visible = False
        '
        'cusflx
        '
        Me.cusflx.AllowEditing = False
        Me.cusflx.ColumnInfo = "10,0,0,0,0,115,Columns:"
        Me.cusflx.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cusflx.Location = New System.Drawing.Point(-23, 250)
        Me.cusflx.Name = "cusflx"
        Me.cusflx.Rows.DefaultSize = 23
        Me.cusflx.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.cusflx.Size = New System.Drawing.Size(32, 91)
        Me.cusflx.StyleInfo = resources.GetString("cusflx.StyleInfo")
        Me.cusflx.TabIndex = 521
        Me.cusflx.Visible = False
        '
        'PanelOrder
        '
        Me.PanelOrder.BackColor = System.Drawing.Color.Transparent
        Me.PanelOrder.Controls.Add(Me.TxtBal)
        Me.PanelOrder.Controls.Add(Me.TxtDr)
        Me.PanelOrder.Controls.Add(Me.TxtCr)
        Me.PanelOrder.Controls.Add(Me.Label183)
        Me.PanelOrder.Controls.Add(Me.Label184)
        Me.PanelOrder.Controls.Add(Me.Label185)
        Me.PanelOrder.Controls.Add(Me.Label182)
        Me.PanelOrder.Controls.Add(Me.DtpToDate)
        Me.PanelOrder.Controls.Add(Me.DtpFrDate)
        Me.PanelOrder.Controls.Add(Me.Label181)
        Me.PanelOrder.Controls.Add(Me.CboOrderNo)
        Me.PanelOrder.Controls.Add(Me.Label180)
        Me.PanelOrder.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(8, Byte), Integer))
        Me.PanelOrder.Location = New System.Drawing.Point(29, 82)
        Me.PanelOrder.Name = "PanelOrder"
        Me.PanelOrder.Size = New System.Drawing.Size(25, 101)
        Me.PanelOrder.TabIndex = 573
        Me.PanelOrder.TabStop = False
        Me.PanelOrder.Visible = False
        '
        'TxtBal
        '
        Me.TxtBal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBal.Enabled = False
        Me.TxtBal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBal.Location = New System.Drawing.Point(858, 16)
        Me.TxtBal.Name = "TxtBal"
        Me.TxtBal.Size = New System.Drawing.Size(93, 20)
        Me.TxtBal.TabIndex = 426
        Me.TxtBal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtDr
        '
        Me.TxtDr.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDr.Enabled = False
        Me.TxtDr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDr.Location = New System.Drawing.Point(710, 16)
        Me.TxtDr.Name = "TxtDr"
        Me.TxtDr.Size = New System.Drawing.Size(93, 20)
        Me.TxtDr.TabIndex = 425
        Me.TxtDr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtCr
        '
        Me.TxtCr.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCr.Enabled = False
        Me.TxtCr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCr.Location = New System.Drawing.Point(552, 16)
        Me.TxtCr.Name = "TxtCr"
        Me.TxtCr.Size = New System.Drawing.Size(93, 20)
        Me.TxtCr.TabIndex = 424
        Me.TxtCr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label183
        '
        Me.Label183.AutoSize = True
        Me.Label183.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label183.ForeColor = System.Drawing.Color.Blue
        Me.Label183.Location = New System.Drawing.Point(801, 17)
        Me.Label183.Name = "Label183"
        Me.Label183.Size = New System.Drawing.Size(52, 15)
        Me.Label183.TabIndex = 429
        Me.Label183.Text = "Balance"
        '
        'Label184
        '
        Me.Label184.AutoSize = True
        Me.Label184.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label184.ForeColor = System.Drawing.Color.Blue
        Me.Label184.Location = New System.Drawing.Point(490, 17)
        Me.Label184.Name = "Label184"
        Me.Label184.Size = New System.Drawing.Size(55, 15)
        Me.Label184.TabIndex = 427
        Me.Label184.Text = "Receipts"
        '
        'Label185
        '
        Me.Label185.AutoSize = True
        Me.Label185.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label185.ForeColor = System.Drawing.Color.Blue
        Me.Label185.Location = New System.Drawing.Point(644, 17)
        Me.Label185.Name = "Label185"
        Me.Label185.Size = New System.Drawing.Size(61, 15)
        Me.Label185.TabIndex = 428
        Me.Label185.Text = "Payments"
        '
        'Label182
        '
        Me.Label182.AutoSize = True
        Me.Label182.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label182.ForeColor = System.Drawing.Color.Blue
        Me.Label182.Location = New System.Drawing.Point(10, 105)
        Me.Label182.Name = "Label182"
        Me.Label182.Size = New System.Drawing.Size(63, 15)
        Me.Label182.TabIndex = 422
        Me.Label182.Text = "Date Filter"
        '
        'DtpToDate
        '
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(224, 101)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(132, 21)
        Me.DtpToDate.TabIndex = 421
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(86, 101)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(132, 21)
        Me.DtpFrDate.TabIndex = 420
        '
        'Label181
        '
        Me.Label181.AutoSize = True
        Me.Label181.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label181.ForeColor = System.Drawing.Color.Blue
        Me.Label181.Location = New System.Drawing.Point(18, 58)
        Me.Label181.Name = "Label181"
        Me.Label181.Size = New System.Drawing.Size(41, 15)
        Me.Label181.TabIndex = 419
        Me.Label181.Text = "Name"
        '
        'CboOrderNo
        '
        Me.CboOrderNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboOrderNo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboOrderNo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboOrderNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboOrderNo.FormattingEnabled = True
        Me.CboOrderNo.Location = New System.Drawing.Point(86, 18)
        Me.CboOrderNo.Name = "CboOrderNo"
        Me.CboOrderNo.Size = New System.Drawing.Size(270, 23)
        Me.CboOrderNo.TabIndex = 416
        '
        'Label180
        '
        Me.Label180.AutoSize = True
        Me.Label180.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label180.ForeColor = System.Drawing.Color.Blue
        Me.Label180.Location = New System.Drawing.Point(18, 21)
        Me.Label180.Name = "Label180"
        Me.Label180.Size = New System.Drawing.Size(54, 15)
        Me.Label180.TabIndex = 417
        Me.Label180.Text = "OrderNo"
        '
        'CboBranch
        '
        Me.CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboBranch.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranch.FormattingEnabled = True
        Me.CboBranch.Location = New System.Drawing.Point(676, 89)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(67, 28)
        Me.CboBranch.TabIndex = 586
        Me.CboBranch.Visible = False
        '
        'Label191
        '
        Me.Label191.AutoSize = True
        Me.Label191.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label191.ForeColor = System.Drawing.Color.Blue
        Me.Label191.Location = New System.Drawing.Point(676, 70)
        Me.Label191.Name = "Label191"
        Me.Label191.Size = New System.Drawing.Size(50, 16)
        Me.Label191.TabIndex = 587
        Me.Label191.Text = "Branch"
        Me.Label191.Visible = False
        '
        'TxtStTaxs
        '
        Me.TxtStTaxs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtStTaxs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtStTaxs.Location = New System.Drawing.Point(547, 335)
        Me.TxtStTaxs.Name = "TxtStTaxs"
        Me.TxtStTaxs.Size = New System.Drawing.Size(84, 20)
        Me.TxtStTaxs.TabIndex = 570
        Me.TxtStTaxs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtStAmtWOTax
        '
        Me.TxtStAmtWOTax.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtStAmtWOTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtStAmtWOTax.Location = New System.Drawing.Point(437, 335)
        Me.TxtStAmtWOTax.Name = "TxtStAmtWOTax"
        Me.TxtStAmtWOTax.Size = New System.Drawing.Size(84, 20)
        Me.TxtStAmtWOTax.TabIndex = 568
        Me.TxtStAmtWOTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label166
        '
        Me.Label166.AutoSize = True
        Me.Label166.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label166.ForeColor = System.Drawing.Color.Blue
        Me.Label166.Location = New System.Drawing.Point(347, 337)
        Me.Label166.Name = "Label166"
        Me.Label166.Size = New System.Drawing.Size(49, 15)
        Me.Label166.TabIndex = 569
        Me.Label166.Text = "Amount"
        '
        'TxtDealerTagID
        '
        Me.TxtDealerTagID.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDealerTagID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDealerTagID.Location = New System.Drawing.Point(245, 8)
        Me.TxtDealerTagID.Name = "TxtDealerTagID"
        Me.TxtDealerTagID.Size = New System.Drawing.Size(93, 20)
        Me.TxtDealerTagID.TabIndex = 566
        Me.TxtDealerTagID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label165
        '
        Me.Label165.AutoSize = True
        Me.Label165.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label165.ForeColor = System.Drawing.Color.Blue
        Me.Label165.Location = New System.Drawing.Point(163, 10)
        Me.Label165.Name = "Label165"
        Me.Label165.Size = New System.Drawing.Size(74, 15)
        Me.Label165.TabIndex = 567
        Me.Label165.Text = "Dea_TagNo"
        '
        'Label163
        '
        Me.Label163.AutoSize = True
        Me.Label163.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label163.ForeColor = System.Drawing.Color.Blue
        Me.Label163.Location = New System.Drawing.Point(344, 68)
        Me.Label163.Name = "Label163"
        Me.Label163.Size = New System.Drawing.Size(33, 15)
        Me.Label163.TabIndex = 565
        Me.Label163.Text = "User"
        '
        'LblTrans
        '
        Me.LblTrans.BackColor = System.Drawing.Color.Transparent
        Me.LblTrans.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTrans.ForeColor = System.Drawing.Color.Blue
        Me.LblTrans.Location = New System.Drawing.Point(344, 98)
        Me.LblTrans.Name = "LblTrans"
        Me.LblTrans.Size = New System.Drawing.Size(432, 38)
        Me.LblTrans.TabIndex = 476
        Me.LblTrans.Text = "ESTIMATE"
        Me.LblTrans.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label162
        '
        Me.Label162.AutoSize = True
        Me.Label162.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label162.ForeColor = System.Drawing.Color.Blue
        Me.Label162.Location = New System.Drawing.Point(344, 35)
        Me.Label162.Name = "Label162"
        Me.Label162.Size = New System.Drawing.Size(33, 15)
        Me.Label162.TabIndex = 564
        Me.Label162.Text = "Type"
        '
        'Label161
        '
        Me.Label161.AutoSize = True
        Me.Label161.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label161.ForeColor = System.Drawing.Color.Blue
        Me.Label161.Location = New System.Drawing.Point(172, 287)
        Me.Label161.Name = "Label161"
        Me.Label161.Size = New System.Drawing.Size(38, 15)
        Me.Label161.TabIndex = 563
        Me.Label161.Text = "Value"
        '
        'Label160
        '
        Me.Label160.AutoSize = True
        Me.Label160.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label160.ForeColor = System.Drawing.Color.Blue
        Me.Label160.Location = New System.Drawing.Point(172, 261)
        Me.Label160.Name = "Label160"
        Me.Label160.Size = New System.Drawing.Size(38, 15)
        Me.Label160.TabIndex = 562
        Me.Label160.Text = "Value"
        '
        'Label159
        '
        Me.Label159.AutoSize = True
        Me.Label159.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label159.ForeColor = System.Drawing.Color.Blue
        Me.Label159.Location = New System.Drawing.Point(172, 239)
        Me.Label159.Name = "Label159"
        Me.Label159.Size = New System.Drawing.Size(38, 15)
        Me.Label159.TabIndex = 561
        Me.Label159.Text = "Value"
        '
        'CboStSize
        '
        Me.CboStSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboStSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboStSize.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboStSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboStSize.FormattingEnabled = True
        Me.CboStSize.Location = New System.Drawing.Point(437, 261)
        Me.CboStSize.Name = "CboStSize"
        Me.CboStSize.Size = New System.Drawing.Size(341, 21)
        Me.CboStSize.TabIndex = 559
        '
        'Label158
        '
        Me.Label158.AutoSize = True
        Me.Label158.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label158.ForeColor = System.Drawing.Color.Blue
        Me.Label158.Location = New System.Drawing.Point(344, 262)
        Me.Label158.Name = "Label158"
        Me.Label158.Size = New System.Drawing.Size(70, 15)
        Me.Label158.TabIndex = 560
        Me.Label158.Text = "Size/Sieves"
        '
        'CboTransactionType
        '
        Me.CboTransactionType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboTransactionType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboTransactionType.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboTransactionType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboTransactionType.FormattingEnabled = True
        Me.CboTransactionType.Location = New System.Drawing.Point(397, 32)
        Me.CboTransactionType.Name = "CboTransactionType"
        Me.CboTransactionType.Size = New System.Drawing.Size(245, 23)
        Me.CboTransactionType.TabIndex = 475
        '
        'PanelFind
        '
        Me.PanelFind.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelFind.Controls.Add(Me.CboFind)
        Me.PanelFind.Location = New System.Drawing.Point(286, 373)
        Me.PanelFind.Name = "PanelFind"
        Me.PanelFind.Size = New System.Drawing.Size(381, 160)
        Me.PanelFind.TabIndex = 483
        Me.PanelFind.Visible = False
        '
        'CboFind
        '
        Me.CboFind.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CboFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboFind.FormattingEnabled = True
        Me.CboFind.Location = New System.Drawing.Point(2, 0)
        Me.CboFind.Name = "CboFind"
        Me.CboFind.Size = New System.Drawing.Size(378, 23)
        Me.CboFind.TabIndex = 11
        '
        'TxtPurity
        '
        Me.TxtPurity.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPurity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPurity.Location = New System.Drawing.Point(68, 187)
        Me.TxtPurity.Name = "TxtPurity"
        Me.TxtPurity.Size = New System.Drawing.Size(91, 20)
        Me.TxtPurity.TabIndex = 557
        Me.TxtPurity.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblUserCode
        '
        Me.lblUserCode.BackColor = System.Drawing.Color.Transparent
        Me.lblUserCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserCode.ForeColor = System.Drawing.Color.Blue
        Me.lblUserCode.Location = New System.Drawing.Point(648, 65)
        Me.lblUserCode.Name = "lblUserCode"
        Me.lblUserCode.Size = New System.Drawing.Size(130, 21)
        Me.lblUserCode.TabIndex = 473
        Me.lblUserCode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Blue
        Me.Label24.Location = New System.Drawing.Point(1, 187)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(37, 15)
        Me.Label24.TabIndex = 558
        Me.Label24.Text = "Purity"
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
        Me.LstSt.Location = New System.Drawing.Point(4, 369)
        Me.LstSt.MultiSelect = False
        Me.LstSt.Name = "LstSt"
        Me.LstSt.Size = New System.Drawing.Size(776, 296)
        Me.LstSt.TabIndex = 480
        Me.LstSt.UseCompatibleStateImageBehavior = False
        Me.LstSt.View = System.Windows.Forms.View.Details
        Me.LstSt.Visible = False
        '
        'CboSettings
        '
        Me.CboSettings.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSettings.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboSettings.FlatStyle = System.Windows.Forms.FlatStyle.Popup
    End Sub

End Class
