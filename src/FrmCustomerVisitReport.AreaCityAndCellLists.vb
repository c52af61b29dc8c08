' Loads the filter lists for the customer visit report and moves keyboard focus through them. The
' area, cell and city lists hold distinct values from Customer rows whose de is not 'Y'. The
' branch combo holds active Branch rows. Pressing Enter in the area list reloads the cities for
' the checked areas, and focus then runs city, branch, from-date; F1 reloads the list it is
' pressed in. FillCell and FillCity both overwrite the form-level TCusCode field with a comma list
' built from checked items.
Partial Public Class FrmCustomerVisitReport
	Inherits System.Windows.Forms.Form

	Private Sub FillCell()
		Dim I As Integer
		Dim tempSQL As String = ""
		Dim WhereCondCharges As String = " and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
		TCusCode = ""
		TCusCode = ""
		With CboBranch
			For I = 0 To .Items.Count - 1
				' Checking item 0 selects every branch. Items whose first ten characters trim to
				' ALL are skipped.
				If .Items(I).Checked = True Or .Items(0).Checked = True Then
					If Trim(Mid(Trim(.Items(I).Text), 1, 10)) <> "ALL" Then
						' Val reads only the leading number, so an item like "12`Main" adds "12,".
						TCusCode = TCusCode & Val(Trim(Mid(.Items(I).Text, 1, InStr(Trim(.Items(I).Text), "`") + 1))) & ","
					End If
				End If
			Next
		End With
		If Trim(TCusCode) = "" Then
			WhereCondCharges = WhereCondCharges
		ElseIf Trim(TCusCode) = "0" Then
			WhereCondCharges = WhereCondCharges
		ElseIf Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then
			' Drops the trailing comma, so "3,7," becomes "3,7" for the IN list.
			TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
			WhereCondCharges = WhereCondCharges & " and isnull(Branch,0) in(" & Trim(TCusCode) & ") "
		Else
		End If
		' Each distinct Cell becomes an item with code 0. A null Cell shows as an empty name.
		tempSQL = "select distinct isnull(Cell,'') Name,0 Code from Customer where isnull(de,'')<>'Y' "
		tempSQL = tempSQL & " Order By Name"
		LstCell = FillListView(LstCell, 550, tempSQL, MainCon, "ALL            SAVINGS CUSTOMER MOBILE")
		LstCell.Focus()
	End Sub

	Private Sub LstCell_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstCell.Leave
		BackColorSk(sender, False)
	End Sub

	Private Sub LstArea_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstArea.Enter
		BackColorSk(sender, 1)
	End Sub
	Private Sub LstArea_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstArea.KeyDown
		' The cities are rebuilt before focus moves, so the city list matches the areas checked at
		' that moment.
		If e.KeyCode = Keys.Enter Then
			FillCity()
			LstCity.Focus()
		ElseIf e.KeyCode = Keys.F1 Then
			FillArea()
		End If
	End Sub
	Private Sub FillArea()
		Dim tempSQL As String = ""
		tempSQL = "select distinct isnull(Area,'') Name,0 Code from Customer where isnull(de,'')<>'Y' "
		tempSQL = tempSQL & " Order By Name"
		LstArea = FillListView(LstArea, 550, tempSQL, MainCon, "ALL")
	End Sub
	Private Sub LstArea_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstArea.Leave
		BackColorSk(sender, False)
	End Sub
	Private Sub LstCity_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstCity.Enter
		BackColorSk(sender, 1)
	End Sub
	Private Sub LstCity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstCity.KeyDown
		If e.KeyCode = Keys.Enter Then
			CboBranch.Focus()
		ElseIf e.KeyCode = Keys.F1 Then
			FillCity()
		End If
	End Sub
	Private Sub FillCity()
		Dim I As Integer
		Dim tempSQL As String = ""
		tempSQL = "select distinct isnull(City,'') Name,0 Code from Customer where isnull(de,'')<>'Y' "
		TCusCode = ""
		With LstArea
			For I = 0 To .Items.Count - 1
				' Only items that are themselves checked count. Checking ALL adds nothing here,
				' which leaves the city list unfiltered.
				If .Items(I).Checked = True Then
					If Trim(Mid(Trim(.Items(I).Text), 1, 10)) <> "ALL" Then
						' Takes the text before the first backtick and doubles apostrophes, so
						' "O'Hara`x" adds 'O''Hara',.
						TCusCode = TCusCode & "'" & Replace(Trim(Mid(.Items(I).Text, 1, InStr(Trim(.Items(I).Text), "`") - 1)), "'", "''") & "',"
					End If
				End If
			Next
		End With
		' If no real area is checked, no Area condition is added and every city is listed.
		If Trim(TCusCode) = "" Then
			tempSQL = tempSQL & " "
		ElseIf Trim(TCusCode) = "0" Then
			tempSQL = tempSQL & " "
		ElseIf Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then
			TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
			tempSQL = tempSQL & " and Area in(" & Trim(TCusCode) & ") "
		Else
			tempSQL = tempSQL & " "
		End If
		tempSQL = tempSQL & " Order By Name"
		LstCity = FillListView(LstCity, 550, tempSQL, MainCon, "ALL")
	End Sub
	Private Sub LstCity_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstCity.Leave
		BackColorSk(sender, False)
	End Sub
	Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
		BackColorSk(sender, 1)
	End Sub
	Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
		If e.KeyCode = Keys.Enter Then
			' Enter ends the list sequence of area, city and branch by moving to the from-date
			' picker.
			DtpFrDate.Focus()
		ElseIf e.KeyCode = Keys.F1 Then
			' If the DEFAULTBRANCHCODE value read through SKPARAMCONTROL is 0, branches are sorted
			' by name. Otherwise, with a value of 5 for example, branch 5 gets Rno 1 and the
			' others get Rno 2, so the default branch is listed first. Branches with active = 'N'
			' are excluded either way.
			CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
		End If
	End Sub
	Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
		BackColorSk(sender, False)
	End Sub
End Class
