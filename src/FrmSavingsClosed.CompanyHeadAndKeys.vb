' Provides keyboard navigation, exit, report-heading output and row drill-down for a savings
' closed report form. Pressing Enter moves focus from the from-date to the to-date, then to the
' checkbox, then to OK, where Enter runs the OK click handler. CompanyHead writes the heading to
' file number 1, which must already be open; it advances the shared PagNo and restarts LineCount.
' Double-clicking a grid row opens the customer ledger for that savings number, and a timer ends
' the program once MainForm's from-date passes its to-date.
Partial Public Class FrmSavingsClosed
    Inherits System.Windows.Forms.Form

    Dim cuspurity As Double = 0
    Dim camt As Double = 0

    ''' <summary>
    ''' Enter reuses the click handler directly, passing the key arguments in place of click
    ''' arguments.
    ''' </summary>
    Private Sub CmdOk_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmdOk.KeyDown
        If e.KeyCode = Keys.Enter Then CmdOk_Click(CmdOk, e)
    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then chkbetweendateonly.Focus()
    End Sub

    ''' <summary>
    ''' The form becomes an MDI child of MainForm, and MainForm is shown so the child has a visible
    ''' parent.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub CboScheme_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboScheme.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboScheme_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboScheme.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' The form is minimized rather than closed, so it keeps its selections for the next use.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub CompanyHead()
        PagNo = PagNo + 1
        PrintLine(1, Chr(&H1B) & "CR")
        ' LineCount restarts here and then counts each heading line. With all five address fields
        ' filled it ends at 10; with all of them blank it ends at 5.
        LineCount = 1

        PrintLine(1, "@")
        LineCount = LineCount + 1
        PrintLine(1, Chr(&H1B) & Chr(&HE) & conset.COM & " " & "SAVINGS")
        LineCount = LineCount + 1

        ' An address field holding only spaces is skipped and adds nothing to LineCount.
        If Not Trim(conset.add1) = "" Then
            PrintLine(1, Chr(&H1B) & Chr(&H12) & conset.add1)
            LineCount = LineCount + 1
        End If
        If Not Trim(conset.add2) = "" Then
            PrintLine(1, Chr(&H1B) & Chr(&H12) & conset.add2)
            LineCount = LineCount + 1
        End If
        If Not Trim(conset.area) = "" Then
            PrintLine(1, Chr(&H1B) & Chr(&H12) & conset.area)
            LineCount = LineCount + 1
        End If
        If Not Trim(conset.city) = "" Then
            PrintLine(1, Chr(&H1B) & Chr(&H12) & conset.city)
            LineCount = LineCount + 1
        End If
        If Not Trim(conset.phone) = "" Then
            PrintLine(1, Chr(&H1B) & Chr(&H12) & conset.phone)
            LineCount = LineCount + 1
        End If
        PrintLine(1, Chr(&H1B) & Chr(&HE) & Space(15) & "SAVINGS CLOSED REPORT")
        LineCount = LineCount + 1

        ' Both dates are already strings here, and the page number is the PagNo value raised at
        ' the top of this method.
        PrintLine(1, Chr(&H1B) & Chr(&HE) & "DATE From " & Format(Me.DtpFrDate.Value.ToString("dd/MMM/yyyy"), "") & " To " & Format(Me.DtpToDate.Value.ToString("dd/MMM/yyyy"), "") & "           Page : " & PagNo)
        LineCount = LineCount + 1
    End Sub

    Private Sub chkbetweendateonly_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkbetweendateonly.KeyDown
        If e.KeyCode = Keys.Enter Then Me.CmdOk.Focus()
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub MSF_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSF.DoubleClick
        ' Appending "" turns an empty or null cell into an empty string, so blank rows do nothing.
        If Trim(MSF.Item(MSF.Row, "SavNo") & "") = "" Then Exit Sub
        ReturnSet = "SAVCLOSEDREP"
        Call MainForm.MnuSavingsCustomerLedger_Click(MainForm.MnuSavingsCustomerLedger, SKClick)
        ' The savings number is filled in only after the menu handler has opened the ledger form,
        ' and then that form's KeyDown handler is called directly.
        FrmSavCustomerLedger.CboSavNo.Text = Trim(MSF.Item(MSF.Row, "SavNo") & "")
        Call FrmSavCustomerLedger.CboSavNo_KeyDown(FrmSavCustomerLedger.CboSavNo, E1)
    End Sub

End Class
