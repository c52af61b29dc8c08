' A child form of MainForm that sets up a stock summary screen: on load it empties the grid, fills
' the metal and branch lists, picks a weight basis, sets a date range and picture path, and starts
' a timer. Each time it is activated it resets its size and minimizes every other open form except
' the main one. Closing it restores the main form's picture and calls ViewSet.
Partial Public Class FrmStockSummary
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtRateId As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TxtRate As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtPcs As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtLessWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtNetWt As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtGrsWt As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtToTagNo As System.Windows.Forms.TextBox
    Friend WithEvents lblRno As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents TxtBarTagNo As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkHome As System.Windows.Forms.CheckBox
    Friend WithEvents ChkNil As System.Windows.Forms.CheckBox
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents CboWeight As System.Windows.Forms.ComboBox
    Dim r As Integer = 0

    ''' <summary>
    ''' Runs on every activation, not just the first, so the fixed size and the minimizing of other
    ''' forms are reapplied whenever the user returns here.
    ''' </summary>
    Private Sub FrmStockSummary_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Must follow InitializeComponent so the form's controls exist before it is attached to
        ' MainForm as its MDI child and MainForm is shown.
        Me.MdiParent = MainForm
        MainForm.Show()

    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    Private Sub FrmStockSummary_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Undoes what this form's display hid, since VisibleSep minimized the other forms and the
        ' main picture is made visible again here.
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub
    ''' <summary>
    ''' A form is left alone if its trimmed Tag is "mainform" or its Name matches this form's. Every
    ''' other open form is minimized.
    ''' </summary>
    Private Sub VisibleSep()
        Dim frm As Form
        For Each frm In System.Windows.Forms.Application.OpenForms
            If Not Trim(frm.Tag) = "mainform" And Not Trim(frm.Name) = Me.Name Then
                frm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub

    Private Sub FrmStockSummary_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        ' Resets the grid to zero columns and rows, so the grid starts empty until something
        ' builds its layout.
        Me.Msf.Clear()
        Me.Msf.Cols.Count = 0
        Me.Msf.Rows.Count = 0
        ' Fills the metal and branch lists first, before the weight list, tooltips and dates are
        ' set.
        Call emp()
        With CboWeight
            .Items.Clear()
            .Items.Add("GRSWEIGHT")
            .Items.Add("NETWEIGHT")
            ' GRSWEIGHT is the default. Companies in the list below switch to NETWEIGHT instead.
            .Text = .Items.Item(0)
            ' compcode is trimmed and upper-cased before each comparison, so a value such as "
            ' srr83 " still matches.
            If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then
                CboWeight.Text = CboWeight.Items(1)
            End If
        End With

        ' With KeyPreview on, the form sees keystrokes first. These tooltips tell the user about
        ' the F1 and F4 keys.
        Call StrToolTip.SetToolTip(CboLot, "F1 --> Search Lot No")
        Call StrToolTip.SetToolTip(Msf, "F4 --> Excel Posting")


        ' The range runs from a fixed early date up to the server's current date, so by default
        ' nearly all stock falls inside it.
        DtpFrDate.Value = "31/Dec/2000"
        DtpToDate.Value = Format(conset.ServerDate, "dd/MMM/yyyy")
        ' The PARAMTEXT field of the TAGEDPICTPATH parameter supplies the picture folder.
        TxtPictPath.Text = SKPARAMCONTROL("TAGEDPICTPATH", "PARAMTEXT")
        ' The timer is enabled only at the end of loading, after the lists and dates are set.
        SkTimer.Enabled = True
    End Sub

    Private Sub emp()
        ' "ALL" is passed to FillComboBox along with the query, which returns metal names with
        ' their codes.
        Me.cboMetal = FillComboBox(cboMetal, "select MetalName Name,Metalcode Code from Metal", MainCon, "ALL")
        ' If DEFAULTBRANCHCODE parses to 0, including when it is blank or non-numeric, all active
        ' branches are listed by name. Otherwise, for example with a value of 5, branch 5 gets Rno
        ' 1 and the other branches get Rno 2, so ordering by rno puts the default branch first. A
        ' branch counts as active unless its active flag is 'N'; null is treated as active.
        Me.CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
    End Sub
End Class
