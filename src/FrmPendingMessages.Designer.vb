<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPendingMessages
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
        Me.LstMessages = New System.Windows.Forms.ListView
        Me.SuspendLayout()
        '
        'LstMessages
        '
        Me.LstMessages.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LstMessages.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LstMessages.FullRowSelect = True
        Me.LstMessages.GridLines = True
        Me.LstMessages.Location = New System.Drawing.Point(0, 0)
        Me.LstMessages.Name = "LstMessages"
        Me.LstMessages.Size = New System.Drawing.Size(784, 361)
        Me.LstMessages.TabIndex = 0
        Me.LstMessages.UseCompatibleStateImageBehavior = False
        Me.LstMessages.View = System.Windows.Forms.View.Details
        '
        'FrmPendingMessages
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 361)
        Me.Controls.Add(Me.LstMessages)
        Me.KeyPreview = True
        Me.Name = "FrmPendingMessages"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PENDING MESSAGES"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LstMessages As System.Windows.Forms.ListView
End Class
