' Keyboard and click handlers for a tag-transfer form's stone-entry line and its add/reset
' buttons. Enter in the weight box looks up a rate; Enter in the rate box computes the amount;
' Enter in the amount box appends the line to LstAdd. LstAdd's Delete key removes a line and
' renumbers the rest. Calc is called after every add or delete. The mode in CboPCW (first letter
' P, G or C, or the full text "PIECES") picks the quantity used for the rate lookup, the amount,
' and the weight columns stored with the line.
Imports System.Data.SqlClient
Partial Public Class FrmTagInternalTransfer
    Inherits System.Windows.Forms.Form

    Private Sub TxtStWt_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtStWt.KeyDown
        Dim RsTemp As SqlDataReader
        Dim RsCode As SqlDataReader
        Dim CusCod As Double
        Dim P As Double

        ' On Enter, the rate lookup needs the customer row named FIXWASTAGE, because its code is
        ' the cuscode key into HMMCWASTAGE. If no HMMCWASTAGE row matches, TxtStRate keeps
        ' whatever it held before.
        If e.KeyCode = Keys.Enter Then
            If CboPCW.Text = "PIECES" Then
                If Val(TxtStPcs.Text) <> 0 Then
                    ' In PIECES mode the range test uses the piece count itself, e.g. 4 pieces
                    ' matches a row with fromweight 1 and ToWeight 5.
                    RsCode = SKDATA("select * from customer where cusname='FIXWASTAGE'", MainCon)
                    If RsCode.Read Then
                        P = 0
                        P = Val(TxtStPcs.Text)
                        If RsCode!CusCode IsNot System.DBNull.Value Then
                            CusCod = Val(RsCode!cuscode)
                        End If
                        If Val(CusCod) = 0 Then
                            MsgBox("Create First this Head FIXWASTAGE in AcHeadMaster ")
                            Exit Sub
                        End If

                        ' An empty size falls back to the first list entry, so this needs
                        ' CboStSize to hold at least one item.
                        If CboStSize.Text = "" Then CboStSize.Text = CboStSize.Items(0)

                        ' Each combo code is the text after the backtick, e.g. "RING`12" gives
                        ' InStr 5 and Mid from 6, which is 12. Without a backtick InStr is 0, so
                        ' Val reads the whole text.
                        RsTemp = SKDATA("select * from HMMCWASTAGE where cuscode=" & Val(CusCod) & " and " & P & " between fromweight and ToWeight and subcode=" & Val(Trim(Mid(CboStSubcode.Text, InStr(Trim(CboStSubcode.Text), "`") + 1))) & " and isnull(sizecode,0)=" & Val(Trim(Mid(CboStSize.Text, InStr(Trim(CboStSize.Text), "`") + 1))) & " and isnull(de,'')<>'Y' and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " ", MainCon)
                        If RsTemp.Read Then
                            If RsTemp!Rate IsNot System.DBNull.Value Then TxtStRate.Text = Format(Val(RsTemp!Rate), "0.00")
                        End If
                    End If
                End If

            ElseIf Val(TxtStWt.Text) <> 0 And Val(TxtStPcs.Text) <> 0 Then
                ' Outside PIECES mode the lookup key is weight per piece, which needs both fields
                ' to be nonzero.
                RsCode = SKDATA("select * from customer where cusname='FIXWASTAGE'", MainCon)
                If RsCode.Read Then
                    P = 0
                    ' Per-piece weight is rounded to three decimals, e.g. 2.5 / 4 = 0.625, which
                    ' is then tested against the fromweight to ToWeight range.
                    P = Format(Val(TxtStWt.Text) / Val(TxtStPcs.Text), "0.000")
                    If RsCode!CusCode IsNot System.DBNull.Value Then
                        CusCod = Val(RsCode!cuscode)
                    End If
                    If Val(CusCod) = 0 Then
                        MsgBox("Create First this Head FIXWASTAGE in AcHeadMaster ")
                        Exit Sub
                    End If

                    If CboStSize.Text = "" Then CboStSize.Text = CboStSize.Items(0)

                    RsTemp = SKDATA("select * from HMMCWASTAGE where cuscode=" & Val(CusCod) & " and " & P & " between fromweight and ToWeight and subcode=" & Val(Trim(Mid(CboStSubcode.Text, InStr(Trim(CboStSubcode.Text), "`") + 1))) & " and isnull(sizecode,0)=" & Val(Trim(Mid(CboStSize.Text, InStr(Trim(CboStSize.Text), "`") + 1))) & " and isnull(de,'')<>'Y' and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " ", MainCon)
                    If RsTemp.Read Then
                        If RsTemp!Rate IsNot System.DBNull.Value Then TxtStRate.Text = Format(Val(RsTemp!Rate), "0.00")
                    End If
                End If
            End If

            ' Focus moves on whether or not a rate was found; only the missing FIXWASTAGE head
            ' stops it.
            TxtStRate.Focus()

        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 in a C mode multiplies the typed weight by 5, e.g. 0.4 becomes 2.000. Each press
            ' multiplies again, and the add step later divides by 5 for the stored weight.
            If UCase(Mid(Trim(CboPCW.Text), 1, 1)) = "C" Then
                TxtStWt.Text = Format(Val(Val(TxtStWt.Text) * 5), "0.000")
            End If

        End If
    End Sub

    Private Sub TxtStRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStRate.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtStRate_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtStRate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Amount is pieces × rate for P and weight × rate for G or C, e.g. 3 × 150 = 450.00.
            ' Any other mode leaves the amount as it was but still moves focus.
            If UCase(Mid(Trim(CboPCW.Text), 1, 1)) = "P" Then
                TxtStAmt.Text = Format(Val(Val(TxtStPcs.Text) * Val(TxtStRate.Text)), "0.00")
            ElseIf UCase(Mid(Trim(CboPCW.Text), 1, 1)) = "G" Then
                TxtStAmt.Text = Format(Val(Val(TxtStWt.Text) * Val(TxtStRate.Text)), "0.00")
            ElseIf UCase(Mid(Trim(CboPCW.Text), 1, 1)) = "C" Then
                TxtStAmt.Text = Format(Val(Val(TxtStWt.Text) * Val(TxtStRate.Text)), "0.00")
            End If
            TxtStAmt.Focus()

        End If
    End Sub

    Private Sub imgAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgAdd.Click

    End Sub

    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        ' Runs the new-entry handler first, then rebuilds MsfTransfer's header so the grid starts
        ' with only its title row.
        lblnew_Click(lblnew, e)
        With MsfTransfer

            .Clear()
            .Rows.Count = 1
            ' Fourteen columns. Columns 9 to 13 are hidden and carry product, subproduct and
            ' branch codes alongside the visible names.
            .Cols.Count = 14
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Rno"
            .Cols(0).Width = 40
            .Item(.Row, 1) = "TagID"
            .Cols(1).Width = 139
            .Item(.Row, 2) = "From SubProduct"
            .Cols(2).Width = 240
            .Item(.Row, 3) = "To SubProduct"
            .Cols(3).Width = 240
            .Item(.Row, 4) = "Pieces"
            .Cols(4).Width = 50
            .Item(.Row, 5) = "GrsWeight"
            .Cols(5).Width = 70
            .Item(.Row, 6) = "LessWeight"
            .Cols(6).Width = 70
            .Item(.Row, 7) = "NetWeight"
            .Cols(7).Width = 70
            .Item(.Row, 8) = "RateID"
            .Cols(8).Width = 70
            .Item(.Row, 9) = "ProCode"
            .Cols(9).Visible = False
            .Item(.Row, 10) = "SubCode"
            .Cols(10).Visible = False
            .Item(.Row, 11) = "ToProCode"
            .Cols(11).Visible = False
            .Item(.Row, 12) = "ToSubCode"
            .Cols(12).Visible = False
            .Item(.Row, 13) = "Branch"
            .Cols(13).Visible = False
        End With
        TxtTagNo.Focus()
    End Sub

    Private Sub lblExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblExit.Click
        ' The label only forwards to the button handler, so both controls share one exit path.
        CmdExit_Click(CmdExit, e)
    End Sub

    Private Sub lblView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblView.Click
        ' The label forwards to the view button handler in the same way.
        CmdView_Click(CmdView, e)
    End Sub

    Private Sub TxtBalPcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBalPcs.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtBalPcs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBalPcs.KeyPress
        ' Every typed character is discarded, so the balance field can take focus but cannot be
        ' edited by typing.
        e.Handled = True
    End Sub

    Private Sub TxtStAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStAmt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtStAmt_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtStAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim RsTemp As SqlDataReader

            ' A blank mode is rejected, because the letter taken from it decides the amount
            ' formula and the weight columns below.
            If Trim(CboPCW.Text) = "" Then
                MsgBox("Invalid Selection")
                CboPCW.Focus()
                Exit Sub
            End If
            With LstAdd
                ' The row text is a serial number one past the current count, which keeps it equal
                ' to the row's position.
                .Items.Add(CStr(.Items.Count + 1))
                ' Add(0), Add(1) and so on only create a subitem whose text is then overwritten;
                ' the argument does not set its position, so order comes from call order.
                .Items.Item(.Items.Count - 1).SubItems.Add(0).Text = UCase(Trim(CboStProcode.Text))
                .Items.Item(.Items.Count - 1).SubItems.Add(1).Text = UCase(Trim(CboStSubcode.Text))
                .Items.Item(.Items.Count - 1).SubItems.Add(2).Text = Val(TxtStPcs.Text)
                .Items.Item(.Items.Count - 1).SubItems.Add(3).Text = Format(Val(TxtStWt.Text), "0.000")
                .Items.Item(.Items.Count - 1).SubItems.Add(4).Text = Format(Val(TxtStRate.Text), "0.00")
                .Items.Item(.Items.Count - 1).SubItems.Add(5).Text = Mid(UCase(Trim(CboPCW.Text)), 1, 1)
                .Items.Item(.Items.Count - 1).SubItems.Add(6).Text = Format(Val(TxtStAmt.Text), "0.00")
                .Items.Item(.Items.Count - 1).SubItems.Add(7).Text = Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))
                .Items.Item(.Items.Count - 1).SubItems.Add(8).Text = Val(Mid(CboStSubcode.Text, InStr(Trim(CboStSubcode.Text), "`") + 1))
                ' The metal comes from the Product row of the selected product code; "T" is stored
                ' when no row or no metal value is found.
                RsTemp = SKDATA("select * from Product Where procode=" & Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1)), MainCon)
                If RsTemp.Read AndAlso RsTemp!Metal IsNot System.DBNull.Value Then
                    .Items.Item(.Items.Count - 1).SubItems.Add(9).Text = UCase(Trim(RsTemp!Metal))
                Else
                    .Items.Item(.Items.Count - 1).SubItems.Add(9).Text = "T"
                End If
                .Items.Item(.Items.Count - 1).SubItems.Add(10).Text = Val(Mid(CboStTagType.Text, InStr(Trim(CboStTagType.Text), "`") + 1))
                .Items.Item(.Items.Count - 1).SubItems.Add(11).Text = Val(Mid(CboStSize.Text, InStr(Trim(CboStSize.Text), "`") + 1))
                ' The stored weight is divided by 5 in C mode, undoing the F1 scale, e.g. 2.5
                ' becomes 0.500. Zero weight is stored as 0 in every mode.
                If Val(TxtStWt.Text) <> 0 Then
                    If UCase(Trim(Mid(Trim(CboPCW.Text), 1, 1))) = "C" Then
                        .Items.Item(.Items.Count - 1).SubItems.Add(12).Text = Format(Val(TxtStWt.Text) / 5, "0.000")
                    Else
                        .Items.Item(.Items.Count - 1).SubItems.Add(12).Text = Val(TxtStWt.Text)
                    End If
                Else
                    .Items.Item(.Items.Count - 1).SubItems.Add(12).Text = Val(TxtStWt.Text)
                End If
                ' The last two subitems split the typed weight by mode. C puts it in the first and
                ' 0 in the second, G does the reverse, and other modes store 0 in both.
                If UCase(Trim(Mid(Trim(CboPCW.Text), 1, 1))) = "C" Then
                    .Items.Item(.Items.Count - 1).SubItems.Add(13).Text = Val(TxtStWt.Text)
                    .Items.Item(.Items.Count - 1).SubItems.Add(14).Text = 0
                Else
                    If UCase(Trim(Mid(Trim(CboPCW.Text), 1, 1))) = "G" Then
                        .Items.Item(.Items.Count - 1).SubItems.Add(13).Text = 0
                        .Items.Item(.Items.Count - 1).SubItems.Add(14).Text = Val(TxtStWt.Text)
                    Else
                        .Items.Item(.Items.Count - 1).SubItems.Add(13).Text = 0
                        .Items.Item(.Items.Count - 1).SubItems.Add(14).Text = 0
                    End If
                End If
                Call Calc()
                ' Only the per-line fields are cleared. Product, tag type and size stay set, so
                ' the next line reuses them.
                CboStSubcode.Text = ""
                CboPCW.Text = ""
                TxtStPcs.Text = ""
                TxtStWt.Text = ""
                TxtStRate.Text = ""
                TxtStAmt.Text = ""
                CboStSubcode.Focus()


            End With
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub LstAdd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstAdd.KeyDown
        Dim i As Integer = 0
        With LstAdd
            ' Delete removes only the first selected row, and only when the list is not empty.
            If e.KeyCode = Keys.Delete And .Items.Count > 0 And .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()
                ' Renumbering from 1 keeps serials contiguous after a removal, e.g. deleting row 2
                ' of 3 turns the old 3 into 2.
                For i = 1 To .Items.Count
                    .Items(i - 1).Text = i
                Next
                ' Totals are recomputed after the removal, as they are after each add.
                Call Calc()
                CboStProcode.Focus()
            End If
        End With
    End Sub
End Class
