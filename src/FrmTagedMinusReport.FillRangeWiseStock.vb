' Builds and runs one SQL query that counts stock pieces per sub-product, split into gross-weight
' bands, and shows the result in a grid with a TOTAL row. The band limits come from the first
' column of the MsfRange grid, and the filters come from the form's text boxes, combo boxes and
' radio buttons. The query is a UNION ALL of per-sub-product rows and one grand-total row, with
' the same band columns and filters in both halves. After loading, the grid is numbered and
' coloured row by row, using the Rno column to tell detail rows from the total row.
Imports System.Data.SqlClient
Partial Public Class FrmTagedMinusReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads MsfRange for band limits and the filter controls for conditions, and writes the result
    ''' into Msf. MsfRange row 0 is skipped, so rows 1 and up must hold the band limits in ascending
    ''' order for the bands not to overlap.
    ''' </summary>
    Private Sub FillRangeWiseStock()
        Dim Str As String = ""
        Dim i As Integer = 0
        i = 1
        With MsfRange
            ' Sno and RateID are Null placeholders that keep column positions fixed. SubProName
            ' comes from a correlated top 1 lookup by SubCode, so a SubCode with no SubProduct row
            ' shows a null name.
            Str = "select Null Sno,(Select top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=T.SubCode) SubProName,Null RateID,sum(Pieces) Pieces,"
            ' Adds one summed column per limit row. Each column is named "Range <limit>" and
            ' counts Pieces whose floored gross weight falls in that band.
            For i = 1 To .Rows.Count - 1
                If i = 1 Then
                    ' The first band is open below: every item whose floored weight is at or under
                    ' the first limit lands here, including zero or null weights.
                    Str = Str & "sum(case when floor(isnull(GrsWeight,0))<=" & Val(.Item(i, 0)) & " then Pieces else 0 end) [Range " & Val(.Item(i, 0)) & "],"
                Else
                    ' Because floor() yields whole numbers, the lower bound previous+0.001 just
                    ' excludes the previous limit. With limits 5 and 10, this band covers floors 6
                    ' through 10, so no item is counted in two bands.
                    Str = Str & "sum(case when floor(isnull(GrsWeight,0)) between " & Val(.Item(i - 1, 0)) + 0.001 & " and " & Val(.Item(i, 0)) & " then Pieces else 0 end) [Range " & Val(.Item(i, 0)) & "],"
                End If
            Next
            ' After the For loop, i equals .Rows.Count, so i-1 is the last limit row. With limits
            ' 5 and 10, this column counts floors above 10. If MsfRange has only its header row,
            ' the loop never runs and i-1 reads row 0. Rno 0 tags these as detail rows for the
            ' sort and the colouring below.
            Str = Str & "sum(case when floor(isnull(GrsWeight,0))>" & Val(.Item(i - 1, 0)) & " then Pieces else 0 end) [" & Val(.Item(i - 1, 0)) & " and Above],0 Rno,Null CusCode "
            ' The source table name ends with the trimmed Node_ID, and the dates are formatted as
            ' text dd/MMM/yyyy for the Between. Rows with De = 'Y' are always left out.
            Str = Str & " from " & conset.RepTranDB & ".Dbo.SKTAGMINUS" & Trim(conset.Node_ID) & " T where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
            If Trim(TxtNode_Id.Text) <> "" Then
                ' Only the node filter goes through a parameter. Its value is bound after the
                ' string is complete.
                Str = Str & " and isnull(T.Node_Id,'')=@Node_Id "
            End If
            ' With neither radio button checked, both tagged and non-tagged sub-products are
            ' included.
            If RadioTaged.Checked = True Then
                Str = Str & " and T.SubCode in(select SubCode from " & conset.MAINDB & ".Dbo.SubProduct with (nolock) where isnull(Taged,'')='Y') "
            ElseIf RadioNonTaged.Checked = True Then
                Str = Str & " and T.SubCode in(select SubCode from " & conset.MAINDB & ".Dbo.SubProduct with (nolock) where isnull(Taged,'')<>'Y') "
            End If
            If Trim(CboSize.Text) <> "" Then
                ' The numeric code is read from the text after the backtick. For "Ring ` 12",
                ' InStr finds the backtick, Mid takes " 12", and Val gives 12. With no backtick,
                ' InStr returns 0 and the whole text goes to Val. A result of 0 adds no filter.
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    Str = Str & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
                End If
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    Str = Str & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                End If
            End If
            ' TCusCodeT is appended as it stands, between the other and-clauses, so it has to be
            ' empty or a complete condition that starts with its own connector.
            Str = Str & TCusCodeT
            ' Unlike the other numeric filters, lot uses <> 0, so a negative lot number still
            ' filters.
            If Val(CboLot.Text) <> 0 Then
                Str = Str & " and isnull(t.lotno,0)=" & Val(CboLot.Text)
            End If
            ' In this run of filters, a blank, zero or non-numeric box adds no condition. So an
            ' exact match on the value 0 cannot be asked for.
            If Val(TxtPcs.Text) > 0 Then
                Str = Str & " and isnull(t.pieces,0)=" & Val(TxtPcs.Text)
            End If
            ' TxtGrsWt gives the lower bound and TxtNetWt the upper one. Both must be positive,
            ' otherwise no weight range is applied.
            If Val(TxtGrsWt.Text) > 0 And Val(TxtNetWt.Text) > 0 Then
                Str = Str & " and isnull(t.GrsWeight,0) between " & Val(TxtGrsWt.Text) & " and " & Val(TxtNetWt.Text) & ""
            End If
            If Val(TxtTotDiaAmt.Text) > 0 Then
                Str = Str & " and isnull(t.DiamondAmt,0)=" & Val(TxtTotDiaAmt.Text)
            End If
            If Val(TxtTotDiaWt.Text) > 0 Then
                Str = Str & " and isnull(t.DiamondWt,0)=" & Val(TxtTotDiaWt.Text)
            End If
            If Val(TxtTotStAmt.Text) > 0 Then
                Str = Str & " and isnull(t.StoneAmt,0)=" & Val(TxtTotStAmt.Text)
            End If
            If Val(TxtTotStWt.Text) > 0 Then
                Str = Str & " and isnull(t.StoneWt,0)=" & Val(TxtTotStWt.Text)
            End If
            If Trim(TxtOrdRepNo.Text) <> "" Then
                Str = Str & " and isnull(t.OrderRepairNo,'')=@OrderRepairNo"
            End If
            If Trim(TxtTagID.Text) <> "" Then
                ' @TagID is bound as a single string, so the IN list always holds exactly one
                ' value that is compared with the whole trimmed text.
                Str = Str & " and isnull(t.TagID,'') in(@TagID) "
            End If
            ' Both tag numbers set an inclusive range. If only one is given, it becomes an exact
            ' match on that tag number.
            If Val(TxtFrTagNo.Text) > 0 And Val(TxtToTagNo.Text) > 0 Then
                Str = Str & " and isnull(t.tagno,0) between " & Val(TxtFrTagNo.Text) & " and " & Val(TxtToTagNo.Text) & ""
            ElseIf Val(TxtFrTagNo.Text) > 0 Then
                Str = Str & " and isnull(t.tagno,0) =" & Val(TxtFrTagNo.Text)
            ElseIf Val(TxtToTagNo.Text) > 0 Then
                Str = Str & " and isnull(t.tagno,0) =" & Val(TxtToTagNo.Text)
            End If
            If Val(TxtLessWt.Text) > 0 Then
                Str = Str & " and isnull(t.LessWeight,0)=" & Val(TxtLessWt.Text)
            End If
            If Val(TxtRateId.Text) > 0 Then
                Str = Str & " and isnull(t.RateId,0)=" & Val(TxtRateId.Text)
            End If
            If Val(TxtRate.Text) > 0 Then
                Str = Str & " and isnull(t.MarketRate,0)=" & Val(TxtRate.Text)
            End If
            If Val(TxtWasFix.Text) > 0 Then
                Str = Str & " and isnull(t.WasFix,0)=" & Val(TxtWasFix.Text)
            End If
            If Val(TxtWasPer.Text) > 0 Then
                Str = Str & " and isnull(t.WasPer,0)=" & Val(TxtWasPer.Text)
            End If
            If Val(TxtWasPcs.Text) > 0 Then
                Str = Str & " and isnull(t.WasPcs,0)=" & Val(TxtWasPcs.Text)
            End If
            If Val(TxtWasgm.Text) > 0 Then
                Str = Str & " and isnull(t.WasGm,0)=" & Val(TxtWasgm.Text)
            End If
            If Val(TxtMCfix.Text) > 0 Then
                Str = Str & " and isnull(t.McFix,0)=" & Val(TxtMCfix.Text)
            End If
            If Val(TxtMCper.Text) > 0 Then
                Str = Str & " and isnull(t.McPer,0)=" & Val(TxtMCper.Text)
            End If
            If Val(TxtMCpcs.Text) > 0 Then
                Str = Str & " and isnull(t.McPcs,0)=" & Val(TxtMCpcs.Text)
            End If
            If Val(TxtMCgm.Text) > 0 Then
                Str = Str & " and isnull(t.McGm,0)=" & Val(TxtMCgm.Text)
            End If
            If Val(TxtHMfix.Text) > 0 Then
                Str = Str & " and isnull(t.HMFix,0)=" & Val(TxtHMfix.Text)
            End If
            If Val(TxtHMper.Text) > 0 Then
                Str = Str & " and isnull(t.HMPer,0)=" & Val(TxtHMper.Text)
            End If
            If Val(TxtHMpcs.Text) > 0 Then
                Str = Str & " and isnull(t.HMPcs,0)=" & Val(TxtHMpcs.Text)
            End If
            If Val(TxtHMgm.Text) > 0 Then
                Str = Str & " and isnull(t.HMGm,0)=" & Val(TxtHMgm.Text)
            End If
            ' Grouping by SubCode gives one detail row per sub-product. The sums above are taken
            ' within each group.
            Str = Str & " Group by T.SubCode "

            ' UNION ALL needs the second select to produce the same number of columns in the same
            ' order. That is why the band columns are generated again with the same loop.
            Str = Str & " union all "

            ' This half has no Group by, so it returns a single row summed over every row that
            ' passes the filters.
            Str = Str & " select Null Sno,'TOTAL' SubProName,Null RateID,sum(Pieces) Pieces,"
            For i = 1 To .Rows.Count - 1
                If i = 1 Then
                    Str = Str & "sum(case when floor(isnull(GrsWeight,0))<=" & Val(.Item(i, 0)) & " then Pieces else 0 end) [Range " & Val(.Item(i, 0)) & "],"
                Else
                    ' The lower bound here is previous + 0.001, the same as in the rows above, so
                    ' the TOTAL columns line up with the rows above.
                    Str = Str & "sum(case when floor(isnull(GrsWeight,0)) between " & Val(.Item(i - 1, 0)) + 0.001 & " and " & Val(.Item(i, 0)) & " then Pieces else 0 end) [Range " & Val(.Item(i, 0)) & "],"
                End If
            Next
            ' Rno 1 marks the total row. The order by rno,SubProName at the end places it after
            ' all detail rows, which are sorted by name.
            Str = Str & "sum(case when floor(isnull(GrsWeight,0))>" & Val(.Item(i - 1, 0)) & " then Pieces else 0 end) [" & Val(.Item(i - 1, 0)) & " and Above],1 Rno,Null cuscode "
            ' The filters below repeat those of the first half clause for clause. If one half is
            ' changed and not the other, TOTAL will no longer equal the sum of the rows above it.
            Str = Str & " from " & conset.RepTranDB & ".Dbo.SKTAGMINUS" & Trim(conset.Node_ID) & " T where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
            If Trim(TxtNode_Id.Text) <> "" Then
                Str = Str & " and isnull(T.Node_Id,'')=@Node_Id "
            End If
            If RadioTaged.Checked = True Then
                Str = Str & " and T.SubCode in(select SubCode from " & conset.MAINDB & ".Dbo.SubProduct with (nolock) where isnull(Taged,'')='Y') "
            ElseIf RadioNonTaged.Checked = True Then
                Str = Str & " and T.SubCode in(select SubCode from " & conset.MAINDB & ".Dbo.SubProduct with (nolock) where isnull(Taged,'')<>'Y') "
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    Str = Str & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
                End If
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    Str = Str & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                End If
            End If
            Str = Str & TCusCodeT
            If Val(CboLot.Text) <> 0 Then
                Str = Str & " and isnull(t.lotno,0)=" & Val(CboLot.Text)
            End If
            If Val(TxtPcs.Text) > 0 Then
                Str = Str & " and isnull(t.pieces,0)=" & Val(TxtPcs.Text)
            End If
            If Val(TxtGrsWt.Text) > 0 And Val(TxtNetWt.Text) > 0 Then
                Str = Str & " and isnull(t.GrsWeight,0) between " & Val(TxtGrsWt.Text) & " and " & Val(TxtNetWt.Text) & ""
            End If
            If Val(TxtTotDiaAmt.Text) > 0 Then
                Str = Str & " and isnull(t.DiamondAmt,0)=" & Val(TxtTotDiaAmt.Text)
            End If
            If Val(TxtTotDiaWt.Text) > 0 Then
                Str = Str & " and isnull(t.DiamondWt,0)=" & Val(TxtTotDiaWt.Text)
            End If
            If Val(TxtTotStAmt.Text) > 0 Then
                Str = Str & " and isnull(t.StoneAmt,0)=" & Val(TxtTotStAmt.Text)
            End If
            If Val(TxtTotStWt.Text) > 0 Then
                Str = Str & " and isnull(t.StoneWt,0)=" & Val(TxtTotStWt.Text)
            End If
            If Trim(TxtOrdRepNo.Text) <> "" Then
                Str = Str & " and isnull(t.OrderRepairNo,'')=@OrderRepairNo"
            End If
            If Trim(TxtTagID.Text) <> "" Then
                Str = Str & " and isnull(t.TagID,'') in(@TagID) "
            End If
            If Val(TxtFrTagNo.Text) > 0 And Val(TxtToTagNo.Text) > 0 Then
                Str = Str & " and isnull(t.tagno,0) between " & Val(TxtFrTagNo.Text) & " and " & Val(TxtToTagNo.Text) & ""
            ElseIf Val(TxtFrTagNo.Text) > 0 Then
                Str = Str & " and isnull(t.tagno,0) =" & Val(TxtFrTagNo.Text)
            ElseIf Val(TxtToTagNo.Text) > 0 Then
                Str = Str & " and isnull(t.tagno,0) =" & Val(TxtToTagNo.Text)
            End If
            If Val(TxtLessWt.Text) > 0 Then
                Str = Str & " and isnull(t.LessWeight,0)=" & Val(TxtLessWt.Text)
            End If
            If Val(TxtRateId.Text) > 0 Then
                Str = Str & " and isnull(t.RateId,0)=" & Val(TxtRateId.Text)
            End If
            If Val(TxtRate.Text) > 0 Then
                Str = Str & " and isnull(t.MarketRate,0)=" & Val(TxtRate.Text)
            End If
            If Val(TxtWasFix.Text) > 0 Then
                Str = Str & " and isnull(t.WasFix,0)=" & Val(TxtWasFix.Text)
            End If
            If Val(TxtWasPer.Text) > 0 Then
                Str = Str & " and isnull(t.WasPer,0)=" & Val(TxtWasPer.Text)
            End If
            If Val(TxtWasPcs.Text) > 0 Then
                Str = Str & " and isnull(t.WasPcs,0)=" & Val(TxtWasPcs.Text)
            End If
            If Val(TxtWasgm.Text) > 0 Then
                Str = Str & " and isnull(t.WasGm,0)=" & Val(TxtWasgm.Text)
            End If
            If Val(TxtMCfix.Text) > 0 Then
                Str = Str & " and isnull(t.McFix,0)=" & Val(TxtMCfix.Text)
            End If
            If Val(TxtMCper.Text) > 0 Then
                Str = Str & " and isnull(t.McPer,0)=" & Val(TxtMCper.Text)
            End If
            If Val(TxtMCpcs.Text) > 0 Then
                Str = Str & " and isnull(t.McPcs,0)=" & Val(TxtMCpcs.Text)
            End If
            If Val(TxtMCgm.Text) > 0 Then
                Str = Str & " and isnull(t.McGm,0)=" & Val(TxtMCgm.Text)
            End If
            If Val(TxtHMfix.Text) > 0 Then
                Str = Str & " and isnull(t.HMFix,0)=" & Val(TxtHMfix.Text)
            End If
            If Val(TxtHMper.Text) > 0 Then
                Str = Str & " and isnull(t.HMPer,0)=" & Val(TxtHMper.Text)
            End If
            If Val(TxtHMpcs.Text) > 0 Then
                Str = Str & " and isnull(t.HMPcs,0)=" & Val(TxtHMpcs.Text)
            End If
            If Val(TxtHMgm.Text) > 0 Then
                Str = Str & " and isnull(t.HMGm,0)=" & Val(TxtHMgm.Text)
            End If
            Str = Str & " order by rno,SubProName "
        End With
        ' The connection is never opened here; SqlDataAdapter.Fill opens and closes it on its own.
        Dim Cn As SqlConnection
        Dim Da As SqlDataAdapter
        Dim Ds As DataSet
        Cn = New SqlConnection
        Cn.ConnectionString = conset.TranStr
        Da = New SqlDataAdapter(Str, Cn)
        ' All three parameters are added every time, whether or not their clauses were appended.
        ' So the conditional SQL above need not track which ones it used.
        Da.SelectCommand.Parameters.AddWithValue("@Node_Id", Trim(TxtNode_Id.Text))
        Da.SelectCommand.Parameters.AddWithValue("@OrderRepairNo", Trim(TxtOrdRepNo.Text))
        Da.SelectCommand.Parameters.AddWithValue("@TagID", Trim(TxtTagID.Text))
        Ds = New DataSet
        ' The table name includes Node_ID, and the binding below must use the same name to find
        ' it.
        Da.Fill(Ds, "StockRange" & conset.Node_ID)
        With Msf
            .Visible = True
            ' Clearing DataSource first makes the grid drop the columns of an earlier run before
            ' it binds the new table.
            .DataSource = Nothing
            .DataSource = Ds.Tables("StockRange" & conset.Node_ID)
            .Cols(2).Visible = False
            ' The last two columns are Rno and CusCode from the select list. They are hidden, but
            ' Rno is still read below for colouring.
            .Cols(.Cols.Count - 1).Visible = False
            .Cols(.Cols.Count - 2).Visible = False
            .Refresh()
            ' Numbers rows from 1 to Count-2, which skips header row 0 and the last row. Thanks to
            ' the sort on rno, that last row is TOTAL.
            For i = 1 To .Rows.Count - 2
                .Item(i, 0) = i
            Next

            ' Each style is added to the grid under a name. Only the yellow, cyan and white ones
            ' are applied in the loop below.
            Dim S3 As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("Yellow")
            S3.BackColor = Color.Yellow

            Dim S4 As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("Cyan")
            S4.BackColor = Color.Cyan

            Dim S11 As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("White")
            S11.BackColor = Color.White

            Dim S5 As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("Blue")
            S5.BackColor = Color.MediumPurple
            Dim S6 As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("Green")
            S6.BackColor = Color.LightGreen
            Dim S8 As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("Rose")
            S8.BackColor = Color.DeepPink
            Dim S9 As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("Gray")
            S9.BackColor = Color.LightGray
            Dim S7 As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("Orange")
            S7.BackColor = Color.Orange
            Dim S10 As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("Red")
            S10.BackColor = Color.LightPink
            Dim ColIndex As Integer = 0
            ' Row 0, the header, is painted yellow across all columns. Detail rows with Rno 0 keep
            ' the grid's default style. The TOTAL row with Rno 1 is painted cyan.
            For i = 0 To .Rows.Count - 1
                If i = 0 Then
                    For ColIndex = 0 To .Cols.Count - 1
                        .SetCellStyle(i, ColIndex, S3)
                    Next
                ElseIf Val(.Item(i, "Rno")) = 0 Then
                    Continue For
                ElseIf Val(.Item(i, "Rno")) = 1 Then

                    For ColIndex = 0 To .Cols.Count - 1
                        .SetCellStyle(i, ColIndex, S4)
                    Next
                Else
                    For ColIndex = 0 To .Cols.Count - 1
                        .SetCellStyle(i, ColIndex, S11)
                    Next
                End If
            Next
        End With
    End Sub
End Class
