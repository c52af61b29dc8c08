' Event handlers for a stock-clearing form's bill-type, designer, summary and tag options, plus
' its two grids. Most option controls pass their focus change to BackColorSk: 1 on entry, another
' code on leaving. Pressing Enter moves focus along a fixed chain toward CmdView. The report grid
' refills the details grid only while the shared ViewShowTF flag is True and size-wise mode is on.
Imports System.Data.SqlClient
Imports System.Math

Partial Public Class FrmTagedStockClear
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Gate read by MsfReport_RowColChange. While False, moving around the report grid leaves the
    ''' details grid unchanged.
    ''' </summary>
    Private ViewShowTF As Boolean
    ''' <summary>
    ''' Declared WithEvents so that the Handles clause on Chksummary_Leave binds to it.
    ''' </summary>
    Friend WithEvents Chksummary As System.Windows.Forms.CheckBox

    Private Sub CboPCounter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboPCounter.SelectedIndexChanged
    End Sub

    Private Sub MsfExDetails_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfExDetails.Click
    End Sub

    Private Sub MsfExDetails_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfExDetails.KeyDown
        ' Escape only hides the details grid; its rows are not cleared, so they are still there if
        ' it is shown again.
        If e.KeyCode = Keys.Escape Then
            MsfExDetails.Visible = False
        End If
    End Sub

    Private Sub MsfReport_RowColChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfReport.RowColChange
        ' Both checks must pass: with ViewShowTF False or ChkSizeWise unchecked, a cell change is
        ' ignored, so the details follow the selected report row only in size-wise mode.
        If ViewShowTF = False Then Exit Sub
        If ChkSizeWise.Checked = True Then
            FillExDetails()
        End If
    End Sub


    ''' <summary>
    ''' The Enter and Leave handlers use this pairing, code 1 on entry and a different code on exit,
    ''' to mark which control has focus.
    ''' </summary>
    Private Sub CboBillType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBillType.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBillType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBillType.KeyDown
        If e.KeyCode = Keys.Enter Then CmbParty.Focus() : Exit Sub
        ' F1 reloads the list from the distinct IType values in four tables. Isnull makes rows
        ' with a null De count as not 'Y', so they are kept, and UNION drops values repeated
        ' across tables. "ALL" is passed as an extra argument, and the returned combo replaces
        ' CboBillType.
        If e.KeyCode = Keys.F1 Then CboBillType = FillComboBoxNormal(CboBillType, "Select Distinct IType from Taged where Isnull(De,'')<>'Y' union Select Distinct IType from NonTaged where Isnull(De,'')<>'Y' Union Select Distinct IType from TagStone where Isnull(De,'')<>'Y' union Select Distinct IType from NonTagStone where Isnull(De,'')<>'Y' Order by IType", TranCon, "ALL") : Exit Sub
    End Sub

    Private Sub CboBillType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBillType.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub MsfReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfReport.Click
    End Sub

    Private Sub ChkDesigner_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkDesigner.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub ChkDesigner_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkDesigner.KeyDown
        ' Enter moves from the designer option to the summary checkbox.
        If e.KeyCode = Keys.Enter Then Chksummary.Focus() : Exit Sub
    End Sub

    Private Sub ChkDesigner_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkDesigner.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub Chksummary_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Chksummary.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub RadioAllTag_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioAllTag.CheckedChanged

    End Sub

    Private Sub RadioAllTag_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioAllTag.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub RadioAllTag_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioAllTag.KeyDown
        ' All three tag radio buttons send Enter straight to CmdView, so the tag choice is the
        ' last step before viewing.
        If e.KeyCode = Keys.Enter Then CmdView.Focus() : Exit Sub
    End Sub

    Private Sub RadioAllTag_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioAllTag.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub RadioNonTaged_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioNonTaged.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub RadioNonTaged_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioNonTaged.KeyDown
        If e.KeyCode = Keys.Enter Then CmdView.Focus() : Exit Sub
    End Sub

    Private Sub RadioNonTaged_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioNonTaged.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub RadioTaged_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioTaged.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub RadioTaged_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioTaged.KeyDown
        If e.KeyCode = Keys.Enter Then CmdView.Focus() : Exit Sub
    End Sub

    Private Sub RadioTaged_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioTaged.Leave
        BackColorSk(sender, 2)
    End Sub

End Class
