' Handles keyboard navigation and validation for the savings-number and entry fields of the
' new-savings form, plus a popup panel for temporary instalment entries. Pressing Enter in a field
' either checks its value or moves focus to the next field. For certain company codes, the code
' skips fields by calling the next field's KeyDown handler directly with the shared E1 argument.
' The savings number is checked against savmaster for the scheme chosen in CboScheme, and the
' matched customer code is kept in tcuscode. F3 in the remarks box opens FrameView, behind a
' password for some codes, and for one code pre-fills its group and number through SavNoGet.
Imports System.Data.SqlClient
Partial Public Class frmSavNewSavings
    Inherits System.Windows.Forms.Form

    Private Sub CboSavNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSavNo.Enter
        ' Every Enter handler in this file makes this same BackColorSk(sender, 1) call when its
        ' control gains focus.
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboSavNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSavNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A blank or all-space entry is refused, and focus returns to the savings-number box.
            If Trim(CboSavNo.Text) <> "" Then
                Dim TSaV As Integer = 0
                ' Resetting tcuscode first keeps a customer code from an earlier lookup from
                ' surviving when no row matches.
                tcuscode = 0
                ' The scheme code is the number after the first backtick in CboScheme's text:
                ' "Gold`12" gives InStr 5, Mid from 6 gives "12", and Val gives 12. With no
                ' backtick, InStr returns 0, Mid takes the whole text, and Val reads only its
                ' leading digits. Single quotes in the savings number are doubled, and rows with
                ' de set to 'Y' are excluded.
                Dim Col As SqlDataReader = SKDATA("select * from savmaster where savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & "  and isnull(de,'')<>'Y' ", TranCon)
                ' Counts the matching rows; when several match, tcuscode ends up holding the last
                ' row's cuscode.
                Do While Col.Read
                    tcuscode = Col("cuscode")
                    TSaV = TSaV + 1
                Loop
                If Not Col.IsClosed Then Col.Close()
                ' Focus moves to the amount only when exactly one row matched and its customer
                ' code is nonzero; every other outcome shows a message and leaves focus here.
                If TSaV = 0 Then
                    MsgBox("Invalid SavNo")
                    Exit Sub
                ElseIf TSaV > 1 Then
                    MsgBox("Multy SavNo Please Check")
                    Exit Sub
                ElseIf Val(tcuscode) = 0 Then
                    MsgBox("CusCode Invalid in Savings Master Please Check")
                    Exit Sub
                End If
                TxtAmount.Focus()
            Else
                MsgBox("Please Fill Saving No")
                CboSavNo.Focus()
            End If
        End If
    End Sub

    Private Sub RadioCash_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioCash.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub RadioCash_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioCash.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' For the listed company codes the ID-proof box is skipped and the remarks handler
            ' runs at once with E1. That handler acts only when E1's KeyCode is Enter or F3.
            If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Then
                TxtRemarks_KeyDown(TxtRemarks, E1)
            Else
                TxtIDProof.Focus()
            End If
        End If
    End Sub

    Private Sub TxtRemarks_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Builds the suggested group and next savings number for the temporary panel. The group comes
    ''' from YearControl in the first BControl row. The number is the highest CurrentNo plus one, or
    ''' 1 when there is no row or the maximum is null.
    ''' </summary>
    Private Sub SavNoGet()

        Dim Per As Integer = 0
        Dim [Cstr] As String = ""
        Dim Colcou As Long = 1
        [Cstr] = ""
        Dim RsNo As SqlDataReader = SKDATA("Select * from BControl", TranCon)
        If RsNo.Read = True Then

            ' Concatenating with "" turns a DBNull YearControl into an empty string, so a null
            ' value yields an empty group.
            [Cstr] = IIf(RsNo!YearControl & "" = "", "", RsNo!YearControl)
        End If
        If Not RsNo.IsClosed Then RsNo.Close()
        ' For this company code the group from BControl is replaced with a fixed value.
        If UCase(Trim(compcode)) = "SRRD9" Then
            [Cstr] = 2023
        End If
        If UCase(Trim(compcode)) = "SRRD9" Then
            ' This company code reads the numbering from SchemeConversion, and the other codes
            ' read it from Scheme. Both use MainCon, while BControl is read on TranCon.
            Dim Con As SqlDataReader = SKDATA("Select * from SchemeConversion where isnull(SeperateNo,'')='Y' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)), MainCon)
            If Con.Read = True Then
                Per = 1
            End If
            If Not Con.IsClosed Then Con.Close()
            ' A scheme flagged SeperateNo='Y' counts only its own rows. Otherwise the maximum is
            ' taken over all non-separate schemes, which then share one sequence. Example: a
            ' maximum CurrentNo of 41 suggests 42.
            If Per = 1 Then
                Con = SKDATA("Select max(CurrentNo) CurrentNo from SchemeConversion where schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)), MainCon)
            Else
                Con = SKDATA("Select max(CurrentNo) CurrentNo from SchemeConversion where isnull(SeperateNo,'')<>'Y' ", MainCon)
            End If
            If Con.Read = True Then
                If Not Con!CurrentNo Is DBNull.Value Then
                    Colcou = Con!CurrentNo + 1
                End If
            End If
            If Not Con.IsClosed Then Con.Close()
        Else
            Dim Con As SqlDataReader = SKDATA("Select * from Scheme where isnull(SeperateNo,'')='Y' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)), MainCon)
            If Con.Read = True Then
                Per = 1
            End If
            If Not Con.IsClosed Then Con.Close()
            If Per = 1 Then
                Con = SKDATA("Select max(CurrentNo) CurrentNo from Scheme where schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)), MainCon)
            Else
                Con = SKDATA("Select max(CurrentNo) CurrentNo from Scheme where isnull(SeperateNo,'')<>'Y' ", MainCon)
            End If
            If Con.Read = True Then
                If Not Con!CurrentNo Is DBNull.Value Then
                    Colcou = Con!CurrentNo + 1
                End If
            End If
            If Not Con.IsClosed Then Con.Close()
        End If


        ' The values are written and then TxtSavNoTmp's key handler runs with E1, as if the user
        ' had pressed a key there.
        TxtGroupTmp.Text = Trim([Cstr])
        TxtSavNoTmp.Text = Val(Colcou)
        TxtSavNoTmp_KeyDown(TxtSavNoTmp, E1)

    End Sub
    ''' <summary>
    ''' On Enter, weight-based schemes (SchemeWC "W") go to the weight box, and the rest go to the
    ''' instalment count. F3 opens the temporary instalment panel, but only for the codes listed
    ''' below.
    ''' </summary>
    Private Sub TxtRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks.KeyDown
        If e.KeyCode = Keys.Enter Then
            If UCase(Trim(SchemeWC)) = "W" Then
                TxtWeight.Focus()
            Else
                TxtNo_Ins.Focus()
                If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Then
                    ' For these codes the instalment-count handler runs at once instead of waiting
                    ' for the user.
                    TxtNo_Ins_KeyDown(TxtNo_Ins, E1)

                End If

            End If
        ElseIf e.KeyCode = Keys.F3 Then
            If UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Then
                ' This subset must enter the SAVTMPINSTALMENTPASSWORD parameter, compared without
                ' regard to case and trimmed only on the typed side. A mismatch exits before the
                ' panel is touched.
                If UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Then
                    Dim Str As String = Trim(InputBox("Enter The Password", "R.Anand"))
                    If UCase(Trim(Str)) = UCase(SKPARAMCONTROL("SAVTMPINSTALMENTPASSWORD", "PARAMTEXT")) Then
                    Else
                        MsgBox("Invalid Password")
                        Exit Sub
                    End If
                End If
                With Msf
                    ' Resets the grid to its header row alone with eight columns, and column 3 is
                    ' hidden.
                    .Rows.Count = 1
                    .Cols.Count = 8
                    .Row = .Rows.Count - 1
                    .Item(0, 0) = "Sno"
                    .Cols(0).Width = 80
                    .Item(0, 1) = "Date"
                    .Cols(1).Width = 110
                    .Item(0, 2) = "RecNo"
                    .Cols(2).Width = 100
                    .Item(0, 3) = "Empty"
                    .Cols(3).Visible = False
                    .Item(0, 4) = "Amount"
                    .Cols(4).Width = 125
                    .Item(0, 5) = "Rate"
                    .Cols(5).Width = 100
                    .Item(0, 6) = "Weight"
                    .Cols(6).Width = 125
                    .Item(0, 7) = "Ins_No"
                    .Cols(7).Width = 80
                End With
                With FrameView
                    .Visible = True
                    .Width = 794
                    .Height = 445
                    .Top = 70
                    .Left = 2
                    .Refresh()
                    CmdUpDate.Width = 65
                    CmdUpDate.Height = 28
                    CmdUpDate.Refresh()
                    ' The panel's temporary fields are cleared before Calc1 runs, so it works on
                    ' empty inputs.
                    TxtGroupTmp.Text = ""
                    TxtSavNoTmp.Text = ""
                    TxtSavNoLive.Text = ""
                    TxtNoInsTmp.Text = ""
                    TxtRecIssNoTmp.Text = ""
                    TxtAmountTmp.Text = ""
                    Calc1()
                    ' For this code the group and number cannot be typed. They are filled by
                    ' SavNoGet, and then the number's key handler runs again here.
                    If UCase(Trim(compcode)) = "SRRD9" Then
                        TxtGroupTmp.Enabled = False
                        TxtSavNoTmp.Enabled = False
                        TxtGroupTmp.Text = ""
                        TxtSavNoTmp.Text = ""
                        Call SavNoGet()
                        TxtSavNoTmp_KeyDown(TxtSavNoTmp, E1)
                    End If
                    TxtGroupTmp.Focus()
                End With
            End If
        End If
    End Sub

    Private Sub TxtWeight_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWeight.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtWeight_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWeight.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtNo_Ins.Focus()
        Else
            ' Any key other than Enter is flagged as handled; only Enter moves focus on to the
            ' instalment count.
            e.Handled = True
        End If
    End Sub

    Private Sub LstAdd_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstAdd.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub LstAdd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstAdd.KeyDown
        Dim i As Integer = 0
        With LstAdd
            ' Delete removes only the first selected item, and only when the list has items and a
            ' selection.
            If e.KeyCode = Keys.Delete And .Items.Count > 0 And .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()
                ' Renumbers the first column from 1 so the numbering stays continuous: deleting
                ' the middle of 1, 2, 3 leaves 1, 2. An emptied list runs the loop zero times.
                For i = 1 To .Items.Count
                    .Items.Item(i - 1).Text = i
                Next

            End If
        End With
    End Sub

    Private Sub TxtNo_Ins_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNo_Ins.Enter
        BackColorSk(sender, 1)
    End Sub

End Class
