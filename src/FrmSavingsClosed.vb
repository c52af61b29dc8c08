' Lays out the savings-closed report window on a fixed-size 1020×622 form. The window holds
' checkbox lists for scheme, branch, cell, area and city, a from/to date pair, option checkboxes,
' and Run and Exit buttons. InitializeComponent builds and configures each control, then adds them
' to Controls, and that order sets how overlapping controls stack. The fields declared first are
' not assigned anywhere in this file, so they start at their type defaults of zero, False or
' Nothing.
Imports System.Data.SqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmSavingsClosed
    Inherits System.Windows.Forms.Form

    Dim SavCode As Double
    Dim R As Integer, K As Integer
    Dim EntMode As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn As String
    Dim StrInsert As String
    ''' <summary>
    ''' Both transaction fields stay Nothing until something assigns them.
    ''' </summary>
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction
    ''' <summary>
    ''' Public, unlike the other fields here, which Dim makes private to the class.
    ''' </summary>
    Public g As Short
    ''' <summary>
    ''' As a Short, it can only hold values from -32768 to 32767.
    ''' </summary>
    Dim CUSNO As Short
    Dim LineCount As Integer
    Dim Currow As Integer
    Dim PagNo As Integer
    Dim CWt As Double
    Dim CTotAmt As Double
    Dim CTotWt As Double
    Dim DAmt As Double, DWt As Double, DTotAmt As Double, DTotWt As Double
    Dim SkCon As String
    Dim PStrInsert As String
    Dim PStrColumn As String
    Dim edno As Double
    Dim cuscode As Double
    Dim Ecuscode As Double
    Dim TCusCode As String
    Dim StrPass As Boolean
    Dim SchemeYear As String
    Dim SchemeWC As String
    Dim cond As Integer
    Private b As String

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base form release its resources even if disposing a child component
        ' throws.
        Try
            ' Child components are disposed only on an explicit Dispose; during finalization
            ' (disposing False) they are left alone.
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSavingsClosed))
        Me.MSF = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.chkbetweendateonly = New System.Windows.Forms.CheckBox
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.LblTrans = New System.Windows.Forms.Label
        Me.CmdOk = New System.Windows.Forms.Button
        Me.CmdExit = New System.Windows.Forms.Button
        Me.CboScheme = New System.Windows.Forms.ListView
        Me.Label4 = New System.Windows.Forms.Label
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker
        Me.Label3 = New System.Windows.Forms.Label
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker
        Me.CboBranch = New System.Windows.Forms.ListView
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.ChkClosedBranch = New System.Windows.Forms.CheckBox
        Me.LstArea = New System.Windows.Forms.ListView
        Me.LstCity = New System.Windows.Forms.ListView
        Me.LstCell = New System.Windows.Forms.ListView
        Me.ChkSummary = New System.Windows.Forms.CheckBox
        Me.ChkClosedBranchBreakUp = New System.Windows.Forms.CheckBox
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MSF
        '
        Me.MSF.AllowEditing = False
        Me.MSF.BackColor = System.Drawing.Color.White
        Me.MSF.ColumnInfo = "7,1,0,0,0,95,Columns:"
        Me.MSF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MSF.Location = New System.Drawing.Point(10, 40)
        Me.MSF.Name = "MSF"
        Me.MSF.Rows.DefaultSize = 19
        Me.MSF.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MSF.Size = New System.Drawing.Size(99, 52)
        Me.MSF.StyleInfo = resources.GetString("MSF.StyleInfo")
        Me.MSF.TabIndex = 207
        Me.MSF.Visible = False
        '
        'chkbetweendateonly
        '
        Me.chkbetweendateonly.AutoSize = True
        Me.chkbetweendateonly.BackColor = System.Drawing.Color.Transparent
        Me.chkbetweendateonly.Checked = True
        Me.chkbetweendateonly.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkbetweendateonly.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkbetweendateonly.ForeColor = System.Drawing.Color.Blue
        Me.chkbetweendateonly.Location = New System.Drawing.Point(405, 539)
        Me.chkbetweendateonly.Name = "chkbetweendateonly"
        Me.chkbetweendateonly.Size = New System.Drawing.Size(123, 17)
        Me.chkbetweendateonly.TabIndex = 206
        Me.chkbetweendateonly.Text = "Between Dates Only"
        Me.chkbetweendateonly.UseVisualStyleBackColor = False
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'LblTrans
        '
        Me.LblTrans.BackColor = System.Drawing.Color.Transparent
        Me.LblTrans.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTrans.ForeColor = System.Drawing.Color.Blue
        Me.LblTrans.Location = New System.Drawing.Point(10, 8)
        Me.LblTrans.Name = "LblTrans"
        Me.LblTrans.Size = New System.Drawing.Size(774, 20)
        Me.LblTrans.TabIndex = 205
        Me.LblTrans.Text = "Label1"
        Me.LblTrans.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LblTrans.Visible = False
        '
        'CmdOk
        '
        Me.CmdOk.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdOk.AutoEllipsis = True
        Me.CmdOk.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdOk.BackColor = System.Drawing.Color.Transparent
        Me.CmdOk.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdOk.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdOk.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdOk.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdOk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdOk.ForeColor = System.Drawing.Color.Blue
        Me.CmdOk.Image = CType(resources.GetObject("CmdOk.Image"), System.Drawing.Image)
        Me.CmdOk.Location = New System.Drawing.Point(884, 534)
        Me.CmdOk.Name = "CmdOk"
        Me.CmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdOk.Size = New System.Drawing.Size(61, 27)
        Me.CmdOk.TabIndex = 204
        Me.CmdOk.Text = "&Run"
        Me.CmdOk.UseVisualStyleBackColor = False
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
        Me.CmdExit.Location = New System.Drawing.Point(948, 534)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(61, 27)
        Me.CmdExit.TabIndex = 203
        Me.CmdExit.Text = "E&xit"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'CboScheme
        '
        Me.CboScheme.AllowColumnReorder = True
        Me.CboScheme.AllowDrop = True
        Me.CboScheme.AutoArrange = False
        Me.CboScheme.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboScheme.BackgroundImageTiled = True
        Me.CboScheme.CheckBoxes = True
        Me.CboScheme.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboScheme.ForeColor = System.Drawing.Color.Blue
        Me.CboScheme.FullRowSelect = True
        Me.CboScheme.GridLines = True
        Me.CboScheme.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.CboScheme.LabelEdit = True
        Me.CboScheme.Location = New System.Drawing.Point(10, 40)
        Me.CboScheme.Name = "CboScheme"
        Me.CboScheme.Size = New System.Drawing.Size(497, 77)
        Me.CboScheme.TabIndex = 197
        Me.CboScheme.UseCompatibleStateImageBehavior = False
        Me.CboScheme.View = System.Windows.Forms.View.Details
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(217, 541)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(54, 13)
        Me.Label4.TabIndex = 202
        Me.Label4.Text = "TO DATE"
        '
        'DtpToDate
        '
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(277, 535)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(122, 24)
        Me.DtpToDate.TabIndex = 201
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(12, 541)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 13)
        Me.Label3.TabIndex = 200
        Me.Label3.Text = "FROM DATE"
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(88, 535)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(123, 24)
        Me.DtpFrDate.TabIndex = 199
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
        Me.CboBranch.Location = New System.Drawing.Point(10, 120)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(497, 85)
        Me.CboBranch.TabIndex = 198
        Me.CboBranch.UseCompatibleStateImageBehavior = False
        Me.CboBranch.View = System.Windows.Forms.View.Details
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox1.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox1.Location = New System.Drawing.Point(635, 539)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(167, 17)
        Me.CheckBox1.TabIndex = 208
        Me.CheckBox1.Text = "Maturity With Out Maturity Diff"
        Me.CheckBox1.UseVisualStyleBackColor = False
        '
        'ChkClosedBranch
        '
        Me.ChkClosedBranch.AutoSize = True
        Me.ChkClosedBranch.BackColor = System.Drawing.Color.Transparent
        Me.ChkClosedBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkClosedBranch.ForeColor = System.Drawing.Color.Blue
        Me.ChkClosedBranch.Location = New System.Drawing.Point(534, 539)
        Me.ChkClosedBranch.Name = "ChkClosedBranch"
        Me.ChkClosedBranch.Size = New System.Drawing.Size(95, 17)
        Me.ChkClosedBranch.TabIndex = 209
        Me.ChkClosedBranch.Text = "Closed Branch"
        Me.ChkClosedBranch.UseVisualStyleBackColor = False
        '
        'LstArea
        '
        Me.LstArea.AllowColumnReorder = True
        Me.LstArea.AllowDrop = True
        Me.LstArea.AutoArrange = False
        Me.LstArea.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstArea.BackgroundImageTiled = True
        Me.LstArea.CheckBoxes = True
        Me.LstArea.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstArea.ForeColor = System.Drawing.Color.Blue
        Me.LstArea.FullRowSelect = True
        Me.LstArea.GridLines = True
        Me.LstArea.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstArea.LabelEdit = True
        Me.LstArea.Location = New System.Drawing.Point(12, 209)
        Me.LstArea.Name = "LstArea"
        Me.LstArea.Size = New System.Drawing.Size(497, 322)
        Me.LstArea.TabIndex = 214
        Me.LstArea.UseCompatibleStateImageBehavior = False
        Me.LstArea.View = System.Windows.Forms.View.Details
        '
        'LstCity
        '
        Me.LstCity.AllowColumnReorder = True
        Me.LstCity.AllowDrop = True
        Me.LstCity.AutoArrange = False
        Me.LstCity.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstCity.BackgroundImageTiled = True
        Me.LstCity.CheckBoxes = True
        Me.LstCity.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstCity.ForeColor = System.Drawing.Color.Blue
        Me.LstCity.FullRowSelect = True
        Me.LstCity.GridLines = True
        Me.LstCity.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstCity.LabelEdit = True
        Me.LstCity.Location = New System.Drawing.Point(512, 209)
        Me.LstCity.Name = "LstCity"
        Me.LstCity.Size = New System.Drawing.Size(497, 322)
        Me.LstCity.TabIndex = 215
        Me.LstCity.UseCompatibleStateImageBehavior = False
        Me.LstCity.View = System.Windows.Forms.View.Details
        '
        'LstCell
        '
        Me.LstCell.AllowColumnReorder = True
        Me.LstCell.AllowDrop = True
        Me.LstCell.AutoArrange = False
        Me.LstCell.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstCell.BackgroundImageTiled = True
        Me.LstCell.CheckBoxes = True
        Me.LstCell.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstCell.ForeColor = System.Drawing.Color.Blue
        Me.LstCell.FullRowSelect = True
        Me.LstCell.GridLines = True
        Me.LstCell.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstCell.LabelEdit = True
        Me.LstCell.Location = New System.Drawing.Point(512, 40)
        Me.LstCell.Name = "LstCell"
        Me.LstCell.Size = New System.Drawing.Size(497, 165)
        Me.LstCell.TabIndex = 213
        Me.LstCell.UseCompatibleStateImageBehavior = False
        Me.LstCell.View = System.Windows.Forms.View.Details
        '
        'ChkSummary
        '
        Me.ChkSummary.AutoSize = True
        Me.ChkSummary.BackColor = System.Drawing.Color.Transparent
        Me.ChkSummary.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkSummary.ForeColor = System.Drawing.Color.Blue
        Me.ChkSummary.Location = New System.Drawing.Point(809, 539)
        Me.ChkSummary.Name = "ChkSummary"
        Me.ChkSummary.Size = New System.Drawing.Size(69, 17)
        Me.ChkSummary.TabIndex = 216
        Me.ChkSummary.Text = "Summary"
        Me.ChkSummary.UseVisualStyleBackColor = False
        '
        'ChkClosedBranchBreakUp
        '
        Me.ChkClosedBranchBreakUp.AutoSize = True
        Me.ChkClosedBranchBreakUp.BackColor = System.Drawing.Color.Transparent
        Me.ChkClosedBranchBreakUp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkClosedBranchBreakUp.ForeColor = System.Drawing.Color.Blue
        Me.ChkClosedBranchBreakUp.Location = New System.Drawing.Point(534, 562)
        Me.ChkClosedBranchBreakUp.Name = "ChkClosedBranchBreakUp"
        Me.ChkClosedBranchBreakUp.Size = New System.Drawing.Size(140, 17)
        Me.ChkClosedBranchBreakUp.TabIndex = 217
        Me.ChkClosedBranchBreakUp.Text = "Closed Branch BreakUp"
        Me.ChkClosedBranchBreakUp.UseVisualStyleBackColor = False
        '
        'FrmSavingsClosed
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1020, 622)
        Me.Controls.Add(Me.MSF)
        Me.Controls.Add(Me.LstArea)
        Me.Controls.Add(Me.LstCity)
        Me.Controls.Add(Me.LstCell)
        Me.Controls.Add(Me.ChkClosedBranch)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.chkbetweendateonly)
        Me.Controls.Add(Me.LblTrans)
        Me.Controls.Add(Me.CmdOk)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.CboScheme)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.DtpToDate)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.DtpFrDate)
        Me.Controls.Add(Me.CboBranch)
        Me.Controls.Add(Me.ChkSummary)
        Me.Controls.Add(Me.ChkClosedBranchBreakUp)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmSavingsClosed"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SAVINGS CLOSED REPORT"
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    ''' <summary>
    ''' Starts hidden at the same point as CboScheme; it is added to Controls first, so it draws in
    ''' front once shown.
    ''' </summary>
    Friend WithEvents MSF As C1.Win.C1FlexGrid.C1FlexGrid
    ''' <summary>
    ''' It starts checked, so the between-dates option is on when the form opens.
    ''' </summary>
    Friend WithEvents chkbetweendateonly As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Ticks every 1000 ms, but it is not enabled here and stays idle until started.
    ''' </summary>
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    ''' <summary>
    ''' It starts hidden with the text "Label1", and it spans the top of the form above the lists.
    ''' </summary>
    Friend WithEvents LblTrans As System.Windows.Forms.Label
    ''' <summary>
    ''' Public, unlike the other controls, so code outside this assembly can reach the Run and Exit
    ''' buttons.
    ''' </summary>
    Public WithEvents CmdOk As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    ''' <summary>
    ''' Despite the Cbo prefix, this is a ListView with CheckBoxes on and no header, so each row
    ''' carries its own check mark; CboBranch is set up the same way.
    ''' </summary>
    Friend WithEvents CboScheme As System.Windows.Forms.ListView
    Friend WithEvents Label4 As System.Windows.Forms.Label
    ''' <summary>
    ''' The dd/MMM/yyyy pattern takes effect only because Format is set to Custom; any other Format
    ''' value ignores CustomFormat.
    ''' </summary>
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents CboBranch As System.Windows.Forms.ListView
    ''' <summary>
    ''' The "Maturity With Out Maturity Diff" option. It starts unchecked, while chkbetweendateonly
    ''' starts checked.
    ''' </summary>
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkClosedBranch As System.Windows.Forms.CheckBox
    Friend WithEvents LstArea As System.Windows.Forms.ListView
    Friend WithEvents LstCity As System.Windows.Forms.ListView
    Friend WithEvents LstCell As System.Windows.Forms.ListView
    Friend WithEvents ChkSummary As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' It sits at y 562, below the row of the other option checkboxes at y 539.
    ''' </summary>
    Friend WithEvents ChkClosedBranchBreakUp As System.Windows.Forms.CheckBox
End Class
