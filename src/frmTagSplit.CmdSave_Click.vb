Imports System.Data.SqlClient
Partial Public Class frmTagSplit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Confirms a session date, checks the split totals against the tag's totals, asks for
    ''' confirmation, then saves each non-empty split row and lists every saved row in MsfTaged
    ''' before resetting the form for the next tag.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Dim RsDateCheck As SqlDataReader
        ' The latest session date for project code 4 is copied into DtpDate, so saved split rows
        ' take the session date rather than the picker's own value.
        RsDateCheck = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)

        ' With no row or a blank date the save stops here, before any check or write.
        If RsDateCheck.Read Then
            If Trim(RsDateCheck("Dates") & "") <> "" Then
                Me.DtpDate.Value = Format(RsDateCheck("Dates"), "dd/MMM/yyyy")
                DateValid = True
            Else
                MsgBox("Date Session Failed")
                DateValid = False
                Exit Sub
            End If
        Else
            MsgBox("Date Session Failed")
            Exit Sub
        End If


        Dim i As Integer
        Call CalcSplit()
        ' Val is applied to both sides, so "12.5" and "12.500" tally. Pieces fail only when the
        ' split total is lower: 5 split pieces against 4 passes, 3 against 4 stops.
        If Val(TxtPlusWt.Text) <> Val(TxtGrsWt.Text) Then
            MsgBox("Split Grs Weight " & Format(Val(TxtPlusWt.Text), "0.000") & " Grs Weight " & Format(Val(TxtGrsWt.Text), "0.000") & " Not Tally")
            Exit Sub
        ElseIf Val(SplitNetWt) <> Val(TxtNetWt.Text) Then
            MsgBox("Split Net Weight " & Format(Val(SplitNetWt), "0.000") & " Net Weight " & Format(Val(TxtNetWt.Text), "0.000") & " Not Tally")
            Exit Sub
        ElseIf Val(SplitLessWt) <> Val(TxtLessWt.Text) Then
            MsgBox("Split Less Weight " & Format(Val(SplitLessWt), "0.000") & " Less Weight " & Format(Val(TxtLessWt.Text), "0.000") & " Not Tally")
            Exit Sub
        ElseIf Val(TxtPlusPcs.Text) < Val(TxtPcs.Text) Then
            MsgBox("Split Pieces " & Val(TxtPlusPcs.Text) & " Piecest " & Val(TxtPcs.Text) & " Not Tally")
            Exit Sub
        End If
        Dim RSReCheck As SqlDataReader

        With MsfTaged
            .Clear()
            ' Leaves only the header row, so MsfTaged ends up holding just the rows saved by this
            ' click.
            .Rows.Count = 1 : .Row = .Rows.Count - 1
            .Item(.Row, 0) = "TagID" : .Item(.Row, 1) = "Pieces" : .Item(.Row, 2) = "GrsWeight" : .Item(.Row, 3) = "LessWeight" : .Item(.Row, 4) = "Netweight" : .Item(.Row, 5) = "RateID" : .Item(.Row, 6) = "ProductName"
            .Item(.Row, 7) = "PlusDate" : .Item(.Row, 8) = "RDate"
        End With


        ' Doubling quotes keeps a tag number containing an apostrophe inside the SQL literal. A
        ' match needs an empty idate and de not 'Y'.
        RSReCheck = SKDATA("Select * from Taged where Tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(idate,'')='' and isnull(de,'')<>'Y' ", TranCon)
        If RSReCheck.Read Then
        Else
            ' When no open tag is found, EntMode becomes 1 and a sold or missing message is shown,
            ' but execution still reaches the confirmation prompt.
            EntMode = 1
            RSReCheck = SKDATA("Select * from Taged where Tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(idate,'')<>'' and isnull(de,'')<>'Y' Order by IDate Desc", TranCon)
            If RSReCheck.Read Then
                MsgBox("This TagNo Already Sold At " & Format(RSReCheck("IDate"), "dd/MMM/yyyy") & " BillNo : " & Val(RSReCheck("RecIssNo") & ""))
            Else
                MsgBox("No Record Found")
            End If
        End If

        If MsgBox("Do You Want Save", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "R.Anand") = MsgBoxResult.No Then Exit Sub
        With MsfSplitWeight

            SavNosS = ""
            ' Row 0 is the header. Rows whose gross weight in column 2 evaluates to 0 are skipped.
            For i = 1 To .Rows.Count - 1
                If Val(.Item(i, 2) & "") <> 0 Then
                    .Row = i : StoneAdd = False
                    ' StoneAdd is True only for grid row 1, and only if that row has a nonzero
                    ' weight.
                    If i = 1 Then StoneAdd = True
                    ' Saved is reset before each call and tested after it, so a row is listed only
                    ' when save() sets it. The listed tag ID is taken from SavNos.
                    Saved = False
                    Call save()
                    TxtSplitTagID.Text = SavNosS
                    If Saved = True Then
                        MsfTaged.Rows.Count = MsfTaged.Rows.Count + 1
                        MsfTaged.Row = MsfTaged.Rows.Count - 1
                        MsfTaged.Item(MsfTaged.Row, 0) = SavNos
                        MsfTaged.Item(MsfTaged.Row, 1) = Val(.Item(i, 1) & "")
                        MsfTaged.Item(MsfTaged.Row, 2) = Format(Val(.Item(i, 2) & ""), "0.000")
                        MsfTaged.Item(MsfTaged.Row, 3) = Format(Val(.Item(i, 3) & ""), "0.000")
                        MsfTaged.Item(MsfTaged.Row, 4) = Format(Val(.Item(i, 4) & ""), "0.000")
                        MsfTaged.Item(MsfTaged.Row, 5) = ""
                        MsfTaged.Item(MsfTaged.Row, 6) = CboSubProName.Text
                        MsfTaged.Item(MsfTaged.Row, 7) = Format(DtpDate.Value, "dd/MMM/yyyy")
                        MsfTaged.Item(MsfTaged.Row, 8) = Format(DtpDate.Value, "dd/MMM/yyyy")
                    End If
                End If
            Next i


            ' The session date is read again after saving. On failure the form is closed.
            RsDateCheck = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)

            If RsDateCheck.Read Then
                If Trim(RsDateCheck("Dates") & "") <> "" Then
                    Me.DtpDate.Value = Format(RsDateCheck("Dates"), "dd/MMM/yyyy")
                    DateValid = True
                Else
                    MsgBox("Date Session Failed")
                    DateValid = False
                    Me.Close()
                End If
            Else
                MsgBox("Date Session Failed")
                Me.Close()
            End If

            Me.TxtSplitTagID.Text = SavNosS

            ' Calling the Add handler clears the form for the next entry. Afterwards the lot
            ' defaults to the first list item and focus returns to the tag number.
            Call CmdAdd_Click(CmdAdd, SKClick)
            If CboLot.Items.Count > 0 Then CboLot.Text = CboLot.Items(0)
            TxtTagNo.Focus()
        End With
    End Sub
End Class
