' Sets up the savings-transaction form and unlocks it when an operator enters a valid password.
' Load fills the receipt-type combo and the list columns, reads flags and the timer interval from
' parameter lookups, then clicks Add to start a new entry. Activated runs each time the form is
' focused: it reapplies size and the extra staff controls for certain company codes, and minimizes
' the other open forms. The password box collects keys in the buffer b. Enter looks that text up
' in the operator table, sets the user labels and date-picker rights, then hands the key to
' CboCashCounter's handler.
Partial Public Class frmSavTransaction
    Inherits System.Windows.Forms.Form

    Dim cuspurity As Double = 0.0

    ' Not made here: only the hand-held machine's .mdb import and export use them, and Mono's
    ' OleDb cannot make a connection or a command builder (it throws, and so does the finalizer).
    Public Con As OleDb.OleDbConnection
    Public Ada1 As New OleDb.OleDbDataAdapter
    Public cmd1 As OleDb.OleDbCommandBuilder
    Public Dt1 As New DataTable

    ''' <summary>
    ''' Runs on every activation, so size, KeyPreview and the extra controls are set again each time
    ''' the form comes forward.
    ''' </summary>
    Private Sub frmSavTransaction_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        Me.Width = 1020
        Me.Height = 650
        Me.KeyPreview = True 'for function key press
        '--------------------------------------------
        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRAX" Or UCase(Trim(compcode)) = "SRRAY" Then
            Label40.Visible = True
            CboStaff.Visible = True
            CboRecdType.Visible = True
        End If
        '--------------------------------------------
        Me.WindowState = FormWindowState.Normal
        ' Called last, after the window state is reset to Normal, so only the other forms are
        ' minimized.
        VisibleSep()
    End Sub

    ''' <summary>
    ''' Any company code in the first list shows the staff and receipt-type controls. Those same
    ''' controls are also shown on activation.
    ''' </summary>
    Private Sub frmSavTransaction_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Me.Width = 1026
        Me.Height = 650
        Me.KeyPreview = True 'for function key press
        lblUserName.Text = frmSKSUNMAIN.LBLUSERNAME.Text
        lblUserCode.Text = frmSKSUNMAIN.lblusercode.Text
        '--------------------------------------------
        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRAX" Or UCase(Trim(compcode)) = "SRRAY" Then
            Label40.Visible = True
            CboStaff.Visible = True
            CboRecdType.Visible = True
        End If
        '--------------------------------------------
        With CboRecdType
            .Items.Clear()
            .Items.Add("")
            ' The DIRECT, HOUSE, NEFT and OTHER items are added only for company codes outside
            ' this list. For listed codes the combo holds just the blank entry.
            If Not (UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12") Then
                .Items.Add("DIRECT")
                .Items.Add("HOUSE")
                .Items.Add("NEFT")
                .Items.Add("OTHER")
            End If
            ' Selects the blank first item, so no receipt type is chosen by default.
            .Text = .Items(0)
        End With

        With TxtNodeNo
            .Text = Trim(Node_ID)
        End With

        With TxtPortNo
            .Text = Trim(SMSPortNo)
        End With

        StrToolTip.SetToolTip(CboCashCounter, "Cash Counter Name")
        StrToolTip.SetToolTip(CmdAdd, "New Entry")
        StrToolTip.SetToolTip(CmdSave, "Entry Save")
        StrToolTip.SetToolTip(CmdEdit, "Entry Edit")
        StrToolTip.SetToolTip(CmdDelete, "Entry Delete")
        StrToolTip.SetToolTip(CmdView, "Entry View")
        StrToolTip.SetToolTip(CmdExit, "Exit The Window")
        StrToolTip.SetToolTip(DtpRecDate, "SK2")
        StrToolTip.SetToolTip(TxtGRate, "Press F1 --> Fill Gold Rate")
        StrToolTip.SetToolTip(TxtSRate, "Press F1 --> Fill Silver Rate")
        StrToolTip.SetToolTip(CboSavNo, "Press Esc --> Save")

        With LstView
            .Items.Clear()
            .Clear()
            .Columns.Add("Nos", 40, HorizontalAlignment.Right)
            .Columns.Add("Sav_No", 110, HorizontalAlignment.Left)
            .Columns.Add("Amount", 75, HorizontalAlignment.Right)
            .Columns.Add("Weight", 75, HorizontalAlignment.Right)
            .Columns.Add("InsNo", 75, HorizontalAlignment.Right)
            .Columns.Add("Remarks", 155, HorizontalAlignment.Left)
            .Columns.Add("SchemeCode", 35, HorizontalAlignment.Right)
            .Columns.Add("Rate", 75, HorizontalAlignment.Right)
            .Columns.Add("Counter", 75, HorizontalAlignment.Right)
            .Columns.Add("Branch", 100, HorizontalAlignment.Left)
            .Columns.Add("PayType", 65, HorizontalAlignment.Left)
            .Columns.Add("ChDDDate", 65, HorizontalAlignment.Right)
            .Columns.Add("ChDDNo", 65, HorizontalAlignment.Right)
            .Columns.Add("AcctCode", 0, HorizontalAlignment.Right)
            .Columns.Add("Contra", 0, HorizontalAlignment.Right)
            .Columns.Add("TCuscode", 0, HorizontalAlignment.Right)
            .Columns.Add("MobileNo", 65, HorizontalAlignment.Right)
            .Columns.Add("CustomerName", 200, HorizontalAlignment.Left)
            .Columns.Add("BankCharges", 75, HorizontalAlignment.Left)
            .Columns.Add("CreditCardAcCode", 0, HorizontalAlignment.Right)
            .Columns.Add("RecNo", 65, HorizontalAlignment.Right)
            .Columns.Add("MachineDetails", 200, HorizontalAlignment.Left)
            .Columns.Add("AgentCode", 65, HorizontalAlignment.Right)
            .Columns.Add("RecDate", 65, HorizontalAlignment.Right)
            .Columns.Add("EmailID", 65, HorizontalAlignment.Right)

        End With
        SchemeSelect = False
        ' Each switch is on only when the parameter text is exactly "Y". Any other value leaves it
        ' False.
        If SKPARAMCONTROL("SCHEMESELECT", "PARAMTEXT") = "Y" Then SchemeSelect = True

        ManualReceiptNo = False
        If SKPARAMCONTROL("MANUALRECEIPTNO", "PARAMTEXT") = "Y" Then ManualReceiptNo = True

        ' The GST account codes and percentage are reset to zero on every load.
        SavCGSTPayCode = 0
        SavCGSTRecCode = 0
        SavGSTPercentage = 0
        SavSGSTPayCode = 0
        SavSGSTRecCode = 0
        SavIGSTPayCode = 0
        SavIGSTRecCode = 0

        With LstAdd
            .Items.Clear()
        End With

        With LstView
            .Items.Clear()
        End With

        Dim TopLeft As String
        Dim st As String
        ' The text before the first comma goes to TxtTop. For "12,5" TxtTop gets "12"; with no
        ' comma it gets the whole trimmed text.
        TopLeft = SKPARAMCONTROL("SAVINGSTRANPASSBOOKTOPLEFT", "PARAMTEXT") ' saving transaction passbook rowno
        If Trim(TopLeft) <> "" Then
            If InStr(Trim(TopLeft), ",", CompareMethod.Text) > 0 Then
                TxtTop.Text = Mid(Trim(TopLeft), 1, InStr(Trim(TopLeft), ",", CompareMethod.Text) - 1)
            Else
                TxtTop.Text = Trim(TopLeft)
            End If
            ' When there is no comma, InStr returns 0, so Mid starts at 1 and keeps the whole
            ' text.
            TopLeft = Mid(Trim(TopLeft), InStr(Trim(TopLeft), ",", CompareMethod.Text) + 1)
        End If

        PICTPATH = SKPARAMCONTROL("PICTUREPATH", "PARAMTEXT")

        ' The picture is loaded from the program folder. If the file is missing, the Load call
        ' throws.
        PhotoPicture.Load(SKCurDir & "\lantalor.jpg")

        ' The parameter is in seconds and SKTime is in milliseconds. For 30 the interval becomes
        ' 30000; a zero or non-numeric value gives 750000. SKTimer_Tick applies SKTime as its
        ' interval.
        SKTime = Val(SKPARAMCONTROL("SAVAUTOTIMESECONDS", "PARAMLONG"))
        If SKTime = 0 Then
            SKTime = 750000
        Else
            SKTime = SKTime * 1000
        End If
        st = ""
        ' Runs last, after every setting above is in place, so the form opens on a fresh entry.
        CmdAdd.PerformClick()
    End Sub


    Private Sub VisibleSep()
        Dim frm As System.Windows.Forms.Form
        For Each frm In Application.OpenForms
            ' Forms tagged "mainform" are kept. So is any form with this form's Name, which
            ' includes other open instances of this form.
            If Trim(frm.Tag) <> "mainform" And Trim(frm.Name) <> Me.Name Then
                frm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub

    ''' <summary>
    ''' Each new instance is attached to MainForm as an MDI child, and MainForm is shown.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub TxtOper_Pass_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOper_Pass.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtOper_Pass_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOper_Pass.GotFocus
        ' Clears the key buffer on every focus, so a password typed earlier is never carried over.
        b = ""
    End Sub
    Private Sub TxtOper_Pass_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOper_Pass.KeyDown
        ' Set on every key press. Only Escape sets it back to False.
        StrPass = True
        Dim KeyVal As String
        If e.KeyCode = Keys.Enter Then
            ' The buffer, not the typed text, becomes the box's text and is what the query
            ' compares with operpass.
            TxtOper_Pass.Text = b
            b = Nothing

            MainForm.StrSql = New SqlClient.SqlCommand("SELECT * FROM operator WHERE operpass=@operpass", MainCon)
            MainForm.StrSql.Parameters.AddWithValue("@operpass", Trim(TxtOper_Pass.Text))
            ' MainCon is shared, so it is closed if open and then reopened for this reader.
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            ' Only the first operator row whose password matches is used.
            If MainForm.RSS.Read Then

                PanelSavMast.Enabled = True
                lblUserName.Text = MainForm.RSS.Item("OperName")
                lblUserCode.Text = MainForm.RSS.Item("Oper_Code")

                'Access Setting
                If SKAccess("SK2", Val(lblUserCode.Text)) = True Then
                    ' Access right SK2 for this operator decides whether the receipt date can be
                    ' changed. Visibility is checked separately below.
                    DtpRecDate.Enabled = True
                Else
                    DtpRecDate.Enabled = False
                End If

                'Visible Setting
                If SKVisible("SK2", Val(lblUserCode.Text)) = True Then
                    DtpRecDate.Visible = True
                Else
                    DtpRecDate.Visible = False
                End If
                ' Passes the same Enter key event to the cash-counter handler, which continues the
                ' entry flow.
                CboCashCounter_KeyDown(CboCashCounter, e)
            Else
                ' On a failed match the panel stays disabled and focus returns to the password box
                ' for another try.
                MsgBox("Invalid Password")
                lblUserName.Text = ""
                lblUserCode.Text = ""
                PanelSavMast.Enabled = False
                DtpRecDate.Enabled = False
                TxtOper_Pass.Focus()
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape discards the operator and the typed text, locks the panel, and moves focus to
            ' Add.
            StrPass = False
            TxtOper_Pass.Text = ""
            lblUserCode.Text = ""
            lblUserName.Text = ""
            DtpRecDate.Enabled = False
            PanelSavMast.Enabled = False
            CmdAdd.Focus()
        ElseIf e.KeyCode = Keys.Back Then
            ' Backspace drops the last buffered character. An empty buffer is left as it is.
            If Len(b) > 0 Then b = Mid(b, 1, Len(b) - 1)
        ElseIf e.KeyCode = Keys.ShiftKey Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then
        Else
            ' Shift and arrow keys are ignored above. Any other key adds a character shifted from
            ' its key code: digit key code 49 gives Chr(235), and letter key code 65 gives
            ' Chr(203).
            If (e.KeyCode > 47) And (e.KeyCode < 58) Then
                KeyVal = e.KeyCode + 138 + 48
            Else
                KeyVal = e.KeyCode + 138
            End If
            b = b & Chr(KeyVal)
        End If
    End Sub

End Class
