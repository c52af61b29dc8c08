<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RepBranchIssueReport
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents LblHead As System.Windows.Forms.Label
    Friend WithEvents LblSite As System.Windows.Forms.Label
    Friend WithEvents LblMeterial As System.Windows.Forms.Label
    Friend WithEvents LblVehicle As System.Windows.Forms.Label
    Friend WithEvents LblReportName As System.Windows.Forms.Label
    Friend WithEvents LblTrans As System.Windows.Forms.Label
    Friend WithEvents LblDate As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents CboPart As System.Windows.Forms.ComboBox
    Friend WithEvents CmdReport As System.Windows.Forms.Button
    Friend WithEvents CmdClose As System.Windows.Forms.Button
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LblHead = New System.Windows.Forms.Label
        Me.LblSite = New System.Windows.Forms.Label
        Me.LblMeterial = New System.Windows.Forms.Label
        Me.LblVehicle = New System.Windows.Forms.Label
        Me.LblReportName = New System.Windows.Forms.Label
        Me.LblTrans = New System.Windows.Forms.Label
        Me.LblDate = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.CboPart = New System.Windows.Forms.ComboBox
        Me.CmdReport = New System.Windows.Forms.Button
        Me.CmdClose = New System.Windows.Forms.Button
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.SuspendLayout()
        '
        'LblHead
        '
        Me.LblHead.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold)
        Me.LblHead.Location = New System.Drawing.Point(12, 6)
        Me.LblHead.Name = "LblHead"
        Me.LblHead.Size = New System.Drawing.Size(760, 24)
        Me.LblHead.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblSite
        '
        Me.LblSite.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular)
        Me.LblSite.Location = New System.Drawing.Point(12, 32)
        Me.LblSite.Name = "LblSite"
        Me.LblSite.Size = New System.Drawing.Size(760, 18)
        Me.LblSite.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblMeterial
        '
        Me.LblMeterial.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular)
        Me.LblMeterial.Location = New System.Drawing.Point(12, 52)
        Me.LblMeterial.Name = "LblMeterial"
        Me.LblMeterial.Size = New System.Drawing.Size(760, 18)
        Me.LblMeterial.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblVehicle
        '
        Me.LblVehicle.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular)
        Me.LblVehicle.Location = New System.Drawing.Point(12, 72)
        Me.LblVehicle.Name = "LblVehicle"
        Me.LblVehicle.Size = New System.Drawing.Size(760, 18)
        Me.LblVehicle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblReportName
        '
        Me.LblReportName.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LblReportName.Location = New System.Drawing.Point(12, 94)
        Me.LblReportName.Name = "LblReportName"
        Me.LblReportName.Size = New System.Drawing.Size(370, 20)
        Me.LblReportName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblTrans
        '
        Me.LblTrans.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LblTrans.Location = New System.Drawing.Point(392, 94)
        Me.LblTrans.Name = "LblTrans"
        Me.LblTrans.Size = New System.Drawing.Size(380, 20)
        Me.LblTrans.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblDate
        '
        Me.LblDate.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular)
        Me.LblDate.Location = New System.Drawing.Point(12, 116)
        Me.LblDate.Name = "LblDate"
        Me.LblDate.Size = New System.Drawing.Size(760, 18)
        Me.LblDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 530)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(370, 18)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 548)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(370, 18)
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 566)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(370, 18)
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 584)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(370, 18)
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 602)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(370, 18)
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(392, 530)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(370, 18)
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(392, 548)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(370, 18)
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(392, 566)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(370, 18)
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(392, 584)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(370, 18)
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(392, 602)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(370, 18)
        '
        'CboPart
        '
        Me.CboPart.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboPart.Location = New System.Drawing.Point(12, 138)
        Me.CboPart.Name = "CboPart"
        Me.CboPart.Size = New System.Drawing.Size(300, 21)
        '
        'CmdReport
        '
        Me.CmdReport.Location = New System.Drawing.Point(616, 136)
        Me.CmdReport.Name = "CmdReport"
        Me.CmdReport.Size = New System.Drawing.Size(75, 25)
        Me.CmdReport.Text = "&Report"
        '
        'CmdClose
        '
        Me.CmdClose.Location = New System.Drawing.Point(697, 136)
        Me.CmdClose.Name = "CmdClose"
        Me.CmdClose.Size = New System.Drawing.Size(75, 25)
        Me.CmdClose.Text = "&Close"
        '
        'Msf
        '
        Me.Msf.Location = New System.Drawing.Point(12, 166)
        Me.Msf.Name = "Msf"
        Me.Msf.Size = New System.Drawing.Size(760, 356)
        '
        'RepBranchIssueReport
        '
        Me.ClientSize = New System.Drawing.Size(784, 622)
        Me.Controls.Add(Me.LblHead)
        Me.Controls.Add(Me.LblSite)
        Me.Controls.Add(Me.LblMeterial)
        Me.Controls.Add(Me.LblVehicle)
        Me.Controls.Add(Me.LblReportName)
        Me.Controls.Add(Me.LblTrans)
        Me.Controls.Add(Me.LblDate)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.CboPart)
        Me.Controls.Add(Me.CmdReport)
        Me.Controls.Add(Me.CmdClose)
        Me.Controls.Add(Me.Msf)
        Me.Name = "RepBranchIssueReport"
        Me.Text = "Report"
        Me.ResumeLayout(False)

    End Sub
End Class
