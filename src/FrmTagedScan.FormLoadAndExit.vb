' Sets up the tagged-scan form on load with a fixed size, caption labels laid over the button
' images, and a 12-column header in grid MsfAdd. The load step also fills the branch combo from a
' query and starts SkTimer. On each activation the form resizes itself again and minimizes every
' other open form except this one and forms tagged "mainform". Exit clears the password state,
' shows the main form's picture, minimizes this form rather than closing it, and calls
' MainForm.ViewSet.
Imports System.Data.SqlClient
Imports ADODB

Partial Public Class FrmTagedScan
    Inherits System.Windows.Forms.Form

    Public WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents cmdMain As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents CmdDelete As System.Windows.Forms.Button
    Public WithEvents CmdEdit As System.Windows.Forms.Button
    Public WithEvents CmdSave As System.Windows.Forms.Button
    Public WithEvents CmdAdd As System.Windows.Forms.Button

    ''' <summary>
    ''' Size and key preview are reapplied here as well as in Load, so the form returns to 1020 by
    ''' 650 each time it comes forward.
    ''' </summary>
    Private Sub FrmTagedScan_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1020
        Me.Height = 650
        Me.KeyPreview = True
        VisibleSep()
    End Sub
    Private Sub VisibleSep()
        For Each frm As Form In Application.OpenForms
            ' Because And evaluates both sides, Trim runs on both Tag and Name for every open
            ' form.
            If Trim(frm.Tag) <> "mainform" And Trim(frm.Name) <> Me.Name Then
                frm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
    Private Sub FrmTagedScan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1020
        Me.Height = 650
        Me.KeyPreview = True
        ' Once each label is a child of its image, the Left values below are offsets inside the
        ' image, not on the form.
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

        TxtPictPath.Text = conset.SKPARAMCONTROL("TAGEDPICTPATH", "PARAMTEXT")
        With MsfAdd
            .Clear()
            ' Cutting the grid back to one row leaves only the header row, so Calc runs with no
            ' data rows.
            .Rows.Count = 1
            .Row = .Rows.Count - 1
            .Cols.Count = 12
            .Item(.Row, 0) = "Sno"
            .Item(.Row, 1) = "TagNo"
            .Item(.Row, 2) = "Pieces"
            .Item(.Row, 3) = "GrsWt"
            .Item(.Row, 4) = "NetWt"
            .Item(.Row, 5) = "DiaPcs"
            .Item(.Row, 6) = "DiaWt"
            .Item(.Row, 7) = "StnPcs"
            .Item(.Row, 8) = "StnAmt"
            .Item(.Row, 9) = "SubProName"
            .Item(.Row, 10) = "ProName"
            .Item(.Row, 11) = "PictPath"

            .Cols(0).Width = 50
            .Cols(1).Width = 100
            .Cols(2).Width = 50
            .Cols(3).Width = 75
            .Cols(4).Width = 75
            .Cols(5).Width = 50
            .Cols(6).Width = 75
            .Cols(7).Width = 50
            .Cols(8).Width = 75
            .Cols(9).Width = 200
            .Cols(10).Width = 150
            .Cols(11).Width = 150
            Calc()
        End With
        ChkBranch.Checked = True
        ' Val turns the DEFAULTBRANCHCODE parameter into a number for the IN list, so non-numeric
        ' text becomes 0.
        CboBranch = conset.FillComboBox(CboBranch, "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno", conset.MainCon, "")
        ' The first branch is selected only when the query returned at least one row.
        If CboBranch.Items.Count > 0 Then CboBranch.Text = CboBranch.Items(0)
        SkTimer.Enabled = True
    End Sub
    Sub New()
        r = 0
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub cmdMain_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMain.Click

    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' The form is minimized, not closed, so this instance and its grid stay alive for the next
        ' activation.
        StrPass = False
        TxtOper_Pass.Text = ""
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub
End Class
