<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAcHeadMaster
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CboGroup As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CboSubGroup As System.Windows.Forms.ComboBox
    Friend WithEvents ChkGroupFilter As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtName As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtShName As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CboCategory As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtAddress As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtCity As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxtCell As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtGstNo As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxtPurity As System.Windows.Forms.TextBox
    Friend WithEvents TxtCusCode As System.Windows.Forms.TextBox
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents CmdView As System.Windows.Forms.Button
    Friend WithEvents CmdClose As System.Windows.Forms.Button
    Friend WithEvents MsfView As C1.Win.C1FlexGrid.C1FlexGrid

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CboGroup = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CboSubGroup = New System.Windows.Forms.ComboBox()
        Me.ChkGroupFilter = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtName = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtShName = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CboCategory = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtAddress = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtCity = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtCell = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtGstNo = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxtPurity = New System.Windows.Forms.TextBox()
        Me.TxtCusCode = New System.Windows.Forms.TextBox()
        Me.CmdAdd = New System.Windows.Forms.Button()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.CmdDelete = New System.Windows.Forms.Button()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.CmdClose = New System.Windows.Forms.Button()
        Me.MsfView = New C1.Win.C1FlexGrid.C1FlexGrid()
        CType(Me.MsfView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 20)
        Me.Label1.Text = "GROUP"
        '
        'CboGroup
        '
        Me.CboGroup.Location = New System.Drawing.Point(135, 10)
        Me.CboGroup.Name = "CboGroup"
        Me.CboGroup.Size = New System.Drawing.Size(220, 24)
        Me.CboGroup.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(10, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 20)
        Me.Label2.Text = "SUB GROUP"
        '
        'CboSubGroup
        '
        Me.CboSubGroup.Location = New System.Drawing.Point(135, 40)
        Me.CboSubGroup.Name = "CboSubGroup"
        Me.CboSubGroup.Size = New System.Drawing.Size(220, 24)
        Me.CboSubGroup.TabIndex = 1
        '
        'ChkGroupFilter
        '
        Me.ChkGroupFilter.Location = New System.Drawing.Point(135, 70)
        Me.ChkGroupFilter.Name = "ChkGroupFilter"
        Me.ChkGroupFilter.Size = New System.Drawing.Size(200, 24)
        Me.ChkGroupFilter.TabIndex = 2
        Me.ChkGroupFilter.Text = "LIST THIS SUB GROUP ONLY"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(10, 103)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 20)
        Me.Label3.Text = "NAME"
        '
        'TxtName
        '
        Me.TxtName.Location = New System.Drawing.Point(135, 100)
        Me.TxtName.Name = "TxtName"
        Me.TxtName.Size = New System.Drawing.Size(220, 24)
        Me.TxtName.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(10, 133)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(120, 20)
        Me.Label4.Text = "SHORT NAME"
        '
        'TxtShName
        '
        Me.TxtShName.Location = New System.Drawing.Point(135, 130)
        Me.TxtShName.Name = "TxtShName"
        Me.TxtShName.Size = New System.Drawing.Size(220, 24)
        Me.TxtShName.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(10, 163)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(120, 20)
        Me.Label5.Text = "CATEGORY"
        '
        'CboCategory
        '
        Me.CboCategory.Location = New System.Drawing.Point(135, 160)
        Me.CboCategory.Name = "CboCategory"
        Me.CboCategory.Size = New System.Drawing.Size(220, 24)
        Me.CboCategory.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(10, 193)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(120, 20)
        Me.Label6.Text = "ADDRESS"
        '
        'TxtAddress
        '
        Me.TxtAddress.Location = New System.Drawing.Point(135, 190)
        Me.TxtAddress.Name = "TxtAddress"
        Me.TxtAddress.Size = New System.Drawing.Size(220, 24)
        Me.TxtAddress.TabIndex = 6
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(10, 223)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(120, 20)
        Me.Label7.Text = "CITY"
        '
        'TxtCity
        '
        Me.TxtCity.Location = New System.Drawing.Point(135, 220)
        Me.TxtCity.Name = "TxtCity"
        Me.TxtCity.Size = New System.Drawing.Size(220, 24)
        Me.TxtCity.TabIndex = 7
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(10, 253)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(120, 20)
        Me.Label8.Text = "CELL"
        '
        'TxtCell
        '
        Me.TxtCell.Location = New System.Drawing.Point(135, 250)
        Me.TxtCell.Name = "TxtCell"
        Me.TxtCell.Size = New System.Drawing.Size(220, 24)
        Me.TxtCell.TabIndex = 8
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(10, 283)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(120, 20)
        Me.Label9.Text = "GST NO"
        '
        'TxtGstNo
        '
        Me.TxtGstNo.Location = New System.Drawing.Point(135, 280)
        Me.TxtGstNo.Name = "TxtGstNo"
        Me.TxtGstNo.Size = New System.Drawing.Size(220, 24)
        Me.TxtGstNo.TabIndex = 9
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(10, 313)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(120, 20)
        Me.Label10.Text = "PURITY"
        '
        'TxtPurity
        '
        Me.TxtPurity.Location = New System.Drawing.Point(135, 310)
        Me.TxtPurity.Name = "TxtPurity"
        Me.TxtPurity.Size = New System.Drawing.Size(220, 24)
        Me.TxtPurity.TabIndex = 10
        '
        'TxtCusCode
        '
        Me.TxtCusCode.Location = New System.Drawing.Point(135, 340)
        Me.TxtCusCode.Name = "TxtCusCode"
        Me.TxtCusCode.Size = New System.Drawing.Size(220, 24)
        Me.TxtCusCode.TabIndex = 11
        Me.TxtCusCode.Visible = False
        '
        'CmdAdd
        '
        Me.CmdAdd.Location = New System.Drawing.Point(10, 375)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(84, 30)
        Me.CmdAdd.TabIndex = 12
        Me.CmdAdd.Text = "&Add"
        '
        'CmdSave
        '
        Me.CmdSave.Location = New System.Drawing.Point(98, 375)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(84, 30)
        Me.CmdSave.TabIndex = 13
        Me.CmdSave.Text = "&Save"
        '
        'CmdDelete
        '
        Me.CmdDelete.Location = New System.Drawing.Point(186, 375)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(84, 30)
        Me.CmdDelete.TabIndex = 14
        Me.CmdDelete.Text = "&Delete"
        '
        'CmdView
        '
        Me.CmdView.Location = New System.Drawing.Point(274, 375)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.Size = New System.Drawing.Size(84, 30)
        Me.CmdView.TabIndex = 15
        Me.CmdView.Text = "&View"
        '
        'CmdClose
        '
        Me.CmdClose.Location = New System.Drawing.Point(10, 411)
        Me.CmdClose.Name = "CmdClose"
        Me.CmdClose.Size = New System.Drawing.Size(84, 30)
        Me.CmdClose.TabIndex = 16
        Me.CmdClose.Text = "&Close"
        '
        'MsfView
        '
        Me.MsfView.ColumnInfo = "2,0,0,0,0,100,Columns:"
        Me.MsfView.Location = New System.Drawing.Point(370, 10)
        Me.MsfView.Name = "MsfView"
        Me.MsfView.Rows.Count = 1
        Me.MsfView.Size = New System.Drawing.Size(560, 437)
        Me.MsfView.TabIndex = 17
        '
        'FrmAcHeadMaster
        '
        Me.ClientSize = New System.Drawing.Size(940, 457)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CboGroup)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CboSubGroup)
        Me.Controls.Add(Me.ChkGroupFilter)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TxtName)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TxtShName)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.CboCategory)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TxtAddress)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TxtCity)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TxtCell)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TxtGstNo)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.TxtPurity)
        Me.Controls.Add(Me.TxtCusCode)
        Me.Controls.Add(Me.CmdAdd)
        Me.Controls.Add(Me.CmdSave)
        Me.Controls.Add(Me.CmdDelete)
        Me.Controls.Add(Me.CmdView)
        Me.Controls.Add(Me.CmdClose)
        Me.Controls.Add(Me.MsfView)
        Me.Name = "FrmAcHeadMaster"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "LEDGER MASTER"
        CType(Me.MsfView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
End Class
