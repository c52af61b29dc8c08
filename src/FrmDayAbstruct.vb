' Lays out a report window with from and to date pickers, a branch list with check boxes, three
' option check boxes, a read-only grid and View and Exit buttons. On activation it sizes itself
' from MainForm and minimises every other open form that is not tagged "mainform". Exit and
' closing both show MainForm.Picture1 again and then call MainForm.ViewSet. Only the close path
' also clears the shared VFrmDayAbstruct flag.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmDayAbstruct
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit dispose; a finalizer call, with
            ' disposing False, skips them.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Finally makes the base dispose run even when disposing the components throws.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDayAbstruct))
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.ChkCollectionOnly = New System.Windows.Forms.CheckBox()
        Me.CboBranch = New System.Windows.Forms.ListView()
        Me.ChkChitCreditCardBreakUp = New System.Windows.Forms.CheckBox()
        Me.ChkCollectionBranch = New System.Windows.Forms.CheckBox()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CmdExit
        '
        Me.CmdExit.BackColor = System.Drawing.Color.Transparent
        Me.CmdExit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdExit.ForeColor = System.Drawing.Color.Blue
        Me.CmdExit.Image = CType(resources.GetObject("CmdExit.Image"), System.Drawing.Image)
        Me.CmdExit.Location = New System.Drawing.Point(871, 81)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(92, 28)
        Me.CmdExit.TabIndex = 5
        Me.CmdExit.Text = "E&XIT"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'CmdView
        '
        Me.CmdView.BackColor = System.Drawing.Color.Transparent
        Me.CmdView.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdView.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdView.ForeColor = System.Drawing.Color.Blue
        Me.CmdView.Image = CType(resources.GetObject("CmdView.Image"), System.Drawing.Image)
        Me.CmdView.Location = New System.Drawing.Point(773, 81)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.Size = New System.Drawing.Size(92, 28)
        Me.CmdView.TabIndex = 4
        Me.CmdView.Text = "&VIEW"
        Me.CmdView.UseVisualStyleBackColor = False
        '
        'DtpToDate
        '
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(771, 46)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(192, 26)
        Me.DtpToDate.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(651, 51)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(67, 16)
        Me.Label8.TabIndex = 172
        Me.Label8.Text = "TO DATE"
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(771, 3)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(192, 26)
        Me.DtpFrDate.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(651, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(87, 16)
        Me.Label6.TabIndex = 170
        Me.Label6.Text = "FROM DATE"
        '
        'Msf
        '
        Me.Msf.AllowEditing = False
        Me.Msf.BackColor = System.Drawing.Color.White
        Me.Msf.ColumnInfo = "15,0,0,0,0,85,Columns:"
        Me.Msf.ExtendLastCol = True
        Me.Msf.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.Msf.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.Location = New System.Drawing.Point(2, 115)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 17
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.Msf.Size = New System.Drawing.Size(1238, 452)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(599, 303)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 16)
        Me.Label1.TabIndex = 314
        Me.Label1.Text = "FROM"
        Me.Label1.Visible = False
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.BackColor = System.Drawing.Color.Transparent
        Me.Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.Color.Blue
        Me.Label50.Location = New System.Drawing.Point(2, 3)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(65, 16)
        Me.Label50.TabIndex = 330
        Me.Label50.Text = "BRANCH"
        Me.Label50.Visible = False
        '
        'ChkCollectionOnly
        '
        Me.ChkCollectionOnly.AutoSize = True
        Me.ChkCollectionOnly.BackColor = System.Drawing.Color.Transparent
        Me.ChkCollectionOnly.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.ChkCollectionOnly.ForeColor = System.Drawing.Color.Blue
        Me.ChkCollectionOnly.Location = New System.Drawing.Point(651, 85)
        Me.ChkCollectionOnly.Name = "ChkCollectionOnly"
        Me.ChkCollectionOnly.Size = New System.Drawing.Size(116, 20)
        Me.ChkCollectionOnly.TabIndex = 3
        Me.ChkCollectionOnly.Text = "Collection Only"
        Me.ChkCollectionOnly.UseVisualStyleBackColor = False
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
        Me.CboBranch.Location = New System.Drawing.Point(186, 3)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(460, 106)
        Me.CboBranch.TabIndex = 0
        Me.CboBranch.UseCompatibleStateImageBehavior = False
        Me.CboBranch.View = System.Windows.Forms.View.Details
        '
        'ChkChitCreditCardBreakUp
        '
        Me.ChkChitCreditCardBreakUp.AutoSize = True
        Me.ChkChitCreditCardBreakUp.BackColor = System.Drawing.Color.Transparent
        Me.ChkChitCreditCardBreakUp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.ChkChitCreditCardBreakUp.ForeColor = System.Drawing.Color.Blue
        Me.ChkChitCreditCardBreakUp.Location = New System.Drawing.Point(969, 6)
        Me.ChkChitCreditCardBreakUp.Name = "ChkChitCreditCardBreakUp"
        Me.ChkChitCreditCardBreakUp.Size = New System.Drawing.Size(171, 20)
        Me.ChkChitCreditCardBreakUp.TabIndex = 331
        Me.ChkChitCreditCardBreakUp.Text = "CHIT BREAKUP (R,Q,P)"
        Me.ChkChitCreditCardBreakUp.UseVisualStyleBackColor = False
        '
        'ChkCollectionBranch
        '
        Me.ChkCollectionBranch.AutoSize = True
        Me.ChkCollectionBranch.BackColor = System.Drawing.Color.Transparent
        Me.ChkCollectionBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.ChkCollectionBranch.ForeColor = System.Drawing.Color.Blue
        Me.ChkCollectionBranch.Location = New System.Drawing.Point(969, 85)
        Me.ChkCollectionBranch.Name = "ChkCollectionBranch"
        Me.ChkCollectionBranch.Size = New System.Drawing.Size(165, 20)
        Me.ChkCollectionBranch.TabIndex = 332
        Me.ChkCollectionBranch.Text = "Collection Branch Wise"
        Me.ChkCollectionBranch.UseVisualStyleBackColor = False
        '
        'FrmDayAbstruct
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1244, 621)
        Me.Controls.Add(Me.ChkCollectionBranch)
        Me.Controls.Add(Me.ChkChitCreditCardBreakUp)
        Me.Controls.Add(Me.CboBranch)
        Me.Controls.Add(Me.ChkCollectionOnly)
        Me.Controls.Add(Me.Label50)
        Me.Controls.Add(Me.Msf)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.CmdView)
        Me.Controls.Add(Me.DtpToDate)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.DtpFrDate)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmDayAbstruct"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DAY ABSTRACT"
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents CmdView As System.Windows.Forms.Button
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label6 As System.Windows.Forms.Label
    ''' <summary>
    ''' The grid cannot be edited and selects whole rows; its cell styles load from the form's
    ''' resource file.
    ''' </summary>
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents ChkCollectionOnly As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Despite its name this is a ListView with check boxes, not a combo box, so more than one
    ''' branch can be ticked at once.
    ''' </summary>
    Friend WithEvents CboBranch As System.Windows.Forms.ListView
    Friend WithEvents ChkChitCreditCardBreakUp As System.Windows.Forms.CheckBox
    Friend WithEvents ChkCollectionBranch As System.Windows.Forms.CheckBox

    Dim r As Integer
    Dim RowSet As Integer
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
    Dim StrStr As String
    Dim StrFind As String
    Private Sub FrmDayAbstruct_Activated(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The size follows the main window less a fixed margin, so a 1280 by 800 main window gives
        ' 1260 by 715.
        Me.Width = MainForm.Width - 20
        Me.Height = MainForm.Height - 85
        ' The normal state is forced after sizing, so a window left minimised by Exit or maximised
        ' takes the new size.
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub

    Private Sub VisibleSep()
        Dim Frm As Form
        ' OpenForms also holds this form itself, and the name test below skips it.
        For Each Frm In System.Windows.Forms.Application.OpenForms
            ' Forms tagged "mainform" and any form with this form's name are left alone. CStr
            ' turns a missing Tag into an empty string, so untagged forms are minimised too.
            If (Trim(CStr(Frm.Tag)) <> "mainform") And (Trim(Frm.Name) <> Me.Name) Then
                Frm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        ' The form is minimised rather than closed, so it and its grid stay in memory and the
        ' closed handler does not run on exit.
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub
    Private Sub FrmDayAbstruct_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        MainForm.Picture1.Visible = True
        ' Only closing resets this flag, while Exit leaves it as it was.
        VFrmDayAbstruct = False
        MainForm.ViewSet()
    End Sub


End Class
