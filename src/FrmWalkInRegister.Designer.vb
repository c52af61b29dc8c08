<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmWalkInRegister
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmWalkInRegister))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.CmdDelete = New System.Windows.Forms.Button()
        Me.CboCashCounter = New System.Windows.Forms.ComboBox()
        Me.CboBranch = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.CmdReport = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.CboRemarks = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CboPurchased = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CboVisitType = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtNos = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CboMetal = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DtpBillDate = New System.Windows.Forms.DateTimePicker()
        Me.TxtRecIssNo = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.RadioShow = New System.Windows.Forms.RadioButton()
        Me.RadioModify = New System.Windows.Forms.RadioButton()
        Me.RadioNew = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.CboPurchasedV = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.CboMetalV = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.CboVisitTypeV = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BackgroundImage = My.Resources.Resources._30
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.Controls.Add(Me.CmdDelete)
        Me.Panel1.Controls.Add(Me.CboCashCounter)
        Me.Panel1.Controls.Add(Me.CboBranch)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.CmdReport)
        Me.Panel1.Controls.Add(Me.cmdSave)
        Me.Panel1.Controls.Add(Me.CboRemarks)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.CboPurchased)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.CboVisitType)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.TxtNos)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.CboMetal)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.DtpBillDate)
        Me.Panel1.Controls.Add(Me.TxtRecIssNo)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.RadioShow)
        Me.Panel1.Controls.Add(Me.RadioModify)
        Me.Panel1.Controls.Add(Me.RadioNew)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Location = New System.Drawing.Point(1, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1242, 147)
        Me.Panel1.TabIndex = 0
        '
        'CmdDelete
        '
        Me.CmdDelete.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdDelete.BackColor = System.Drawing.Color.Navy
        Me.CmdDelete.BackgroundImage = CType(resources.GetObject("CmdDelete.BackgroundImage"), System.Drawing.Image)
        Me.CmdDelete.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdDelete.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdDelete.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.ForeColor = System.Drawing.Color.Navy
        Me.CmdDelete.Location = New System.Drawing.Point(1098, 12)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdDelete.Size = New System.Drawing.Size(135, 30)
        Me.CmdDelete.TabIndex = 6013
        Me.CmdDelete.Text = "Delete"
        Me.CmdDelete.UseVisualStyleBackColor = False
        '
        'CboCashCounter
        '
        Me.CboCashCounter.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCashCounter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCashCounter.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboCashCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCashCounter.FormattingEnabled = True
        Me.CboCashCounter.Location = New System.Drawing.Point(509, 163)
        Me.CboCashCounter.Name = "CboCashCounter"
        Me.CboCashCounter.Size = New System.Drawing.Size(225, 21)
        Me.CboCashCounter.TabIndex = 6012
        Me.CboCashCounter.Visible = False
        '
        'CboBranch
        '
        Me.CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboBranch.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranch.FormattingEnabled = True
        Me.CboBranch.Location = New System.Drawing.Point(588, 165)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(67, 28)
        Me.CboBranch.TabIndex = 6011
        Me.CboBranch.Visible = False
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Navy
        Me.Label13.Font = New System.Drawing.Font("Times New Roman", 18.0!, System.Drawing.FontStyle.Bold)
        Me.Label13.ForeColor = System.Drawing.Color.White
        Me.Label13.Location = New System.Drawing.Point(631, 14)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(460, 28)
        Me.Label13.TabIndex = 6010
        Me.Label13.Text = "WALKIN  REGISTER"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'CmdReport
        '
        Me.CmdReport.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdReport.BackColor = System.Drawing.Color.Navy
        Me.CmdReport.BackgroundImage = CType(resources.GetObject("CmdReport.BackgroundImage"), System.Drawing.Image)
        Me.CmdReport.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdReport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdReport.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdReport.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdReport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdReport.ForeColor = System.Drawing.Color.Navy
        Me.CmdReport.Location = New System.Drawing.Point(1096, 55)
        Me.CmdReport.Name = "CmdReport"
        Me.CmdReport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdReport.Size = New System.Drawing.Size(135, 30)
        Me.CmdReport.TabIndex = 6009
        Me.CmdReport.UseVisualStyleBackColor = False
        '
        'cmdSave
        '
        Me.cmdSave.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdSave.BackColor = System.Drawing.Color.Navy
        Me.cmdSave.BackgroundImage = CType(resources.GetObject("cmdSave.BackgroundImage"), System.Drawing.Image)
        Me.cmdSave.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSave.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdSave.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.ForeColor = System.Drawing.Color.Navy
        Me.cmdSave.Location = New System.Drawing.Point(1097, 98)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSave.Size = New System.Drawing.Size(135, 30)
        Me.cmdSave.TabIndex = 6008
        Me.cmdSave.Text = "Save"
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        'CboRemarks
        '
        Me.CboRemarks.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboRemarks.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboRemarks.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboRemarks.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.CboRemarks.FormattingEnabled = True
        Me.CboRemarks.Location = New System.Drawing.Point(406, 100)
        Me.CboRemarks.Name = "CboRemarks"
        Me.CboRemarks.Size = New System.Drawing.Size(685, 27)
        Me.CboRemarks.TabIndex = 844
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(279, 104)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(63, 19)
        Me.Label6.TabIndex = 843
        Me.Label6.Text = "Remarks"
        '
        'CboPurchased
        '
        Me.CboPurchased.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboPurchased.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboPurchased.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboPurchased.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboPurchased.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboPurchased.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.CboPurchased.FormattingEnabled = True
        Me.CboPurchased.Location = New System.Drawing.Point(76, 100)
        Me.CboPurchased.Name = "CboPurchased"
        Me.CboPurchased.Size = New System.Drawing.Size(198, 27)
        Me.CboPurchased.TabIndex = 842
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(3, 104)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 19)
        Me.Label5.TabIndex = 841
        Me.Label5.Text = "Purchased"
        '
        'CboVisitType
        '
        Me.CboVisitType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboVisitType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboVisitType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboVisitType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboVisitType.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboVisitType.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.CboVisitType.FormattingEnabled = True
        Me.CboVisitType.Location = New System.Drawing.Point(406, 57)
        Me.CboVisitType.Name = "CboVisitType"
        Me.CboVisitType.Size = New System.Drawing.Size(220, 27)
        Me.CboVisitType.TabIndex = 840
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(820, 61)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(69, 19)
        Me.Label7.TabIndex = 839
        Me.Label7.Text = "Visit Type"
        '
        'TxtNos
        '
        Me.TxtNos.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtNos.Location = New System.Drawing.Point(730, 57)
        Me.TxtNos.Name = "TxtNos"
        Me.TxtNos.Size = New System.Drawing.Size(90, 26)
        Me.TxtNos.TabIndex = 838
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(628, 61)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(102, 19)
        Me.Label4.TabIndex = 837
        Me.Label4.Text = "No_Customers"
        '
        'CboMetal
        '
        Me.CboMetal.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboMetal.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboMetal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboMetal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboMetal.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboMetal.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.CboMetal.FormattingEnabled = True
        Me.CboMetal.Location = New System.Drawing.Point(893, 57)
        Me.CboMetal.Name = "CboMetal"
        Me.CboMetal.Size = New System.Drawing.Size(198, 27)
        Me.CboMetal.TabIndex = 836
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(279, 61)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(119, 19)
        Me.Label2.TabIndex = 835
        Me.Label2.Text = "Family / Individual"
        '
        'DtpBillDate
        '
        Me.DtpBillDate.CustomFormat = "dd/MMM/yyyy   hh:mm tt"
        Me.DtpBillDate.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.DtpBillDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpBillDate.Location = New System.Drawing.Point(76, 57)
        Me.DtpBillDate.Name = "DtpBillDate"
        Me.DtpBillDate.Size = New System.Drawing.Size(198, 26)
        Me.DtpBillDate.TabIndex = 834
        '
        'TxtRecIssNo
        '
        Me.TxtRecIssNo.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtRecIssNo.Location = New System.Drawing.Point(76, 14)
        Me.TxtRecIssNo.Name = "TxtRecIssNo"
        Me.TxtRecIssNo.ReadOnly = True
        Me.TxtRecIssNo.Size = New System.Drawing.Size(198, 26)
        Me.TxtRecIssNo.TabIndex = 833
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(4, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 19)
        Me.Label1.TabIndex = 831
        Me.Label1.Text = "No"
        '
        'RadioShow
        '
        Me.RadioShow.AutoSize = True
        Me.RadioShow.BackColor = System.Drawing.Color.Transparent
        Me.RadioShow.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.RadioShow.ForeColor = System.Drawing.Color.Blue
        Me.RadioShow.Location = New System.Drawing.Point(563, 16)
        Me.RadioShow.Name = "RadioShow"
        Me.RadioShow.Size = New System.Drawing.Size(62, 23)
        Me.RadioShow.TabIndex = 830
        Me.RadioShow.Text = "Show"
        Me.RadioShow.UseVisualStyleBackColor = False
        '
        'RadioModify
        '
        Me.RadioModify.AutoSize = True
        Me.RadioModify.BackColor = System.Drawing.Color.Transparent
        Me.RadioModify.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.RadioModify.ForeColor = System.Drawing.Color.Blue
        Me.RadioModify.Location = New System.Drawing.Point(416, 16)
        Me.RadioModify.Name = "RadioModify"
        Me.RadioModify.Size = New System.Drawing.Size(71, 23)
        Me.RadioModify.TabIndex = 829
        Me.RadioModify.Text = "Modify"
        Me.RadioModify.UseVisualStyleBackColor = False
        '
        'RadioNew
        '
        Me.RadioNew.AutoSize = True
        Me.RadioNew.BackColor = System.Drawing.Color.Transparent
        Me.RadioNew.Checked = True
        Me.RadioNew.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.RadioNew.ForeColor = System.Drawing.Color.Blue
        Me.RadioNew.Location = New System.Drawing.Point(283, 16)
        Me.RadioNew.Name = "RadioNew"
        Me.RadioNew.Size = New System.Drawing.Size(57, 23)
        Me.RadioNew.TabIndex = 828
        Me.RadioNew.TabStop = True
        Me.RadioNew.Text = "New"
        Me.RadioNew.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(3, 61)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 19)
        Me.Label3.TabIndex = 832
        Me.Label3.Text = "Date"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.BackgroundImage = My.Resources.Resources._30
        Me.Panel2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel2.Controls.Add(Me.Msf)
        Me.Panel2.Controls.Add(Me.CboPurchasedV)
        Me.Panel2.Controls.Add(Me.Label12)
        Me.Panel2.Controls.Add(Me.CboMetalV)
        Me.Panel2.Controls.Add(Me.Label11)
        Me.Panel2.Controls.Add(Me.CboVisitTypeV)
        Me.Panel2.Controls.Add(Me.Label10)
        Me.Panel2.Controls.Add(Me.DtpToDate)
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Controls.Add(Me.DtpFrDate)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.CmdView)
        Me.Panel2.Location = New System.Drawing.Point(1, 157)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1242, 423)
        Me.Panel2.TabIndex = 1
        '
        'Msf
        '
        Me.Msf.AllowEditing = False
        Me.Msf.ColumnInfo = "10,0,0,0,0,115,Columns:"
        Me.Msf.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.ForeColor = System.Drawing.Color.Black
        Me.Msf.Location = New System.Drawing.Point(7, 41)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 23
        Me.Msf.Rows.Fixed = 3
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.Msf.Size = New System.Drawing.Size(1229, 373)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 6020
        '
        'CboPurchasedV
        '
        Me.CboPurchasedV.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboPurchasedV.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboPurchasedV.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboPurchasedV.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboPurchasedV.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboPurchasedV.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.CboPurchasedV.FormattingEnabled = True
        Me.CboPurchasedV.Location = New System.Drawing.Point(1066, 7)
        Me.CboPurchasedV.Name = "CboPurchasedV"
        Me.CboPurchasedV.Size = New System.Drawing.Size(69, 27)
        Me.CboPurchasedV.TabIndex = 6019
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(994, 11)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(72, 19)
        Me.Label12.TabIndex = 6018
        Me.Label12.Text = "Purchased"
        '
        'CboMetalV
        '
        Me.CboMetalV.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboMetalV.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboMetalV.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboMetalV.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboMetalV.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboMetalV.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.CboMetalV.FormattingEnabled = True
        Me.CboMetalV.Location = New System.Drawing.Point(820, 7)
        Me.CboMetalV.Name = "CboMetalV"
        Me.CboMetalV.Size = New System.Drawing.Size(174, 27)
        Me.CboMetalV.TabIndex = 6017
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(751, 11)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(69, 19)
        Me.Label11.TabIndex = 6016
        Me.Label11.Text = "Visit Type"
        '
        'CboVisitTypeV
        '
        Me.CboVisitTypeV.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboVisitTypeV.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboVisitTypeV.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboVisitTypeV.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboVisitTypeV.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboVisitTypeV.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.CboVisitTypeV.FormattingEnabled = True
        Me.CboVisitTypeV.Location = New System.Drawing.Point(618, 7)
        Me.CboVisitTypeV.Name = "CboVisitTypeV"
        Me.CboVisitTypeV.Size = New System.Drawing.Size(133, 27)
        Me.CboVisitTypeV.TabIndex = 6015
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(499, 11)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(119, 19)
        Me.Label10.TabIndex = 6014
        Me.Label10.Text = "Family / Individual"
        '
        'DtpToDate
        '
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy   hh:mm tt"
        Me.DtpToDate.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(301, 7)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(198, 26)
        Me.DtpToDate.TabIndex = 6013
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(276, 11)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(25, 19)
        Me.Label9.TabIndex = 6012
        Me.Label9.Text = "To"
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy   hh:mm tt"
        Me.DtpFrDate.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(78, 7)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(198, 26)
        Me.DtpFrDate.TabIndex = 6011
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(3, 11)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(75, 19)
        Me.Label8.TabIndex = 6010
        Me.Label8.Text = "Date From"
        '
        'CmdView
        '
        Me.CmdView.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdView.BackColor = System.Drawing.Color.Navy
        Me.CmdView.BackgroundImage = CType(resources.GetObject("CmdView.BackgroundImage"), System.Drawing.Image)
        Me.CmdView.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdView.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdView.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdView.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdView.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdView.ForeColor = System.Drawing.Color.Navy
        Me.CmdView.Location = New System.Drawing.Point(1138, 7)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(95, 27)
        Me.CmdView.TabIndex = 6009
        Me.CmdView.Text = "VIEW"
        Me.CmdView.UseVisualStyleBackColor = False
        '
        'SkTimer
        '
        Me.SkTimer.Enabled = True
        Me.SkTimer.Interval = 1000
        '
        'FrmWalkInRegister
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1244, 621)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmWalkInRegister"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "WALKIN REGISTER"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents DtpBillDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtRecIssNo As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents RadioShow As System.Windows.Forms.RadioButton
    Friend WithEvents RadioModify As System.Windows.Forms.RadioButton
    Friend WithEvents RadioNew As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtNos As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CboMetal As System.Windows.Forms.ComboBox
    Friend WithEvents CboRemarks As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CboPurchased As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CboVisitType As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents CboPurchasedV As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents CboMetalV As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents CboVisitTypeV As System.Windows.Forms.ComboBox
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents CmdView As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents CmdReport As System.Windows.Forms.Button
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents CboCashCounter As System.Windows.Forms.ComboBox
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Public WithEvents CmdDelete As System.Windows.Forms.Button
End Class
