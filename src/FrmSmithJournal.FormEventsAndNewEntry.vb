' More members of FrmSmithJournal, as its sibling FrmSmithConversion
' has them: the constructor, the size kept on activation, the lists filled on load, and New, which
' clears the entry and offers the journal's two sides (the party receives from, or issues to, the
' transfer party).
Partial Public Class FrmSmithJournal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Places the journal form inside the main MDI window and readies it for a new entry. Load
    ''' fills the metal, branch and cash counter lists, takes the latest session date as both bill
    ''' and transaction date, then triggers RadioNew so the form starts in new-entry mode. Each
    ''' activation forces the size back and minimizes the other open forms through VisibleSep.
    ''' Closing shows the main form's picture again and calls its ViewSet.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub FrmSmithJournal_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub

    Private Sub FrmSmithJournal_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub

    Private Sub FrmSmithJournal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650
        CboMetal = FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal where isnull(Active,'')<>'N' Order by Name", MainCon, "")
        CboBranch = SKFillCombo(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and CompCode=@CompCode", MainCon, "", "@CompCode", Trim(compcode))
        CboCashCounter = SKFillCombo(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id=@Node", MainCon, "", "@Node", Trim(Node_ID))
        ' The first branch and counter are selected only when the lists are not empty, since
        ' Items(0) on an empty list would fail.
        If CboBranch.Items.Count > 0 Then CboBranch.Text = CboBranch.Items(0)
        If CboCashCounter.Items.Count > 0 Then CboCashCounter.Text = CboCashCounter.Items(0)
        ' MAX always yields one row. With no session for project 4, Dates is NULL, so the Trim
        ' check below reports the failure.
        Dim DR As SqlClient.SqlDataReader = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        If DR.Read = True AndAlso Trim(DR!Dates & "") <> "" Then
            DtpBillDate.Value = Format(DR!Dates, "dd/MMM/yyyy")
            DtpTranDate.Value = DtpBillDate.Value
        Else
            MsgBox("Date Session Failed")
        End If
        DR.Close()
        ' Runs RadioNew_Click, so loading ends with the fields cleared and focus on the convert
        ' type.
        RadioNew.PerformClick()
    End Sub

    Private Sub RadioNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioNew.Click
        EntMode = 1
        With CboConvertType
            .Items.Clear()
            .Items.Add("RECEIPT")
            .Items.Add("ISSUE")
            ' RECEIPT is selected first. It is the one type for which calc adds the current
            ' figures to the opening ones.
            .Text = .Items(0)
        End With
        With CboPCW
            .Items.Clear()
            .Items.Add("GRAM")
            .Items.Add("PIECES")
            .Items.Add("CARAT")
            .Text = .Items(0)
        End With
        TxtOpAmt.Text = "" : TxtOpWeight.Text = "" : TxtBalamount.Text = "" : TxtBalWeight.Text = ""
        TxtCurAmount.Text = "" : TxtCurRate.Text = "" : TxtCurWeight.Text = "" : TxtCalcAmt.Text = ""
        TxtConvertWt.Text = "" : TxtTotCAmount.Text = "" : TxtOPWt.Text = ""
        CmbParty.Text = "" : CmbTransferParty.Text = ""
        DataProduct.Visible = False
        CmdSave.Enabled = True
        CboConvertType.Focus()
    End Sub
End Class
