' Wires keyboard handling for a report's filter controls so a user can move through them with
' Enter and load lookup lists on demand with F1. Enter follows fixed chains: design, then style,
' then colour, then the salesman combo; and separately the stock date, then the branch check, the
' nil-sales check, the with-nil-sales check and finally the view button. F1 on the design, style
' or colour combo builds a query in the shared StrStr field and passes it, with the shared MainCon
' connection, to FillComboBox1, whose returned combo replaces the control reference. Entering and
' leaving several controls calls BackColorSk with a numeric argument.
Partial Public Class FrmSalesReportWithStock
  Inherits System.Windows.Forms.Form

  Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click

  End Sub


  Private Sub CboDesign_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDesign.KeyDown
    ' Enter moves focus to the style combo, then queues F4 through SendKeys, which opens the
    ' focused ComboBox's drop-down. Focus has to move first, because the queued key goes to
    ' whichever control has focus when it is processed.
    If e.KeyCode = Windows.Forms.Keys.Enter Then
      CboStyle.Focus()
      SendKeys.Send("{F4}")
    ElseIf e.KeyCode = Windows.Forms.Keys.F1 Then
      ' The query returns a Name and a Code column. isnull turns a null active flag into an empty
      ' string, so only rows flagged 'N' are left out.
      StrStr = "select DesignName Name,DesignCode Code from DesignMaster S where isnull(S.active,'')<>'N' "
      StrStr = StrStr & " order by DesignName"
      ' FillComboBox1's return value is assigned back to CboDesign, and focus is then put back on
      ' it so the user can pick from the reloaded list.
      CboDesign = FillComboBox1(CboDesign, StrStr, MainCon, "ALL", 1)
      CboDesign.Focus()
    End If
  End Sub

  Private Sub CboDesign_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDesign.SelectedIndexChanged

  End Sub


  Private Sub CboSize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSize.SelectedIndexChanged

  End Sub

  Private Sub CboColour_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboColour.Enter
    BackColorSk(sender, 1)
  End Sub

  Private Sub CboColour_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboColour.KeyDown
    ' Same pattern as the design combo: Enter moves on to the salesman combo and opens its list
    ' with F4.
    If e.KeyCode = Windows.Forms.Keys.Enter Then
      CboSalesMan.Focus()
      SendKeys.Send("{F4}")
    ElseIf e.KeyCode = Windows.Forms.Keys.F1 Then
      ' Colour list: same active-flag filter as the design list, sorted by ColourName.
      StrStr = "select ColourName Name,ColourCode Code from ColourMaster S where isnull(S.active,'')<>'N' "
      StrStr = StrStr & " order by ColourName"
      CboColour = FillComboBox1(CboColour, StrStr, MainCon, "ALL", 1)
      CboColour.Focus()
    End If
  End Sub

  ''' <summary>
  ''' Leaving passes 0 here, while the check boxes' Leave handlers pass 2.
  ''' </summary>
  Private Sub CboColour_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboColour.Leave
    BackColorSk(sender, 0)
  End Sub

  Private Sub CboColour_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboColour.SelectedIndexChanged

  End Sub

  Private Sub CboStyle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStyle.KeyDown
    ' Enter moves on to the colour combo and opens its list with F4, which continues the design,
    ' style, colour chain.
    If e.KeyCode = Windows.Forms.Keys.Enter Then
      CboColour.Focus()
      SendKeys.Send("{F4}")
    ElseIf e.KeyCode = Windows.Forms.Keys.F1 Then
      ' Style list: same active-flag filter, sorted by StyleName, and the result of FillComboBox1
      ' is again assigned back to the control.
      StrStr = "select StyleName Name,StyleCode Code from StyleMaster S where isnull(S.active,'')<>'N' "
      StrStr = StrStr & " order by StyleName"
      CboStyle = FillComboBox1(CboStyle, StrStr, MainCon, "ALL", 1)
      CboStyle.Focus()
    End If
  End Sub

  Private Sub CboStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboStyle.SelectedIndexChanged

  End Sub

  Private Sub DtpStock_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpStock.KeyDown
    ' Enter starts the second chain at the branch check box. No F4 is sent, because the next
    ' control is not a combo.
    If e.KeyCode = Windows.Forms.Keys.Enter Then
      ChkBranch.Focus()
    End If
  End Sub

  Private Sub DtpStock_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpStock.ValueChanged

  End Sub

  Private Sub ChkWithNilSales_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkWithNilSales.CheckedChanged

  End Sub

  Private Sub ChkWithNilSales_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkWithNilSales.Enter
    BackColorSk(sender, 1)
  End Sub

  Private Sub ChkWithNilSales_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkWithNilSales.KeyDown
    ' Enter on this last check box ends the chain at the view button and does not trigger it.
    If e.KeyCode = Windows.Forms.Keys.Enter Then
      CmdView.Focus()
    End If
  End Sub

  Private Sub ChkWithNilSales_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkWithNilSales.Leave
    BackColorSk(sender, 2)
  End Sub

  Private Sub CboDepartment_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDepartment.SelectedIndexChanged

  End Sub

  Private Sub CboDivision_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDivision.SelectedIndexChanged

  End Sub

  Private Sub CboBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

  End Sub

  Private Sub cboMetal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMetal.SelectedIndexChanged

  End Sub

  Private Sub CboProName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboProName.SelectedIndexChanged

  End Sub

  Private Sub CboSubProName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSubProName.SelectedIndexChanged

  End Sub

  Private Sub DtpFrDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpFrDate.ValueChanged

  End Sub

  Private Sub ChkBranch_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkBranch.CheckedChanged

  End Sub

  Private Sub ChkBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkBranch.Enter
    BackColorSk(sender, 1)
  End Sub

  Private Sub ChkBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkBranch.KeyDown
    If e.KeyCode = Windows.Forms.Keys.Enter Then
      ' Enter moves from the branch check to the nil-sales check, the next step before the
      ' with-nil-sales check.
      ChkNilSales.Focus()
    End If
  End Sub

  Private Sub ChkBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkBranch.Leave
    BackColorSk(sender, 2)
  End Sub

  Private Sub ChkNilSales_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkNilSales.Enter
    BackColorSk(sender, 1)
  End Sub

  Private Sub ChkNilSales_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkNilSales.KeyDown
    If e.KeyCode = Windows.Forms.Keys.Enter Then
      ChkWithNilSales.Focus()
    End If
  End Sub

  Private Sub ChkNilSales_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkNilSales.Leave
    BackColorSk(sender, 2)
  End Sub
End Class
