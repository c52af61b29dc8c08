' Sets up the tag split form and handles its activation, loading and exit. Loading reads the
' latest session date for project code 4 and closes the form when there is none. It then fills the
' fixed option lists, applies the user's date-edit access, reads parameter values into shared
' flags and builds a per-branch column string from the branch table. Last, it starts the timer and
' clicks Add, so the form opens in entry mode. Activation reapplies size, key preview and user
' labels each time the form regains focus, and Exit minimizes the form instead of closing it.
Imports System.Management
Imports System.Data.SqlClient
Partial Public Class frmTagSplit
    Inherits System.Windows.Forms.Form

    Dim r As Integer = 0
    ''' <summary>
    ''' Set during loading from the SUBPRODUCTWISEWASTAGE parameter; it is true only when the
    ''' trimmed, upper-cased parameter text equals Y.
    ''' </summary>
    Dim SubProductWiseWastage As Boolean = False
    Public AddCnt As Double = 0, EditCnt As Double = 0, DeleteCnt As Double = 0, ViewCnt As Double = 0
    ''' <summary>
    ''' Runs on every activation, so the size, normal window state and user labels come back after
    ''' Exit has minimized the form.
    ''' </summary>
    Private Sub frmTagSplit_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1020
        Me.Height = 650
        Me.KeyPreview = True
        lblUserName.Text = frmSKSUNMAIN.LBLUSERNAME.Text
        lblUserCode.Text = frmSKSUNMAIN.lblusercode.Text
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub

    Private Sub frmTagSplit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

    End Sub

    Private Sub frmTagSplit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Dt As DataTable
        Dim Cmd As SqlCommandBuilder
        Dim Da As SqlDataAdapter
        Me.Width = 1020
        Me.Height = 650
        ' With KeyPreview on, the form receives key presses before the focused control does.
        Me.KeyPreview = True

        With CboPRG
            .Items.Clear()
            .Items.Add("PIECES")
            .Items.Add("GRAM")
            .Items.Add("RATE")
        End With

        Dim Dr As SqlDataReader
        Dr = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        If Dr.Read Then
            ' Appending an empty string turns a null Dates value into empty text, so a missing
            ' session date takes the failure branch, which closes the form.
            If Trim(Dr.Item("Dates") & "") <> "" Then
                Me.DtpDate.Value = Format(Dr.Item("Dates"), "dd/MMM/yyyy")
                DateValid = True
            Else
                MsgBox("Date Session Failed")
                DateValid = False
                Me.Close()
                Exit Sub
            End If
        Else
            MsgBox("Date Session Failed")
            Me.Close()
            Exit Sub
        End If

        lblUserName.Text = frmSKSUNMAIN.LBLUSERNAME.Text
        lblUserCode.Text = frmSKSUNMAIN.lblusercode.Text

        StrToolTip.SetToolTip(Me.CboLot, "F1 --> Search Lot No")
        StrToolTip.SetToolTip(Me.CboStProcode, "F1 --> Refresh  Esc --> Save")
        StrToolTip.SetToolTip(Me.CboStSubcode, "F1 --> Refresh")

        Me.lblnew.Parent = Me.imgAdd
        Me.lblSave.Parent = Me.imgSave
        Me.lbledit.Parent = Me.imgEdit
        Me.lbldelete.Parent = Me.imgDelete
        Me.lblView.Parent = Me.imgView
        Me.lblExit.Parent = Me.imgExit

        Me.lblnew.Left = 30
        Me.lblSave.Left = 28
        Me.lbledit.Left = 30
        Me.lbldelete.Left = 22
        Me.lblView.Left = 27
        Me.lblExit.Left = 30

        With CboWas
            .Items.Clear()
            .Text = ""
            .Items.Add("%")
            .Items.Add("GM")
            .Items.Add("FIX")
            .Items.Add("PCS")
            .Items.Add("NO")
            .Text = .Items.Item(0)
        End With

        With CboMC
            .Items.Clear()
            .Text = ""
            .Items.Add("%")
            .Items.Add("GM")
            .Items.Add("FIX")
            .Items.Add("PCS")
            .Items.Add("NO")
            .Text = .Items.Item(0)
        End With

        With CboHm
            .Items.Clear()
            .Text = ""
            .Items.Add("%")
            .Items.Add("GM")
            .Items.Add("FIX")
            .Items.Add("PCS")
            .Items.Add("NO")
            .Text = .Items.Item(0)
        End With

        With CboSettings
            .Items.Clear()
            .Text = ""
            .Items.Add("NONE")
            .Items.Add("OPEN")
            .Items.Add("CLOSE")
            .Text = .Items.Item(0)
        End With

        With CboCertificate
            .Items.Clear()
            .Text = ""
            .Items.Add("NO")
            .Items.Add("YES")
            .Text = .Items.Item(0)
        End With

        ' The date picker is editable only for users who pass the SK24 access check on their
        ' numeric user code; others keep the session date.
        If SKAccess("SK24", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = True Then
            DtpDate.Enabled = True
        Else
            DtpDate.Enabled = False
        End If

        TxtRemarks = FillComboBoxNormal(TxtRemarks, "Select Distinct Remarks From Taged Order By Remarks", TranCon, "")
        TxtPictPath.Text = SKPARAMCONTROL("TAGEDPICTPATH", "PARAMTEXT")

        IGIChargesSubCode = 0
        IGIChargesSubCode = SKPARAMCONTROL("IGICHARGESSUBCODE", "PARAMLONG")

        SubProductWiseWastage = False
        ' Any value other than Y, including empty, leaves the flag false because it was reset just
        ' above.
        If UCase(Trim(SKPARAMCONTROL("SUBPRODUCTWISEWASTAGE", "PARAMTEXT"))) = "Y" Then SubProductWiseWastage = True

        Cmd = New SqlCommandBuilder
        Da = New SqlDataAdapter
        Dt = New DataTable
        Dim Con As New SqlConnection
        Con.ConnectionString = MainStr
        StrBranchDataTransfer11 = ""
        Dt = New DataTable
        ' Fill opens and closes the connection itself, so Con is never opened explicitly here.
        Da = New SqlDataAdapter("Select * from branch Order by BranchCode", Con)
        Cmd = New SqlCommandBuilder(Da)
        Da.Fill(Dt)
        r = 0
        While r < Dt.Rows.Count
            ' For each branch with a nonzero code this appends an entry, so codes 0, 3 and 7 give
            ' BR3='',BR7='', with a trailing comma. Blank or non-numeric codes become 0 through
            ' Val and are skipped.
            If Val(Dt.Rows(r).Item("BranchCode") & "") <> 0 Then StrBranchDataTransfer11 = StrBranchDataTransfer11 & "BR" & Val(Dt.Rows(r).Item("BranchCode") & "") & "='',"
            r = r + 1
        End While
        AlpNumericTag = False
        ' Like the wastage flag, AlpNumericTag is true only for a Y parameter value and is reset
        ' to false first.
        If UCase(Trim(SKPARAMCONTROL("ALPHANUMERICTAG", "PARAMTEXT"))) = "Y" Then AlpNumericTag = True

        SkTimer.Enabled = True

        ' Clicking Add is the last loading step, so it runs after every list, flag and the branch
        ' string are ready.
        CmdAdd.PerformClick()

    End Sub

    ''' <summary>
    ''' Makes this form an MDI child of MainForm and shows MainForm, before the Load handler runs.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.MdiParent = MainForm
        MainForm.Show()

    End Sub

    Private Sub cmdMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMain.Click

    End Sub

    ''' <summary>
    ''' Clears the operator password box, shows the main form's picture and minimizes this form
    ''' rather than closing it. Activated later returns it to normal size.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        TxtOper_Pass.Text = ""
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click

    End Sub

End Class
