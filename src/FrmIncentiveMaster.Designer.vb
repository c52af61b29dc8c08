<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmIncentiveMaster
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmIncentiveMaster))
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SKSaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.ChkTamil = New System.Windows.Forms.CheckBox()
        Me.TxtCode = New System.Windows.Forms.TextBox()
        Me.SKOpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.SKPrint = New System.Drawing.Printing.PrintDocument()
        Me.MsfReport = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.SKPrintDialog = New System.Windows.Forms.PrintDialog()
        Me.MsfAreaReport = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.CboDateDay = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.MsfProductGroup = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TxtNoOfPersons = New System.Windows.Forms.TextBox()
        Me.TxtTargetValue = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtSelectedStaff = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtTotStaff = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtTargetValuePerPerson = New System.Windows.Forms.TextBox()
        Me.TxtTargetWtPerPerson = New System.Windows.Forms.TextBox()
        Me.TxtTargetRsPerGm = New System.Windows.Forms.TextBox()
        Me.TxtTargetWt = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker()
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.CboBranch = New System.Windows.Forms.ComboBox()
        Me.MsfStaff = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.CboSectionName = New System.Windows.Forms.ComboBox()
        Me.CboDayDate = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxtSelectedProductGroup = New System.Windows.Forms.TextBox()
        Me.TxtTotalProductGroup = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.CmdRateShow = New System.Windows.Forms.Button()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.ChkName = New System.Windows.Forms.CheckBox()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.CmdAdd = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.CmdEdit = New System.Windows.Forms.Button()
        Me.CmdDelete = New System.Windows.Forms.Button()
        Me.cmdMain = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.CmdFocused = New System.Windows.Forms.Button()
        Me.CmdUnFocus = New System.Windows.Forms.Button()
        CType(Me.MsfReport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfAreaReport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.MsfProductGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfStaff, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'ChkTamil
        '
        Me.ChkTamil.AutoSize = True
        Me.ChkTamil.BackColor = System.Drawing.Color.Transparent
        Me.ChkTamil.ForeColor = System.Drawing.Color.Blue
        Me.ChkTamil.Location = New System.Drawing.Point(928, 11)
        Me.ChkTamil.Name = "ChkTamil"
        Me.ChkTamil.Size = New System.Drawing.Size(58, 17)
        Me.ChkTamil.TabIndex = 343
        Me.ChkTamil.Text = "TAMIL"
        Me.ChkTamil.UseVisualStyleBackColor = False
        Me.ChkTamil.Visible = False
        '
        'TxtCode
        '
        Me.TxtCode.Location = New System.Drawing.Point(832, 171)
        Me.TxtCode.Name = "TxtCode"
        Me.TxtCode.Size = New System.Drawing.Size(62, 20)
        Me.TxtCode.TabIndex = 336
        Me.TxtCode.Visible = False
        '
        'SKOpenFileDialog
        '
        Me.SKOpenFileDialog.FileName = "OpenFileDialog1"
        '
        'MsfReport
        '
        Me.MsfReport.AllowEditing = False
        Me.MsfReport.BackColor = System.Drawing.Color.White
        Me.MsfReport.ColumnInfo = "15,0,0,0,0,105,Columns:"
        Me.MsfReport.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.MsfReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfReport.Location = New System.Drawing.Point(333, 575)
        Me.MsfReport.Name = "MsfReport"
        Me.MsfReport.Rows.DefaultSize = 21
        Me.MsfReport.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfReport.Size = New System.Drawing.Size(10, 29)
        Me.MsfReport.StyleInfo = resources.GetString("MsfReport.StyleInfo")
        Me.MsfReport.TabIndex = 341
        Me.MsfReport.Visible = False
        '
        'SKPrintDialog
        '
        Me.SKPrintDialog.UseEXDialog = True
        '
        'MsfAreaReport
        '
        Me.MsfAreaReport.AllowEditing = False
        Me.MsfAreaReport.BackColor = System.Drawing.Color.White
        Me.MsfAreaReport.ColumnInfo = "15,0,0,0,0,100,Columns:"
        Me.MsfAreaReport.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.MsfAreaReport.Font = New System.Drawing.Font("Arial Unicode MS", 10.0!)
        Me.MsfAreaReport.Location = New System.Drawing.Point(123, 601)
        Me.MsfAreaReport.Name = "MsfAreaReport"
        Me.MsfAreaReport.Rows.DefaultSize = 20
        Me.MsfAreaReport.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfAreaReport.Size = New System.Drawing.Size(43, 27)
        Me.MsfAreaReport.StyleInfo = resources.GetString("MsfAreaReport.StyleInfo")
        Me.MsfAreaReport.TabIndex = 342
        Me.MsfAreaReport.Visible = False
        '
        'CboDateDay
        '
        Me.CboDateDay.BackColor = System.Drawing.Color.GhostWhite
        Me.CboDateDay.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboDateDay.FormattingEnabled = True
        Me.CboDateDay.Location = New System.Drawing.Point(1078, 208)
        Me.CboDateDay.Name = "CboDateDay"
        Me.CboDateDay.Size = New System.Drawing.Size(213, 28)
        Me.CboDateDay.TabIndex = 337
        Me.CboDateDay.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.MsfProductGroup)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.TxtNoOfPersons)
        Me.GroupBox2.Controls.Add(Me.TxtTargetValue)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.TxtSelectedStaff)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.TxtTotStaff)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.TxtTargetValuePerPerson)
        Me.GroupBox2.Controls.Add(Me.TxtTargetWtPerPerson)
        Me.GroupBox2.Controls.Add(Me.TxtTargetRsPerGm)
        Me.GroupBox2.Controls.Add(Me.TxtTargetWt)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.DtpFrDate)
        Me.GroupBox2.Controls.Add(Me.DtpToDate)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label46)
        Me.GroupBox2.Controls.Add(Me.Label50)
        Me.GroupBox2.Controls.Add(Me.CboBranch)
        Me.GroupBox2.Controls.Add(Me.MsfStaff)
        Me.GroupBox2.Controls.Add(Me.CboSectionName)
        Me.GroupBox2.Controls.Add(Me.CboDayDate)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.CboDateDay)
        Me.GroupBox2.Controls.Add(Me.TxtCode)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.TxtSelectedProductGroup)
        Me.GroupBox2.Controls.Add(Me.TxtTotalProductGroup)
        Me.GroupBox2.Location = New System.Drawing.Point(5, 37)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1230, 568)
        Me.GroupBox2.TabIndex = 340
        Me.GroupBox2.TabStop = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(396, 545)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(85, 19)
        Me.Label12.TabIndex = 799
        Me.Label12.Text = "SELECTED"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(6, 545)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(58, 19)
        Me.Label13.TabIndex = 797
        Me.Label13.Text = "TOTAL"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Navy
        Me.Label14.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label14.ForeColor = System.Drawing.Color.White
        Me.Label14.Location = New System.Drawing.Point(7, 216)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(636, 26)
        Me.Label14.TabIndex = 795
        Me.Label14.Text = "PRODUCT GROUP"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'MsfProductGroup
        '
        Me.MsfProductGroup.AllowEditing = False
        Me.MsfProductGroup.BackColor = System.Drawing.Color.White
        Me.MsfProductGroup.ColumnInfo = "15,0,0,0,0,105,Columns:"
        Me.MsfProductGroup.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.MsfProductGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfProductGroup.Location = New System.Drawing.Point(7, 254)
        Me.MsfProductGroup.Name = "MsfProductGroup"
        Me.MsfProductGroup.Rows.DefaultSize = 21
        Me.MsfProductGroup.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfProductGroup.Size = New System.Drawing.Size(636, 278)
        Me.MsfProductGroup.StyleInfo = resources.GetString("MsfProductGroup.StyleInfo")
        Me.MsfProductGroup.TabIndex = 794
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(649, 78)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(120, 19)
        Me.Label11.TabIndex = 792
        Me.Label11.Text = "TARGET VALUE"
        '
        'TxtNoOfPersons
        '
        Me.TxtNoOfPersons.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtNoOfPersons.Location = New System.Drawing.Point(1063, 74)
        Me.TxtNoOfPersons.Name = "TxtNoOfPersons"
        Me.TxtNoOfPersons.ReadOnly = True
        Me.TxtNoOfPersons.Size = New System.Drawing.Size(163, 26)
        Me.TxtNoOfPersons.TabIndex = 791
        '
        'TxtTargetValue
        '
        Me.TxtTargetValue.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTargetValue.Location = New System.Drawing.Point(770, 74)
        Me.TxtTargetValue.Name = "TxtTargetValue"
        Me.TxtTargetValue.ReadOnly = True
        Me.TxtTargetValue.Size = New System.Drawing.Size(163, 26)
        Me.TxtTargetValue.TabIndex = 790
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(920, 545)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(135, 19)
        Me.Label9.TabIndex = 789
        Me.Label9.Text = "SELECTED STAFF"
        '
        'TxtSelectedStaff
        '
        Me.TxtSelectedStaff.Enabled = False
        Me.TxtSelectedStaff.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtSelectedStaff.Location = New System.Drawing.Point(1062, 541)
        Me.TxtSelectedStaff.Name = "TxtSelectedStaff"
        Me.TxtSelectedStaff.Size = New System.Drawing.Size(155, 26)
        Me.TxtSelectedStaff.TabIndex = 788
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(649, 545)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(107, 19)
        Me.Label8.TabIndex = 787
        Me.Label8.Text = "TOTAL STAFF"
        '
        'TxtTotStaff
        '
        Me.TxtTotStaff.Enabled = False
        Me.TxtTotStaff.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotStaff.Location = New System.Drawing.Point(756, 541)
        Me.TxtTotStaff.Name = "TxtTotStaff"
        Me.TxtTotStaff.Size = New System.Drawing.Size(155, 26)
        Me.TxtTotStaff.TabIndex = 786
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Navy
        Me.Label7.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(650, 216)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(567, 26)
        Me.Label7.TabIndex = 785
        Me.Label7.Text = "STAFF NAME"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(935, 132)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(125, 39)
        Me.Label5.TabIndex = 784
        Me.Label5.Text = "TARGET VALUE (Person)"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(649, 132)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(95, 39)
        Me.Label6.TabIndex = 783
        Me.Label6.Text = "TARGET WT (Person)"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxtTargetValuePerPerson
        '
        Me.TxtTargetValuePerPerson.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTargetValuePerPerson.Location = New System.Drawing.Point(1063, 138)
        Me.TxtTargetValuePerPerson.Name = "TxtTargetValuePerPerson"
        Me.TxtTargetValuePerPerson.ReadOnly = True
        Me.TxtTargetValuePerPerson.Size = New System.Drawing.Size(163, 26)
        Me.TxtTargetValuePerPerson.TabIndex = 782
        '
        'TxtTargetWtPerPerson
        '
        Me.TxtTargetWtPerPerson.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTargetWtPerPerson.Location = New System.Drawing.Point(770, 138)
        Me.TxtTargetWtPerPerson.Name = "TxtTargetWtPerPerson"
        Me.TxtTargetWtPerPerson.ReadOnly = True
        Me.TxtTargetWtPerPerson.Size = New System.Drawing.Size(163, 26)
        Me.TxtTargetWtPerPerson.TabIndex = 781
        '
        'TxtTargetRsPerGm
        '
        Me.TxtTargetRsPerGm.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTargetRsPerGm.Location = New System.Drawing.Point(1063, 12)
        Me.TxtTargetRsPerGm.Name = "TxtTargetRsPerGm"
        Me.TxtTargetRsPerGm.Size = New System.Drawing.Size(163, 26)
        Me.TxtTargetRsPerGm.TabIndex = 780
        '
        'TxtTargetWt
        '
        Me.TxtTargetWt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTargetWt.Location = New System.Drawing.Point(770, 12)
        Me.TxtTargetWt.Name = "TxtTargetWt"
        Me.TxtTargetWt.Size = New System.Drawing.Size(163, 26)
        Me.TxtTargetWt.TabIndex = 779
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(963, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 19)
        Me.Label4.TabIndex = 778
        Me.Label4.Text = "RS / GM"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(649, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(95, 19)
        Me.Label3.TabIndex = 777
        Me.Label3.Text = "TARGET WT"
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(159, 12)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(175, 26)
        Me.DtpFrDate.TabIndex = 771
        '
        'DtpToDate
        '
        Me.DtpToDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(468, 12)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(175, 26)
        Me.DtpToDate.TabIndex = 772
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(2, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 19)
        Me.Label2.TabIndex = 774
        Me.Label2.Text = "FROM DATE"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.BackColor = System.Drawing.Color.Transparent
        Me.Label46.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label46.ForeColor = System.Drawing.Color.Blue
        Me.Label46.Location = New System.Drawing.Point(364, 16)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(72, 19)
        Me.Label46.TabIndex = 773
        Me.Label46.Text = "TO DATE"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.BackColor = System.Drawing.Color.Transparent
        Me.Label50.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label50.ForeColor = System.Drawing.Color.Blue
        Me.Label50.Location = New System.Drawing.Point(2, 78)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(74, 19)
        Me.Label50.TabIndex = 776
        Me.Label50.Text = "BRANCH"
        '
        'CboBranch
        '
        Me.CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.CboBranch.FormattingEnabled = True
        Me.CboBranch.Location = New System.Drawing.Point(159, 74)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(484, 27)
        Me.CboBranch.TabIndex = 775
        '
        'MsfStaff
        '
        Me.MsfStaff.AllowEditing = False
        Me.MsfStaff.BackColor = System.Drawing.Color.White
        Me.MsfStaff.ColumnInfo = "15,0,0,0,0,105,Columns:"
        Me.MsfStaff.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.MsfStaff.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfStaff.Location = New System.Drawing.Point(650, 254)
        Me.MsfStaff.Name = "MsfStaff"
        Me.MsfStaff.Rows.DefaultSize = 21
        Me.MsfStaff.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfStaff.Size = New System.Drawing.Size(567, 278)
        Me.MsfStaff.StyleInfo = resources.GetString("MsfStaff.StyleInfo")
        Me.MsfStaff.TabIndex = 335
        '
        'CboSectionName
        '
        Me.CboSectionName.BackColor = System.Drawing.Color.GhostWhite
        Me.CboSectionName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSectionName.FormattingEnabled = True
        Me.CboSectionName.Location = New System.Drawing.Point(159, 137)
        Me.CboSectionName.Name = "CboSectionName"
        Me.CboSectionName.Size = New System.Drawing.Size(484, 28)
        Me.CboSectionName.TabIndex = 0
        '
        'CboDayDate
        '
        Me.CboDayDate.BackColor = System.Drawing.Color.GhostWhite
        Me.CboDayDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboDayDate.FormattingEnabled = True
        Me.CboDayDate.Location = New System.Drawing.Point(1078, 208)
        Me.CboDayDate.Name = "CboDayDate"
        Me.CboDayDate.Size = New System.Drawing.Size(267, 28)
        Me.CboDayDate.TabIndex = 7
        Me.CboDayDate.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(2, 142)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(126, 19)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "SECTION NAME"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(930, 78)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(132, 19)
        Me.Label10.TabIndex = 793
        Me.Label10.Text = "NO OF PERSONS"
        '
        'TxtSelectedProductGroup
        '
        Me.TxtSelectedProductGroup.Enabled = False
        Me.TxtSelectedProductGroup.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtSelectedProductGroup.Location = New System.Drawing.Point(488, 541)
        Me.TxtSelectedProductGroup.Name = "TxtSelectedProductGroup"
        Me.TxtSelectedProductGroup.Size = New System.Drawing.Size(155, 26)
        Me.TxtSelectedProductGroup.TabIndex = 798
        '
        'TxtTotalProductGroup
        '
        Me.TxtTotalProductGroup.Enabled = False
        Me.TxtTotalProductGroup.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotalProductGroup.Location = New System.Drawing.Point(65, 541)
        Me.TxtTotalProductGroup.Name = "TxtTotalProductGroup"
        Me.TxtTotalProductGroup.Size = New System.Drawing.Size(155, 26)
        Me.TxtTotalProductGroup.TabIndex = 796
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Blue
        Me.Label20.Location = New System.Drawing.Point(87, -40)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(70, 13)
        Me.Label20.TabIndex = 29
        Me.Label20.Text = "FROM DATE"
        Me.Label20.Visible = False
        '
        'CmdRateShow
        '
        Me.CmdRateShow.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdRateShow.AutoEllipsis = True
        Me.CmdRateShow.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdRateShow.BackColor = System.Drawing.Color.Transparent
        Me.CmdRateShow.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdRateShow.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdRateShow.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdRateShow.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdRateShow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdRateShow.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdRateShow.ForeColor = System.Drawing.Color.Blue
        Me.CmdRateShow.Image = CType(resources.GetObject("CmdRateShow.Image"), System.Drawing.Image)
        Me.CmdRateShow.Location = New System.Drawing.Point(505, 8)
        Me.CmdRateShow.Name = "CmdRateShow"
        Me.CmdRateShow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdRateShow.Size = New System.Drawing.Size(83, 25)
        Me.CmdRateShow.TabIndex = 99
        Me.CmdRateShow.Text = "&REPORT"
        Me.CmdRateShow.UseVisualStyleBackColor = False
        '
        'CmdSave
        '
        Me.CmdSave.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdSave.AutoEllipsis = True
        Me.CmdSave.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdSave.BackColor = System.Drawing.Color.Transparent
        Me.CmdSave.BackgroundImage = CType(resources.GetObject("CmdSave.BackgroundImage"), System.Drawing.Image)
        Me.CmdSave.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdSave.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdSave.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.ForeColor = System.Drawing.Color.Blue
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(85, 8)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdSave.Size = New System.Drawing.Size(83, 25)
        Me.CmdSave.TabIndex = 2
        Me.CmdSave.Text = "&SAVE"
        Me.CmdSave.UseVisualStyleBackColor = False
        '
        'ChkName
        '
        Me.ChkName.AutoSize = True
        Me.ChkName.BackColor = System.Drawing.Color.Transparent
        Me.ChkName.ForeColor = System.Drawing.Color.Blue
        Me.ChkName.Location = New System.Drawing.Point(992, 11)
        Me.ChkName.Name = "ChkName"
        Me.ChkName.Size = New System.Drawing.Size(89, 17)
        Me.ChkName.TabIndex = 344
        Me.ChkName.Text = "NAME ONLY"
        Me.ChkName.UseVisualStyleBackColor = False
        Me.ChkName.Visible = False
        '
        'CmdView
        '
        Me.CmdView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdView.AutoEllipsis = True
        Me.CmdView.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdView.BackColor = System.Drawing.Color.Transparent
        Me.CmdView.BackgroundImage = CType(resources.GetObject("CmdView.BackgroundImage"), System.Drawing.Image)
        Me.CmdView.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdView.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdView.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdView.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdView.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdView.ForeColor = System.Drawing.Color.Blue
        Me.CmdView.Image = CType(resources.GetObject("CmdView.Image"), System.Drawing.Image)
        Me.CmdView.Location = New System.Drawing.Point(337, 8)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(83, 25)
        Me.CmdView.TabIndex = 5
        Me.CmdView.Text = "&VIEW"
        Me.CmdView.UseVisualStyleBackColor = False
        '
        'CmdAdd
        '
        Me.CmdAdd.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdAdd.AutoEllipsis = True
        Me.CmdAdd.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdAdd.BackColor = System.Drawing.Color.Transparent
        Me.CmdAdd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdAdd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdAdd.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdAdd.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAdd.ForeColor = System.Drawing.Color.Blue
        Me.CmdAdd.Image = CType(resources.GetObject("CmdAdd.Image"), System.Drawing.Image)
        Me.CmdAdd.Location = New System.Drawing.Point(1, 8)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdAdd.Size = New System.Drawing.Size(83, 25)
        Me.CmdAdd.TabIndex = 1
        Me.CmdAdd.Text = "&ADD"
        Me.CmdAdd.UseVisualStyleBackColor = False
        '
        'GroupBox4
        '
        Me.GroupBox4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.GroupBox4.Controls.Add(Me.CmdRateShow)
        Me.GroupBox4.Controls.Add(Me.CmdSave)
        Me.GroupBox4.Controls.Add(Me.CmdView)
        Me.GroupBox4.Controls.Add(Me.CmdAdd)
        Me.GroupBox4.Controls.Add(Me.CmdEdit)
        Me.GroupBox4.Controls.Add(Me.CmdDelete)
        Me.GroupBox4.Controls.Add(Me.cmdMain)
        Me.GroupBox4.Controls.Add(Me.CmdExit)
        Me.GroupBox4.Location = New System.Drawing.Point(332, -2)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(590, 33)
        Me.GroupBox4.TabIndex = 339
        Me.GroupBox4.TabStop = False
        '
        'CmdEdit
        '
        Me.CmdEdit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdEdit.AutoEllipsis = True
        Me.CmdEdit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdEdit.BackColor = System.Drawing.Color.Transparent
        Me.CmdEdit.BackgroundImage = CType(resources.GetObject("CmdEdit.BackgroundImage"), System.Drawing.Image)
        Me.CmdEdit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdEdit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdEdit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdEdit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdEdit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.ForeColor = System.Drawing.Color.Blue
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(169, 8)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdEdit.Size = New System.Drawing.Size(83, 25)
        Me.CmdEdit.TabIndex = 3
        Me.CmdEdit.Text = "&EDIT"
        Me.CmdEdit.UseVisualStyleBackColor = False
        '
        'CmdDelete
        '
        Me.CmdDelete.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdDelete.AutoEllipsis = True
        Me.CmdDelete.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdDelete.BackColor = System.Drawing.Color.Transparent
        Me.CmdDelete.BackgroundImage = CType(resources.GetObject("CmdDelete.BackgroundImage"), System.Drawing.Image)
        Me.CmdDelete.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdDelete.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdDelete.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.ForeColor = System.Drawing.Color.Blue
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(253, 8)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdDelete.Size = New System.Drawing.Size(83, 25)
        Me.CmdDelete.TabIndex = 4
        Me.CmdDelete.Text = "&DELETE"
        Me.CmdDelete.UseVisualStyleBackColor = False
        '
        'cmdMain
        '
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
        Me.cmdMain.Location = New System.Drawing.Point(109, 8)
        Me.cmdMain.Name = "cmdMain"
        Me.cmdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMain.Size = New System.Drawing.Size(0, 0)
        Me.cmdMain.TabIndex = 98
        Me.cmdMain.Text = "Main"
        Me.cmdMain.UseVisualStyleBackColor = False
        '
        'CmdExit
        '
        Me.CmdExit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdExit.AutoEllipsis = True
        Me.CmdExit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdExit.BackColor = System.Drawing.Color.Transparent
        Me.CmdExit.BackgroundImage = CType(resources.GetObject("CmdExit.BackgroundImage"), System.Drawing.Image)
        Me.CmdExit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdExit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdExit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdExit.ForeColor = System.Drawing.Color.Blue
        Me.CmdExit.Image = CType(resources.GetObject("CmdExit.Image"), System.Drawing.Image)
        Me.CmdExit.Location = New System.Drawing.Point(422, 8)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(83, 25)
        Me.CmdExit.TabIndex = 6
        Me.CmdExit.Text = "E&XIT"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'CmdFocused
        '
        Me.CmdFocused.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdFocused.AutoEllipsis = True
        Me.CmdFocused.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdFocused.BackColor = System.Drawing.Color.Transparent
        Me.CmdFocused.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdFocused.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdFocused.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdFocused.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdFocused.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdFocused.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdFocused.ForeColor = System.Drawing.Color.Blue
        Me.CmdFocused.Image = My.Resources.Resources._21
        Me.CmdFocused.Location = New System.Drawing.Point(20, 6)
        Me.CmdFocused.Name = "CmdFocused"
        Me.CmdFocused.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdFocused.Size = New System.Drawing.Size(83, 25)
        Me.CmdFocused.TabIndex = 345
        Me.CmdFocused.Text = "Focused"
        Me.CmdFocused.UseVisualStyleBackColor = False
        Me.CmdFocused.Visible = False
        '
        'CmdUnFocus
        '
        Me.CmdUnFocus.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdUnFocus.AutoEllipsis = True
        Me.CmdUnFocus.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdUnFocus.BackColor = System.Drawing.Color.Transparent
        Me.CmdUnFocus.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdUnFocus.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdUnFocus.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdUnFocus.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdUnFocus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdUnFocus.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdUnFocus.ForeColor = System.Drawing.Color.Blue
        Me.CmdUnFocus.Image = CType(resources.GetObject("CmdUnFocus.Image"), System.Drawing.Image)
        Me.CmdUnFocus.Location = New System.Drawing.Point(123, 6)
        Me.CmdUnFocus.Name = "CmdUnFocus"
        Me.CmdUnFocus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdUnFocus.Size = New System.Drawing.Size(83, 25)
        Me.CmdUnFocus.TabIndex = 346
        Me.CmdUnFocus.Text = "UnFocus"
        Me.CmdUnFocus.UseVisualStyleBackColor = False
        Me.CmdUnFocus.Visible = False
        '
        'FrmIncentiveMaster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1234, 611)
        Me.Controls.Add(Me.CmdUnFocus)
        Me.Controls.Add(Me.CmdFocused)
        Me.Controls.Add(Me.ChkTamil)
        Me.Controls.Add(Me.MsfReport)
        Me.Controls.Add(Me.MsfAreaReport)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.ChkName)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.Label20)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmIncentiveMaster"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "INCENTIVE MASTER"
        CType(Me.MsfReport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfAreaReport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.MsfProductGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfStaff, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents SKSaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ChkTamil As System.Windows.Forms.CheckBox
    Friend WithEvents TxtCode As System.Windows.Forms.TextBox
    Friend WithEvents SKOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents MsfReport As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents MsfAreaReport As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents CboDateDay As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents MsfStaff As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents CboSectionName As System.Windows.Forms.ComboBox
    Friend WithEvents CboDayDate As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents CmdRateShow As System.Windows.Forms.Button
    Public WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents ChkName As System.Windows.Forms.CheckBox
    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Public WithEvents CmdEdit As System.Windows.Forms.Button
    Public WithEvents CmdDelete As System.Windows.Forms.Button
    Public WithEvents cmdMain As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtTargetValuePerPerson As System.Windows.Forms.TextBox
    Friend WithEvents TxtTargetWtPerPerson As System.Windows.Forms.TextBox
    Friend WithEvents TxtTargetRsPerGm As System.Windows.Forms.TextBox
    Friend WithEvents TxtTargetWt As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtSelectedStaff As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxtTotStaff As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TxtNoOfPersons As System.Windows.Forms.TextBox
    Friend WithEvents TxtTargetValue As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents MsfProductGroup As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TxtSelectedProductGroup As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotalProductGroup As System.Windows.Forms.TextBox
    Public WithEvents CmdFocused As System.Windows.Forms.Button
    Public WithEvents CmdUnFocus As System.Windows.Forms.Button
End Class
