' Part of a form that collects input for a final-accounts report and manages its pop-up grids. The
' sub-group combo box calls BackColorSk with 1 when it gains focus and 0 when it loses focus. On
' Enter it moves focus to the from-date picker, and on F1 it reloads its list from the database
' and opens it. The report grid ignores typed characters, while the purchase, stock and
' closing-stock grids each hide on Escape and ignore Enter. The constructor makes the form an MDI
' child of MainForm.
Partial Public Class FrmFinalAc
    Inherits System.Windows.Forms.Form

    Dim r As Integer = 0

    ''' <summary>
    ''' Windows Forms accepts MainForm as MdiParent only if MainForm is an MDI container. MainForm
    ''' is then shown so the child window has a visible parent.
    ''' </summary>
    Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub CboSubGroup_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSubGroup.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboSubGroup_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubGroup.KeyDown
        Dim StrTmp As String
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            StrTmp = ""
            ' Combines the distinct sub-groups stored on account heads whose de flag is not 'Y'
            ' with a fixed list of standard sub-group names. isnull makes a null flag count as not
            ' 'Y'. UNION drops duplicates, so a stored name that matches a fixed one is listed
            ' once.
            StrTmp = "select distinct AcSubgroup Name from AcHeadMaster where isnull(de,'')<>'Y' "
            StrTmp = StrTmp & " Union Select 'BANK ACCOUNTS' AcSubgroup"
            StrTmp = StrTmp & " Union Select 'BANK OCC A/C'"
            StrTmp = StrTmp & " Union Select 'BANK OD A/C'"
            StrTmp = StrTmp & " Union Select 'CAPITAL ACCOUNT'"
            StrTmp = StrTmp & " Union Select 'CASH-IN-HAND'"
            StrTmp = StrTmp & " Union Select 'CURRENT ASSETS'"
            StrTmp = StrTmp & " Union Select 'CURRENT LIABILITIES'"
            StrTmp = StrTmp & " Union Select 'DEPOSITS-ASSET'"
            StrTmp = StrTmp & " Union Select 'EXPENSES-DIRECT'"
            StrTmp = StrTmp & " Union Select 'INCOMES-DIRECT'"
            StrTmp = StrTmp & " Union Select 'DUTIES AND TAXES'"
            StrTmp = StrTmp & " Union Select 'FIXED ASSETS'"
            StrTmp = StrTmp & " Union Select 'EXPENSES-INDIRECT'"
            StrTmp = StrTmp & " Union Select 'INCOMES-INDIRECT'"
            StrTmp = StrTmp & " Union Select 'INVESTMENTS'"
            StrTmp = StrTmp & " Union Select 'LOAND AND ADVANCES-ASSET'"
            StrTmp = StrTmp & " Union Select 'LOANS-LIABILITY'"
            StrTmp = StrTmp & " Union Select 'MISC.EXPENSES-ASSET'"
            StrTmp = StrTmp & " Union Select 'PROVISIONS'"
            StrTmp = StrTmp & " Union Select 'PURCHASE ACCOUNTS'"
            StrTmp = StrTmp & " Union Select 'RESERVES AND SURPLUS'"
            StrTmp = StrTmp & " Union Select 'RETAINED EARNINGS'"
            StrTmp = StrTmp & " Union Select 'SALES ACCOUNTS'"
            StrTmp = StrTmp & " Union Select 'SECURED LOANS'"
            StrTmp = StrTmp & " Union Select 'STOCK-IN-HAND'"
            StrTmp = StrTmp & " Union Select 'STOCK TRANSFER INWARD'"
            StrTmp = StrTmp & " Union Select 'STOCK TRANSFER OUTWARD'"
            StrTmp = StrTmp & " Union Select 'SUNDRY CREDITORS'"
            StrTmp = StrTmp & " Union Select 'SUNDRY DEBTORS'"
            StrTmp = StrTmp & " Union Select 'SUSPENSE A/C'"
            StrTmp = StrTmp & " Union Select 'UN SECURED LOANS'"
            StrTmp = StrTmp & " ORDER BY AcSubGroup"
            ' The list is rebuilt through TranCon on every F1 press, so newly added account heads
            ' appear without reopening the form.
            CboSubGroup = FillComboBoxNormal(CboSubGroup, StrTmp, TranCon, "")
            ' Sending F4 to the focused combo box opens its drop-down, so the freshly loaded names
            ' show at once.
            SendKeys.Send("{f4}")
        End If
    End Sub

    Private Sub CboSubGroup_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSubGroup.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub MsfReport_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MsfReport.KeyPress
        ' Marking every key press as handled stops typed characters from reaching the grid.
        e.Handled = True
    End Sub

    Private Sub MsfPur_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfPur.KeyDown
        ' Enter leaves the grid unchanged and Escape hides it; the stock and closing-stock grids
        ' below follow the same pattern.
        If e.KeyCode = Keys.Enter Then
            Exit Sub
        ElseIf e.KeyCode = Keys.Escape Then
            MsfPur.Visible = False
            Exit Sub
        End If

    End Sub

    Private Sub MsfStock_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfStock.KeyDown
        If e.KeyCode = Keys.Enter Then
            Exit Sub
        ElseIf e.KeyCode = Keys.Escape Then
            MsfStock.Visible = False
            Exit Sub
        End If
    End Sub

    Private Sub MsfClosingStock_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfClosingStock.KeyDown
        If e.KeyCode = Keys.Enter Then
            Exit Sub
        ElseIf e.KeyCode = Keys.Escape Then
            MsfClosingStock.Visible = False
            Exit Sub
        End If
    End Sub


    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub
End Class
