' Runs the lifecycle of a smith receipt window that lives inside MainForm as an MDI child. The
' constructor attaches it to MainForm. Load fills the method, metal, branch, cash counter and
' party lists, starts SkTimer, and closes the form if no branch or cash counter exists. Closing in
' modify mode offers a save that depends on cmdSave_Click setting the shared Saved flag.
Partial Public Class FrmSmithReceipt
    Inherits System.Windows.Forms.Form

    Public AddCnt As Double = 0.0
    Public EditCnt As Double = 0.0
    Public DeleteCnt As Double = 0.0
    Public ViewCnt As Double = 0.0
    Dim StrEstimate As String = ""
    Dim r As Integer = 0

    ''' <summary>
    ''' Activated fires every time the form regains focus, so the fixed 1250 by 650 size and normal
    ''' state are reapplied on each return before VisibleSep runs.
    ''' </summary>
    Private Sub FrmSmithReceipt_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub

    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub FrmSmithReceipt_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' When RetformID is "LOTCLOSING", closing this form reopens the lot closing screen by
        ' calling the menu handler directly.
        If RetformID = "LOTCLOSING" Then
            MainForm.MnuLotClosing_Click(MainForm.MnuLotClosing, SKClick)
        End If

    End Sub

    Private Sub FrmSmithReceipt_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim RetStr As String
        ' Only modify mode prompts; in any other mode the form closes without asking.
        If RadioModify.Checked Then
            RetStr = MsgBox("Do You Want Modify Changes?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.DefaultButton3, "LANVALIO Warning...")
            If RetStr = MsgBoxResult.Cancel Then
                e.Cancel = True
                Exit Sub
            End If

            If RetStr = MsgBoxResult.Yes Then
                ' Saved is reset first so the check below reflects only this save attempt; if the
                ' save leaves it False, the close is cancelled. Answering No closes without
                ' saving.
                Saved = False
                cmdSave_Click(cmdSave, SKClick)
                If Saved = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        Else
        End If
    End Sub

    Private Sub FrmSmithReceipt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650
        RadioNew.PerformClick()

        With CboMethod
            .Items.Clear()
            .Items.Add("W%+PGmMc")
            .Items.Add("FW+MC")
            .Items.Add("W%+MC")
            .Items.Add("W%+FW+MC")
            .Items.Add("DirectPerGM")
            .Items.Add("PcsRate")
        End With

        CboMetal = FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal where isnull(Active,'')<>'N' Order by Name", MainCon, "")

        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and CompCode='" & Trim(compcode) & "'", MainCon, "")
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Trim(Node_ID) & "'", MainCon, "")
        ' Branch and cash counter default to their first entry; an empty list closes the form and
        ' skips the rest of Load.
        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items(0)
        Else
            MsgBox("Branch Name Empty")
            Me.Close()
            Exit Sub
        End If
        If CboCashCounter.Items.Count > 0 Then
            CboCashCounter.Text = CboCashCounter.Items(0)
        Else
            MsgBox("CashCounter Empty")
            Me.Close()
            Exit Sub
        End If

        ' Parties are limited to customers whose Category contains SMITH and whose DE flag is not
        ' 'Y' in either table.
        CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(B.Category,'') like '%SMITH%' Order By B.CusName", TranCon, "", 1)
        SkTimer.Enabled = True
        ' RadioNew is clicked again after every list is filled and the timer is running.
        RadioNew.PerformClick()

    End Sub

End Class
