' Builds a cascading filter on the form from checked list views. The checked schemes and branches
' narrow a savmaster subquery, and the customers it returns supply the distinct mobile numbers,
' areas and cities shown in three lists. Pressing Enter in the mobile list fills the area list,
' narrowed further by the checked mobiles. Enter in the area list fills the city list, narrowed by
' both the checked mobiles and the checked areas, and Enter in the city list moves on to the
' from-date picker. F1 in any list refills only that list. Each fill method clears and reuses the
' shared TCusCode string as a scratch buffer before every loop, and the lists turn aqua while they
' have focus.
Partial Public Class FrmSavingsClosed
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Str is an Object, so its BackColor is resolved at run time. Pattern 1 paints it aqua to mark
    ''' focus, and any other value restores the form's own background.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Me.BackColor
        End If
    End Sub
    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        ' When not at head office, at least one branch must be checked. On failure, focus goes
        ' back to the branch list and the highlight stays on, because the reset below is skipped.
        If HeadOffice = False And CboBranch.CheckedItems.Count = 0 Then MsgBox("Invalid Branch Selection") : CboBranch.Focus() : Exit Sub
        BackColorSk(sender, 0)
    End Sub

    Private Sub LstCell_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstCell.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub LstCell_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstCell.KeyDown
        ' Enter builds the area list from the current mobile selection and moves to it. F1
        ' rebuilds the mobile list itself, for example after the branches or schemes change.
        If e.KeyCode = Keys.Enter Then FillArea() : LstArea.Focus() Else If e.KeyCode = Keys.F1 Then FillCell()
    End Sub
    Private Sub FillCell()
        Dim I As Integer
        Dim str, STRCUS As String
        str = ""
        TCusCode = "" : TCusCode = ""
        ' Checking item 0 counts as checking every scheme. Items whose first 10 characters trim to
        ' ALL are skipped. Every other item adds Val of the text after its backtick, so "Gold
        ' Plan`12" adds "12,".
        For I = 0 To CboScheme.Items.Count - 1
            If CboScheme.Items(I).Checked = True Or CboScheme.Items(0).Checked = True Then
                If Trim(Mid(Trim(CboScheme.Items(I).Text), 1, 10)) <> "ALL" Then TCusCode = TCusCode & Val(Trim(Mid(CboScheme.Items(I).Text, InStr(Trim(CboScheme.Items(I).Text), "`") + 1))) & ","
            End If
        Next
        ' An empty TCusCode means nothing was picked, so no scheme clause is added. Otherwise the
        ' trailing comma is cut, so "12,5," becomes "12,5" and STRCUS gains " and
        ' isnull(SchemeCode,0) in(12,5) ". STRCUS starts as Nothing, which VB string concatenation
        ' treats as empty.
        If Trim(TCusCode) = "" Then
        ElseIf Trim(TCusCode) = "0" Then
        Else
            If Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1) : STRCUS = STRCUS & " and isnull(SchemeCode,0) in(" & Trim(TCusCode) & ") "
        End If

        ' TCusCode is cleared here so the scheme codes do not leak into the branch list. Branch
        ' codes are then collected by the same rules into a Branch clause.
        TCusCode = "" : TCusCode = ""
        For I = 0 To CboBranch.Items.Count - 1
            If CboBranch.Items(I).Checked = True Or CboBranch.Items(0).Checked = True Then
                If Trim(Mid(Trim(CboBranch.Items(I).Text), 1, 10)) <> "ALL" Then TCusCode = TCusCode & Val(Trim(Mid(CboBranch.Items(I).Text, InStr(Trim(CboBranch.Items(I).Text), "`") + 1))) & ","
            End If
        Next
        If Trim(TCusCode) = "" Then
        ElseIf Trim(TCusCode) = "0" Then
        Else
            If Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1) : STRCUS = STRCUS & " and isnull(Branch,0) in(" & Trim(TCusCode) & ") "
        End If

        ' STRCUS sits inside the subquery, so scheme and branch limit the savmaster rows.
        ' Customers and savings rows flagged de='Y' are both left out. Code is a constant 0, so
        ' each row carries only its name.
        str = "select distinct isnull(Cell,'') Name,0 Code from Customer where isnull(de,'')<>'Y' and " & _
        "cuscode in(select distinct cuscode from " & TRANDB & ".dbo.savmaster where isnull(de,'')<>'Y' " & STRCUS
        str = str & ") Order By Name"
        ' The 12 spaces keep ALL alone in the first 10 characters, so text of this form matches
        ' the Trim(Mid(...,1,10)) = "ALL" tests the loops use to skip ALL entries.
        LstCell = FillListView(LstCell, 550, str, MainCon, "ALL" & Space(12) & "SAVINGS CUSTOMER MOBILE")
        LstCell.Focus()
    End Sub
    Private Sub LstCell_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstCell.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub LstArea_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstArea.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub LstArea_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstArea.KeyDown
        If e.KeyCode = Keys.Enter Then FillCity() : LstCity.Focus() Else If e.KeyCode = Keys.F1 Then FillArea()
    End Sub
    ''' <summary>
    ''' Uses the same scheme and branch filters as FillCell, then narrows the result to the mobile
    ''' numbers checked in LstCell.
    ''' </summary>
    Private Sub FillArea()
        Dim I As Integer
        Dim str, STRCUS As String
        str = ""
        TCusCode = "" : TCusCode = ""
        For I = 0 To CboScheme.Items.Count - 1
            If CboScheme.Items(I).Checked = True Or CboScheme.Items(0).Checked = True Then
                If Trim(Mid(Trim(CboScheme.Items(I).Text), 1, 10)) <> "ALL" Then TCusCode = TCusCode & Val(Trim(Mid(CboScheme.Items(I).Text, InStr(Trim(CboScheme.Items(I).Text), "`") + 1))) & ","
            End If
        Next
        If Trim(TCusCode) = "" Then
        ElseIf Trim(TCusCode) = "0" Then
        Else
            If Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1) : STRCUS = STRCUS & " and isnull(SchemeCode,0) in(" & Trim(TCusCode) & ") "
        End If

        TCusCode = "" : TCusCode = ""
        For I = 0 To CboBranch.Items.Count - 1
            If CboBranch.Items(I).Checked = True Or CboBranch.Items(0).Checked = True Then
                If Trim(Mid(Trim(CboBranch.Items(I).Text), 1, 10)) <> "ALL" Then TCusCode = TCusCode & Val(Trim(Mid(CboBranch.Items(I).Text, InStr(Trim(CboBranch.Items(I).Text), "`") + 1))) & ","
            End If
        Next
        If Trim(TCusCode) = "" Then
        ElseIf Trim(TCusCode) = "0" Then
        Else
            If Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1) : STRCUS = STRCUS & " and isnull(Branch,0) in(" & Trim(TCusCode) & ") "
        End If


        str = "select distinct isnull(Area,'') Name,0 Code from Customer where isnull(de,'')<>'Y' and " & _
        "cuscode in(select distinct cuscode from " & TRANDB & ".dbo.savmaster where isnull(de,'')<>'Y' " & STRCUS
        ' The subquery is closed here, before the mobile filter is added, so that filter applies
        ' to Customer's own Cell column and not to savmaster.
        str = str & ") "

        TCusCode = ""
        ' Unlike the scheme and branch loops, only items that are actually checked count here, and
        ' item 0 gives no select-all. The part before the backtick is wrapped in single quotes
        ' with any inner quotes doubled, so "98765`0" adds "'98765',".
        With LstCell
            For I = 0 To .Items.Count - 1
                If .Items(I).Checked = True Then
                    If Trim(Mid(Trim(.Items(I).Text), 1, 10)) <> "ALL" Then TCusCode = TCusCode & "'" & Replace(Trim(Mid(.Items(I).Text, 1, InStr(Trim(.Items(I).Text), "`") - 1)), "'", "''") & "',"
                End If
            Next
        End With
        ' With no checked mobiles, the area list stays unfiltered. Otherwise the trailing comma is
        ' dropped and an in(...) clause on Cell is appended before the ordering.
        If Trim(TCusCode) = "" Then
            str = str & " "
        ElseIf Trim(TCusCode) = "0" Then
            str = str & " "
        Else
            If Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1) : str = str & " and isnull(Cell,'') in(" & Trim(TCusCode) & ") " Else str = str & " "
        End If

        str = str & " Order By Name"
        LstArea = FillListView(LstArea, 550, str, MainCon, "ALL" & Space(12) & "SAVINGS CUSTOMER AREA")
        LstArea.Focus()

    End Sub
    Private Sub LstArea_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstArea.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub LstCity_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstCity.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub LstCity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstCity.KeyDown
        ' Enter ends the cascade by moving to the from-date picker. F1 refills the city list.
        If e.KeyCode = Keys.Enter Then DtpFrDate.Focus() Else If e.KeyCode = Keys.F1 Then FillCity()
    End Sub
    ''' <summary>
    ''' Uses With blocks but keeps the same scheme and branch rules as FillCell. It then narrows the
    ''' result by both the checked mobiles and the checked areas.
    ''' </summary>
    Private Sub FillCity()
        Dim I As Integer
        Dim str, STRCUS As String
        str = ""
        TCusCode = "" : TCusCode = ""
        With CboScheme
            For I = 0 To .Items.Count - 1
                If .Items(I).Checked = True Or .Items(0).Checked = True Then
                    If Trim(Mid(Trim(.Items(I).Text), 1, 10)) <> "ALL" Then TCusCode = TCusCode & Val(Trim(Mid(.Items(I).Text, InStr(Trim(.Items(I).Text), "`") + 1))) & ","
                End If
            Next
        End With
        If Trim(TCusCode) = "" Then
        ElseIf Trim(TCusCode) = "0" Then
        Else
            If Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1) : STRCUS = STRCUS & " and isnull(SchemeCode,0) in(" & Trim(TCusCode) & ") "
        End If

        TCusCode = "" : TCusCode = ""
        With CboBranch
            For I = 0 To .Items.Count - 1
                If .Items(I).Checked = True Or .Items(0).Checked = True Then
                    If Trim(Mid(Trim(.Items(I).Text), 1, 10)) <> "ALL" Then TCusCode = TCusCode & Val(Trim(Mid(.Items(I).Text, InStr(Trim(.Items(I).Text), "`") + 1))) & ","
                End If
            Next
        End With
        If Trim(TCusCode) = "" Then
        ElseIf Trim(TCusCode) = "0" Then
        Else
            If Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1) : STRCUS = STRCUS & " and isnull(Branch,0) in(" & Trim(TCusCode) & ") "
        End If

        str = "select distinct isnull(City,'') Name,0 Code from Customer where isnull(de,'')<>'Y' and " & _
        "cuscode in(select distinct cuscode from " & TRANDB & ".dbo.savmaster where isnull(de,'')<>'Y' " & STRCUS
        ' The subquery closes here, so the mobile and area clauses that follow filter Customer
        ' columns directly.
        str = str & ") "

        TCusCode = ""
        With LstCell
            For I = 0 To .Items.Count - 1
                If .Items(I).Checked = True Then
                    If Trim(Mid(Trim(.Items(I).Text), 1, 10)) <> "ALL" Then TCusCode = TCusCode & "'" & Replace(Trim(Mid(.Items(I).Text, 1, InStr(Trim(.Items(I).Text), "`") - 1)), "'", "''") & "',"
                End If
            Next
        End With
        If Trim(TCusCode) = "" Then
            str = str & " "
        ElseIf Trim(TCusCode) = "0" Then
            str = str & " "
        Else
            If Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1) : str = str & " and isnull(Cell,'') in(" & Trim(TCusCode) & ") " Else str = str & " "
        End If

        TCusCode = ""
        ' Checked areas are quoted the same way as mobiles and added as a second in(...) clause. A
        ' city is therefore listed only if some customer matches both a checked mobile and a
        ' checked area, whenever both lists have checks.
        With LstArea
            For I = 0 To .Items.Count - 1
                If .Items(I).Checked = True Then
                    If Trim(Mid(Trim(.Items(I).Text), 1, 10)) <> "ALL" Then TCusCode = TCusCode & "'" & Replace(Trim(Mid(.Items(I).Text, 1, InStr(Trim(.Items(I).Text), "`") - 1)), "'", "''") & "',"
                End If
            Next
        End With
        If Trim(TCusCode) = "" Then
            str = str & " "
        ElseIf Trim(TCusCode) = "0" Then
            str = str & " "
        Else
            If Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1) : str = str & " and isnull(Area,'') in(" & Trim(TCusCode) & ") " Else str = str & " "
        End If

        ' Both optional clauses must be appended before Order By, because SQL does not allow
        ' filter conditions after it.
        str = str & " Order By Name"
        LstCity = FillListView(LstCity, 550, str, MainCon, "ALL" & Space(12) & "SAVINGS CUSTOMER CITY")
        LstCity.Focus()

    End Sub
    Private Sub LstCity_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstCity.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub
End Class
