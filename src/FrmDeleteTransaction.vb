' Lays out a fixed-size window titled DELETE TRANSACTION, with a branch combo box, a date picker,
' action buttons and two read-only flex grids stacked one above the other. Each time the window is
' activated, it resets its own size and window state. It then minimizes every other open form
' except those tagged as the main form or sharing this form's name.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDeleteTransaction
    Inherits System.Windows.Forms.Form

    Dim r As Integer = 0, RowSet As Integer
    Dim DataFind As Boolean
    Dim StrPass As Boolean
    Dim b As String
    Dim EntMode As Integer
    Dim SkCon As String
    Dim StrColumn As String
    Dim StrInsert As String
    Dim StrEstimate As String
    Dim StrEstServer As String = ""
    Dim StrEstTranDB As String = ""
    Dim BooBranch As Boolean
    Dim BooPCounter As Boolean
    Dim BooProName As Boolean
    Dim BooSubProName As Boolean
    Dim BooTagtype As Boolean
    Dim HoCon As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Runs on every activation, not only the first show, so each return to this form resets its
    ''' size and minimizes the other forms again.
    ''' </summary>
    Private Sub FrmDeleteTransaction_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Height and Width are the outer size, border and caption included, so they replace the
        ' designer's 1244 by 621 client area on every activation.
        Me.Height = 650
        Me.Width = 1250
        ' Lets the form see key presses before the focused control does.
        Me.KeyPreview = True
        ' Undoes a minimized or maximized state so the size set above takes effect; VisibleSep
        ' skips this form by name, so it does not minimize it again.
        Me.WindowState = FormWindowState.Normal
        Call VisibleSep()

    End Sub

    ''' <summary>
    ''' Called from Activated, so it runs again each time the user returns here and re-minimizes any
    ''' other form restored in the meantime.
    ''' </summary>
    Private Sub VisibleSep()
        For Each frm As Form In Application.OpenForms
            ' Only forms whose Tag trims to "mainform", and any form with this form's Name, stay
            ' as they are. An untagged form gives an empty string here, so it is minimized.
            If Not (Trim(CStr(frm.Tag)) = "mainform") And Not (Trim(frm.Name) = Me.Name) Then
                frm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Kept in Finally so the base form is disposed even if disposing the components
            ' throws.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDeleteTransaction))
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.DtpBillDate = New System.Windows.Forms.DateTimePicker()
        Me.CboBranch = New System.Windows.Forms.ComboBox()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.MsfMainDB = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.CmdEstimateDel = New System.Windows.Forms.Button()
        Me.CmdNonTag = New System.Windows.Forms.Button()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfMainDB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Msf
        '
        Me.Msf.AllowEditing = False
        Me.Msf.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.Msf.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.ForeColor = System.Drawing.Color.Black
        Me.Msf.Location = New System.Drawing.Point(8, 57)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 19
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.Msf.Size = New System.Drawing.Size(1229, 297)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 296
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.BackColor = System.Drawing.Color.Transparent
        Me.Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.Color.Blue
        Me.Label50.Location = New System.Drawing.Point(8, 15)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(65, 16)
        Me.Label50.TabIndex = 294
        Me.Label50.Text = "BRANCH"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.BackColor = System.Drawing.Color.Transparent
        Me.Label51.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ForeColor = System.Drawing.Color.Blue
        Me.Label51.Location = New System.Drawing.Point(460, 15)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(89, 16)
        Me.Label51.TabIndex = 295
        Me.Label51.Text = "AS ON DATE"
        '
        'DtpBillDate
        '
        Me.DtpBillDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpBillDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpBillDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpBillDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpBillDate.Location = New System.Drawing.Point(555, 10)
        Me.DtpBillDate.Name = "DtpBillDate"
        Me.DtpBillDate.Size = New System.Drawing.Size(161, 26)
        Me.DtpBillDate.TabIndex = 293
        '
        'CboBranch
        '
        Me.CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranch.FormattingEnabled = True
        Me.CboBranch.Location = New System.Drawing.Point(79, 9)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(375, 28)
        Me.CboBranch.TabIndex = 292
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
        Me.CmdView.Location = New System.Drawing.Point(795, 9)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(87, 29)
        Me.CmdView.TabIndex = 297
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
        Me.CmdExit.Location = New System.Drawing.Point(884, 9)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(86, 29)
        Me.CmdExit.TabIndex = 298
        Me.CmdExit.Text = "E&xit"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.AutoEllipsis = True
        Me.Button1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Button1.BackColor = System.Drawing.Color.Transparent
        Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.Button1.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.Blue
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(972, 9)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button1.Size = New System.Drawing.Size(87, 29)
        Me.Button1.TabIndex = 299
        Me.Button1.Text = "Tag Import"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'MsfMainDB
        '
        Me.MsfMainDB.AllowEditing = False
        Me.MsfMainDB.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfMainDB.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfMainDB.ForeColor = System.Drawing.Color.Black
        Me.MsfMainDB.Location = New System.Drawing.Point(8, 360)
        Me.MsfMainDB.Name = "MsfMainDB"
        Me.MsfMainDB.Rows.DefaultSize = 19
        Me.MsfMainDB.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfMainDB.Size = New System.Drawing.Size(1229, 247)
        Me.MsfMainDB.StyleInfo = resources.GetString("MsfMainDB.StyleInfo")
        Me.MsfMainDB.TabIndex = 300
        '
        'CmdEstimateDel
        '
        Me.CmdEstimateDel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdEstimateDel.AutoEllipsis = True
        Me.CmdEstimateDel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdEstimateDel.BackColor = System.Drawing.Color.Transparent
        Me.CmdEstimateDel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdEstimateDel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdEstimateDel.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdEstimateDel.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdEstimateDel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdEstimateDel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEstimateDel.ForeColor = System.Drawing.Color.Blue
        Me.CmdEstimateDel.Image = CType(resources.GetObject("CmdEstimateDel.Image"), System.Drawing.Image)
        Me.CmdEstimateDel.Location = New System.Drawing.Point(1061, 9)
        Me.CmdEstimateDel.Name = "CmdEstimateDel"
        Me.CmdEstimateDel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdEstimateDel.Size = New System.Drawing.Size(87, 29)
        Me.CmdEstimateDel.TabIndex = 301
        Me.CmdEstimateDel.Text = "Estimate"
        Me.CmdEstimateDel.UseVisualStyleBackColor = False
        '
        'CmdNonTag
        '
        Me.CmdNonTag.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdNonTag.AutoEllipsis = True
        Me.CmdNonTag.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdNonTag.BackColor = System.Drawing.Color.Transparent
        Me.CmdNonTag.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdNonTag.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdNonTag.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdNonTag.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdNonTag.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdNonTag.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdNonTag.ForeColor = System.Drawing.Color.Blue
        Me.CmdNonTag.Image = CType(resources.GetObject("CmdNonTag.Image"), System.Drawing.Image)
        Me.CmdNonTag.Location = New System.Drawing.Point(1150, 9)
        Me.CmdNonTag.Name = "CmdNonTag"
        Me.CmdNonTag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdNonTag.Size = New System.Drawing.Size(87, 29)
        Me.CmdNonTag.TabIndex = 302
        Me.CmdNonTag.Text = "Non Tag"
        Me.CmdNonTag.UseVisualStyleBackColor = False
        '
        'FrmDeleteTransaction
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.OBVITO.My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1244, 621)
        Me.Controls.Add(Me.CmdNonTag)
        Me.Controls.Add(Me.CmdEstimateDel)
        Me.Controls.Add(Me.MsfMainDB)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.CmdView)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.Msf)
        Me.Controls.Add(Me.Label50)
        Me.Controls.Add(Me.Label51)
        Me.Controls.Add(Me.DtpBillDate)
        Me.Controls.Add(Me.CboBranch)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmDeleteTransaction"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DELETE TRANSACTION"
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfMainDB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    ''' <summary>
    ''' Both grids have AllowEditing off and select whole rows; Msf fills the upper area and
    ''' MsfMainDB the lower one.
    ''' </summary>
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents DtpBillDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' These buttons are Public rather than Friend, so code outside this assembly that holds the
    ''' form can reach them.
    ''' </summary>
    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents MsfMainDB As C1.Win.C1FlexGrid.C1FlexGrid
    Public WithEvents CmdEstimateDel As System.Windows.Forms.Button
    Public WithEvents CmdNonTag As System.Windows.Forms.Button
End Class
