' Defines the designer-built layout of a daily transaction report form: a read-only grid for
' results, from and to date pickers, a checkable branch list, a collection-type drop-down, and
' check boxes for report options such as details, product-wise, net weight, chit collection, bill
' types and date-wise. InitializeComponent creates the controls, sets them up, then adds them to
' the form between SuspendLayout and ResumeLayout so layout is deferred until all are in place.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmDailyTransactionReports
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' components can be Nothing when no designer component needs a container. disposing is
            ' False when called from the finalizer, and managed objects must not be touched then.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This runs in Finally so the base form is still disposed even if disposing the
            ' component list throws.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDailyTransactionReports))
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ChkDetails = New System.Windows.Forms.CheckBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.ChkSalesNetWeight = New System.Windows.Forms.CheckBox()
        Me.ChkPurchaseNetWeight = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CboCollType = New System.Windows.Forms.ComboBox()
        Me.ChkChitCollection = New System.Windows.Forms.CheckBox()
        Me.CboBranch = New System.Windows.Forms.ListView()
        Me.ChkSalesBill = New System.Windows.Forms.CheckBox()
        Me.ChkPurchaseBill = New System.Windows.Forms.CheckBox()
        Me.ChkDateWise = New System.Windows.Forms.CheckBox()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Msf
        '
        Me.Msf.AllowEditing = False
        Me.Msf.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.Msf.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.ForeColor = System.Drawing.Color.Black
        Me.Msf.Location = New System.Drawing.Point(5, 117)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 19
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.Msf.Size = New System.Drawing.Size(1229, 456)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 331
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.BackColor = System.Drawing.Color.Transparent
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.Color.Blue
        Me.Label46.Location = New System.Drawing.Point(526, 48)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(27, 16)
        Me.Label46.TabIndex = 330
        Me.Label46.Text = "TO"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.BackColor = System.Drawing.Color.Transparent
        Me.Label51.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ForeColor = System.Drawing.Color.Blue
        Me.Label51.Location = New System.Drawing.Point(526, 12)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(47, 16)
        Me.Label51.TabIndex = 329
        Me.Label51.Text = "FROM"
        '
        'CmdView
        '
        Me.CmdView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdView.AutoEllipsis = True
        Me.CmdView.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdView.BackColor = System.Drawing.Color.Transparent
        Me.CmdView.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdView.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdView.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdView.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdView.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdView.ForeColor = System.Drawing.Color.Blue
        Me.CmdView.Image = CType(resources.GetObject("CmdView.Image"), System.Drawing.Image)
        Me.CmdView.Location = New System.Drawing.Point(783, 12)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(87, 28)
        Me.CmdView.TabIndex = 326
        Me.CmdView.Text = "&View"
        Me.CmdView.UseVisualStyleBackColor = False
        '
        'CmdExit
        '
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
        Me.CmdExit.Location = New System.Drawing.Point(783, 43)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(86, 26)
        Me.CmdExit.TabIndex = 327
        Me.CmdExit.Text = "E&xit"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'DtpToDate
        '
        Me.DtpToDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(617, 43)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(161, 26)
        Me.DtpToDate.TabIndex = 325
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(617, 9)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(161, 26)
        Me.DtpFrDate.TabIndex = 324
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Times New Roman", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(582, 299)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 24)
        Me.Label1.TabIndex = 332
        Me.Label1.Text = "To Date"
        Me.Label1.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(668, 323)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(63, 19)
        Me.Label4.TabIndex = 333
        Me.Label4.Text = "To Date"
        Me.Label4.Visible = False
        '
        'ChkDetails
        '
        Me.ChkDetails.AutoSize = True
        Me.ChkDetails.BackColor = System.Drawing.Color.Transparent
        Me.ChkDetails.ForeColor = System.Drawing.Color.Blue
        Me.ChkDetails.Location = New System.Drawing.Point(886, 18)
        Me.ChkDetails.Name = "ChkDetails"
        Me.ChkDetails.Size = New System.Drawing.Size(58, 17)
        Me.ChkDetails.TabIndex = 334
        Me.ChkDetails.Text = "Details"
        Me.ChkDetails.UseVisualStyleBackColor = False
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox1.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox1.Location = New System.Drawing.Point(886, 48)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(90, 17)
        Me.CheckBox1.TabIndex = 337
        Me.CheckBox1.Text = "Product Wise"
        Me.CheckBox1.UseVisualStyleBackColor = False
        '
        'ChkSalesNetWeight
        '
        Me.ChkSalesNetWeight.AutoSize = True
        Me.ChkSalesNetWeight.BackColor = System.Drawing.Color.Transparent
        Me.ChkSalesNetWeight.ForeColor = System.Drawing.Color.Blue
        Me.ChkSalesNetWeight.Location = New System.Drawing.Point(982, 18)
        Me.ChkSalesNetWeight.Name = "ChkSalesNetWeight"
        Me.ChkSalesNetWeight.Size = New System.Drawing.Size(106, 17)
        Me.ChkSalesNetWeight.TabIndex = 335
        Me.ChkSalesNetWeight.Text = "Sales NetWeight"
        Me.ChkSalesNetWeight.UseVisualStyleBackColor = False
        '
        'ChkPurchaseNetWeight
        '
        Me.ChkPurchaseNetWeight.AutoSize = True
        Me.ChkPurchaseNetWeight.BackColor = System.Drawing.Color.Transparent
        Me.ChkPurchaseNetWeight.ForeColor = System.Drawing.Color.Blue
        Me.ChkPurchaseNetWeight.Location = New System.Drawing.Point(982, 48)
        Me.ChkPurchaseNetWeight.Name = "ChkPurchaseNetWeight"
        Me.ChkPurchaseNetWeight.Size = New System.Drawing.Size(125, 17)
        Me.ChkPurchaseNetWeight.TabIndex = 338
        Me.ChkPurchaseNetWeight.Text = "Purchase NetWeight"
        Me.ChkPurchaseNetWeight.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(526, 80)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 16)
        Me.Label2.TabIndex = 339
        Me.Label2.Text = "COLL TYPE"
        '
        'CboCollType
        '
        Me.CboCollType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCollType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCollType.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboCollType.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCollType.FormattingEnabled = True
        Me.CboCollType.Location = New System.Drawing.Point(617, 74)
        Me.CboCollType.Name = "CboCollType"
        Me.CboCollType.Size = New System.Drawing.Size(252, 28)
        Me.CboCollType.TabIndex = 338
        '
        'ChkChitCollection
        '
        Me.ChkChitCollection.AutoSize = True
        Me.ChkChitCollection.BackColor = System.Drawing.Color.Transparent
        Me.ChkChitCollection.ForeColor = System.Drawing.Color.Blue
        Me.ChkChitCollection.Location = New System.Drawing.Point(1104, 18)
        Me.ChkChitCollection.Name = "ChkChitCollection"
        Me.ChkChitCollection.Size = New System.Drawing.Size(93, 17)
        Me.ChkChitCollection.TabIndex = 336
        Me.ChkChitCollection.Text = "Chit Collection"
        Me.ChkChitCollection.UseVisualStyleBackColor = False
        '
        'CboBranch
        '
        Me.CboBranch.AllowColumnReorder = True
        Me.CboBranch.AllowDrop = True
        Me.CboBranch.AutoArrange = False
        Me.CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch.BackgroundImageTiled = True
        Me.CboBranch.CheckBoxes = True
        Me.CboBranch.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranch.ForeColor = System.Drawing.Color.Blue
        Me.CboBranch.FullRowSelect = True
        Me.CboBranch.GridLines = True
        Me.CboBranch.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.CboBranch.LabelEdit = True
        Me.CboBranch.Location = New System.Drawing.Point(5, 7)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(515, 104)
        Me.CboBranch.TabIndex = 0
        Me.CboBranch.UseCompatibleStateImageBehavior = False
        Me.CboBranch.View = System.Windows.Forms.View.Details
        '
        'ChkSalesBill
        '
        Me.ChkSalesBill.AutoSize = True
        Me.ChkSalesBill.BackColor = System.Drawing.Color.Transparent
        Me.ChkSalesBill.Checked = True
        Me.ChkSalesBill.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkSalesBill.ForeColor = System.Drawing.Color.Blue
        Me.ChkSalesBill.Location = New System.Drawing.Point(886, 80)
        Me.ChkSalesBill.Name = "ChkSalesBill"
        Me.ChkSalesBill.Size = New System.Drawing.Size(68, 17)
        Me.ChkSalesBill.TabIndex = 340
        Me.ChkSalesBill.Text = "Sales Bill"
        Me.ChkSalesBill.UseVisualStyleBackColor = False
        '
        'ChkPurchaseBill
        '
        Me.ChkPurchaseBill.AutoSize = True
        Me.ChkPurchaseBill.BackColor = System.Drawing.Color.Transparent
        Me.ChkPurchaseBill.Checked = True
        Me.ChkPurchaseBill.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkPurchaseBill.ForeColor = System.Drawing.Color.Blue
        Me.ChkPurchaseBill.Location = New System.Drawing.Point(982, 80)
        Me.ChkPurchaseBill.Name = "ChkPurchaseBill"
        Me.ChkPurchaseBill.Size = New System.Drawing.Size(87, 17)
        Me.ChkPurchaseBill.TabIndex = 341
        Me.ChkPurchaseBill.Text = "Purchase Bill"
        Me.ChkPurchaseBill.UseVisualStyleBackColor = False
        '
        'ChkDateWise
        '
        Me.ChkDateWise.AutoSize = True
        Me.ChkDateWise.BackColor = System.Drawing.Color.Transparent
        Me.ChkDateWise.ForeColor = System.Drawing.Color.Blue
        Me.ChkDateWise.Location = New System.Drawing.Point(1104, 48)
        Me.ChkDateWise.Name = "ChkDateWise"
        Me.ChkDateWise.Size = New System.Drawing.Size(76, 17)
        Me.ChkDateWise.TabIndex = 339
        Me.ChkDateWise.Text = "Date Wise"
        Me.ChkDateWise.UseVisualStyleBackColor = False
        '
        'FrmDailyTransactionReports
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1244, 622)
        Me.Controls.Add(Me.ChkDateWise)
        Me.Controls.Add(Me.ChkPurchaseBill)
        Me.Controls.Add(Me.ChkSalesBill)
        Me.Controls.Add(Me.CboBranch)
        Me.Controls.Add(Me.ChkChitCollection)
        Me.Controls.Add(Me.CboCollType)
        Me.Controls.Add(Me.ChkPurchaseNetWeight)
        Me.Controls.Add(Me.ChkSalesNetWeight)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.ChkDetails)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Msf)
        Me.Controls.Add(Me.Label46)
        Me.Controls.Add(Me.Label51)
        Me.Controls.Add(Me.CmdView)
        Me.Controls.Add(Me.DtpFrDate)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.DtpToDate)
        Me.Controls.Add(Me.Label2)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmDailyTransactionReports"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DAILY  TRANSACTION REPORT"
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    ''' <summary>
    ''' Editing is off and selection is by whole row, so the grid only displays results.
    ''' </summary>
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    ''' <summary>
    ''' Unlike the other controls these two buttons are Public, so code outside the assembly can
    ''' reach them.
    ''' </summary>
    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    ''' <summary>
    ''' Both date pickers show dates in the custom dd/MMM/yyyy format.
    ''' </summary>
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    ''' <summary>
    ''' Label1 and Label4 both read "To Date" and start hidden.
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ChkDetails As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' This is the "Product Wise" option on the form.
    ''' </summary>
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkSalesNetWeight As System.Windows.Forms.CheckBox
    Friend WithEvents ChkPurchaseNetWeight As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    ''' <summary>
    ''' DropDownList style lets the user pick only from the listed items, never type free text.
    ''' </summary>
    Friend WithEvents CboCollType As System.Windows.Forms.ComboBox
    Friend WithEvents ChkChitCollection As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Despite the Cbo prefix this is a ListView with CheckBoxes on, so several branches can be
    ''' picked by ticking items.
    ''' </summary>
    Friend WithEvents CboBranch As System.Windows.Forms.ListView
    ''' <summary>
    ''' Sales Bill and Purchase Bill start checked; the other option boxes start unchecked.
    ''' </summary>
    Friend WithEvents ChkSalesBill As System.Windows.Forms.CheckBox
    Friend WithEvents ChkPurchaseBill As System.Windows.Forms.CheckBox
    Friend WithEvents ChkDateWise As System.Windows.Forms.CheckBox

    Private RowSet As Integer
    ''' <summary>
    ''' Dim at class level makes a field Private, so these are reachable only from this form's own
    ''' code, across all its partial parts.
    ''' </summary>
    Dim DataFind As Boolean
    Dim StrPass As Boolean
    Dim b As String
    Dim EntMode As Integer
    Dim SkCon As String
    Dim StrColumn As String
    Dim StrInsert As String
    Dim BooBranch As Boolean
    Dim BooPCounter As Boolean
    Dim BooProName As Boolean
    Dim BooSubProName As Boolean
    Dim BooTagtype As Boolean
End Class
