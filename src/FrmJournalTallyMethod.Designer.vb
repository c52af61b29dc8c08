<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmJournalTallyMethod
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

    Friend WithEvents LblHead As System.Windows.Forms.Label
    Friend WithEvents DataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents LblTotal As System.Windows.Forms.Label
    Friend WithEvents CmdExit As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LblHead = New System.Windows.Forms.Label()
        Me.DataGrid = New System.Windows.Forms.DataGridView()
        Me.LblTotal = New System.Windows.Forms.Label()
        Me.CmdExit = New System.Windows.Forms.Button()
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LblHead
        '
        Me.LblHead.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblHead.ForeColor = System.Drawing.Color.Blue
        Me.LblHead.Location = New System.Drawing.Point(6, 9)
        Me.LblHead.Name = "LblHead"
        Me.LblHead.Size = New System.Drawing.Size(1000, 30)
        Me.LblHead.TabIndex = 0
        Me.LblHead.Text = "JOURNAL ENTRY"
        Me.LblHead.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DataGrid
        '
        Me.DataGrid.AllowUserToAddRows = False
        Me.DataGrid.AllowUserToDeleteRows = False
        Me.DataGrid.ReadOnly = True
        Me.DataGrid.Location = New System.Drawing.Point(6, 93)
        Me.DataGrid.Name = "DataGrid"
        Me.DataGrid.Size = New System.Drawing.Size(1000, 550)
        Me.DataGrid.TabIndex = 1
        '
        'LblTotal
        '
        Me.LblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTotal.ForeColor = System.Drawing.Color.Maroon
        Me.LblTotal.Location = New System.Drawing.Point(6, 50)
        Me.LblTotal.Name = "LblTotal"
        Me.LblTotal.Size = New System.Drawing.Size(800, 30)
        Me.LblTotal.TabIndex = 2
        '
        'CmdExit
        '
        Me.CmdExit.Location = New System.Drawing.Point(906, 50)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(100, 30)
        Me.CmdExit.TabIndex = 3
        Me.CmdExit.Text = "E&XIT"
        '
        'FrmJournalTallyMethod
        '
        Me.ClientSize = New System.Drawing.Size(1015, 650)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.LblTotal)
        Me.Controls.Add(Me.DataGrid)
        Me.Controls.Add(Me.LblHead)
        Me.KeyPreview = True
        Me.Name = "FrmJournalTallyMethod"
        Me.Text = "JOURNAL ENTRY"
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
End Class
