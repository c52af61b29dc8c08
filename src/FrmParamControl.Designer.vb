<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmParamControl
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
    Friend WithEvents CboParamCode As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtParamText As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtParamLong As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtParamDouble As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtParamDate As System.Windows.Forms.TextBox
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents CmdClose As System.Windows.Forms.Button
    Friend WithEvents MsfView As C1.Win.C1FlexGrid.C1FlexGrid

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CboParamCode = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtParamText = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtParamLong = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtParamDouble = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtParamDate = New System.Windows.Forms.TextBox()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.CmdDelete = New System.Windows.Forms.Button()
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
        Me.Label1.Text = "PARAMETER"
        '
        'CboParamCode
        '
        Me.CboParamCode.Location = New System.Drawing.Point(135, 10)
        Me.CboParamCode.Name = "CboParamCode"
        Me.CboParamCode.Size = New System.Drawing.Size(220, 24)
        Me.CboParamCode.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(10, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 20)
        Me.Label2.Text = "TEXT"
        '
        'TxtParamText
        '
        Me.TxtParamText.Location = New System.Drawing.Point(135, 40)
        Me.TxtParamText.Name = "TxtParamText"
        Me.TxtParamText.Size = New System.Drawing.Size(220, 24)
        Me.TxtParamText.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(10, 73)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 20)
        Me.Label3.Text = "NUMBER"
        '
        'TxtParamLong
        '
        Me.TxtParamLong.Location = New System.Drawing.Point(135, 70)
        Me.TxtParamLong.Name = "TxtParamLong"
        Me.TxtParamLong.Size = New System.Drawing.Size(220, 24)
        Me.TxtParamLong.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(10, 103)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(120, 20)
        Me.Label4.Text = "DECIMAL"
        '
        'TxtParamDouble
        '
        Me.TxtParamDouble.Location = New System.Drawing.Point(135, 100)
        Me.TxtParamDouble.Name = "TxtParamDouble"
        Me.TxtParamDouble.Size = New System.Drawing.Size(220, 24)
        Me.TxtParamDouble.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(10, 133)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(120, 20)
        Me.Label5.Text = "DATE"
        '
        'TxtParamDate
        '
        Me.TxtParamDate.Location = New System.Drawing.Point(135, 130)
        Me.TxtParamDate.Name = "TxtParamDate"
        Me.TxtParamDate.Size = New System.Drawing.Size(220, 24)
        Me.TxtParamDate.TabIndex = 4
        '
        'CmdSave
        '
        Me.CmdSave.Location = New System.Drawing.Point(10, 165)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(84, 30)
        Me.CmdSave.TabIndex = 5
        Me.CmdSave.Text = "&Save"
        '
        'CmdDelete
        '
        Me.CmdDelete.Location = New System.Drawing.Point(98, 165)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(84, 30)
        Me.CmdDelete.TabIndex = 6
        Me.CmdDelete.Text = "&Delete"
        '
        'CmdClose
        '
        Me.CmdClose.Location = New System.Drawing.Point(186, 165)
        Me.CmdClose.Name = "CmdClose"
        Me.CmdClose.Size = New System.Drawing.Size(84, 30)
        Me.CmdClose.TabIndex = 7
        Me.CmdClose.Text = "&Close"
        '
        'MsfView
        '
        Me.MsfView.ColumnInfo = "2,0,0,0,0,100,Columns:"
        Me.MsfView.Location = New System.Drawing.Point(370, 10)
        Me.MsfView.Name = "MsfView"
        Me.MsfView.Rows.Count = 1
        Me.MsfView.Size = New System.Drawing.Size(560, 250)
        Me.MsfView.TabIndex = 8
        '
        'FrmParamControl
        '
        Me.ClientSize = New System.Drawing.Size(940, 270)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CboParamCode)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxtParamText)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TxtParamLong)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TxtParamDouble)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TxtParamDate)
        Me.Controls.Add(Me.CmdSave)
        Me.Controls.Add(Me.CmdDelete)
        Me.Controls.Add(Me.CmdClose)
        Me.Controls.Add(Me.MsfView)
        Me.Name = "FrmParamControl"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SETTINGS"
        CType(Me.MsfView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
End Class
