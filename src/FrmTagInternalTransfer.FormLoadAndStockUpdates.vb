' Prepares a tag internal-transfer form on load and halves stored piece counts for a chosen
' sub-product. The load handler sizes the form, reads parameter settings and the latest session
' date, fills fixed option lists and builds a branch column string, then starts the timer and
' clicks Add. The load handler closes the form if no session date is found. A set of private
' routines each runs one UPDATE through SKCREATE on BackCon against one table, and reports failure
' only by a message box. Exit hides the form by minimizing it rather than closing it.
Imports System.Data.SqlClient
Imports System.Drawing.Imaging

Partial Public Class FrmTagInternalTransfer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Class-level counter; VB names are case-insensitive, so the branch loop in the load handler
    ''' uses this field as its index.
    ''' </summary>
    Dim r As Integer = 0
    ''' <summary>
    ''' Becomes True in the load handler only when the SUBPRODUCTWISEWASTAGE parameter reads "Y".
    ''' </summary>
    Dim SubProductWiseWastage As Boolean = False
    Public AddCnt As Double = 0, EditCnt As Double = 0, DeleteCnt As Double = 0, ViewCnt As Double = 0
    Public PlusRate As Double = 0

    Private Sub FrmTagInternalTransfer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1020
        Me.Height = 600
        Me.KeyPreview = True
        ' The port name is trimmed and uppercased, and a blank setting falls back to COM1.
        TxtPort.Text = UCase(Trim(SKPARAMCONTROL("WEIGHTTRANSFERPORT", "ParamText")))
        If Trim(TxtPort.Text) = "" Then
            TxtPort.Text = "COM1"
        End If
        ' Unlike the unit lists below, this list gets no default text.
        With CboPRG
            .Items.Clear()
            .Items.Add("PIECES")
            .Items.Add("GRAM")
            .Items.Add("RATE")
        End With

        ' Only these company codes take the preset print format; other codes leave the box as
        ' designed.
        If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRE0" Then
            TxtPrintFormat.Text = PrintFormat
        End If

        ' For these company codes, the wastage frame is locked.
        If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
            FrameWastage.Enabled = False
        End If

        Dim Datarid As sqldatareader
        ' Max returns a single row even when no session exists, with a null date, so the blank
        ' check below catches an empty table and the Else branch only catches no row at all.
        Datarid = skdata("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        If Datarid.Read = True Then
            If Not Trim(Datarid("Dates") & "") = "" Then
                ' Formatting to day/month/year text and converting back drops any time-of-day part
                ' from the session date.
                Me.DtpDate.Value = Format(Datarid("Dates"), "dd/MMM/yyyy")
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

        ' The user name and user code are copied from the main form's labels.
        lblUserName.Text = frmSKSUNMAIN.LBLUSERNAME.Text
        lblUserCode.Text = frmSKSUNMAIN.lblusercode.Text
        StrToolTip.SetToolTip(CboLot, "F1 --> Search Lot No")
        StrToolTip.SetToolTip(CboStProcode, "F1 --> Refresh" & " " & " " & "Esc --> Save")
        StrToolTip.SetToolTip(CboStSubcode, "F1 --> Refresh")
        ' Parenting each label to its image makes it draw on top of the image, and the Left values
        ' below are offsets inside that image.
        lblnew.Parent = imgAdd
        lblSave.Parent = imgSave
        lbledit.Parent = imgEdit
        lbldelete.Parent = imgDelete
        lblView.Parent = imgView
        lblExit.Parent = imgExit
        lblnew.Left = 30
        lblSave.Left = 28
        lbledit.Left = 30
        lbldelete.Left = 22
        lblView.Left = 27
        lblExit.Left = 30

        ' The wastage, making-charge and Hm lists share the same five units and default to "%".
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

        ' The date can be changed only by users holding access right SK24.
        If SKAccess("SK24", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = True Then
            DtpDate.Enabled = True
        Else
            DtpDate.Enabled = False
        End If

        ' The remarks box offers every distinct remark already stored on tags.
        TxtRemarks = FillComboBoxNormal(TxtRemarks, "Select Distinct Remarks From Taged Order By Remarks", TranCon, "")
        TxtPictPath.Text = SKPARAMCONTROL("TAGEDPICTPATH", "PARAMTEXT")

        IGIChargesSubCode = 0
        IGIChargesSubCode = SKPARAMCONTROL("IGICHARGESSUBCODE", "PARAMLONG")

        SubProductWiseWastage = False
        If UCase(Trim(SKPARAMCONTROL("SUBPRODUCTWISEWASTAGE", "PARAMTEXT"))) = "Y" Then SubProductWiseWastage = True

        '''''''''''''''''''''For StrBranchDataTransfer11''''''''''''''''''''
        Dim db11Builder As New SqlClient.SqlCommandBuilder
        Dim db11Adapter As New SqlClient.SqlDataAdapter
        Dim db11Tbl As New DataTable
        Dim SC As New SqlClient.SqlConnection
        SC.ConnectionString = MainStr

        StrBranchDataTransfer11 = ""
        db11Tbl = New DataTable
        ' Fill opens and closes the connection itself, so SC is never opened explicitly.
        db11Adapter = New SqlClient.SqlDataAdapter("Select * from branch Order by BranchCode", SC)
        db11Builder = New SqlClient.SqlCommandBuilder(db11Adapter)

        db11Adapter.Fill(db11Tbl)
        ' For branch codes 0, 1 and 3 the string becomes "BR1='',BR3=''," with a trailing comma;
        ' codes that Val reads as 0, including blanks, are skipped.
        For R = 0 To db11Tbl.Rows.Count - 1
            If Val(db11Tbl.Rows(R).Item("BranchCode") & "") <> 0 Then
                StrBranchDataTransfer11 = StrBranchDataTransfer11 & "BR" & Val(db11Tbl.Rows(R).Item("BranchCode") & "") & "='',"
            End If
        Next
        '''''''''''''''''''''For StrBranchDataTransfer11''''''''''''''''''''

        AlpNumericTag = False
        ' Only an exact "Y" after trimming and uppercasing turns on alphanumeric tags.
        If UCase(Trim(SKPARAMCONTROL("ALPHANUMERICTAG", "PARAMTEXT"))) = "Y" Then
            AlpNumericTag = True
        End If

        SkTimer.Enabled = True

        ' Loading ends by starting a new entry, so the form opens in add mode.
        CmdAdd.PerformClick()
    End Sub

    ''' <summary>
    ''' The form becomes an MDI child of MainForm, which is shown so the child has a visible parent.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub cmdMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMain.Click

    End Sub

    ''' <summary>
    ''' Only rows with more than one piece change, for example 4 becomes 2; each call halves again,
    ''' and if Pieces is an integer column SQL Server truncates, so 3 becomes 1.
    ''' </summary>
    Private Sub TagUpDate(ByVal SubCode As Integer)
        ' Failure is only shown to the user; the caller is not told, so later steps run anyway.
        If SKCREATE("UpDate Taged Set Pieces=Pieces/2 where Pieces>1 and Subcode=" & SubCode & "", BackCon) = False Then
            MsgBox("Error Tag Update, Kindly ReTry")
        End If
    End Sub

    ''' <summary>
    ''' This applies the same halving rule to the tag stone rows of the subcode.
    ''' </summary>
    Private Sub TagStoneUpDate(ByVal SubCode As Integer)
        If SKCREATE("UpDate TagStone Set Pieces=Pieces/2 where Pieces>1 and Subcode=" & SubCode & "", BackCon) = False Then
            MsgBox("Error TagStone Update, Kindly ReTry")
        End If
    End Sub

    ''' <summary>
    ''' This applies the same rule to non-tagged stock.
    ''' </summary>
    Private Sub NonTagUpDate(ByVal SubCode As Integer)
        If SKCREATE("UpDate NonTaged Set Pieces=Pieces/2 where Pieces>1 and Subcode=" & SubCode & "", BackCon) = False Then
            MsgBox("Error NnoTag Update, Kindly ReTry")
        End If
    End Sub

    Private Sub NonTagStoneUpDate(ByVal SubCode As Integer)
        If SKCREATE("UpDate NonTagStone Set Pieces=Pieces/2 where Pieces>1 and Subcode=" & SubCode & "", BackCon) = False Then
            MsgBox("Error NonTagStone Update, Kindly ReTry")
        End If
    End Sub

    ''' <summary>
    ''' This applies the same halving rule to sales rows.
    ''' </summary>
    Private Sub SalUpDate(ByVal SubCode As Integer)
        If SKCREATE("UpDate Sales Set Pieces=Pieces/2 where Pieces>1 and Subcode=" & SubCode & "", BackCon) = False Then
            MsgBox("Error Sales Update, Kindly ReTry")
        End If
    End Sub

    Private Sub SalStoneUpDate(ByVal SubCode As Integer)
        If SKCREATE("UpDate SalesStone Set Pieces=Pieces/2 where Pieces>1 and Subcode=" & SubCode & "", BackCon) = False Then
            MsgBox("Error SalesStone Update, Kindly ReTry")
        End If
    End Sub

    ''' <summary>
    ''' This applies the same halving rule to other-issue rows.
    ''' </summary>
    Private Sub OthUpDate(ByVal SubCode As Integer)
        If SKCREATE("UpDate OthIssue Set Pieces=Pieces/2 where Pieces>1 and Subcode=" & SubCode & "", BackCon) = False Then
            MsgBox("Error OthIssue Update, Kindly ReTry")
        End If
    End Sub

    Private Sub OthStoneUpDate(ByVal SubCode As Integer)
        If SKCREATE("UpDate OthIssueStone Set Pieces=Pieces/2 where Pieces>1 and Subcode=" & SubCode & "", BackCon) = False Then
            MsgBox("Error OtherissueStone Update, Kindly ReTry")
        End If
    End Sub

    ''' <summary>
    ''' This applies the same halving rule to inspection transaction rows.
    ''' </summary>
    Private Sub InspUpDate(ByVal SubCode As Integer)
        If SKCREATE("UpDate InspTrans Set Pieces=Pieces/2 where Pieces>1 and Subcode=" & SubCode & "", BackCon) = False Then
            MsgBox("Error InspTrans Update, Kindly ReTry")
        End If
    End Sub

    Private Sub InspStoneUpDate(ByVal SubCode As Integer)
        If SKCREATE("UpDate InspTransStone Set Pieces=Pieces/2 where Pieces>1 and Subcode=" & SubCode & "", BackCon) = False Then
            MsgBox("Error InspTransStone Update, Kindly ReTry")
        End If
    End Sub


    ''' <summary>
    ''' The form is minimized, not closed, so its fields and state survive, but the operator
    ''' password is cleared first.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.TxtOper_Pass.Text = ""
        MainForm.Picture1.Visible = True
        WindowState = FormWindowState.Minimized
        ' This restores the main form's picture and view after the transfer form is hidden.
        MainForm.ViewSet()
    End Sub

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click

    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click

    End Sub

End Class
