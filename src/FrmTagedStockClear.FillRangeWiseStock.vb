' Builds a report of stock pieces per sub-product, split into gross-weight bands, and binds it to
' the Msf grid. FillRangeWiseStock reads the band limits from column 0 of MsfRange and turns each
' limit into a SUM(CASE) column. It then joins two SELECTs with UNION ALL: the first groups rows
' by SubCode, and the second adds one TOTAL row. Both halves apply the same date, node, tag-type
' and value filters, all read from the form's controls. The result is filled through a
' SqlDataAdapter, shown in Msf, given serial numbers and colored by row kind.
Imports System.Data.SqlClient
Imports System.Math
Partial Public Class FrmTagedStockClear
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Expects MsfRange to hold ascending limits in column 0 from row 1 down. At least one limit
    ''' row is assumed, because the trailing "and Above" column reads row i - 1 after the loop ends.
    ''' </summary>
    Private Sub FillRangeWiseStock()
        Dim StrSql As String = ""
        Dim i As Integer
        i = 0


        i = 1

        With MsfRange


            ' Sno and RateID are selected as Null so both halves of the union line up column for
            ' column. SubProName comes from a top 1 subquery because the detail rows are grouped
            ' only by SubCode.
            StrSql = "select Null Sno,(Select top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode) SubProName,Null RateID,sum(Pieces) Pieces,"
            ' Each limit row becomes one column named after its limit. With limits 5 and 10 the
            ' columns are [Range 5] for floor weight up to 5, [Range 10] for floor weight from 6
            ' to 10, and, after the loop, [10 and Above].
            For i = 1 To .Rows.Count - 1
                If i = 1 Then
                    StrSql = StrSql & "sum(case when floor(isnull(GrsWeight,0))<=" & Val(.Item(i, 0)) & " then Pieces else 0 end) [Range " & Val(.Item(i, 0)) & "],"
                Else
                    ' floor() turns the weight into a whole number. Starting the band at previous
                    ' limit + 0.001 therefore means "strictly above the previous limit", so a
                    ' piece of floor weight 5 is counted only in [Range 5], never again in [Range
                    ' 10].
                    StrSql = StrSql & "sum(case when floor(isnull(GrsWeight,0)) between " & Val(.Item(i - 1, 0)) + 0.001 & " and " & Val(.Item(i, 0)) & " then Pieces else 0 end) [Range " & Val(.Item(i, 0)) & "],"
                End If
            Next i
            ' When the loop finishes, i equals Rows.Count, so i - 1 is the last limit row. Rno 0
            ' marks these rows as per-sub-product detail rows; the grid coloring and the ordering
            ' below depend on that value.
            StrSql = StrSql & "sum(case when floor(isnull(GrsWeight,0))>" & Val(.Item(i - 1, 0)) & " then Pieces else 0 end) [" & Val(.Item(i - 1, 0)) & " and Above],0 Rno,Null CusCode "
            ' The source table name is built from RepTranDB plus the trimmed Node_ID. The date
            ' range is written into the query as dd/MMM/yyyy text, and rows whose De is 'Y' are
            ' excluded.
            StrSql = StrSql & " from " & conset.RepTranDB & ".Dbo.SKTAGMINUS" & Trim(conset.Node_ID) & " T where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
            If Trim(TxtNode_Id.Text) <> "" Then
                ' @NodeId is bound after the query text is complete, together with @OrdRepNo and
                ' @TagID.
                StrSql = StrSql & " and isnull(T.Node_Id,'')=@NodeId "
            End If


            ' If neither radio button is checked, no Taged filter is added and tagged and
            ' non-tagged sub-products are both included.
            If RadioTaged.Checked Then
                StrSql = StrSql & " and T.SubCode in(select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(Taged,'')='Y') "
            ElseIf RadioNonTaged.Checked Then
                StrSql = StrSql & " and T.SubCode in(select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(Taged,'')<>'Y') "
            End If

            If Trim(CboSize.Text) <> "" Then
                ' The code is the text after the first backtick. For "Small`3", InStr returns 6
                ' and Mid starts at 7, giving 3. Without a backtick InStr returns 0, so the whole
                ' text is passed to Val.
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    StrSql = StrSql & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
                End If
            End If

            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    StrSql = StrSql & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                End If
            End If


            ' TCusCodeT is appended unchanged here and again in the total half, so both halves
            ' filter on the same fragment.
            StrSql = StrSql & TCusCodeT

            ' The lot test uses <> 0 instead of > 0, so a negative lot number also adds a filter.
            If Val(CboLot.Text) <> 0 Then
                StrSql = StrSql & " and isnull(t.lotno,0)=" & Val(CboLot.Text)
            End If
            If Val(TxtPcs.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.pieces,0)=" & Val(TxtPcs.Text)
            End If
            ' The gross-weight range filter is applied only when both bounds are positive;
            ' TxtNetWt supplies the upper bound.
            If Val(TxtGrsWt.Text) > 0 And Val(TxtNetWt.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.GrsWeight,0) between " & Val(TxtGrsWt.Text) & " and " & Val(TxtNetWt.Text)
            End If
            If Val(TxtTotDiaAmt.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.DiamondAmt,0)=" & Val(TxtTotDiaAmt.Text)
            End If
            If Val(TxtTotDiaWt.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.DiamondWt,0)=" & Val(TxtTotDiaWt.Text)
            End If
            If Val(TxtTotStAmt.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.StoneAmt,0)=" & Val(TxtTotStAmt.Text)
            End If
            If Val(TxtTotStWt.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.StoneWt,0)=" & Val(TxtTotStWt.Text)
            End If
            If Trim(TxtOrdRepNo.Text) <> "" Then
                StrSql = StrSql & " and isnull(t.OrderRepairNo,'')=@OrdRepNo"
            End If

            If Trim(TxtTagID.Text) <> "" Then
                StrSql = StrSql & " and isnull(t.TagID,'') in(@TagID) "
            End If

            ' If both tag numbers are given they form an inclusive range. If only one is given, it
            ' is matched exactly.
            If Val(TxtFrTagNo.Text) > 0 And Val(TxtToTagNo.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.tagno,0) between " & Val(TxtFrTagNo.Text) & " and " & Val(TxtToTagNo.Text)
            ElseIf Val(TxtFrTagNo.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.tagno,0) =" & Val(TxtFrTagNo.Text)
            ElseIf Val(TxtToTagNo.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.tagno,0) =" & Val(TxtToTagNo.Text)
            End If
            If Val(TxtLessWt.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.LessWeight,0)=" & Val(TxtLessWt.Text)
            End If

            If Val(TxtRateId.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.RateId,0)=" & Val(TxtRateId.Text)
            End If
            If Val(TxtRate.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.MarketRate,0)=" & Val(TxtRate.Text)
            End If
            If Val(TxtWasFix.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.WasFix,0)=" & Val(TxtWasFix.Text)
            End If
            If Val(TxtWasPer.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.WasPer,0)=" & Val(TxtWasPer.Text)
            End If
            If Val(TxtWasPcs.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.WasPcs,0)=" & Val(TxtWasPcs.Text)
            End If
            If Val(TxtWasgm.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.WasGm,0)=" & Val(TxtWasgm.Text)
            End If

            If Val(TxtMCfix.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.McFix,0)=" & Val(TxtMCfix.Text)
            End If
            If Val(TxtMCper.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.McPer,0)=" & Val(TxtMCper.Text)
            End If
            If Val(TxtMCpcs.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.McPcs,0)=" & Val(TxtMCpcs.Text)
            End If
            If Val(TxtMCgm.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.McGm,0)=" & Val(TxtMCgm.Text)
            End If

            If Val(TxtHMfix.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.HMFix,0)=" & Val(TxtHMfix.Text)
            End If
            If Val(TxtHMper.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.HMPer,0)=" & Val(TxtHMper.Text)
            End If
            If Val(TxtHMpcs.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.HMPcs,0)=" & Val(TxtHMpcs.Text)
            End If
            If Val(TxtHMgm.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.HMGm,0)=" & Val(TxtHMgm.Text)
            End If


            ' One detail row is produced per SubCode that has at least one matching tag.
            StrSql = StrSql & " Group by T.SubCode "


            ' The second SELECT must repeat every filter above exactly. Otherwise the TOTAL row
            ' would no longer equal the sum of the detail rows.
            StrSql = StrSql & " union all "

            ' There is no GROUP BY here, so this half always returns exactly one row. If nothing
            ' matches, its sums come back as NULL.
            StrSql = StrSql & " select Null Sno,'TOTAL' SubProName,Null RateID,sum(Pieces) Pieces,"
            For i = 1 To .Rows.Count - 1
                If i = 1 Then
                    StrSql = StrSql & "sum(case when floor(isnull(GrsWeight,0))<=" & Val(.Item(i, 0)) & " then Pieces else 0 end) [Range " & Val(.Item(i, 0)) & "],"
                Else
                    StrSql = StrSql & "sum(case when floor(isnull(GrsWeight,0)) between " & Val(.Item(i - 1, 0)) + 0.001 & " and " & Val(.Item(i, 0)) & " then Pieces else 0 end) [Range " & Val(.Item(i, 0)) & "],"
                End If
            Next i
            ' Rno 1 marks the TOTAL row, which is colored cyan and sorted last.
            StrSql = StrSql & "sum(case when floor(isnull(GrsWeight,0))>" & Val(.Item(i - 1, 0)) & " then Pieces else 0 end) [" & Val(.Item(i - 1, 0)) & " and Above],1 Rno,Null cuscode "
            StrSql = StrSql & " from " & conset.RepTranDB & ".Dbo.SKTAGMINUS" & Trim(conset.Node_ID) & " T where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
            If Trim(TxtNode_Id.Text) <> "" Then
                StrSql = StrSql & " and isnull(T.Node_Id,'')=@NodeId "
            End If

            If RadioTaged.Checked Then
                StrSql = StrSql & " and T.SubCode in(select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(Taged,'')='Y') "
            ElseIf RadioNonTaged.Checked Then
                StrSql = StrSql & " and T.SubCode in(select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(Taged,'')<>'Y') "
            End If

            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    StrSql = StrSql & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
                End If
            End If

            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    StrSql = StrSql & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                End If
            End If

            StrSql = StrSql & TCusCodeT

            If Val(CboLot.Text) <> 0 Then
                StrSql = StrSql & " and isnull(t.lotno,0)=" & Val(CboLot.Text)
            End If
            If Val(TxtPcs.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.pieces,0)=" & Val(TxtPcs.Text)
            End If
            If Val(TxtGrsWt.Text) > 0 And Val(TxtNetWt.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.GrsWeight,0) between " & Val(TxtGrsWt.Text) & " and " & Val(TxtNetWt.Text)
            End If
            If Val(TxtTotDiaAmt.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.DiamondAmt,0)=" & Val(TxtTotDiaAmt.Text)
            End If
            If Val(TxtTotDiaWt.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.DiamondWt,0)=" & Val(TxtTotDiaWt.Text)
            End If
            If Val(TxtTotStAmt.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.StoneAmt,0)=" & Val(TxtTotStAmt.Text)
            End If
            If Val(TxtTotStWt.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.StoneWt,0)=" & Val(TxtTotStWt.Text)
            End If
            If Trim(TxtOrdRepNo.Text) <> "" Then
                StrSql = StrSql & " and isnull(t.OrderRepairNo,'')=@OrdRepNo"
            End If

            If Trim(TxtTagID.Text) <> "" Then
                StrSql = StrSql & " and isnull(t.TagID,'') in(@TagID) "
            End If

            If Val(TxtFrTagNo.Text) > 0 And Val(TxtToTagNo.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.tagno,0) between " & Val(TxtFrTagNo.Text) & " and " & Val(TxtToTagNo.Text)
            ElseIf Val(TxtFrTagNo.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.tagno,0) =" & Val(TxtFrTagNo.Text)
            ElseIf Val(TxtToTagNo.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.tagno,0) =" & Val(TxtToTagNo.Text)
            End If
            If Val(TxtLessWt.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.LessWeight,0)=" & Val(TxtLessWt.Text)
            End If

            If Val(TxtRateId.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.RateId,0)=" & Val(TxtRateId.Text)
            End If
            If Val(TxtRate.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.MarketRate,0)=" & Val(TxtRate.Text)
            End If
            If Val(TxtWasFix.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.WasFix,0)=" & Val(TxtWasFix.Text)
            End If
            If Val(TxtWasPer.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.WasPer,0)=" & Val(TxtWasPer.Text)
            End If
            If Val(TxtWasPcs.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.WasPcs,0)=" & Val(TxtWasPcs.Text)
            End If
            If Val(TxtWasgm.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.WasGm,0)=" & Val(TxtWasgm.Text)
            End If

            If Val(TxtMCfix.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.McFix,0)=" & Val(TxtMCfix.Text)
            End If
            If Val(TxtMCper.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.McPer,0)=" & Val(TxtMCper.Text)
            End If
            If Val(TxtMCpcs.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.McPcs,0)=" & Val(TxtMCpcs.Text)
            End If
            If Val(TxtMCgm.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.McGm,0)=" & Val(TxtMCgm.Text)
            End If

            If Val(TxtHMfix.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.HMFix,0)=" & Val(TxtHMfix.Text)
            End If
            If Val(TxtHMper.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.HMPer,0)=" & Val(TxtHMper.Text)
            End If
            If Val(TxtHMpcs.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.HMPcs,0)=" & Val(TxtHMpcs.Text)
            End If
            If Val(TxtHMgm.Text) > 0 Then
                StrSql = StrSql & " and isnull(t.HMGm,0)=" & Val(TxtHMgm.Text)
            End If

            ' Sorting by rno first puts the TOTAL row after all detail rows. The serial-number
            ' loop relies on this when it skips the last grid row.
            StrSql = StrSql & " order by rno,SubProName "


        End With


        ' SqlDataAdapter.Fill opens the connection itself and closes it afterward, so the code
        ' never opens it explicitly.
        Dim con As New SqlConnection
        con.ConnectionString = conset.TranStr
        Dim da As New SqlDataAdapter(StrSql, con)
        ' All three parameters are added whether or not the query uses them. The WHERE clauses
        ' built above therefore decide alone which filters take effect.
        da.SelectCommand.Parameters.AddWithValue("@NodeId", Trim(TxtNode_Id.Text))
        da.SelectCommand.Parameters.AddWithValue("@OrdRepNo", Trim(TxtOrdRepNo.Text))
        da.SelectCommand.Parameters.AddWithValue("@TagID", Trim(TxtTagID.Text))
        Dim ds As New DataSet
        ' The DataSet table is named with the node id, and the same name is used to pick the table
        ' when binding.
        da.Fill(ds, "StockRange" & conset.Node_ID)
        With Msf

            .Visible = True
            ' The previous binding is cleared before the newly filled table is bound.
            .DataSource = Nothing
            .DataSource = ds.Tables("StockRange" & conset.Node_ID)
            .Cols(2).Visible = False
            ' The last two bound columns are Rno and CusCode. They are needed for sorting and
            ' coloring but are hidden from the user.
            .Cols(.Cols.Count - 1).Visible = False
            .Cols(.Cols.Count - 2).Visible = False
            .Refresh()


            ' Serial numbers go into column 0 for rows 1 to Rows.Count - 2. Row 0 is the header
            ' and the last row is TOTAL, so neither is numbered.
            For i = 1 To .Rows.Count - 2
                .Item(i, 0) = i
            Next

            ' Nine named styles are created, but only cs, csg and csh are applied in the loop
            ' below.
            Dim cs As C1.Win.C1FlexGrid.CellStyle = Nothing

            cs = Nothing
            cs = .Styles.Add("Yellow")
            cs.BackColor = Color.Yellow

            Dim csg As C1.Win.C1FlexGrid.CellStyle = Nothing
            csg = Nothing
            csg = .Styles.Add("Cyan")
            csg.BackColor = Color.Cyan

            Dim csh As C1.Win.C1FlexGrid.CellStyle = Nothing
            csh = Nothing
            csh = .Styles.Add("White")
            csh.BackColor = Color.White


            Dim csOrd As C1.Win.C1FlexGrid.CellStyle = Nothing
            csOrd = Nothing
            csOrd = .Styles.Add("Blue")
            csOrd.BackColor = Color.MediumPurple

            Dim csOrdI As C1.Win.C1FlexGrid.CellStyle = Nothing
            csOrdI = Nothing
            csOrdI = .Styles.Add("Green")
            csOrdI.BackColor = Color.LightGreen

            Dim csRep As C1.Win.C1FlexGrid.CellStyle = Nothing
            csRep = Nothing
            csRep = .Styles.Add("Rose")
            csRep.BackColor = Color.DeepPink

            Dim csRec As C1.Win.C1FlexGrid.CellStyle = Nothing
            csRec = Nothing
            csRec = .Styles.Add("Gray")
            csRec.BackColor = Color.LightGray

            Dim csOrdS As C1.Win.C1FlexGrid.CellStyle = Nothing
            csOrdS = Nothing
            csOrdS = .Styles.Add("Orange")
            csOrdS.BackColor = Color.Orange

            Dim csOrdC As C1.Win.C1FlexGrid.CellStyle = Nothing
            csOrdC = Nothing
            csOrdC = .Styles.Add("Red")
            csOrdC.BackColor = Color.LightPink

            Dim J As Integer = 0
            ' Row 0 is painted entirely yellow. Every other row is colored by its hidden Rno
            ' value, which is read by column name so it does not depend on the column's position.
            For i = 0 To .Rows.Count - 1
                If i = 0 Then
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(i, J, cs)
                    Next J
                Else
                    ' Detail rows (Rno 0) keep the grid's default style.
                    If Val(.Item(i, "Rno")) = 0 Then
                    ElseIf Val(.Item(i, "Rno")) = 1 Then
                        For J = 0 To .Cols.Count - 1
                            .SetCellStyle(i, J, csg)
                        Next J
                    Else
                        For J = 0 To .Cols.Count - 1
                            .SetCellStyle(i, J, csh)
                        Next J
                    End If
                End If

            Next i

        End With
    End Sub
End Class
