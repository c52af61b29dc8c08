' Handles the keys and clicks for the stone-entry row of this form. Stone pieces or weight lead to
' a rate lookup, the rate leads to an amount, and the amount adds a row to LstAdd. The first
' letter of CboPCW (P, G or C) decides how the lookup value, the amount and the row's weight
' columns are worked out. Each combo carries its numeric code after a backtick, read with Mid,
' InStr and Val. Calc runs after every add to or delete from LstAdd. Several buttons and labels
' just forward to other click handlers.
Partial Public Class frmTagedPCUpDate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter looks up a stone rate from HMMCWASTAGE for the FIXWASTAGE account, then moves on to
    ''' the rate box. With carat mode, F1 multiplies the weight by 5 (for example 0.400 becomes
    ''' 2.000). Pressing F1 again multiplies it again.
    ''' </summary>
    Private Sub TxtStWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStWt.KeyDown
        Dim rs_RS As SqlClient.SqlDataReader
        Dim arr As String
        Dim CDes As Double
        Dim pCode As Double
        If e.KeyCode = Keys.Enter Then
            ' Only the exact text PIECES uses the piece count as the lookup value. Every other
            ' mode uses the average weight per piece and needs both weight and pieces to be
            ' non-zero.
            If CboPCW.Text = "PIECES" Then
                If Val(TxtStPcs.Text) <> 0 Then
                    ' If no FIXWASTAGE customer exists, no rate is set, but focus still moves to
                    ' the rate box.
                    rs_RS = SKDATA("select * from customer where cusname='FIXWASTAGE'", MainCon)
                    If rs_RS.Read Then
                        CDes = 0
                        CDes = Val(TxtStPcs.Text)
                        If Not rs_RS("CusCode") Is DBNull.Value Then
                            pCode = Val(rs_RS("cuscode"))
                        End If
                        ' pCode stays 0 when CusCode is null, so a null code and a zero code both
                        ' stop here.
                        If Val(pCode) = 0 Then
                            MsgBox("Create First this Head FIXWASTAGE in AcHeadMaster ")
                            Exit Sub
                        End If
                        If CboStSize.Text = "" Then
                            CboStSize.Text = CboStSize.Items(0)
                        End If
                        ' Each code is the text after the backtick. With no backtick, InStr gives
                        ' 0 and Val reads the whole text; for example "RUBY`12" gives 12. The
                        ' lookup value must fall within fromweight..ToWeight, rows with de = 'Y'
                        ' are skipped, and only the first matching row's Rate is used.
                        arr = "select * from HMMCWASTAGE where cuscode=" & Val(pCode) & " and " & CDes & " between fromweight and ToWeight and subcode=" & Val(Trim(Mid(CboStSubcode.Text, InStr(Trim(CboStSubcode.Text), "`") + 1))) & " and isnull(sizecode,0)=" & Val(Trim(Mid(CboStSize.Text, InStr(Trim(CboStSize.Text), "`") + 1))) & " and isnull(de,'')<>'Y' and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " "
                        rs_RS = SKDATA(arr, MainCon)
                        If rs_RS.Read Then
                            If rs_RS("Rate") IsNot DBNull.Value Then TxtStRate.Text = Format(Val(rs_RS("Rate")), "0.00")
                        End If
                    End If
                End If
            Else
                If Val(TxtStWt.Text) <> 0 And Val(TxtStPcs.Text) <> 0 Then
                    rs_RS = SKDATA("select * from customer where cusname='FIXWASTAGE'", MainCon)
                    If rs_RS.Read Then
                        CDes = 0
                        ' Average stone weight, rounded to three places and turned back into a
                        ' Double. For example 2.5 weight over 10 pieces gives 0.250, which is then
                        ' matched against the weight range.
                        CDes = Format(Val(TxtStWt.Text) / Val(TxtStPcs.Text), "0.000")
                        If Not rs_RS("CusCode") Is DBNull.Value Then
                            pCode = Val(rs_RS("cuscode"))
                        End If
                        If Val(pCode) = 0 Then
                            MsgBox("Create First this Head FIXWASTAGE in AcHeadMaster ")
                            Exit Sub
                        End If
                        If CboStSize.Text = "" Then
                            CboStSize.Text = CboStSize.Items(0)
                        End If
                        arr = "select * from HMMCWASTAGE where cuscode=" & Val(pCode) & " and " & CDes & " between fromweight and ToWeight and subcode=" & Val(Trim(Mid(CboStSubcode.Text, InStr(Trim(CboStSubcode.Text), "`") + 1))) & " and isnull(sizecode,0)=" & Val(Trim(Mid(CboStSize.Text, InStr(Trim(CboStSize.Text), "`") + 1))) & " and isnull(de,'')<>'Y' and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " "
                        rs_RS = SKDATA(arr, MainCon)
                        If rs_RS.Read Then
                            If rs_RS("Rate") IsNot DBNull.Value Then TxtStRate.Text = Format(Val(rs_RS("Rate")), "0.00")
                        End If
                    End If
                End If
            End If
            ' Focus moves on whether or not a rate was found, so the user can type one by hand.
            TxtStRate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            If UCase(Mid(Trim(CboPCW.Text), 1, 1)) = "C" Then
                TxtStWt.Text = Format(Val(Val(TxtStWt.Text) * 5), "0.000")
            End If
        End If
    End Sub
    Private Sub TxtStRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStRate.Enter
        Call BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Amount is pieces × rate for P, and weight × rate for G or C. For example 3 pieces at 150
    ''' gives 450.00. Any other mode letter leaves the amount as it was.
    ''' </summary>
    Private Sub TxtStRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStRate.KeyDown
        If e.KeyCode = Keys.Enter Then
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
    Private Sub imgAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgAdd.Click
        lblnew_Click(lblnew, e)
    End Sub
    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.Click

        lblnew_Click(lblnew, e)
    End Sub
    Private Sub lblExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblExit.Click
        CmdExit_Click(CmdExit, e)
    End Sub
    Private Sub lblView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblView.Click
        CmdView_Click(CmdView, e)
    End Sub
    Private Sub TxtBalPcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBalPcs.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub TxtBalPcs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBalPcs.KeyPress
        ' Every typed character is discarded, so the balance pieces box can't be edited from the
        ' keyboard.
        e.Handled = True
    End Sub
    Private Sub TxtStAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStAmt.Enter
        Call BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter on the amount box adds the entered stone as a new LstAdd row, then clears the entry
    ''' fields for the next stone.
    ''' </summary>
    Private Sub TxtStAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStAmt.KeyDown
        Dim rs_Rs As SqlClient.SqlDataReader
        With LstAdd
            ' Other keys are marked handled and ignored, so only Enter commits a row.
            If e.KeyCode <> Keys.Enter Then
                e.Handled = True
                Exit Sub
            End If
            If Trim(CboPCW.Text) = "" Then
                MsgBox("Invalid Selection")
                CboPCW.Focus()
                Exit Sub
            End If
            ' The row text is its 1-based serial number. Each SubItems.Add(n) call adds a subitem
            ' showing n, whose text is then replaced. The column order is: product, subcode,
            ' pieces, weight, rate, mode letter, amount, product code, subcode code, metal, tag
            ' type, size, and then the three weight columns below.
            .Items.Add(.Items.Count + 1)
            .Items(.Items.Count - 1).SubItems.Add(0).Text = UCase(Trim(CboStProcode.Text))
            .Items(.Items.Count - 1).SubItems.Add(1).Text = UCase(Trim(CboStSubcode.Text))
            .Items(.Items.Count - 1).SubItems.Add(2).Text = Val(TxtStPcs.Text)
            .Items(.Items.Count - 1).SubItems.Add(3).Text = Format(Val(TxtStWt.Text), "0.000")
            .Items(.Items.Count - 1).SubItems.Add(4).Text = Format(Val(TxtStRate.Text), "0.00")
            .Items(.Items.Count - 1).SubItems.Add(5).Text = Mid(UCase(Trim(CboPCW.Text)), 1, 1)
            .Items(.Items.Count - 1).SubItems.Add(6).Text = Format(Val(TxtStAmt.Text), "0.00")
            .Items(.Items.Count - 1).SubItems.Add(7).Text = Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))
            .Items(.Items.Count - 1).SubItems.Add(8).Text = Val(Mid(CboStSubcode.Text, InStr(Trim(CboStSubcode.Text), "`") + 1))
            rs_Rs = SKDATA("select * from Product Where procode=" & Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1)), MainCon)
            ' Metal comes from the Product row, and falls back to "T" when there is no row or the
            ' value is null.
            If rs_Rs.Read AndAlso Not rs_Rs("Metal") Is DBNull.Value Then
                .Items(.Items.Count - 1).SubItems.Add(9).Text = UCase(Trim(rs_Rs("Metal")))
            Else : .Items(.Items.Count - 1).SubItems.Add(9).Text = "T"
            End If
            rs_Rs.Close()
            .Items(.Items.Count - 1).SubItems.Add(10).Text = Val(Mid(CboStTagType.Text, InStr(Trim(CboStTagType.Text), "`") + 1))
            .Items(.Items.Count - 1).SubItems.Add(11).Text = Val(Mid(CboStSize.Text, InStr(Trim(CboStSize.Text), "`") + 1))
            ' Column 12 holds the weight divided by 5 in carat mode (for example 2.000 gives
            ' 0.400). Otherwise it holds the entered weight.
            If Val(TxtStWt.Text) <> 0 Then
                If UCase(Trim(Mid(Trim(CboPCW.Text), 1, 1))) = "C" Then
                    .Items(.Items.Count - 1).SubItems.Add(12).Text = Format(Val(TxtStWt.Text) / 5, "0.000")
                Else
                    .Items(.Items.Count - 1).SubItems.Add(12).Text = Val(TxtStWt.Text)
                End If
            Else
                .Items(.Items.Count - 1).SubItems.Add(12).Text = Val(TxtStWt.Text)
            End If
            ' Column 13 carries the weight only in carat mode and column 14 only in G mode. Pieces
            ' mode puts 0 in both.
            If UCase(Trim(Mid(Trim(CboPCW.Text), 1, 1))) = "C" Then
                .Items(.Items.Count - 1).SubItems.Add(13).Text = Val(TxtStWt.Text)
                .Items(.Items.Count - 1).SubItems.Add(14).Text = 0
            ElseIf UCase(Trim(Mid(Trim(CboPCW.Text), 1, 1))) = "G" Then
                .Items(.Items.Count - 1).SubItems.Add(13).Text = 0
                .Items(.Items.Count - 1).SubItems.Add(14).Text = Val(TxtStWt.Text)
            Else
                .Items(.Items.Count - 1).SubItems.Add(13).Text = 0
                .Items(.Items.Count - 1).SubItems.Add(14).Text = 0
            End If
            Call Calc()
            ' Product, size and tag type are kept, so several stones of one product can be entered
            ' in a row.
            CboStSubcode.Text = ""
            CboPCW.Text = ""
            TxtStPcs.Text = ""
            TxtStWt.Text = ""
            TxtStRate.Text = ""
            TxtStAmt.Text = ""
            CboStSubcode.Focus()
        End With
    End Sub
    ''' <summary>
    ''' Delete removes the first selected row, then renumbers the rows 1..n so the serials stay in
    ''' sequence before Calc runs again.
    ''' </summary>
    Private Sub LstAdd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstAdd.KeyDown
        Dim vcnt As Integer = 0
        With LstAdd
            ' And does not short-circuit, but the item and selection counts are checked with
            ' AndAlso before SelectedItems(0) is read.
            If e.KeyCode = Keys.Delete And .Items.Count > 0 AndAlso .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()
                For vcnt = 1 To .Items.Count
                    .Items(vcnt - 1).Text = vcnt
                Next
                Calc()
                CboStProcode.Focus()
            End If
        End With
    End Sub

End Class
