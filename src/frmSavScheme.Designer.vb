<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSavScheme
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtSchemeCode = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtSchemeName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtYearControl = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtNoIns = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtInsAmount = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtFirstInsAmount = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtMaturityDays = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtInterest = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.CboWeightCash = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.CboMetal = New System.Windows.Forms.ComboBox()
        Me.ChkActive = New System.Windows.Forms.CheckBox()
        Me.ChkNewSavAllow = New System.Windows.Forms.CheckBox()
        Me.ChkFixedScheme = New System.Windows.Forms.CheckBox()
        Me.ChkSeperateNo = New System.Windows.Forms.CheckBox()
        Me.ChkDrawScheme = New System.Windows.Forms.CheckBox()
        Me.CmdAdd = New System.Windows.Forms.Button()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.CmdDelete = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.SuspendLayout()
        Me.Label1.Name = "Label1"
        Me.Label1.Location = New System.Drawing.Point(10, 13)
        Me.Label1.Size = New System.Drawing.Size(80, 20)
        Me.Label1.Text = "Code"
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.TxtSchemeCode.Name = "TxtSchemeCode"
        Me.TxtSchemeCode.Location = New System.Drawing.Point(90, 10)
        Me.TxtSchemeCode.Size = New System.Drawing.Size(70, 21)
        Me.TxtSchemeCode.TabIndex = 0
        Me.Label2.Name = "Label2"
        Me.Label2.Location = New System.Drawing.Point(170, 13)
        Me.Label2.Size = New System.Drawing.Size(80, 20)
        Me.Label2.Text = "Scheme Name"
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.TxtSchemeName.Name = "TxtSchemeName"
        Me.TxtSchemeName.Location = New System.Drawing.Point(250, 10)
        Me.TxtSchemeName.Size = New System.Drawing.Size(250, 21)
        Me.TxtSchemeName.TabIndex = 1
        Me.Label3.Name = "Label3"
        Me.Label3.Location = New System.Drawing.Point(510, 13)
        Me.Label3.Size = New System.Drawing.Size(80, 20)
        Me.Label3.Text = "Year Group"
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.TxtYearControl.Name = "TxtYearControl"
        Me.TxtYearControl.Location = New System.Drawing.Point(590, 10)
        Me.TxtYearControl.Size = New System.Drawing.Size(80, 21)
        Me.TxtYearControl.TabIndex = 2
        Me.Label4.Name = "Label4"
        Me.Label4.Location = New System.Drawing.Point(10, 43)
        Me.Label4.Size = New System.Drawing.Size(80, 20)
        Me.Label4.Text = "No.Ins"
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.TxtNoIns.Name = "TxtNoIns"
        Me.TxtNoIns.Location = New System.Drawing.Point(90, 40)
        Me.TxtNoIns.Size = New System.Drawing.Size(70, 21)
        Me.TxtNoIns.TabIndex = 3
        Me.Label5.Name = "Label5"
        Me.Label5.Location = New System.Drawing.Point(170, 43)
        Me.Label5.Size = New System.Drawing.Size(80, 20)
        Me.Label5.Text = "Ins.Amount"
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.TxtInsAmount.Name = "TxtInsAmount"
        Me.TxtInsAmount.Location = New System.Drawing.Point(250, 40)
        Me.TxtInsAmount.Size = New System.Drawing.Size(100, 21)
        Me.TxtInsAmount.TabIndex = 4
        Me.Label6.Name = "Label6"
        Me.Label6.Location = New System.Drawing.Point(360, 43)
        Me.Label6.Size = New System.Drawing.Size(90, 20)
        Me.Label6.Text = "First Ins.Amt"
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.TxtFirstInsAmount.Name = "TxtFirstInsAmount"
        Me.TxtFirstInsAmount.Location = New System.Drawing.Point(450, 40)
        Me.TxtFirstInsAmount.Size = New System.Drawing.Size(100, 21)
        Me.TxtFirstInsAmount.TabIndex = 5
        Me.Label7.Name = "Label7"
        Me.Label7.Location = New System.Drawing.Point(560, 43)
        Me.Label7.Size = New System.Drawing.Size(90, 20)
        Me.Label7.Text = "Maturity Days"
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.TxtMaturityDays.Name = "TxtMaturityDays"
        Me.TxtMaturityDays.Location = New System.Drawing.Point(650, 40)
        Me.TxtMaturityDays.Size = New System.Drawing.Size(70, 21)
        Me.TxtMaturityDays.TabIndex = 6
        Me.Label8.Name = "Label8"
        Me.Label8.Location = New System.Drawing.Point(10, 73)
        Me.Label8.Size = New System.Drawing.Size(80, 20)
        Me.Label8.Text = "Interest %"
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.TxtInterest.Name = "TxtInterest"
        Me.TxtInterest.Location = New System.Drawing.Point(90, 70)
        Me.TxtInterest.Size = New System.Drawing.Size(70, 21)
        Me.TxtInterest.TabIndex = 7
        Me.Label9.Name = "Label9"
        Me.Label9.Location = New System.Drawing.Point(170, 73)
        Me.Label9.Size = New System.Drawing.Size(80, 20)
        Me.Label9.Text = "Cash/Weight"
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.CboWeightCash.Name = "CboWeightCash"
        Me.CboWeightCash.Location = New System.Drawing.Point(250, 70)
        Me.CboWeightCash.Size = New System.Drawing.Size(100, 21)
        Me.CboWeightCash.TabIndex = 8
        Me.Label10.Name = "Label10"
        Me.Label10.Location = New System.Drawing.Point(360, 73)
        Me.Label10.Size = New System.Drawing.Size(90, 20)
        Me.Label10.Text = "Metal"
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.CboMetal.Name = "CboMetal"
        Me.CboMetal.Location = New System.Drawing.Point(450, 70)
        Me.CboMetal.Size = New System.Drawing.Size(100, 21)
        Me.CboMetal.TabIndex = 9
        Me.ChkActive.Name = "ChkActive"
        Me.ChkActive.Location = New System.Drawing.Point(10, 100)
        Me.ChkActive.Size = New System.Drawing.Size(80, 21)
        Me.ChkActive.Text = "Active"
        Me.ChkActive.TabIndex = 10
        Me.ChkActive.ForeColor = System.Drawing.Color.Blue
        Me.ChkNewSavAllow.Name = "ChkNewSavAllow"
        Me.ChkNewSavAllow.Location = New System.Drawing.Point(90, 100)
        Me.ChkNewSavAllow.Size = New System.Drawing.Size(130, 21)
        Me.ChkNewSavAllow.Text = "New Savings Allow"
        Me.ChkNewSavAllow.TabIndex = 11
        Me.ChkNewSavAllow.ForeColor = System.Drawing.Color.Blue
        Me.ChkFixedScheme.Name = "ChkFixedScheme"
        Me.ChkFixedScheme.Location = New System.Drawing.Point(230, 100)
        Me.ChkFixedScheme.Size = New System.Drawing.Size(110, 21)
        Me.ChkFixedScheme.Text = "Fixed Scheme"
        Me.ChkFixedScheme.TabIndex = 12
        Me.ChkFixedScheme.ForeColor = System.Drawing.Color.Blue
        Me.ChkSeperateNo.Name = "ChkSeperateNo"
        Me.ChkSeperateNo.Location = New System.Drawing.Point(350, 100)
        Me.ChkSeperateNo.Size = New System.Drawing.Size(120, 21)
        Me.ChkSeperateNo.Text = "Separate Number"
        Me.ChkSeperateNo.TabIndex = 13
        Me.ChkSeperateNo.ForeColor = System.Drawing.Color.Blue
        Me.ChkDrawScheme.Name = "ChkDrawScheme"
        Me.ChkDrawScheme.Location = New System.Drawing.Point(480, 100)
        Me.ChkDrawScheme.Size = New System.Drawing.Size(110, 21)
        Me.ChkDrawScheme.Text = "Draw Scheme"
        Me.ChkDrawScheme.TabIndex = 14
        Me.ChkDrawScheme.ForeColor = System.Drawing.Color.Blue
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Location = New System.Drawing.Point(10, 130)
        Me.CmdAdd.Size = New System.Drawing.Size(75, 26)
        Me.CmdAdd.Text = "&Add"
        Me.CmdAdd.TabIndex = 15
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Location = New System.Drawing.Point(90, 130)
        Me.CmdSave.Size = New System.Drawing.Size(75, 26)
        Me.CmdSave.Text = "&Save"
        Me.CmdSave.TabIndex = 16
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Location = New System.Drawing.Point(170, 130)
        Me.CmdDelete.Size = New System.Drawing.Size(75, 26)
        Me.CmdDelete.Text = "&Delete"
        Me.CmdDelete.TabIndex = 17
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Location = New System.Drawing.Point(250, 130)
        Me.CmdExit.Size = New System.Drawing.Size(75, 26)
        Me.CmdExit.Text = "E&xit"
        Me.CmdExit.TabIndex = 18
        Me.Msf.Name = "Msf"
        Me.Msf.Location = New System.Drawing.Point(10, 165)
        Me.Msf.Size = New System.Drawing.Size(780, 345)
        Me.Msf.TabIndex = 19
        Me.Msf.AllowEditing = False
        Me.Msf.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.ClientSize = New System.Drawing.Size(800, 520)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.TxtSchemeCode, Me.Label2, Me.TxtSchemeName, Me.Label3, Me.TxtYearControl, Me.Label4, Me.TxtNoIns, Me.Label5, Me.TxtInsAmount, Me.Label6, Me.TxtFirstInsAmount, Me.Label7, Me.TxtMaturityDays, Me.Label8, Me.TxtInterest, Me.Label9, Me.CboWeightCash, Me.Label10, Me.CboMetal, Me.ChkActive, Me.ChkNewSavAllow, Me.ChkFixedScheme, Me.ChkSeperateNo, Me.ChkDrawScheme, Me.CmdAdd, Me.CmdSave, Me.CmdDelete, Me.CmdExit, Me.Msf})
        Me.KeyPreview = True
        Me.Name = "frmSavScheme"
        Me.Text = "SCHEME"
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtSchemeCode As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtSchemeName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtYearControl As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtNoIns As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtInsAmount As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtFirstInsAmount As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtMaturityDays As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxtInterest As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents CboWeightCash As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents CboMetal As System.Windows.Forms.ComboBox
    Friend WithEvents ChkActive As System.Windows.Forms.CheckBox
    Friend WithEvents ChkNewSavAllow As System.Windows.Forms.CheckBox
    Friend WithEvents ChkFixedScheme As System.Windows.Forms.CheckBox
    Friend WithEvents ChkSeperateNo As System.Windows.Forms.CheckBox
    Friend WithEvents ChkDrawScheme As System.Windows.Forms.CheckBox
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
End Class
