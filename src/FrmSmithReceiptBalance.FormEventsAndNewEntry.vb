' Sets up the smith receipt balance form and prepares it for a new entry. The constructor attaches
' the form to MainForm as an MDI child, and each activation resets its size and calls VisibleSep.
' Choosing New clears the inputs, reloads the metal list, proposes the next receipt number from
' BControl and copies the logged-in user from frmSKSUNMAIN, then calls cls and focuses the metal
' box.
Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Object

Partial Public Class FrmSmithReceiptBalance
    Inherits System.Windows.Forms.Form

    Dim DifferWt As Double = 0, TotWt As Double = 0, TotPureWt As Double = 0, TotConWt As Double = 0
    Dim OpeWt As Double = 0, OpeAmt As Double = 0, TotAmt As Double = 0
    Dim TotLessWt As Double = 0, TotStnWt As Double = 0, TotNetWt As Double = 0
    Dim TotWastage As Double = 0, TotQty As Double = 0, UpTime As String = ""

    Dim StrEstimate As String = "", EntMode As Integer, IntLineSet As Integer, r As Integer = 0

    Private Sub FrmSmithReceiptBalance_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' The size and Normal state are reapplied on every activation, so a minimised or maximised
        ' form returns to 1250 by 650 whenever it regains focus.
        Me.Width = 1250
        Me.Height = 650
        Me.WindowState = FormWindowState.Normal
        Call VisibleSep()
    End Sub
    Public Sub New()

        ' This call is required by the designer.
        Call InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub
    Private Sub FrmSmithReceiptBalance_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    End Sub
    Private Sub FrmSmithReceiptBalance_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub
    Private Sub RadioNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioNew.Click
        ' EntMode 1 marks new-entry mode for the rest of the class.
        EntMode = 1
        MsfShow.Visible = False
        IntLineSet = 0
        TxtRemarks.Text = ""
        CmbParty.Text = ""
        LstAddress.Items.Clear()
        CboMetal = FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal where isnull(Active,'')<>'N' Order by Name", MainCon, "")

        TxtRecIssNo.Text = 0
        Dim rs As SqlDataReader = SKDATA("Select max(SuspRecNo) EstNo from BControl", TranCon)
        If rs.Read Then
            ' MAX over an empty table still returns one row holding NULL, so the DBNull check
            ' leaves the default 0 in place.
            If rs!EstNo IsNot DBNull.Value Then TxtRecIssNo.Text = Val(rs!EstNo)
        End If
        If Not rs.IsClosed Then Call rs.Close()

        ' The proposed number is the stored maximum plus one, for example 41 becomes 42, and an
        ' empty table gives 1.
        TxtRecIssNo.Text = Val(TxtRecIssNo.Text) + 1

        lblUserName.Text = frmSKSUNMAIN.LBLUSERNAME.Text
        lblUserCode.Text = frmSKSUNMAIN.lblusercode.Text
        ' Without a user name the handler stops here, so cls is not called and the metal box does
        ' not get focus, although the receipt number is already filled in.
        If Trim(lblUserName.Text) = "" Then MsgBox("Kindly Valid Login") : Exit Sub


        Call cls()

        CboMetal.Focus()

    End Sub
End Class
