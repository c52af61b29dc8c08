' Sets up the sales view form. On load it sizes the window, starts a timer that checks the main
' form's date range, and fills the branch, party and sub-product list views through
' conset.FillListView. Each activation sets the window back to 1024x768 and minimizes every other
' open form except the main one. The Enter key moves focus through the date pickers and the
' bill-number box, and the box is highlighted while it has focus. Closing the form shows the main
' form's picture again and calls its ViewSet.
Partial Public Class FrmSalesGP
    Inherits System.Windows.Forms.Form

    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents cmdRate As System.Windows.Forms.Button
    Public WithEvents cmdSalesMan As System.Windows.Forms.Button

    ''' <summary>
    ''' This runs on every activation, not only the first, so the fixed size is set again and the
    ''' other windows are minimized again each time the user returns to this form.
    ''' </summary>
    Private Sub FrmSalesGP_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1024
        Me.Height = 768
        Me.KeyPreview = True
        VisibleSep()
    End Sub

    Private Sub FrmSalesGP_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub
    ''' <summary>
    ''' The main form (Tag "mainform") and this form are left as they are, and every other open form
    ''' is minimized. The tag is trimmed, so a tag with spaces around it still matches.
    ''' </summary>
    Private Sub VisibleSep()
        Dim frmname As Form
        For Each frmname In System.Windows.Forms.Application.OpenForms
            If Trim(frmname.Tag) <> "mainform" And Trim(frmname.Name) <> Me.Name Then
                frmname.WindowState = FormWindowState.Minimized
            End If
        Next
        Exit Sub
    End Sub


    Private Sub FrmSalesGP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1024
        Me.Height = 768
        Me.KeyPreview = True
        ' Starts the expiry check in SkTimer_Tick.
        SkTimer.Enabled = True
        cmdRate.Visible = False
        ' Branches with Active 'N' are left out, while a null Active counts as active.
        LstBranch = conset.FillListView(LstBranch, 250, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "ALL")
        Dim Str As String
        Str = ""
        ' Keeps only customers whose category starts with VENDOR and drops rows flagged DE 'Y' in
        ' either table. The 1=2 condition matches no rows.
        Str = "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  AND ISNULL(B.CATEGORY,'') like 'VENDOR%' where 1=2 and isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' Order By B.CusName"
        CmbParty = conset.FillListView(CmbParty, 425, Str, TranCon, "ALL")
        Str = "select B.CUSNAME Name,B.CusCode Code from Customer B WHERE 1=2 and ISNULL(B.DE,'')<>'Y' Order By B.CusName"
        CmbParty1 = conset.FillListView(CmbParty1, 425, Str, MainCon, "ALL")
        Str = "select SubProName Name,SubCode Code from SubProduct where 1=2 and isnull(Active,'')<>'N'  Order by Name"
        cbosubProductv = conset.FillListView(cbosubProductv, 425, Str, MainCon, "ALL")
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' When the main form's from-date is later than its to-date, the timer is stopped first so
        ' the message shows only once. End then closes the whole application.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If

    End Sub
    ''' <summary>
    ''' Str is late bound, so any control with a BackColor works. Pattern 1 gives aqua and 2 gives
    ''' transparent. Any other value, such as the 0 sent on Leave, gives white.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            If Pattern = 2 Then
                Str.backcolor = Color.Transparent
            Else
                Str.backcolor = Color.White
            End If
        End If
    End Sub
    Private Sub DtpView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpView.KeyDown
        ' Enter moves focus along DtpView, DtpViewTo and ChkBillWise, so entry needs no mouse.
        If e.KeyCode = Keys.Enter Then
            DtpViewTo.Focus()
        End If
    End Sub
    Private Sub DtpView_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpView.ValueChanged
    End Sub
    Private Sub DtpViewTo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpViewTo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ChkBillWise.Focus()
        End If
    End Sub
    Private Sub TxtSearchBillNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearchBillNo.Enter
        ' Highlights the box while it has focus, and the Leave handler sets it back to white.
        BackColorSk(sender, 1)

    End Sub

    Private Sub TxtSearchBillNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSearchBillNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
        End If
    End Sub

    Private Sub TxtSearchBillNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearchBillNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtSearchBillNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearchBillNo.TextChanged

    End Sub
End Class
