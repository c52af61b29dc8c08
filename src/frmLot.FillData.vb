' Adds one lot entry as a new row of LstAdd, built from the form's inputs. First it takes the
' product code from the text after the backtick in CboProName, and it stops with a message if that
' code is not positive. It then reads the product's Metal value from the Product table. Each cell
' is made by appending a subitem in a fixed order, so a cell's column comes only from its position
' in that order. The row holds codes and raw values, then display names, repeated values and
' Metal, then charge cells, purity and rate.
Imports System.Data.SqlClient
Partial Public Class frmLot
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Combo boxes here hold text shaped as a name, a backtick and a number. The number after the
    ''' backtick is used as a code and the part before it as a display name.
    ''' </summary>
    Private Sub FillData()
        Dim Metal As String = ""

        ' InStr gives 0 when there is no backtick, so Mid starts at 1 and Val reads the whole
        ' text. For "Ring`12" InStr is 5, Mid from 6 gives "12" and the code is 12. For "Ring" or
        ' an empty box Val gives 0, and the entry is rejected before any row is added.
        If Val(Mid(CboProName.Text, InStr(CboProName.Text, "`") + 1)) <= 0 Then
            MsgBox("Invalid Product")
            Exit Sub
        End If
        ' The code goes into the query as the number Val returns. If no product row matches, Metal
        ' stays empty and the row is still added.
        Dim rs As SqlClient.SqlDataReader = SKDATA("Select * from Product with (nolock) where Procode=" & Val(Mid(CboProName.Text, InStr(CboProName.Text, "`") + 1)), MainCon)
        If rs.Read = True Then
            ' Concatenating with "" turns a DBNull Metal into an empty string before it is trimmed
            ' and upper-cased.
            Metal = UCase(Trim(rs!Metal & ""))
        End If
        If Not rs.IsClosed Then rs.Close()
        With LstAdd
            ' Rows whose cell 23 reads "TOTAL" are taken out before the new row is appended.
            ' Because SubItems(0) is the item's own text, index 23 is the cell filled by the
            ' Add(22) call below, which is the product name cell.
            For i As Integer = 0 To .Items.Count - 1
                If .Items.Item(i).SubItems(23).Text = "TOTAL" Then
                    .Items.RemoveAt(i)
                End If
            Next
            ' The item's own text is the next serial number, one more than the current row count.
            ' For example, it is 4 when three rows remain after the removal above.
            .Items.Add(.Items.Count + 1)
            ' The number passed to SubItems.Add is only placeholder text and is overwritten at
            ' once. The cell's index is set by the order of the Add calls and is one more than
            ' that number, since index 0 is the item text. Inserting, removing or reordering any
            ' Add call shifts every later column.
            .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(Mid(CboProName.Text, InStr(CboProName.Text, "`") + 1))
            .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(Mid(CboSubProName.Text, InStr(CboSubProName.Text, "`") + 1))
            .Items(.Items.Count - 1).SubItems.Add(2).Text = Trim(TxtPieces.Text)
            .Items(.Items.Count - 1).SubItems.Add(3).Text = Trim(TxtGrossWt.Text)
            .Items(.Items.Count - 1).SubItems.Add(4).Text = Trim(TxtNetWt.Text)
            .Items(.Items.Count - 1).SubItems.Add(5).Text = Val(Mid(CboBranch.Text, InStr(CboBranch.Text, "`") + 1))
            .Items(.Items.Count - 1).SubItems.Add(6).Text = Trim(TxtRateId.Text)
            .Items(.Items.Count - 1).SubItems.Add(7).Text = Val(Mid(CboDesiner.Text, InStr(CboDesiner.Text, "`") + 1))
            .Items(.Items.Count - 1).SubItems.Add(8).Text = Val(Mid(CboPCounter.Text, InStr(CboPCounter.Text, "`") + 1))
            .Items(.Items.Count - 1).SubItems.Add(9).Text = Trim(TxtDiaPcs.Text)
            .Items(.Items.Count - 1).SubItems.Add(10).Text = Trim(TxtDiaWt.Text)
            .Items(.Items.Count - 1).SubItems.Add(11).Text = Trim(TxtDiaAmount.Text)
            .Items(.Items.Count - 1).SubItems.Add(12).Text = Trim(TxtStPcs.Text)
            .Items(.Items.Count - 1).SubItems.Add(13).Text = Trim(TxtStWt.Text)
            .Items(.Items.Count - 1).SubItems.Add(14).Text = Trim(TxtStAmt.Text)
            .Items(.Items.Count - 1).SubItems.Add(15).Text = Trim(TxtDiaCt.Text)
            .Items(.Items.Count - 1).SubItems.Add(16).Text = Trim(TxtStCt.Text)
            ' When the carat value is nonzero, it is divided by 5, rounded to three decimals and
            ' added to the weight. For TxtDiaCt 2.5 and TxtDiaWt 1.2 this gives 0.500 plus 1.2,
            ' shown as "1.700". With a zero carat value only the weight is formatted.
            If Not Val(TxtDiaCt.Text) = 0 Then
                .Items(.Items.Count - 1).SubItems.Add(17).Text = Format(Val(Format(Val(TxtDiaCt.Text) / 5, "0.000")) + Val(TxtDiaWt.Text), "0.000")
            Else
                .Items(.Items.Count - 1).SubItems.Add(17).Text = Format(Val(TxtDiaWt.Text), "0.000")
            End If
            ' Stones follow the same rule: TxtStCt 1 and TxtStWt 0.3 give 0.200 plus 0.3, shown as
            ' "0.500".
            If Not Val(TxtStCt.Text) = 0 Then
                .Items(.Items.Count - 1).SubItems.Add(18).Text = Format(Val(Format(Val(TxtStCt.Text) / 5, "0.000")) + Val(TxtStWt.Text), "0.000")
            Else
                .Items(.Items.Count - 1).SubItems.Add(18).Text = Format(Val(TxtStWt.Text), "0.000")
            End If
            ' Only the first character of the lot type is kept, so "GRAM" is stored as "G".
            .Items(.Items.Count - 1).SubItems.Add(19).Text = Mid(Trim(CboTypeLot.Text), 1, 1)
            .Items(.Items.Count - 1).SubItems.Add(20).Text = Format(Val(TxtTotPC.Text), "0.00")
            .Items(.Items.Count - 1).SubItems.Add(21).Text = Format(Val(TxtPc.Text), "0.00")


            ' The display name is the trimmed text before the backtick. With no backtick the cell
            ' is left empty, even though the code cell for the same combo took the whole text as a
            ' number.
            If InStr(CboProName.Text, "`") > 0 Then
                .Items(.Items.Count - 1).SubItems.Add(22).Text = Trim(Mid(CboProName.Text, 1, InStr(CboProName.Text, "`") - 1))
            Else
                .Items(.Items.Count - 1).SubItems.Add(22).Text = ""
            End If
            If InStr(CboSubProName.Text, "`") > 0 Then
                .Items(.Items.Count - 1).SubItems.Add(23).Text = Trim(Mid(CboSubProName.Text, 1, InStr(CboSubProName.Text, "`") - 1))
            Else
                .Items(.Items.Count - 1).SubItems.Add(23).Text = ""
            End If
            ' Cells from here to 42 repeat the raw inputs and computed weights a second time, next
            ' to the names. Cell 43 holds the Metal value read above.
            .Items(.Items.Count - 1).SubItems.Add(24).Text = Trim(TxtPieces.Text)
            .Items(.Items.Count - 1).SubItems.Add(25).Text = Trim(TxtGrossWt.Text)
            .Items(.Items.Count - 1).SubItems.Add(26).Text = Trim(TxtNetWt.Text)
            .Items(.Items.Count - 1).SubItems.Add(27).Text = Trim(TxtRateId.Text)
            .Items(.Items.Count - 1).SubItems.Add(28).Text = If(InStr(CboDesiner.Text, "`") > 0, Trim(Mid(CboDesiner.Text, 1, InStr(CboDesiner.Text, "`") - 1)), "")

            If InStr(CboBranch.Text, "`") > 0 Then
                .Items(.Items.Count - 1).SubItems.Add(29).Text = Trim(Mid(CboBranch.Text, 1, InStr(CboBranch.Text, "`") - 1))
            Else
                .Items(.Items.Count - 1).SubItems.Add(29).Text = ""
            End If

            .Items(.Items.Count - 1).SubItems.Add(30).Text = Trim(TxtDiaPcs.Text)
            .Items(.Items.Count - 1).SubItems.Add(31).Text = Trim(TxtDiaWt.Text)
            .Items(.Items.Count - 1).SubItems.Add(32).Text = Trim(TxtDiaAmount.Text)
            .Items(.Items.Count - 1).SubItems.Add(33).Text = Trim(TxtStPcs.Text)
            .Items(.Items.Count - 1).SubItems.Add(34).Text = Trim(TxtStWt.Text)
            .Items(.Items.Count - 1).SubItems.Add(35).Text = Trim(TxtStAmt.Text)
            .Items(.Items.Count - 1).SubItems.Add(36).Text = Trim(TxtDiaCt.Text)
            .Items(.Items.Count - 1).SubItems.Add(37).Text = Trim(TxtStCt.Text)
            ' These totals are computed exactly as in the diamond and stone cells above, so both
            ' copies of each total match.
            If Not Val(TxtDiaCt.Text) = 0 Then
                .Items(.Items.Count - 1).SubItems.Add(38).Text = Format(Val(Format(Val(TxtDiaCt.Text) / 5, "0.000")) + Val(TxtDiaWt.Text), "0.000")
            Else
                .Items(.Items.Count - 1).SubItems.Add(38).Text = Format(Val(TxtDiaWt.Text), "0.000")
            End If
            If Not Val(TxtStCt.Text) = 0 Then
                .Items(.Items.Count - 1).SubItems.Add(39).Text = Format(Val(Format(Val(TxtStCt.Text) / 5, "0.000")) + Val(TxtStWt.Text), "0.000")
            Else
                .Items(.Items.Count - 1).SubItems.Add(39).Text = Format(Val(TxtStWt.Text), "0.000")
            End If
            .Items(.Items.Count - 1).SubItems.Add(40).Text = Mid(Trim(CboTypeLot.Text), 1, 1)
            .Items(.Items.Count - 1).SubItems.Add(41).Text = Format(Val(TxtTotPC.Text), "0.00")
            .Items(.Items.Count - 1).SubItems.Add(42).Text = Format(Val(TxtPc.Text), "0.00")
            .Items(.Items.Count - 1).SubItems.Add(43).Text = Metal

            Dim W_TotalLot As Double = 0
            Dim W_AmountLot As Double = 0
            Dim W_PcsLot As Double = 0
            Dim W_WtLot As Double = 0
            Dim W_DiaWtLot As Double = 0
            Dim Dia As String = ""
            Dim St As String = ""
            Dim W_Size As String = ""
            Dim v_metalcolor As String = ""
            Dim w_touchLot As Double = 0


            ' Only a "GRAM" lot fills the twelve charge cells from the inputs; any other lot type
            ' gets zeros in all of them. Every branch adds exactly four cells per group, so purity
            ' and rate always land after cell 55.
            If CboTypeLot.Text = "GRAM" Then

                ' The CboWasLot mode picks which of cells 44 (%), 45 (GM), 46 (FIX) or 47 (PCS)
                ' gets TxtWasLot to three decimals, and the other three get 0. An unrecognized
                ' mode leaves all four at 0. For mode "GM" and 1.25 the cells read 0, 1.250, 0, 0.
                If CboWasLot.Text = "%" Then
                    .Items(.Items.Count - 1).SubItems.Add(44).Text = Format(Val(TxtWasLot.Text), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(45).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(46).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(47).Text = 0
                ElseIf CboWasLot.Text = "GM" Then
                    .Items(.Items.Count - 1).SubItems.Add(44).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(45).Text = Format(Val(TxtWasLot.Text), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(46).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(47).Text = 0
                ElseIf CboWasLot.Text = "FIX" Then
                    .Items(.Items.Count - 1).SubItems.Add(44).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(45).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(46).Text = Format(Val(TxtWasLot.Text), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(47).Text = 0
                ElseIf CboWasLot.Text = "PCS" Then
                    .Items(.Items.Count - 1).SubItems.Add(44).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(45).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(46).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(47).Text = Format(Val(TxtWasLot.Text), "0.000")
                Else
                    .Items(.Items.Count - 1).SubItems.Add(44).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(45).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(46).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(47).Text = 0
                End If

                ' CboMCLot uses the same layout across cells 48 to 51, but its value is kept to
                ' two decimals.
                If CboMCLot.Text = "%" Then
                    .Items(.Items.Count - 1).SubItems.Add(48).Text = Format(Val(TxtMCLot.Text), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(49).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(50).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(51).Text = 0
                ElseIf CboMCLot.Text = "GM" Then
                    .Items(.Items.Count - 1).SubItems.Add(48).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(49).Text = Format(Val(TxtMCLot.Text), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(50).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(51).Text = 0
                ElseIf CboMCLot.Text = "FIX" Then
                    .Items(.Items.Count - 1).SubItems.Add(48).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(49).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(50).Text = Format(Val(TxtMCLot.Text), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(51).Text = 0
                ElseIf CboMCLot.Text = "PCS" Then
                    .Items(.Items.Count - 1).SubItems.Add(48).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(49).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(50).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(51).Text = Format(Val(TxtMCLot.Text), "0.00")
                Else
                    .Items(.Items.Count - 1).SubItems.Add(48).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(49).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(50).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(51).Text = 0
                End If

                ' CboHMLot uses the same layout again across cells 52 to 55, also with two
                ' decimals.
                If CboHMLot.Text = "%" Then
                    .Items(.Items.Count - 1).SubItems.Add(52).Text = Format(Val(TxtHMLot.Text), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(53).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(54).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(55).Text = 0
                ElseIf CboHMLot.Text = "GM" Then
                    .Items(.Items.Count - 1).SubItems.Add(52).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(53).Text = Format(Val(TxtHMLot.Text), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(54).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(55).Text = 0
                ElseIf CboHMLot.Text = "FIX" Then
                    .Items(.Items.Count - 1).SubItems.Add(52).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(53).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(54).Text = Format(Val(TxtHMLot.Text), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(55).Text = 0
                ElseIf CboHMLot.Text = "PCS" Then
                    .Items(.Items.Count - 1).SubItems.Add(52).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(53).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(54).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(55).Text = Format(Val(TxtHMLot.Text), "0.00")
                Else
                    .Items(.Items.Count - 1).SubItems.Add(52).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(53).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(54).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(55).Text = 0
                End If
            Else

                ' These zeros keep the twelve charge cells present, so cells 56 and 57 stay in the
                ' same columns as in a "GRAM" row.
                .Items(.Items.Count - 1).SubItems.Add(44).Text = 0
                .Items(.Items.Count - 1).SubItems.Add(45).Text = 0
                .Items(.Items.Count - 1).SubItems.Add(46).Text = 0
                .Items(.Items.Count - 1).SubItems.Add(47).Text = 0

                .Items(.Items.Count - 1).SubItems.Add(48).Text = 0
                .Items(.Items.Count - 1).SubItems.Add(49).Text = 0
                .Items(.Items.Count - 1).SubItems.Add(50).Text = 0
                .Items(.Items.Count - 1).SubItems.Add(51).Text = 0

                .Items(.Items.Count - 1).SubItems.Add(52).Text = 0
                .Items(.Items.Count - 1).SubItems.Add(53).Text = 0
                .Items(.Items.Count - 1).SubItems.Add(54).Text = 0
                .Items(.Items.Count - 1).SubItems.Add(55).Text = 0

            End If
            ' Purity and rate go in unformatted through Val, so non-numeric text becomes 0.
            .Items(.Items.Count - 1).SubItems.Add(56).Text = Val(TxtPurityLot.Text)
            .Items(.Items.Count - 1).SubItems.Add(57).Text = Val(TxtRateLot.Text)
            ' TotalShow runs only after every cell from 0 to 57 has been added, so the new row is
            ' complete when it is called.
            TotalShow()

            ' The last index is read after TotalShow returns, so the list scrolls to whichever row
            ' is last at that point.
            .EnsureVisible(.Items.Count - 1)
            emp()
            ' Focus moves to the designer combo only after emp has run, ready for the next entry.
            CboDesiner.Focus()
        End With
    End Sub

End Class
