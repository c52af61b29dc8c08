' Counts stock pieces per sub-product, split into gross-weight bands whose upper bounds come from
' column 0 of the MsfRange grid, and shows the result in the Msf grid. One SQL string holds a
' detail branch grouped by SubCode (Rno 0) and a grand-total branch (Rno 1), joined by union all.
' Both branches carry the same filters, read from the form's controls. Two text filters are passed
' as the parameters @NodeId and @OrdRepNo, and the rest are appended as numbers through Val. After
' filling, the grid is renumbered, helper columns are hidden and rows are coloured by Rno.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Math
Partial Public Class FrmTagedReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' TCusCodeT is raw SQL appended to the WHERE clause of both branches, so it must be empty or
    ''' begin with a connector such as " and ".
    ''' </summary>
    Private Sub FillRangeWiseStock(ByVal TCusCodeT As String)
        Dim Str As String = ""
        Dim J As Integer, K As Integer
        Dim RMsf As C1.Win.C1FlexGrid.C1FlexGrid

        J = 0
        ' Row 0 of MsfRange is its header; rows 1 onward hold the band upper bounds in column 0,
        ' read in ascending row order.
        RMsf = Me.MsfRange
        J = 1
        ' Sno and RateID are null placeholders so the columns line up with the grid; SubProName
        ' comes from a correlated top-1 lookup per SubCode.
        Str = "select Null Sno,(Select top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=T.SubCode) SubProName,Null RateID,sum(Pieces) Pieces,"
        ' Example with bounds 5, 10, 20: [Range 5] is floor(weight)<=5, [Range 10] is between
        ' 5.001 and 10, and [Range 20] is between 10.001 and 20. Because floor yields whole
        ' numbers, 5.001 to 10 means 6 to 10, so a 5.9 piece floors to 5 and counts in Range 5.
        For J = 1 To RMsf.Rows.Count - 1
            If J = 1 Then
                Str += "sum(case when floor(isnull(GrsWeight,0))<=" & Val(RMsf.Item(J, 0)) & " then Pieces else 0 end) [Range " & Val(RMsf.Item(J, 0)) & "],"
            Else
                Str += "sum(case when floor(isnull(GrsWeight,0)) between " & Val(RMsf.Item(J - 1, 0)) + 0.001 & " and " & Val(RMsf.Item(J, 0)) & " then Pieces else 0 end) [Range " & Val(RMsf.Item(J, 0)) & "],"
            End If
        Next
        ' After the loop J equals Rows.Count, so J - 1 is the last bound row, and this column
        ' holds everything above it (above 20 in the example). If MsfRange has only its header
        ' row, the loop body is skipped and J - 1 points at row 0.
        Str += "sum(case when floor(isnull(GrsWeight,0))>" & Val(RMsf.Item(J - 1, 0)) & " then Pieces else 0 end) [" & Val(RMsf.Item(J - 1, 0)) & " and Above],0 Rno,Null CusCode "
        ' The dates are written into the SQL as dd/MMM/yyyy literals, the table name takes the
        ' node id as a suffix, and rows with De = 'Y' are left out.
        Str += " from " & conset.RepTranDB & ".Dbo.SKTAGPLUSS" & Trim(conset.Node_ID) & " T where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
        If Trim(TxtNode_Id.Text) <> "" Then
            ' The @NodeId placeholder appears only when the box has text; its value is always
            ' supplied when the adapter is built.
            Str += " and isnull(T.Node_Id,'')=@NodeId "
        End If
        ' With neither radio button checked, no tagged or non-tagged restriction is added.
        If RadioTaged.Checked = True Then
            Str += " and T.SubCode in(select SubCode from " & conset.MAINDB & ".Dbo.SubProduct with (nolock) where isnull(Taged,'')='Y') "
        ElseIf RadioNonTaged.Checked = True Then
            Str += " and T.SubCode in(select SubCode from " & conset.MAINDB & ".Dbo.SubProduct with (nolock) where isnull(Taged,'')<>'Y') "
        End If
        If Trim(CboSize.Text) <> "" Then
            ' The combo text is read as "label`code". If it has no backquote, InStr returns 0 and
            ' Mid starts at 1, so Val reads the leading number of the whole text. Only positive
            ' codes filter.
            If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                Str += " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
            End If
        End If
        If Trim(CboTagType.Text) <> "" Then
            If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                Str += " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
            End If
        End If

        Str += TCusCodeT

        ' The lot filter tests <> 0, so a negative lot number also filters, unlike the other
        ' boxes, which need a positive value.
        If Val(CboLot.Text) <> 0 Then Str += " and isnull(t.lotno,0)=" & Val(CboLot.Text)
        If Val(TxtPcs.Text) > 0 Then Str += " and isnull(t.pieces,0)=" & Val(TxtPcs.Text)
        ' TxtGrsWt gives the lower bound and TxtNetWt the upper bound of a gross-weight range, and
        ' the range applies only when both are positive.
        If Val(TxtGrsWt.Text) > 0 And Val(TxtNetWt.Text) > 0 Then
            Str += " and isnull(t.GrsWeight,0) between " & Val(TxtGrsWt.Text) & " and " & Val(TxtNetWt.Text)
        End If
        If Val(TxtTotDiaAmt.Text) > 0 Then Str += " and isnull(t.DiamondAmt,0)=" & Val(TxtTotDiaAmt.Text)
        If Val(TxtTotDiaWt.Text) > 0 Then Str += " and isnull(t.DiamondWt,0)=" & Val(TxtTotDiaWt.Text)
        If Val(TxtTotStAmt.Text) > 0 Then Str += " and isnull(t.StoneAmt,0)=" & Val(TxtTotStAmt.Text)
        If Val(TxtTotStWt.Text) > 0 Then Str += " and isnull(t.StoneWt,0)=" & Val(TxtTotStWt.Text)
        If Trim(TxtOrdRepNo.Text) <> "" Then
            Str += " and isnull(t.OrderRepairNo,'')=@OrdRepNo"
        End If
        ' With both tag numbers given, the filter is a range; with only one, it is an exact match
        ' on that number.
        If Val(TxtFrTagNo.Text) > 0 And Val(TxtToTagNo.Text) > 0 Then
            Str += " and isnull(t.tagno,0) between " & Val(TxtFrTagNo.Text) & " and " & Val(TxtToTagNo.Text)
        ElseIf Val(TxtFrTagNo.Text) > 0 Then
            Str += " and isnull(t.tagno,0) =" & Val(TxtFrTagNo.Text)
        ElseIf Val(TxtToTagNo.Text) > 0 Then
            Str += " and isnull(t.tagno,0) =" & Val(TxtToTagNo.Text)
        End If
        ' Each remaining box adds an equality filter only when its Val is positive, so a blank or
        ' zero entry means no filter on that column.
        If Val(TxtLessWt.Text) > 0 Then
            Str += " and isnull(t.LessWeight,0)=" & Val(TxtLessWt.Text)
        End If
        If Val(TxtRateId.Text) > 0 Then
            Str += " and isnull(t.RateId,0)=" & Val(TxtRateId.Text)
        End If
        If Val(TxtRate.Text) > 0 Then
            Str += " and isnull(t.MarketRate,0)=" & Val(TxtRate.Text)
        End If
        If Val(TxtWasFix.Text) > 0 Then
            Str += " and isnull(t.WasFix,0)=" & Val(TxtWasFix.Text)
        End If
        If Val(TxtWasPer.Text) > 0 Then
            Str += " and isnull(t.WasPer,0)=" & Val(TxtWasPer.Text)
        End If
        If Val(TxtWasPcs.Text) > 0 Then
            Str += " and isnull(t.WasPcs,0)=" & Val(TxtWasPcs.Text)
        End If
        If Val(TxtWasgm.Text) > 0 Then
            Str += " and isnull(t.WasGm,0)=" & Val(TxtWasgm.Text)
        End If
        If Val(TxtMCfix.Text) > 0 Then
            Str += " and isnull(t.McFix,0)=" & Val(TxtMCfix.Text)
        End If
        If Val(TxtMCper.Text) > 0 Then
            Str += " and isnull(t.McPer,0)=" & Val(TxtMCper.Text)
        End If
        If Val(TxtMCpcs.Text) > 0 Then
            Str += " and isnull(t.McPcs,0)=" & Val(TxtMCpcs.Text)
        End If
        If Val(TxtMCgm.Text) > 0 Then
            Str += " and isnull(t.McGm,0)=" & Val(TxtMCgm.Text)
        End If
        If Val(TxtHMfix.Text) > 0 Then
            Str += " and isnull(t.HMFix,0)=" & Val(TxtHMfix.Text)
        End If
        If Val(TxtHMper.Text) > 0 Then
            Str += " and isnull(t.HMPer,0)=" & Val(TxtHMper.Text)
        End If
        If Val(TxtHMpcs.Text) > 0 Then
            Str += " and isnull(t.HMPcs,0)=" & Val(TxtHMpcs.Text)
        End If
        If Val(TxtHMgm.Text) > 0 Then
            Str += " and isnull(t.HMGm,0)=" & Val(TxtHMgm.Text)
        End If

        ' Grouping by SubCode gives one detail row per sub-product, each with Rno 0.
        Str += " Group by T.SubCode "

        ' union all needs the same column count and order in both branches, so the total branch
        ' below must rebuild the band columns exactly as above.
        Str += " union all "

        ' The total branch has no GROUP BY, so it yields a single row labelled TOTAL with Rno 1.
        Str += " select Null Sno,'TOTAL' SubProName,Null RateID,sum(Pieces) Pieces,"
        For J = 1 To RMsf.Rows.Count - 1
            If J = 1 Then
                Str += "sum(case when floor(isnull(GrsWeight,0))<=" & Val(RMsf.Item(J, 0)) & " then Pieces else 0 end) [Range " & Val(RMsf.Item(J, 0)) & "],"
            Else
                Str += "sum(case when floor(isnull(GrsWeight,0)) between " & Val(RMsf.Item(J - 1, 0)) + 0.001 & " and " & Val(RMsf.Item(J, 0)) & " then Pieces else 0 end) [Range " & Val(RMsf.Item(J, 0)) & "],"
            End If
        Next
        Str += "sum(case when floor(isnull(GrsWeight,0))>" & Val(RMsf.Item(J - 1, 0)) & " then Pieces else 0 end) [" & Val(RMsf.Item(J - 1, 0)) & " and Above],1 Rno,Null cuscode "
        Str += " from " & conset.RepTranDB & ".Dbo.SKTAGPLUSS" & Trim(conset.Node_ID) & " T where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
        If Trim(TxtNode_Id.Text) <> "" Then
            Str += " and isnull(T.Node_Id,'')=@NodeId "
        End If
        If RadioTaged.Checked = True Then
            Str += " and T.SubCode in(select SubCode from " & conset.MAINDB & ".Dbo.SubProduct with (nolock) where isnull(Taged,'')='Y') "
        ElseIf RadioNonTaged.Checked = True Then
            Str += " and T.SubCode in(select SubCode from " & conset.MAINDB & ".Dbo.SubProduct with (nolock) where isnull(Taged,'')<>'Y') "
        End If
        If Trim(CboSize.Text) <> "" Then
            If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                Str += " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
            End If
        End If
        If Trim(CboTagType.Text) <> "" Then
            If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                Str += " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
            End If
        End If
        ' The filters from here down repeat the detail branch's, so the total matches the sum of
        ' the detail rows; a filter changed above must also be changed here.
        Str += TCusCodeT

        If Val(CboLot.Text) <> 0 Then Str += " and isnull(t.lotno,0)=" & Val(CboLot.Text)
        If Val(TxtPcs.Text) > 0 Then Str += " and isnull(t.pieces,0)=" & Val(TxtPcs.Text)
        If Val(TxtGrsWt.Text) > 0 And Val(TxtNetWt.Text) > 0 Then
            Str += " and isnull(t.GrsWeight,0) between " & Val(TxtGrsWt.Text) & " and " & Val(TxtNetWt.Text)
        End If
        If Val(TxtTotDiaAmt.Text) > 0 Then Str += " and isnull(t.DiamondAmt,0)=" & Val(TxtTotDiaAmt.Text)
        If Val(TxtTotDiaWt.Text) > 0 Then Str += " and isnull(t.DiamondWt,0)=" & Val(TxtTotDiaWt.Text)
        If Val(TxtTotStAmt.Text) > 0 Then Str += " and isnull(t.StoneAmt,0)=" & Val(TxtTotStAmt.Text)
        If Val(TxtTotStWt.Text) > 0 Then Str += " and isnull(t.StoneWt,0)=" & Val(TxtTotStWt.Text)
        If Trim(TxtOrdRepNo.Text) <> "" Then
            Str += " and isnull(t.OrderRepairNo,'')=@OrdRepNo"
        End If
        If Val(TxtFrTagNo.Text) > 0 And Val(TxtToTagNo.Text) > 0 Then
            Str += " and isnull(t.tagno,0) between " & Val(TxtFrTagNo.Text) & " and " & Val(TxtToTagNo.Text)
        ElseIf Val(TxtFrTagNo.Text) > 0 Then
            Str += " and isnull(t.tagno,0) =" & Val(TxtFrTagNo.Text)
        ElseIf Val(TxtToTagNo.Text) > 0 Then
            Str += " and isnull(t.tagno,0) =" & Val(TxtToTagNo.Text)
        End If
        If Val(TxtLessWt.Text) > 0 Then
            Str += " and isnull(t.LessWeight,0)=" & Val(TxtLessWt.Text)
        End If
        If Val(TxtRateId.Text) > 0 Then
            Str += " and isnull(t.RateId,0)=" & Val(TxtRateId.Text)
        End If
        If Val(TxtRate.Text) > 0 Then
            Str += " and isnull(t.MarketRate,0)=" & Val(TxtRate.Text)
        End If
        If Val(TxtWasFix.Text) > 0 Then
            Str += " and isnull(t.WasFix,0)=" & Val(TxtWasFix.Text)
        End If
        If Val(TxtWasPer.Text) > 0 Then
            Str += " and isnull(t.WasPer,0)=" & Val(TxtWasPer.Text)
        End If
        If Val(TxtWasPcs.Text) > 0 Then
            Str += " and isnull(t.WasPcs,0)=" & Val(TxtWasPcs.Text)
        End If
        If Val(TxtWasgm.Text) > 0 Then
            Str += " and isnull(t.WasGm,0)=" & Val(TxtWasgm.Text)
        End If
        If Val(TxtMCfix.Text) > 0 Then
            Str += " and isnull(t.McFix,0)=" & Val(TxtMCfix.Text)
        End If
        If Val(TxtMCper.Text) > 0 Then
            Str += " and isnull(t.McPer,0)=" & Val(TxtMCper.Text)
        End If
        If Val(TxtMCpcs.Text) > 0 Then
            Str += " and isnull(t.McPcs,0)=" & Val(TxtMCpcs.Text)
        End If
        If Val(TxtMCgm.Text) > 0 Then
            Str += " and isnull(t.McGm,0)=" & Val(TxtMCgm.Text)
        End If
        If Val(TxtHMfix.Text) > 0 Then
            Str += " and isnull(t.HMFix,0)=" & Val(TxtHMfix.Text)
        End If
        If Val(TxtHMper.Text) > 0 Then
            Str += " and isnull(t.HMPer,0)=" & Val(TxtHMper.Text)
        End If
        If Val(TxtHMpcs.Text) > 0 Then
            Str += " and isnull(t.HMPcs,0)=" & Val(TxtHMpcs.Text)
        End If
        If Val(TxtHMgm.Text) > 0 Then
            Str += " and isnull(t.HMGm,0)=" & Val(TxtHMgm.Text)
        End If

        ' Sorting on rno puts every detail row (0) before the total row (1), with detail rows
        ' sorted by name.
        Str += " order by rno,SubProName "
        ' Only the local reference is cleared; the MsfRange grid itself is unchanged.
        RMsf = Nothing

        Dim ConS As SqlConnection = New SqlConnection
        ConS.ConnectionString = conset.TranStr
        ' The adapter opens and closes the connection itself during Fill.
        Dim SCmd As New SqlDataAdapter(Str, ConS)
        ' Both parameters are added whether or not their conditions were appended; if a condition
        ' is absent, its parameter is simply not referenced.
        SCmd.SelectCommand.Parameters.AddWithValue("@NodeId", Trim(TxtNode_Id.Text))
        SCmd.SelectCommand.Parameters.AddWithValue("@OrdRepNo", Trim(TxtOrdRepNo.Text))
        Dim SDs As New DataSet
        ' The table name carries the node id, and the DataSource below must use the same name.
        SCmd.Fill(SDs, "StockRange" + conset.Node_ID)
        With Msf
            .Visible = True
            .DataSource = Nothing
            .DataSource = SDs.Tables("StockRange" + conset.Node_ID)
            .Cols(2).Visible = False
            ' The last two columns of the select are Rno and CusCode; they stay in the data for
            ' the colouring loop but are hidden from view.
            .Cols(.Cols.Count - 1).Visible = False
            .Cols(.Cols.Count - 2).Visible = False
            .Refresh()
            ' Numbering stops at Rows.Count - 2 because the last row is the TOTAL row, which the
            ' order by places at the end.
            For J = 1 To (.Rows.Count - 2)
                .Item(J, 0) = J
            Next

            Dim Small As C1.Win.C1FlexGrid.CellStyle = Nothing
            ' Only the yellow, cyan and white styles are applied in the loop below.
            Small = .Styles.Add("Yellow")
            Small.BackColor = Color.Yellow
            Dim CrdColor As C1.Win.C1FlexGrid.CellStyle = Nothing
            CrdColor = .Styles.Add("Cyan")
            CrdColor.BackColor = Color.Cyan
            Dim DrdColor As C1.Win.C1FlexGrid.CellStyle = Nothing
            DrdColor = .Styles.Add("White")
            DrdColor.BackColor = Color.White
            Dim Softtext As C1.Win.C1FlexGrid.CellStyle = Nothing
            Softtext = .Styles.Add("Blue")
            Softtext.BackColor = Color.MediumPurple
            Dim crd1 As C1.Win.C1FlexGrid.CellStyle = Nothing
            crd1 = .Styles.Add("Green")
            crd1.BackColor = Color.LightGreen
            Dim prd As C1.Win.C1FlexGrid.CellStyle = Nothing
            prd = .Styles.Add("Rose")
            prd.BackColor = Color.DeepPink
            Dim GrayStyle As C1.Win.C1FlexGrid.CellStyle = Nothing
            GrayStyle = .Styles.Add("Gray")
            GrayStyle.BackColor = Color.LightGray
            Dim OrgColor As C1.Win.C1FlexGrid.CellStyle = Nothing
            OrgColor = .Styles.Add("Orange")
            OrgColor.BackColor = Color.Orange
            Dim RdColor As C1.Win.C1FlexGrid.CellStyle = Nothing
            RdColor = .Styles.Add("Red")
            RdColor.BackColor = Color.LightPink
            K = 0

            ' The header row is painted yellow and the Rno 1 total row cyan. Rno 0 detail rows
            ' keep the grid's default style, and a row with any other Rno would be painted white.
            For J = 0 To .Rows.Count - 1
                If J = 0 Then
                    For K = 0 To .Cols.Count - 1
                        .SetCellStyle(J, K, Small)
                    Next
                ElseIf Val(.Item(J, "Rno")) = 0 Then
                ElseIf Val(.Item(J, "Rno")) = 1 Then
                    For K = 0 To .Cols.Count - 1
                        .SetCellStyle(J, K, CrdColor)
                    Next
                Else
                    For K = 0 To .Cols.Count - 1
                        .SetCellStyle(J, K, DrdColor)
                    Next
                End If
            Next
        End With

    End Sub

End Class
