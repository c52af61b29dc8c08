' Handles focus leaving three selection controls on the form: each handler resets the control's
' background to white and sets list heights. The branch handler first requires at least one
' checked branch whenever conset.HeadOffice is False.
Partial Public Class FrmSavNameWiseReport
    Inherits System.Windows.Forms.Form

#Region "LstSavNo"
    Private Sub LstSavNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSavNo.Leave
        cusflx.Visible = False
        LstSavNo.BackColor = Color.White
    End Sub
#End Region

#Region "BranchListView"
    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        'Branch selection
            If conset.HeadOffice = False And CboBranch.CheckedItems.Count = 0 Then
                MsgBox("Invalid Branch Selection")
                ' Focus returns to the branch list and the height and color are left unchanged, so
                ' the user must check a branch before leaving.
                CboBranch.Focus()
            Else
                ' Height and white background are applied only when the branch selection is valid.
                CboBranch.Height = 85
                CboBranch.BackColor = Color.White
            End If
    End Sub
#End Region
#Region "CboSchemeList"
    Private Sub CboScheme_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboScheme.Leave
        CboScheme.Height = 77
        CboScheme.BackColor = Color.White
    End Sub
#End Region

End Class
