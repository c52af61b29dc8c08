Imports OBVITO.conset
Imports System.Data.SqlClient
Partial Public Class frmSavNewSavings
    Inherits System.Windows.Forms.Form

    Private Sub TxtBillNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBillNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(TxtBillNo.Text) = "" Then
                MsgBox("Invalid BillNo")
                Exit Sub
            End If
            ' Needs an item selected in LstAll, as SelectedItems(0) fails on an empty selection.
            ' The customer code is the number after the backtick in its text. Val reads only
            ' leading digits, so a non-numeric bill number becomes 0. Sums received gold weight
            ' for this bill on the receipt date, leaving out bills already issued that day.
            Dim RD As SqlDataReader = SKDATA("Select sum(isnull(Weight,0)) Wt from Sales where isnull(de,'')<>'Y' and RecIssNo=" & Val(TxtBillNo.Text) & " and RDate='" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' and BillNo not in(Select distinct BillNo from Sales Where isnull(de,'')<>'Y' and RDate='" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "' and RecIss='I')  and isnull(Adjt,'')<>'Y' and Metal='G' and isnull(BillType,'') in('EXR','EXP','PUR') and Entrypoint in('SALES') and TCusCode=" & Val(Trim(Mid(LstAll.SelectedItems(0).Text, InStr(Trim(LstAll.SelectedItems(0).Text), "`") + 1))), tranCon)
            ' Only these company codes get the weight pre-check. For every other code the lines
            ' are loaded straight away.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
                If RD.Read Then
                    If Val(RD("Wt") & "") <= 0 Then
                        RD.Close()
                        MsgBox("Invalid BillNo")
                        Exit Sub
                    End If
                    ' The scheme number is the value after the backtick in CboScheme. Scheme 17
                    ' needs at least 4 g of summed gross weight, and every other scheme needs 8 g.
                    If Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 17 Then
                        If Val(RD("Wt") & "") < 4 Then
                            RD.Close()
                            MsgBox("Minimum Weight 4 Gm")
                            Exit Sub
                        End If
                    Else
                        If Val(RD("Wt") & "") < 8 Then
                            RD.Close()
                            MsgBox("Minimum Weight 8 Gm")
                            Exit Sub
                        End If
                    End If
                Else
                    RD.Close()
                    MsgBox("Invalid BillNo")
                    Exit Sub
                End If

            End If
            ' R counts only the lines added by this load. Rows already in the grid stay, and new
            ' rows are appended after them.
            R = 0
            Dim Squery As String = ""
            ' The constant stone columns and Sno 0 give metal lines the same column list as the
            ' stone query, which UNION ALL needs. This list also takes bill type EX, which the
            ' weight sum above does not include.
            Squery = "Select 0 DiaStnWt,0 DiaStnWtCt,0 DiaStnWtGm,Null StoneCalc,0 Sno,Metal,BillType,Remarks,Pieces,Weight,LessWeight,NetWeight,Purity,PureWeight,Rate,Total,RecIssNo,BillNo,YearControl,RDate,RefNo,Branch from Sales where isnull(de,'')<>'Y' and RecIssNo=" & Val(TxtBillNo.Text) & " and RDate='" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' and BillNo not in(Select distinct BillNo from Sales Where isnull(de,'')<>'Y' and RDate='" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' union Select distinct BillNo from SalesStone Where isnull(de,'')<>'Y' and RDate='" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "' and RecIss='I')  and isnull(Adjt,'')<>'Y' and Metal='G' and isnull(BillType,'') in('EXR','EXP','PUR','EX') and Entrypoint in('SALES') and TCusCode=" & Val(Trim(Mid(LstAll.SelectedItems(0).Text, InStr(Trim(LstAll.SelectedItems(0).Text), "`") + 1)))
            ' Sno 1 marks stone lines. Weight, NetWeight and PureWeight take the carat column when
            ' StoneCalc is 'C' and DiaStnWt otherwise. A bill counts as issued here if it appears
            ' in either Sales or SalesStone.
            Squery = Squery & " union all Select DiaStnWt,DiaStnWtCt,DiaStnWtGm,StoneCalc,1 Sno,DiaStone Metal,BillType,Remarks,Pieces,(Case when StoneCalc='C' then DiaStnWtCt else DiaStnWt end) Weight,0 LessWeight,(Case when StoneCalc='C' then DiaStnWtCt else DiaStnWt end) NetWeight,Purity,(Case when StoneCalc='C' then DiaStnWtCt else DiaStnWt end) PureWeight,Rate,Total,RecIssNo,BillNo,YearControl,RDate,RefNo,Branch from SalesStone where isnull(de,'')<>'Y' and RecIssNo=" & Val(TxtBillNo.Text) & " and RDate='" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' and BillNo not in(Select distinct BillNo from Sales Where isnull(de,'')<>'Y' and RDate='" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' union Select distinct BillNo from SalesStone Where isnull(de,'')<>'Y' and RDate='" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "' and RecIss='I')  and isnull(Adjt,'')<>'Y' and isnull(BillType,'') in('EXR','EXP','PUR','EX') and Entrypoint in('SALES') and TCusCode=" & Val(Trim(Mid(LstAll.SelectedItems(0).Text, InStr(Trim(LstAll.SelectedItems(0).Text), "`") + 1)))
            RD = SKDATA(Squery, tranCon)
            While RD.Read
                With C1FlexGrid3
                    .Rows.Count += 1
                    .Row = .Rows.Count - 1
                    ' Column 0 holds the grid row index as the line's serial number.
                    .Item(.Row, 0) = .Row
                    .Item(.Row, 1) = Trim((RD("Remarks") & ""))
                    .Item(.Row, 2) = Val((RD("Pieces") & ""))
                    .Item(.Row, 3) = Format(Val((RD("Weight") & "")), "0.000")
                    .Item(.Row, 4) = Format(Val((RD("LessWeight") & "")), "0.000")
                    .Item(.Row, 5) = Format(Val((RD("NetWeight") & "")), "0.000")
                    .Item(.Row, 6) = Format(Val((RD("Purity") & "")), "0.00")
                    .Item(.Row, 7) = Format(Val((RD("PureWeight") & "")), "0.000")
                    .Item(.Row, 8) = Format(Val((RD("Rate") & "")), "0.00")
                    .Item(.Row, 9) = Format(Val((RD("Total") & "")), "0.000")
                    .Item(.Row, 10) = Val((RD("RecIssNo") & ""))
                    .Item(.Row, 11) = Trim((RD("BillNo") & ""))
                    .Item(.Row, 12) = Trim((RD("YearControl") & ""))
                    .Item(.Row, 13) = Format((RD("RDate")), "dd/MMM/yyyy")
                    .Item(.Row, 14) = Val((RD("RefNo") & ""))
                    .Item(.Row, 15) = Val((RD("Branch") & ""))
                    .Item(.Row, 16) = UCase(Trim((RD("Metal") & "")))
                    .Item(.Row, 17) = UCase(Trim((RD("StoneCalc") & "")))
                    .Item(.Row, 18) = Val((RD("DiaStnWt") & ""))
                    .Item(.Row, 19) = Val((RD("DiaStnWtGM") & ""))
                    .Item(.Row, 20) = Val((RD("DiaStnWtCt") & ""))
                    .Item(.Row, 21) = Val((RD("Sno") & ""))
                End With
                R = R + 1
            End While
            RD.Close()
            ' No matching metal or stone line means the bill number is rejected. The grid then
            ' keeps its earlier rows.
            If R = 0 Then
                MsgBox("Invalid BillNo")
                Exit Sub
            End If
            SelfCalc()
            emps()
            TxtBillNo.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            ' SelfCalc and emps run before the checks below, which read the total boxes.
            SelfCalc()
            emps()
            ' With no row beyond row 0, nothing was loaded and focus moves on to the collection
            ' type.
            If C1FlexGrid3.Rows.Count > 1 Then
                ' These codes skip all minimum checks. The next group checks gross weight by
                ' scheme, and every other code needs a pure weight of at least 1 g.
                If UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
                ElseIf UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
                    If Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 17 Then
                        If Val(TxtGGrsWt.Text) < 4 Then
                            MsgBox("Minimum Weight 4 Gm")
                            Exit Sub
                        End If
                    Else
                        If Val(TxtGGrsWt.Text) < 8 Then
                            MsgBox("Minimum Weight 8 Gm")
                            Exit Sub
                        End If
                    End If
                Else
                    If Val(TxtGPureWt.Text) < 1 Then
                        MsgBox("Not Allow Pure Weight Less than 1 Gm")
                        Exit Sub
                    End If
                End If
                TxtAmount.Text = TxtGTotal.Text
                ' Both rates are fetched for the receipt date at the purities set in the
                ' parameters. Both must be positive even though only one is used, which also keeps
                ' the division below away from zero.
                TxtGRate.Text = bullion(Format(DtpRecDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGGOLDRATEPURITY", "PARAMDOUBLE")), "G")
                TxtSRate.Text = bullion(Format(DtpRecDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGSILVERRATEPURITY", "PARAMDOUBLE")), "S")
                If Val(TxtGRate.Text) <= 0 Then
                    MsgBox("Please GoldRate Fix")
                    Exit Sub
                End If
                If Val(TxtSRate.Text) <= 0 Then
                    MsgBox("Please SilverRate Fix")
                    Exit Sub
                End If
                ' Any scheme metal other than "G" is converted at the silver rate.
                If UCase(Trim(SchemeMetal)) = "G" Then
                    ' The scheme weight is amount divided by rate, rounded to three places. For
                    ' example, 50000 / 6250 gives 8.000.
                    TxtWeight.Text = Format(Val(Val(TxtAmount.Text) / Val(TxtGRate.Text)), "0.000")
                Else
                    TxtWeight.Text = Format(Val(Val(TxtAmount.Text) / Val(TxtSRate.Text)), "0.000")
                End If

                RadioCash.Focus()
                ' Calls the cash and instalment handlers directly with E1 to carry on the entry
                ' flow.
                RadioCash_KeyDown(RadioCash, E1)
                TxtNo_Ins_KeyDown(TxtNo_Ins, E1)
            Else
                cbocollectiontype.Focus()
            End If
        End If
    End Sub


    Private Sub TxtBillNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBillNo.Leave
        ' Enter handlers pass 1 and Leave handlers pass 0 to BackColorSk.
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtBillNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBillNo.TextChanged

    End Sub

    Private Sub TxtPurity_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPurity.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPurity_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPurity.TextChanged

    End Sub

    Private Sub TxtCopper_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCopper.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtCopper_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCopper.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Pure weight is touch plus copper. For example, 9.500 + 0.250 gives 9.750.
            TxtPureWt.Text = Format(Val(TxtTouch.Text) + Val(TxtCopper.Text), "0.000")
            TxtPureWt.Focus()
        End If
    End Sub

    Private Sub TxtCopper_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCopper.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDetails_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDetails.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDetails_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDetails.TextChanged

    End Sub

    Private Sub TxtPieces_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPieces.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPieces_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPieces.TextChanged

    End Sub

    Private Sub TxtGrosswt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGrosswt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtGrosswt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGrosswt.TextChanged

    End Sub

    Private Sub TxtNetWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNetWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtNetWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNetWt.Leave
        BackColorSk(sender, 0)
    End Sub


End Class
