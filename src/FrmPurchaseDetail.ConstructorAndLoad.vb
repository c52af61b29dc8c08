' Sets up the purchase detail form as a child window of the main form and prepares it on load.
' Loading presets three check boxes for a fixed list of company codes, fills the branch list,
' offers three tax types and takes the transaction date from the latest date session. If no
' session date is found, the load shows a message, clears VTransactionRecFrm and closes the form.
Imports System.Data.SqlClient
Partial Public Class FrmPurchaseDetail
	Inherits System.Windows.Forms.Form

    Dim Productfilter As String = ""
    Dim ProductfilterD As String = ""
    ''' <summary>
    ''' Declared with upper bound 5, so it holds six slots, indexes 0 to 5.
    ''' </summary>
    Private TaxArray(5) As String
    Dim StrEstimate As String = ""
    Dim ERDate As String = ""

    Dim r As Integer = 0
    Dim SelRow As Integer = 0
    Dim TransferCompCode As String = ""

    Public Sub New()
        InitializeComponent()
        ' The parent is assigned before the main form is shown, so this form opens inside it.
        MdiParent = My.Forms.MainForm
        My.Forms.MainForm.Show()
    End Sub

    ''' <summary>
    ''' Minimizes every open form except the one tagged "mainform" and this form itself; both tag
    ''' and name are trimmed before comparing.
    ''' </summary>
    Private Sub VisibleSep()
        Dim frm As Form
        For Each frm In Application.OpenForms
            If Trim(frm.Tag) <> "mainform" And Trim(frm.Name) <> Me.Name Then frm.WindowState = FormWindowState.Minimized
        Next
    End Sub

    Private Sub FrmPurchaseDetail_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Width = 729
        Me.Height = 650
        Dim Dsdate As SqlDataReader
        ' The code is trimmed and upper-cased first, so " srr83" also matches.
        If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" _
            Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" _
            Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" _
            Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" _
            Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" _
            Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" _
            Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" _
            Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" _
            Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" _
            Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" _
            Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then
            ChkNetWt.Checked = True
            ChkLessWt.Checked = True
            ChkSummary.Checked = True
        End If
        ' If DEFAULTBRANCHCODE reads as zero or non-numeric (Val gives 0), all active branches are
        ' listed by name. Otherwise, with a value of 3 for example, branch 3 gets Rno 1 and the
        ' rest get Rno 2, so it is listed first. A null active flag counts as active.
        Me.CboBranch = FillListView(Me.CboBranch, 550, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch " _
                              & "with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union " _
                                  & "select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")

        With CboTaxType
            .Items.Clear()
            .Items.Add("LOCAL GST")
            .Items.Add("OTHERSTATE")
            .Items.Add("EXEMPTED")
            ' LOCAL GST is the default selection.
            .Text = .Items.Item(0)
        End With
        Dsdate = SKDATA("Select Max(CurDate) Dates from DateSession where projectcode=4", conset.TranCon)
        If Dsdate.Read = True Then
            ' Appending "" turns a null date into an empty string, so a null date fails the same
            ' way as no row at all.
            If Trim(Dsdate.Item("Dates") & "") <> "" Then
                ' The picker and DateSessionDate get the same formatted date.
                Me.DtpTranDate.Value = Format(Dsdate.Item("Dates"), "dd/MMM/yyyy")
                DateSessionDate = Format(Dsdate.Item("Dates"), "dd/MMM/yyyy")
            Else
                MsgBox("Date Session Failed")
                VTransactionRecFrm = False
                Me.Close()
                ' Exit Sub stops the load here, so nothing after the failed date check runs.
                Exit Sub
            End If
        Else
            MsgBox("Date Session Failed")
            VTransactionRecFrm = False
            Me.Close()
            Exit Sub
        End If
    End Sub

End Class
