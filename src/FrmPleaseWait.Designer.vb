<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPleaseWait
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
        Me.imgFish = New System.Windows.Forms.PictureBox()
        Me.LblProcess = New System.Windows.Forms.Label()
        CType(Me.imgFish, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'imgFish
        '
        Me.imgFish.Location = New System.Drawing.Point(12, 12)
        Me.imgFish.Name = "imgFish"
        Me.imgFish.Size = New System.Drawing.Size(64, 64)
        Me.imgFish.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgFish.TabIndex = 0
        Me.imgFish.TabStop = False
        '
        'LblProcess
        '
        Me.LblProcess.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.LblProcess.ForeColor = System.Drawing.Color.Blue
        Me.LblProcess.Location = New System.Drawing.Point(88, 30)
        Me.LblProcess.Name = "LblProcess"
        Me.LblProcess.Size = New System.Drawing.Size(300, 28)
        Me.LblProcess.TabIndex = 1
        Me.LblProcess.Text = "Please Wait..."
        Me.LblProcess.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FrmPleaseWait
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(400, 88)
        Me.ControlBox = False
        Me.Controls.Add(Me.LblProcess)
        Me.Controls.Add(Me.imgFish)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FrmPleaseWait"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Please Wait"
        Me.TopMost = True
        CType(Me.imgFish, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents imgFish As System.Windows.Forms.PictureBox
    Friend WithEvents LblProcess As System.Windows.Forms.Label
End Class
