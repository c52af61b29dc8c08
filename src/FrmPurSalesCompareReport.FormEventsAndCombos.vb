' Sets up the report's inputs and keeps the main form in step. On load it fills a metal list
' headed by an "ALL" entry and a branch list, sets both date pickers to the server date, and
' focuses the metal list. Each activation forces a 1024x768 size with key preview. Closing shows
' MainForm's picture, clears VFrmPurSalesCompareReport and calls MainForm.ViewSet.
Partial Public Class FrmPurSalesCompareReport
    Inherits System.Windows.Forms.Form

    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button

    Private Sub FrmPurSalesCpmpareReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1024 : Me.Height = 768 : Me.KeyPreview = True
    End Sub

    Private Sub FrmPurSalesCpmpareReport_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmPurSalesCompareReport = False
        MainForm.ViewSet()

    End Sub

    Private Sub FrmPurSalesCpmpareReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call emp()
        ' Formatting to a date-only string drops the server time of day before the picker takes
        ' the value.
        DtpFrDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        DtpToDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        cboMetal.Focus()
    End Sub

    Private Sub emp()
        cboMetal = FillComboBox(cboMetal, "select MetalName Name,Metalcode Code from Metal", MainCon, "ALL")
        ' Inactive branches are left out. A zero DEFAULTBRANCHCODE lists branches by name. A
        ' nonzero one, such as 3, lists branch 3 first (Rno 1) and the others after it (Rno 2).
        CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")

    End Sub

End Class
