' Fills the metal, category and branch filter lists from the database through MainCon, then moves
' the user through the filters with the Enter key: metal to category, branch to from-date, and
' from-date to to-date. Pressing Enter on the to-date enables CmdView and runs its click handler,
' so the keyboard path ends in the view action.
Partial Public Class FrmStockCategoryReport
    Inherits System.Windows.Forms.Form

    Public WithEvents CmdView As System.Windows.Forms.Button

    Private Sub emp()
        cboMetal = FillComboBox(cboMetal, "select MetalName Name,Metalcode Code from Metal", MainCon, "ALL")
        CboCategory = FillComboBox1(CboCategory, "select Categoryname Name,Categorycode Code from Category", MainCon, "ALL", 0)
        ' When the DEFAULTBRANCHCODE parameter reads as zero, active branches are listed in name
        ' order. Otherwise the union tags the default branch Rno 1 and the rest Rno 2, so ordering
        ' by rno puts the default branch first. Branches with active 'N' are left out.
        CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "ALL")
        ' Company SRRH0 starts on the first list entry and other companies start on the second. If
        ' the list has too few entries, the text stays unchanged.
        If UCase(Trim(compcode)) = "SRRH0" Then
            If CboBranch.Items.Count >= 1 Then CboBranch.Text = CboBranch.Items(0)
        Else
            If CboBranch.Items.Count >= 2 Then CboBranch.Text = CboBranch.Items(1)
        End If

    End Sub

    Private Sub cboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboMetal.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboCategory.Focus()
        End If
    End Sub

    Private Sub cboMetal_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMetal.SelectedIndexChanged

    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A blank branch shows an error and keeps focus here instead of moving on to the
            ' from-date.
            If Trim(CboBranch.Text) = "" Then
                MsgBox("Invalid Branch Selection", MsgBoxStyle.Critical, "J.Sample")
            Else
                DtpFrDate.Focus()
            End If
        End If

    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Enabled = True
            ' The handler is called directly with SKClick as its event arguments.
            CmdView_Click(CmdView, SKClick)
        End If
    End Sub

End Class
