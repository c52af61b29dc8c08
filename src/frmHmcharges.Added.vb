' frmHmcharges: more of the wastage master, as its sibling frmDiamondStoneRateMaster has them: the constructor, Load (the charge bases), the buttons, and the Enter
' keys of the weight and wastage boxes.
Partial Public Class frmHmcharges
    Public Sub New()
        InitializeComponent()
        ' The form always opens inside MainForm, which is shown first.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub frmHmcharges_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250 : Me.Height = 650 : SkTimer.Enabled = True
        ' The charge combos all list %, GM, FIX, PCS, NO in this order and default to "%".
        For Each Cbo As ComboBox In New ComboBox() {CboWas, CboMC, CboHm, CboWasPlus, CboMCPlus, CboHMPlus}
            Cbo.Items.Clear() : Cbo.Items.AddRange(New Object() {"%", "GM", "FIX", "PCS", "NO"}) : Cbo.Text = Cbo.Items(0)
        Next
        ' Load starts the entry without moving the focus (leaving the metal list empty warns).
        Call CmdAdd_Click(Nothing, e)
    End Sub

    ''' <summary>A new entry: the plus boxes cleared, the FIXWASTAGE party checked and the metals listed.</summary>
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        TxtWasPlus.Text = "" : TxtMCPlus.Text = "" : TxtHMPlus.Text = ""
        Entmode = 1
        LstParty = FillCheckedListBox(LstParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and CusName='FIXWASTAGE'", MainCon, "ALL PARTY")
        If LstParty.Items.Count > 1 Then LstParty.SetItemCheckState(0, CheckState.Checked)
        LstMetal_KeyDown(LstMetal, New KeyEventArgs(Keys.F1))
        If sender IsNot Nothing Then LstMetal.Focus()
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        SAVE()
    End Sub

    ''' <summary>Every saved rate in the grid.</summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        FillDatas(ProductfilterD & "")
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub TxtFrWt_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFrWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            SkCheck(sender, 2)
            If SkChk = True Then SkChk = False : TxtToWt.Focus()
        End If
    End Sub

    ''' <summary>Enter moves from the wastage to the making charge, as from the making charge to the hallmark.</summary>
    Private Sub TxtWas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasPer.KeyDown, TxtWasgm.KeyDown, TxtWasPcs.KeyDown, TxtWasFix.KeyDown
        If e.KeyCode = Keys.Enter Then
            SkCheck(sender, 6)
            If SkChk = True Then SkChk = False : CboMC.Focus()
        End If
    End Sub
End Class
