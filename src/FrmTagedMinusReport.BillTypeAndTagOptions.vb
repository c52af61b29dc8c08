' Event handlers for the bill-type combo, the designer and summary check boxes, the three tag
' radio buttons and the report grids of the tagged minus report form. Pressing Enter moves focus
' along a fixed chain: bill type to party, designer to summary, and any tag radio button to the
' View button. Each Enter event calls BackColorSk with 1, and each Leave event calls it with 0 or
' 2. The detail grid is refilled on report-grid navigation only while ViewShowTF is True and
' size-wise is checked, and Escape hides it.
Partial Public Class FrmTagedMinusReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Gates MsfReport_RowColChange; it starts False, so grid navigation refreshes no details until
    ''' it is set True.
    ''' </summary>
    Dim ViewShowTF As Boolean
    Friend WithEvents Chksummary As System.Windows.Forms.CheckBox


    Private Sub CboPCounter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboPCounter.SelectedIndexChanged

    End Sub

    Private Sub MsfExDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfExDetails.Click

    End Sub
    Private Sub MsfExDetails_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfExDetails.KeyDown
        ' Escape only hides the detail grid; its contents stay until FillExDetails runs again.
        If e.KeyCode = Keys.Escape Then MsfExDetails.Visible = False
    End Sub

    Private Sub MsfReport_RowColChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfReport.RowColChange
        ' Both conditions must hold before FillExDetails runs, so moving around the report grid
        ' with size-wise unchecked never touches the detail grid.
        If ViewShowTF = False Then Exit Sub
        If ChkSizeWise.Checked = True Then FillExDetails()
    End Sub

   
    Private Sub CboBillType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBillType.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBillType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBillType.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves focus to the party combo and does not reload the bill-type list.
            CmbParty.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the list from four stock tables, skipping rows whose De is 'Y'. Isnull
            ' turns a null De into '', so those rows are kept. UNION drops repeated ITypes across
            ' the tables, and the result is sorted by IType. The filled combo returned by
            ' FillComboBoxNormal replaces CboBillType.
            CboBillType = conset.FillComboBoxNormal(CboBillType, "Select Distinct IType from Taged where Isnull(De,'')<>'Y' union Select Distinct IType from NonTaged where Isnull(De,'')<>'Y' Union Select Distinct IType from TagStone where Isnull(De,'')<>'Y' union Select Distinct IType from NonTagStone where Isnull(De,'')<>'Y' Order by IType", conset.TranCon, "ALL")
        End If
    End Sub

    Private Sub CboBillType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBillType.Leave
        ' This Leave passes 0, while the check box and radio button Leave handlers pass 2.
        BackColorSk(sender, 0)
    End Sub

    Private Sub MsfReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfReport.Click

    End Sub

    Private Sub ChkDesigner_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkDesigner.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub ChkDesigner_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkDesigner.KeyDown
        ' Enter moves focus on to the summary check box, the next step of the keyboard chain.
        If e.KeyCode = Keys.Enter Then Chksummary.Focus()
    End Sub

    Private Sub ChkDesigner_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkDesigner.Leave
        BackColorSk(sender, 2)
    End Sub


    Private Sub Chksummary_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Chksummary.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub RadioAllTag_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioAllTag.CheckedChanged

    End Sub

    Private Sub RadioAllTag_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioAllTag.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub RadioAllTag_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioAllTag.KeyDown
        ' All three tag radio buttons send Enter straight to the View button, so the tag choice is
        ' the last option before viewing.
        If e.KeyCode = Keys.Enter Then CmdView.Focus()
    End Sub

    Private Sub RadioAllTag_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioAllTag.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub RadioNonTaged_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioNonTaged.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub RadioNonTaged_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioNonTaged.KeyDown
        If e.KeyCode = Keys.Enter Then CmdView.Focus()
    End Sub

    Private Sub RadioNonTaged_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioNonTaged.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub RadioTaged_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioTaged.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub RadioTaged_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioTaged.KeyDown
        If e.KeyCode = Keys.Enter Then CmdView.Focus()
    End Sub

    Private Sub RadioTaged_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioTaged.Leave
        BackColorSk(sender, 2)
    End Sub

End Class
