' Sizes the form, fills the branch combo and checks head-office connectivity on load; only when
' that is set does it add the F4 grid tooltip and set the bill date. The View button delegates to
' FillView, and closing re-shows the main form's picture and calls ViewSet.
Partial Public Class FrmDeleteTransaction
    Inherits System.Windows.Forms.Form

#Region "Find HO ON OR NOT"
#End Region 'HO CONNECTIVITY 

    Private Sub FrmDeleteTransaction_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True : MainForm.ViewSet()
    End Sub

    Private Sub FrmDeleteTransaction_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250 : Me.Height = 650
        Me.KeyPreview = True
        Call emp()

#Region "FIND HO ON OR NOT"
        Call HoConChk()
        ' An unset head office ends loading here, so the tooltip and bill date are left unset.
        If HoCon = False Then MsgBox("Head Office Not Set") : Exit Sub
#End Region 'FIND HO ON OR NOT

        StrToolTip.SetToolTip(Msf, "F4 --> Excel Posting")
        ' Formatting and converting back drops the time part of ServerDate.
        DtpBillDate.Value = CDate(Format(ServerDate, "dd/MMM/yyyy"))
    End Sub
    Private Sub emp()
        ' A zero DEFAULTBRANCHCODE lists active branches by name. Otherwise that branch gets Rno 1
        ' and the rest Rno 2, so a code of 5 puts branch 5 first. Branches marked 'N' are
        ' excluded.
        CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
    End Sub

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Call FillView()
    End Sub

End Class
