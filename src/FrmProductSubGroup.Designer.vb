<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmProductSubGroup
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

    Friend WithEvents RadioNew As System.Windows.Forms.RadioButton
    Friend WithEvents RadioModify As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CboProductGroup As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtProduct As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtShName As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CboCategory As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CboPCounter As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtPurity As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtTagPre As System.Windows.Forms.TextBox
    Friend WithEvents TxtProCode As System.Windows.Forms.TextBox
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxtProductSubGroupV As System.Windows.Forms.TextBox
    Friend WithEvents MsfView As C1.Win.C1FlexGrid.C1FlexGrid

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.RadioNew = New System.Windows.Forms.RadioButton()
        Me.RadioModify = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CboProductGroup = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtProduct = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtShName = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CboCategory = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CboPCounter = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtPurity = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtTagPre = New System.Windows.Forms.TextBox()
        Me.TxtProCode = New System.Windows.Forms.TextBox()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtProductSubGroupV = New System.Windows.Forms.TextBox()
        Me.MsfView = New C1.Win.C1FlexGrid.C1FlexGrid()
        CType(Me.MsfView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RadioNew
        '
        Me.RadioNew.Location = New System.Drawing.Point(10, 10)
        Me.RadioNew.Name = "RadioNew"
        Me.RadioNew.Size = New System.Drawing.Size(105, 24)
        Me.RadioNew.TabIndex = 0
        Me.RadioNew.Text = "&NEW"
        '
        'RadioModify
        '
        Me.RadioModify.Location = New System.Drawing.Point(120, 10)
        Me.RadioModify.Name = "RadioModify"
        Me.RadioModify.Size = New System.Drawing.Size(105, 24)
        Me.RadioModify.TabIndex = 1
        Me.RadioModify.Text = "&MODIFY"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 43)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 20)
        Me.Label1.Text = "PRODUCT GROUP"
        '
        'CboProductGroup
        '
        Me.CboProductGroup.Location = New System.Drawing.Point(135, 40)
        Me.CboProductGroup.Name = "CboProductGroup"
        Me.CboProductGroup.Size = New System.Drawing.Size(220, 24)
        Me.CboProductGroup.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(10, 73)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 20)
        Me.Label2.Text = "PRODUCT"
        '
        'TxtProduct
        '
        Me.TxtProduct.Location = New System.Drawing.Point(135, 70)
        Me.TxtProduct.Name = "TxtProduct"
        Me.TxtProduct.Size = New System.Drawing.Size(220, 24)
        Me.TxtProduct.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(10, 103)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 20)
        Me.Label3.Text = "SHORT NAME"
        '
        'TxtShName
        '
        Me.TxtShName.Location = New System.Drawing.Point(135, 100)
        Me.TxtShName.Name = "TxtShName"
        Me.TxtShName.Size = New System.Drawing.Size(220, 24)
        Me.TxtShName.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(10, 133)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(120, 20)
        Me.Label4.Text = "CATEGORY"
        '
        'CboCategory
        '
        Me.CboCategory.Location = New System.Drawing.Point(135, 130)
        Me.CboCategory.Name = "CboCategory"
        Me.CboCategory.Size = New System.Drawing.Size(220, 24)
        Me.CboCategory.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(10, 163)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(120, 20)
        Me.Label5.Text = "COUNTER"
        '
        'CboPCounter
        '
        Me.CboPCounter.Location = New System.Drawing.Point(135, 160)
        Me.CboPCounter.Name = "CboPCounter"
        Me.CboPCounter.Size = New System.Drawing.Size(220, 24)
        Me.CboPCounter.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(10, 193)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(120, 20)
        Me.Label6.Text = "PURITY"
        '
        'TxtPurity
        '
        Me.TxtPurity.Location = New System.Drawing.Point(135, 190)
        Me.TxtPurity.Name = "TxtPurity"
        Me.TxtPurity.Size = New System.Drawing.Size(220, 24)
        Me.TxtPurity.TabIndex = 7
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(10, 223)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(120, 20)
        Me.Label7.Text = "TAG PREFIX"
        '
        'TxtTagPre
        '
        Me.TxtTagPre.Location = New System.Drawing.Point(135, 220)
        Me.TxtTagPre.Name = "TxtTagPre"
        Me.TxtTagPre.Size = New System.Drawing.Size(220, 24)
        Me.TxtTagPre.TabIndex = 8
        '
        'TxtProCode
        '
        Me.TxtProCode.Location = New System.Drawing.Point(135, 250)
        Me.TxtProCode.Name = "TxtProCode"
        Me.TxtProCode.Size = New System.Drawing.Size(220, 24)
        Me.TxtProCode.TabIndex = 9
        Me.TxtProCode.Visible = False
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(10, 285)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(84, 30)
        Me.cmdSave.TabIndex = 10
        Me.cmdSave.Text = "&Save"
        '
        'cmdDelete
        '
        Me.cmdDelete.Location = New System.Drawing.Point(98, 285)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(84, 30)
        Me.cmdDelete.TabIndex = 11
        Me.cmdDelete.Text = "&Delete"
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(186, 285)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(84, 30)
        Me.cmdClose.TabIndex = 12
        Me.cmdClose.Text = "&Close"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(370, 13)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 20)
        Me.Label8.Text = "GROUP"
        '
        'TxtProductSubGroupV
        '
        Me.TxtProductSubGroupV.Location = New System.Drawing.Point(475, 10)
        Me.TxtProductSubGroupV.Name = "TxtProductSubGroupV"
        Me.TxtProductSubGroupV.Size = New System.Drawing.Size(200, 24)
        Me.TxtProductSubGroupV.TabIndex = 13
        '
        'MsfView
        '
        Me.MsfView.ColumnInfo = "2,0,0,0,0,100,Columns:"
        Me.MsfView.Location = New System.Drawing.Point(370, 40)
        Me.MsfView.Name = "MsfView"
        Me.MsfView.Rows.Count = 1
        Me.MsfView.Size = New System.Drawing.Size(450, 281)
        Me.MsfView.TabIndex = 14
        '
        'FrmProductSubGroup
        '
        Me.ClientSize = New System.Drawing.Size(830, 331)
        Me.Controls.Add(Me.RadioNew)
        Me.Controls.Add(Me.RadioModify)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CboProductGroup)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxtProduct)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TxtShName)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.CboCategory)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.CboPCounter)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TxtPurity)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TxtTagPre)
        Me.Controls.Add(Me.TxtProCode)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TxtProductSubGroupV)
        Me.Controls.Add(Me.MsfView)
        Me.Name = "FrmProductSubGroup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PRODUCT MASTER"
        CType(Me.MsfView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
End Class
