' When Enter is pressed in the tag box, the form looks up that tag number in both the tagged and
' non-tagged stock tables on the head-office server and appends each matching row to the MsfTaged
' grid. A SQL UNION ALL query gathers the stock row, its purchase document details, names and
' charge settings in one pass. The grid's column 10 holds the tag number and is checked first, so
' the same tag cannot be added twice. After rows are added, the text box is cleared and CalcLot
' runs against the updated grid. Leaving the box passes it to BackColorSk with 0.
Partial Public Class FrmTagPCUpdate
    Inherits System.Windows.Forms.Form

    Private Sub TxtTagNoLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTagNoLot.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A blank Enter does not query anything; it moves focus on to the product combo
            ' instead.
            If Trim(TxtTagNoLot.Text) = "" Then
                CboProduct.Focus()
                Exit Sub
            End If

            ' The loop starts at row 1, skipping header row 0, and compares tag numbers trimmed
            ' and upper-cased. On a match the handler exits before the query and before CalcLot,
            ' and the message names the grid row index.
            With MsfTaged
                For I = 1 To .Rows.Count - 1
                    If UCase(Trim(TxtTagNoLot.Text)) = UCase(Trim(.Item(I, 10) & "")) Then
                        MsgBox("This TagNo Already Exist at Line " & I)
                        Exit Sub
                    End If
                Next
            End With

            Dim ReadPP As SqlClient.SqlDataReader
            Dim SQLAdd As String

            ' PC is the purchase cost: the rate times pieces when PRG is 'P', otherwise the rate
            ' times gross weight. For example, PurRate 50 with GrsWeight 10.5 gives 525.00.
            SQLAdd = "select distinct 'Y' Taged,D.Maker,cast((case when isnull(D.PRG,'')='P' then isnull(D.PurRate,0)*isnull(D.Pieces,0) " & _
            "else isnull(D.PurRate,0)*isnull(D.GrsWeight,0) end) as decimal(15,2)) PC,'' SF,'' Sele,"

            ' These seven lookups share one filter: DPurchase rows for the same lot and maker,
            ' excluding de='Y' and rows with a null or zero SubCode. DPurchase is unqualified, so
            ' it is read from the connection's current database, while names come from MAINDB.
            SQLAdd += "(Select top 1 InvoiceNo From DPurchase where isnull(de,'')<>'Y' and isnull(SubCode,0) not in(0) and Lotno=D.Lotno and CusCode=D.Maker) InvoiceNo,"
            SQLAdd += "(Select top 1 RecIssNo From DPurchase where isnull(de,'')<>'Y' and isnull(SubCode,0) not in(0) and Lotno=D.Lotno and CusCode=D.Maker) RecIssNo,"
            SQLAdd += "(Select top 1 RDate From DPurchase where isnull(de,'')<>'Y' and isnull(SubCode,0) not in(0) and Lotno=D.Lotno and CusCode=D.Maker) RDate,"
            SQLAdd += "(Select top 1 InvDate From DPurchase where isnull(de,'')<>'Y' and isnull(SubCode,0) not in(0) and Lotno=D.Lotno and CusCode=D.Maker) InvDate,"
            SQLAdd += "(Select top 1 RefNo From DPurchase where isnull(de,'')<>'Y' and isnull(SubCode,0) not in(0) and Lotno=D.Lotno and CusCode=D.Maker) RefNo,"
            SQLAdd += "(Select top 1 Branch From DPurchase where isnull(de,'')<>'Y' and isnull(SubCode,0) not in(0) and Lotno=D.Lotno and CusCode=D.Maker) Branch,"
            SQLAdd += "(Select top 1 YearControl From DPurchase where isnull(de,'')<>'Y' and isnull(SubCode,0) not in(0) and Lotno=D.Lotno and CusCode=D.Maker) YearControl,"

            ' PlusDate is the stock row's own RDate as style-103 text (dd/mm/yyyy). It is separate
            ' from the RDate column above, which comes from DPurchase.
            SQLAdd += "D.LotNo,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.Maker) DealerName," & _
            "(select top 1 ProName from " & MAINDB & ".Dbo.Product where ProCode=D.ProCode) ProductName," & _
            "(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProductName," & _
            "convert(varchar,D.RDate,103) PlusDate,D.TagID,D.Pieces,D.GrsWeight,D.LessWeight,D.NetWeight,D.RateID,D.RDate RDates"

            ' Each charge takes the first non-zero of its per-cent, per-gram, per-piece and fixed
            ' fields, paired with a unit label from the same order. If all four are zero, both the
            ' value and the label are NULL.
            SQLAdd += ",(case " & _
            " when ISNULL(PWasPer,0) <>0 then isnull(PWasper,0) when ISNULL(PWasgm,0) <>0 then isnull(PWasgm,0) " & _
            " when ISNULL(PWaspcs,0) <>0 then isnull(PWasPcs,0) when ISNULL(PWasfix,0) <>0 then isnull(PWasfix,0) " & _
            " end) PWastage,(case when ISNULL(PWasPer,0) <>0 then '%' when ISNULL(PWasgm,0) <>0 then 'Gm' " & _
            " when ISNULL(PWaspcs,0) <>0 then 'Pcs' when ISNULL(PWasfix,0) <>0 then 'Fix' end) Was,"

            SQLAdd += " (case " & _
            " when ISNULL(PMcPer,0) <>0 then isnull(PMcper,0) when ISNULL(PMcgm,0) <>0 then isnull(PMcgm,0) " & _
            " when ISNULL(PMcpcs,0) <>0 then isnull(PMcPcs,0) when ISNULL(PMcfix,0) <>0 then isnull(PMcfix,0) " & _
            " end) PMaking,(case when ISNULL(PMcPer,0) <>0 then '%' when ISNULL(PMcgm,0) <>0 then 'Gm' " & _
            " when ISNULL(PMcpcs,0) <>0 then 'Pcs' when ISNULL(PMcfix,0) <>0 then 'Fix' end) MC,"
            ' Metal is found through the SubProduct's ProCode, not through D.ProCode.
            SQLAdd += " (case " & _
            " when ISNULL(PHMPer,0) <>0 then isnull(PHMper,0) when ISNULL(PHMgm,0) <>0 then isnull(PHMgm,0) " & _
            " when ISNULL(PHMpcs,0) <>0 then isnull(PHMPcs,0) when ISNULL(PHMfix,0) <>0 then isnull(PHMfix,0) " & _
            " end) PHallmark,(case when ISNULL(PHMPer,0) <>0 then '%' when ISNULL(PHMgm,0) <>0 then 'Gm' " & _
            " when ISNULL(PHMpcs,0) <>0 then 'Pcs' when ISNULL(PHMfix,0) <>0 then 'Fix' end) HM,PPurity,PRate,(Select Top 1 Metal from " & MAINDB & ".Dbo.Product where Procode=(select top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) Metal"

            ' The tag is matched exactly against TagId. Rows flagged STKI or marked de='Y' are
            ' left out. Single quotes in the typed text are doubled so they stay inside the string
            ' literal.
            SQLAdd += " from [" & HOServer & "]." & STOCKDB & ".Dbo.Taged D where isnull(D.flag,'') not in('STKI') and isnull(D.de,'')<>'Y' and TagId='" & _
            Replace(Trim(TxtTagNoLot.Text), "'", "''") & "' "

            ' If neither radio button is checked, no purchase-rate filter is added. The same
            ' choice is repeated for the NonTaged half below.
            If RadioFixLot.Checked = True Then
                SQLAdd += " and isnull(D.PurRate,0)<>0 "
            ElseIf RadioWOFixLot.Checked = True Then
                SQLAdd += " and isnull(D.PurRate,0)=0 "
            End If

            ' The second half reads NonTaged with the identical column list, because UNION ALL
            ' needs the same count and order of columns. It marks its rows 'N'. A tag present in
            ' both tables comes back as two rows.
            SQLAdd += " union all select distinct 'N' Taged,D.Maker,cast((case when isnull(D.PRG,'')='P' then isnull(D.PurRate,0)*isnull(D.Pieces,0) " & _
            "else isnull(D.PurRate,0)*isnull(D.GrsWeight,0) end) as decimal(15,2)) PC,'' SF,'' Sele,"

            SQLAdd += "(Select top 1 InvoiceNo From DPurchase where isnull(de,'')<>'Y' and isnull(SubCode,0) not in(0) and Lotno=D.Lotno and CusCode=D.Maker) InvoiceNo,"
            SQLAdd += "(Select top 1 RecIssNo From DPurchase where isnull(de,'')<>'Y' and isnull(SubCode,0) not in(0) and Lotno=D.Lotno and CusCode=D.Maker) RecIssNo,"
            SQLAdd += "(Select top 1 RDate From DPurchase where isnull(de,'')<>'Y' and isnull(SubCode,0) not in(0) and Lotno=D.Lotno and CusCode=D.Maker) RDate,"
            SQLAdd += "(Select top 1 InvDate From DPurchase where isnull(de,'')<>'Y' and isnull(SubCode,0) not in(0) and Lotno=D.Lotno and CusCode=D.Maker) InvDate,"
            SQLAdd += "(Select top 1 RefNo From DPurchase where isnull(de,'')<>'Y' and isnull(SubCode,0) not in(0) and Lotno=D.Lotno and CusCode=D.Maker) RefNo,"
            SQLAdd += "(Select top 1 Branch From DPurchase where isnull(de,'')<>'Y' and isnull(SubCode,0) not in(0) and Lotno=D.Lotno and CusCode=D.Maker) Branch,"
            SQLAdd += "(Select top 1 YearControl From DPurchase where isnull(de,'')<>'Y' and isnull(SubCode,0) not in(0) and Lotno=D.Lotno and CusCode=D.Maker) YearControl,"

            SQLAdd += "D.LotNo,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.Maker) DealerName," & _
            "(select top 1 ProName from " & MAINDB & ".Dbo.Product where ProCode=D.ProCode) ProductName," & _
            "(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProductName," & _
            "convert(varchar,D.RDate,103) PlusDate,D.TagID,D.Pieces,D.GrsWeight,D.LessWeight,D.NetWeight,D.RateID,D.RDate RDates"

            SQLAdd += ",(case " & _
            " when ISNULL(PWasPer,0) <>0 then isnull(PWasper,0) when ISNULL(PWasgm,0) <>0 then isnull(PWasgm,0) " & _
            " when ISNULL(PWaspcs,0) <>0 then isnull(PWasPcs,0) when ISNULL(PWasfix,0) <>0 then isnull(PWasfix,0) " & _
            " end) PWastage,(case when ISNULL(PWasPer,0) <>0 then '%' when ISNULL(PWasgm,0) <>0 then 'Gm' " & _
            " when ISNULL(PWaspcs,0) <>0 then 'Pcs' when ISNULL(PWasfix,0) <>0 then 'Fix' end) Was,"

            SQLAdd += " (case " & _
            " when ISNULL(PMcPer,0) <>0 then isnull(PMcper,0) when ISNULL(PMcgm,0) <>0 then isnull(PMcgm,0) " & _
            " when ISNULL(PMcpcs,0) <>0 then isnull(PMcPcs,0) when ISNULL(PMcfix,0) <>0 then isnull(PMcfix,0) " & _
            " end) PMaking,(case when ISNULL(PMcPer,0) <>0 then '%' when ISNULL(PMcgm,0) <>0 then 'Gm' " & _
            " when ISNULL(PMcpcs,0) <>0 then 'Pcs' when ISNULL(PMcfix,0) <>0 then 'Fix' end) MC,"
            SQLAdd += " (case " & _
            " when ISNULL(PHMPer,0) <>0 then isnull(PHMper,0) when ISNULL(PHMgm,0) <>0 then isnull(PHMgm,0) " & _
            " when ISNULL(PHMpcs,0) <>0 then isnull(PHMPcs,0) when ISNULL(PHMfix,0) <>0 then isnull(PHMfix,0) " & _
            " end) PHallmark,(case when ISNULL(PHMPer,0) <>0 then '%' when ISNULL(PHMgm,0) <>0 then 'Gm' " & _
            " when ISNULL(PHMpcs,0) <>0 then 'Pcs' when ISNULL(PHMfix,0) <>0 then 'Fix' end) HM,PPurity,PRate,(Select Top 1 Metal from " & MAINDB & ".Dbo.Product where Procode=(select top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) Metal"

            SQLAdd += " from [" & HOServer & "]." & STOCKDB & ".Dbo.NonTaged D where isnull(D.flag,'') not in('STKI') and isnull(D.de,'')<>'Y' and TagId='" & _
            Replace(Trim(TxtTagNoLot.Text), "'", "''") & "' "

            If RadioFixLot.Checked = True Then
                SQLAdd += " and isnull(D.PurRate,0)<>0 "
            ElseIf RadioWOFixLot.Checked = True Then
                SQLAdd += " and isnull(D.PurRate,0)=0 "
            End If

            ' The ORDER BY applies to the whole union and uses the output aliases, so RDate here
            ' is the DPurchase date column.
            SQLAdd += " Order by RDate,ProductName,TagID"

            ReadPP = SKDATA(SQLAdd, TranCon)
            ' R counts the rows appended, so the check after the loop can tell a tag that was not
            ' found from a successful add.
            R = 0
            While ReadPP.Read
                R = R + 1
                With MsfTaged
                    ' The grid grows by one row, and .Row is pointed at the new last row so every
                    ' cell below is written to it.
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = Trim(ReadPP("Sele") & "")
                    .Item(.Row, 1) = Trim(ReadPP("SF") & "")
                    ' PC is shown as a whole number, so 525.00 appears as "525".
                    .Item(.Row, 2) = Format(Val(ReadPP("PC") & ""), "0")
                    .Item(.Row, 3) = Trim(ReadPP("InvoiceNo") & "")
                    .Item(.Row, 4) = Val(ReadPP("RecIssNo") & "")
                    ' RDate and InvDate come from subqueries and are NULL when no purchase row
                    ' matches. NULL & "" is empty, so the cell is simply left blank.
                    If Trim(ReadPP("RDate") & "") <> "" Then
                        .Item(.Row, 5) = Format(ReadPP("RDate"), "dd/MMM/yyyy")
                    End If
                    If Trim(ReadPP("InvDate") & "") <> "" Then
                        .Item(.Row, 6) = Format(ReadPP("InvDate"), "dd/MMM/yyyy")
                    End If
                    .Item(.Row, 7) = Val(ReadPP("RefNo") & "")
                    .Item(.Row, 8) = Val(ReadPP("Branch") & "")
                    .Item(.Row, 9) = Trim(ReadPP("YearControl") & "")
                    .Item(.Row, 10) = Trim(ReadPP("TagID") & "")
                    .Item(.Row, 11) = Val(ReadPP("LotNo") & "")
                    .Item(.Row, 12) = Trim(ReadPP("DealerName") & "")
                    .Item(.Row, 13) = Trim(ReadPP("ProductName") & "")
                    .Item(.Row, 14) = Trim(ReadPP("SubProductName") & "")
                    .Item(.Row, 15) = Trim(ReadPP("PlusDate") & "")
                    .Item(.Row, 16) = Val(ReadPP("Pieces") & "")
                    .Item(.Row, 17) = Format(Val(ReadPP("GrsWeight") & ""), "0.000")
                    .Item(.Row, 18) = Format(Val(ReadPP("RateID") & ""), "0.00")
                    .Item(.Row, 19) = Format(Val(ReadPP("LessWeight") & ""), "0.000")
                    .Item(.Row, 20) = Format(Val(ReadPP("NetWeight") & ""), "0.000")
                    .Item(.Row, 21) = Format(ReadPP("RDates"), "dd/MMM/yyyy")
                    .Item(.Row, 22) = Val(ReadPP("Maker") & "")
                    ' Value and unit are joined into one cell. For example, PWastage 1.5 with Was
                    ' "Gm" gives "1.5Gm". When all four wastage fields are zero, Val of the empty
                    ' value is 0 and the label is empty, giving "0".
                    .Item(.Row, 23) = Val(ReadPP("PWastage") & "") & Trim(ReadPP("Was") & "")
                    .Item(.Row, 24) = Val(ReadPP("PMaking") & "") & Trim(ReadPP("MC") & "")
                    .Item(.Row, 25) = Val(ReadPP("PHallmark") & "") & Trim(ReadPP("HM") & "")
                    .Item(.Row, 26) = Format(Val(ReadPP("PPurity") & ""), "0.00")
                    .Item(.Row, 27) = Format(Val(ReadPP("PRate") & ""), "0.00")
                    ' Column 28 records the source table: Y for Taged rows and N for NonTaged
                    ' rows.
                    .Item(.Row, 28) = UCase(Trim(ReadPP("Taged") & ""))
                    .Item(.Row, 29) = UCase(Trim(ReadPP("Metal") & ""))
                End With
            End While
            ReadPP.Close()

            ' On no match, the typed text is kept so it can be corrected. After a successful add
            ' the box is cleared for the next entry. Focus returns to the box in both cases.
            If R = 0 Then
                MsgBox("Invalid TagNo", MsgBoxStyle.Critical, "T.Ramesh")
            Else
                TxtTagNoLot.Text = ""
            End If
            TxtTagNoLot.Focus()

            With MsfTaged
                .AutoSizeCols()
            End With

            ' CalcLot runs after every lookup that reaches this point, even when no row was added.
            ' It is skipped only by the blank-text and duplicate exits.
            CalcLot()
        End If
    End Sub

    Private Sub TxtTagNoLot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTagNoLot.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
