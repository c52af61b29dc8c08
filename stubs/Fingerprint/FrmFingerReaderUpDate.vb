' Plain stand-in for the fingerprint reader screen FrmFingerReaderUpDate (a MANTRA MFS100 device
' form that is missing from the sources; there is no reader here). It is compiled into OBVITO.
' frmSavNewSavings opens it to enrol a customer's finger (LblAction "Insert") and FrmSavClosing to
' verify one (LblAction "Verify"), after filling the labels and the customer text boxes. With no
' reader nothing can be captured or matched: the screen says so and closes, and it leaves
' MsgReturn alone, so a verification finds no matched finger.

Public Class FrmFingerReaderUpDate
    Inherits System.Windows.Forms.Form

    Friend WithEvents LblAction As System.Windows.Forms.Label
    Friend WithEvents LblBranch As System.Windows.Forms.Label
    Friend WithEvents LblName As System.Windows.Forms.Label
    Friend WithEvents LblReader As System.Windows.Forms.Label
    Friend WithEvents txtCode As System.Windows.Forms.TextBox
    Friend WithEvents TxtFlag As System.Windows.Forms.TextBox
    Friend WithEvents TxtOper_ID As System.Windows.Forms.TextBox
    Friend WithEvents CmdClose As System.Windows.Forms.Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.LblAction = New System.Windows.Forms.Label()
        Me.LblBranch = New System.Windows.Forms.Label()
        Me.LblName = New System.Windows.Forms.Label()
        Me.LblReader = New System.Windows.Forms.Label()
        Me.txtCode = New System.Windows.Forms.TextBox()
        Me.TxtFlag = New System.Windows.Forms.TextBox()
        Me.TxtOper_ID = New System.Windows.Forms.TextBox()
        Me.CmdClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LblAction
        '
        Me.LblAction.Location = New System.Drawing.Point(12, 9)
        Me.LblAction.Name = "LblAction"
        Me.LblAction.Size = New System.Drawing.Size(100, 20)
        '
        'LblBranch
        '
        Me.LblBranch.Location = New System.Drawing.Point(200, 9)
        Me.LblBranch.Name = "LblBranch"
        Me.LblBranch.Size = New System.Drawing.Size(60, 20)
        '
        'LblName
        '
        Me.LblName.Location = New System.Drawing.Point(12, 35)
        Me.LblName.Name = "LblName"
        Me.LblName.Size = New System.Drawing.Size(250, 40)
        '
        'LblReader
        '
        Me.LblReader.Location = New System.Drawing.Point(12, 80)
        Me.LblReader.Name = "LblReader"
        Me.LblReader.Size = New System.Drawing.Size(250, 20)
        Me.LblReader.Text = "No fingerprint reader is connected."
        '
        'txtCode
        '
        Me.txtCode.Location = New System.Drawing.Point(12, 105)
        Me.txtCode.Name = "txtCode"
        Me.txtCode.ReadOnly = True
        Me.txtCode.Size = New System.Drawing.Size(80, 20)
        '
        'TxtFlag
        '
        Me.TxtFlag.Location = New System.Drawing.Point(98, 105)
        Me.TxtFlag.Name = "TxtFlag"
        Me.TxtFlag.ReadOnly = True
        Me.TxtFlag.Size = New System.Drawing.Size(50, 20)
        '
        'TxtOper_ID
        '
        Me.TxtOper_ID.Location = New System.Drawing.Point(154, 105)
        Me.TxtOper_ID.Name = "TxtOper_ID"
        Me.TxtOper_ID.ReadOnly = True
        Me.TxtOper_ID.Size = New System.Drawing.Size(108, 20)
        '
        'CmdClose
        '
        Me.CmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdClose.Location = New System.Drawing.Point(187, 135)
        Me.CmdClose.Name = "CmdClose"
        Me.CmdClose.Size = New System.Drawing.Size(75, 23)
        Me.CmdClose.Text = "Close"
        '
        'FrmFingerReaderUpDate
        '
        Me.CancelButton = Me.CmdClose
        Me.ClientSize = New System.Drawing.Size(274, 170)
        Me.Controls.Add(Me.LblAction)
        Me.Controls.Add(Me.LblBranch)
        Me.Controls.Add(Me.LblName)
        Me.Controls.Add(Me.LblReader)
        Me.Controls.Add(Me.txtCode)
        Me.Controls.Add(Me.TxtFlag)
        Me.Controls.Add(Me.TxtOper_ID)
        Me.Controls.Add(Me.CmdClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "FrmFingerReaderUpDate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Finger Reader"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
