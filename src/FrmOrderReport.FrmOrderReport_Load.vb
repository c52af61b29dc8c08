Partial Public Class FrmOrderReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens as the repair report opens: the licence clock, the branches and the metal list, the
    ''' first of the lists whose Enter key fills the next (as F1 fills them), so that its focus
    ''' colour and width can be set.
    ''' </summary>
    Private Sub FrmOrderReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        SkTimer.Enabled = True
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", MainCon, "ALL")
        LstMetal = FillListView(LstMetal, 550, "select MetalName Name,MetalCode Code from Metal where isnull(active,'')<>'N' order by Name", MainCon, "ALL")
    End Sub
End Class
