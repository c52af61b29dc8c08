<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RepStockReport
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LblHead = New System.Windows.Forms.Label()
        Me.LblReportName = New System.Windows.Forms.Label()
        Me.CmdReport = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LblHead
        '
        Me.LblHead.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblHead.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold)
        Me.LblHead.ForeColor = System.Drawing.Color.Maroon
        Me.LblHead.Name = "LblHead"
        Me.LblHead.Size = New System.Drawing.Size(800, 28)
        Me.LblHead.TabIndex = 0
        Me.LblHead.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblReportName
        '
        Me.LblReportName.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblReportName.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.LblReportName.ForeColor = System.Drawing.Color.Blue
        Me.LblReportName.Name = "LblReportName"
        Me.LblReportName.Size = New System.Drawing.Size(800, 24)
        Me.LblReportName.TabIndex = 1
        Me.LblReportName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CmdReport
        '
        Me.CmdReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdReport.Location = New System.Drawing.Point(610, 462)
        Me.CmdReport.Name = "CmdReport"
        Me.CmdReport.Size = New System.Drawing.Size(85, 30)
        Me.CmdReport.TabIndex = 3
        Me.CmdReport.Text = "&Report"
        Me.CmdReport.UseVisualStyleBackColor = True
        '
        'CmdExit
        '
        Me.CmdExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdExit.Location = New System.Drawing.Point(703, 462)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(85, 30)
        Me.CmdExit.TabIndex = 4
        Me.CmdExit.Text = "E&xit"
        Me.CmdExit.UseVisualStyleBackColor = True
        '
        'Msf
        '
        Me.Msf.AllowEditing = False
        Me.Msf.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Msf.Location = New System.Drawing.Point(8, 58)
        Me.Msf.Name = "Msf"
        Me.Msf.Size = New System.Drawing.Size(784, 396)
        Me.Msf.TabIndex = 2
        '
        'RepStockReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.Add(Me.Msf)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.CmdReport)
        Me.Controls.Add(Me.LblReportName)
        Me.Controls.Add(Me.LblHead)
        Me.KeyPreview = True
        Me.Name = "RepStockReport"
        Me.Text = "Stock Report"
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LblHead As System.Windows.Forms.Label
    Friend WithEvents LblReportName As System.Windows.Forms.Label
    Friend WithEvents CmdReport As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
End Class
