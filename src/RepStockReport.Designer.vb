<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RepStockReport
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents LblHead As System.Windows.Forms.Label
    Friend WithEvents LblReportName As System.Windows.Forms.Label
    Friend WithEvents CmdReport As System.Windows.Forms.Button
    Friend WithEvents CmdClose As System.Windows.Forms.Button
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LblHead = New System.Windows.Forms.Label
        Me.LblReportName = New System.Windows.Forms.Label
        Me.CmdReport = New System.Windows.Forms.Button
        Me.CmdClose = New System.Windows.Forms.Button
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.SuspendLayout()
        '
        'LblHead
        '
        Me.LblHead.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold)
        Me.LblHead.Location = New System.Drawing.Point(12, 9)
        Me.LblHead.Name = "LblHead"
        Me.LblHead.Size = New System.Drawing.Size(760, 24)
        Me.LblHead.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblReportName
        '
        Me.LblReportName.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LblReportName.Location = New System.Drawing.Point(12, 36)
        Me.LblReportName.Name = "LblReportName"
        Me.LblReportName.Size = New System.Drawing.Size(760, 20)
        Me.LblReportName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CmdReport
        '
        Me.CmdReport.Location = New System.Drawing.Point(616, 530)
        Me.CmdReport.Name = "CmdReport"
        Me.CmdReport.Size = New System.Drawing.Size(75, 25)
        Me.CmdReport.Text = "&Report"
        '
        'CmdClose
        '
        Me.CmdClose.Location = New System.Drawing.Point(697, 530)
        Me.CmdClose.Name = "CmdClose"
        Me.CmdClose.Size = New System.Drawing.Size(75, 25)
        Me.CmdClose.Text = "&Close"
        '
        'Msf
        '
        Me.Msf.Location = New System.Drawing.Point(12, 62)
        Me.Msf.Name = "Msf"
        Me.Msf.Size = New System.Drawing.Size(760, 460)
        '
        'RepStockReport
        '
        Me.ClientSize = New System.Drawing.Size(784, 562)
        Me.Controls.Add(Me.LblHead)
        Me.Controls.Add(Me.LblReportName)
        Me.Controls.Add(Me.Msf)
        Me.Controls.Add(Me.CmdReport)
        Me.Controls.Add(Me.CmdClose)
        Me.Name = "RepStockReport"
        Me.Text = "Stock Report"
        Me.ResumeLayout(False)

    End Sub
End Class
