' Fills the details grid MsfDetails with the rows behind the record selected in the main grid MSF.
' The query is chosen by which column of MSF is current. Column 14 reads sale lines from the
' per-node table SKSALESGPTMP plus Node_ID, with all the totals. Column 13 reads purchase-side
' figures from the Taged and NonTaged tables in STOCKDB on HOServer, and hides the total columns.
' Every record is formatted into the same 16 columns. Pressing Escape hides the grid again.
Imports System.Data.SqlClient
Partial Public Class FrmSalesGP
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Before calling this, MSF.Row must point at a row with TagID, RDate and BillNo1 columns. The
    ''' header row is rebuilt first, so when MSF.Col is neither 13 nor 14 the grid is left holding
    ''' only headers.
    ''' </summary>
    Private Sub FillDetails()
        Dim RdoDetails As SqlDataReader
        Dim SSQL As String
        With MsfDetails
            ' Clear plus Rows.Count = 1 leaves just the header row, and .Row becomes 0 for the
            ' captions. The caption order must match the column indices written in the read loop
            ' below.
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 16
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "TagID"
            .Item(.Row, 1) = "Pieces"
            .Item(.Row, 2) = "GrsWt"
            .Item(.Row, 3) = "NetWt"
            .Item(.Row, 4) = "RateID"
            .Item(.Row, 5) = "Wastage"
            .Item(.Row, 6) = "Making"
            .Item(.Row, 7) = "HallMark"
            .Item(.Row, 8) = "Purity"
            .Item(.Row, 9) = "Rate"
            .Item(.Row, 10) = "Cost"
            .Item(.Row, 11) = "Sal_Total"
            .Item(.Row, 12) = "Disc"
            .Item(.Row, 13) = "Total"
            .Item(.Row, 14) = "Tax"
            .Item(.Row, 15) = "Amount"

            ' Column 14 shows the stored sale figures, so the discount, total, tax and amount
            ' columns 11 to 15 are shown.
            If MSF.Col = 14 Then
                .Cols(11).Visible = True
                .Cols(12).Visible = True
                .Cols(13).Visible = True
                .Cols(14).Visible = True
                .Cols(15).Visible = True
                SSQL = "Select TagID,Pieces,Weight GrsWt,NetWeight NetWt,RateID,cast(D.PC as decimal(15,2)) PC"
                SSQL = SSQL & ",(case "
                ' Each CASE returns the first nonzero of four fields, in the order Per, gm, pcs,
                ' fix. Its twin CASE returns the matching unit. For example, WasPer = 0 and Wasgm
                ' = 1.5 give PWastage 1.5 and Wastage 'Gm'. If all four fields are zero or NULL,
                ' both CASEs return NULL.
                SSQL = SSQL & " when ISNULL(WasPer,0) <>0 then isnull(Wasper,0) when ISNULL(Wasgm,0) <>0 then isnull(Wasgm,0) "
                SSQL = SSQL & " when ISNULL(Waspcs,0) <>0 then isnull(WasPcs,0) when ISNULL(Wasfix,0) <>0 then isnull(Wasfix,0) "
                SSQL = SSQL & " end) PWastage,(case when ISNULL(WasPer,0) <>0 then '%' when ISNULL(Wasgm,0) <>0 then 'Gm' "
                SSQL = SSQL & " when ISNULL(Waspcs,0) <>0 then 'Pcs' when ISNULL(Wasfix,0) <>0 then 'Fix' end) Wastage,"
                SSQL = SSQL & " (case "
                SSQL = SSQL & " when ISNULL(McPer,0) <>0 then isnull(Mcper,0) when ISNULL(Mcgm,0) <>0 then isnull(Mcgm,0) "
                SSQL = SSQL & " when ISNULL(Mcpcs,0) <>0 then isnull(McPcs,0) when ISNULL(Mcfix,0) <>0 then isnull(Mcfix,0) "
                SSQL = SSQL & " end) PMaking,(case when ISNULL(McPer,0) <>0 then '%' when ISNULL(Mcgm,0) <>0 then 'Gm' "
                SSQL = SSQL & " when ISNULL(Mcpcs,0) <>0 then 'Pcs' when ISNULL(Mcfix,0) <>0 then 'Fix' end) Making,"
                SSQL = SSQL & " (case "
                SSQL = SSQL & " when ISNULL(HMPer,0) <>0 then isnull(HMper,0) when ISNULL(HMgm,0) <>0 then isnull(HMgm,0) "
                SSQL = SSQL & " when ISNULL(HMpcs,0) <>0 then isnull(HMPcs,0) when ISNULL(HMfix,0) <>0 then isnull(HMfix,0) "
                SSQL = SSQL & " end) PHallmark,(case when ISNULL(HMPer,0) <>0 then '%' when ISNULL(HMgm,0) <>0 then 'Gm' "
                SSQL = SSQL & " when ISNULL(HMpcs,0) <>0 then 'Pcs' when ISNULL(HMfix,0) <>0 then 'Fix' end) Hallmark,Purity PPurity,Rate PurRate,Discount,TotalBeforeDisc,Amount,Tax"
                SSQL = SSQL & ",Total "
                SSQL = SSQL & " from SKSALESGPTMP" & Node_ID & " D"
                ' Replace doubles any single quote so the TagID stays inside the SQL literal. Rows
                ' flagged de = 'Y' are excluded, and only RecIss = 'I' rows are kept.
                SSQL = SSQL & " where isnull(D.de,'')<>'Y' and TagId='" & Replace(Trim(MSF.Item(MSF.Row, "TagID") & ""), "'", "''") & "' and isnull(RecIss,'')='I' "
                ' RDate is written as day, month abbreviation and four-digit year, so the server
                ' reads it as text in that form.
                SSQL = SSQL & " and RDate = '" & Format(MSF.Item(MSF.Row, "RDate"), "dd/MMM/yyyy") & "' "
                SSQL = SSQL & " and BillNo='" & Replace(Trim(MSF.Item(MSF.Row, "BillNo1") & ""), "'", "''") & "'"
            ElseIf MSF.Col = 13 Then
                ' The column 13 queries return Null for every total, so columns 11 to 15 are
                ' hidden instead of showing 0.00.
                .Cols(11).Visible = False
                .Cols(12).Visible = False
                .Cols(13).Visible = False
                .Cols(14).Visible = False
                .Cols(15).Visible = False
                ' PC is PurRate times Pieces when PRG = 'P', and PurRate times GrsWeight
                ' otherwise, rounded to decimal(15,2). For example, PurRate 50 with GrsWeight 2.5
                ' gives 125.00, while PRG 'P' with 3 pieces gives 150.00.
                SSQL = "Select TagID,Pieces,GrsWeight GrsWt,NetWeight NetWt,RateID,cast((case when isnull(D.PRG,'')='P' then isnull(D.PurRate,0)*isnull(D.Pieces,0) else isnull(D.PurRate,0)*isnull(D.GrsWeight,0) end) as decimal(15,2)) PC"
                SSQL = SSQL & ",(case "
                SSQL = SSQL & " when ISNULL(PWasPer,0) <>0 then isnull(PWasper,0) when ISNULL(PWasgm,0) <>0 then isnull(PWasgm,0) "
                SSQL = SSQL & " when ISNULL(PWaspcs,0) <>0 then isnull(PWasPcs,0) when ISNULL(PWasfix,0) <>0 then isnull(PWasfix,0) "
                SSQL = SSQL & " end) PWastage,(case when ISNULL(PWasPer,0) <>0 then '%' when ISNULL(PWasgm,0) <>0 then 'Gm' "
                SSQL = SSQL & " when ISNULL(PWaspcs,0) <>0 then 'Pcs' when ISNULL(PWasfix,0) <>0 then 'Fix' end) Wastage,"
                SSQL = SSQL & " (case "
                SSQL = SSQL & " when ISNULL(PMcPer,0) <>0 then isnull(PMcper,0) when ISNULL(PMcgm,0) <>0 then isnull(PMcgm,0) "
                SSQL = SSQL & " when ISNULL(PMcpcs,0) <>0 then isnull(PMcPcs,0) when ISNULL(PMcfix,0) <>0 then isnull(PMcfix,0) "
                SSQL = SSQL & " end) PMaking,(case when ISNULL(PMcPer,0) <>0 then '%' when ISNULL(PMcgm,0) <>0 then 'Gm' "
                SSQL = SSQL & " when ISNULL(PMcpcs,0) <>0 then 'Pcs' when ISNULL(PMcfix,0) <>0 then 'Fix' end) Making,"
                SSQL = SSQL & " (case "
                SSQL = SSQL & " when ISNULL(PHMPer,0) <>0 then isnull(PHMper,0) when ISNULL(PHMgm,0) <>0 then isnull(PHMgm,0) "
                SSQL = SSQL & " when ISNULL(PHMpcs,0) <>0 then isnull(PHMPcs,0) when ISNULL(PHMfix,0) <>0 then isnull(PHMfix,0) "
                SSQL = SSQL & " end) PHallmark,(case when ISNULL(PHMPer,0) <>0 then '%' when ISNULL(PHMgm,0) <>0 then 'Gm' "
                ' The Null placeholders keep the column names and count the same as the column 14
                ' query. That lets one read loop serve both modes, and UNION ALL needs both halves
                ' to match.
                SSQL = SSQL & " when ISNULL(PHMpcs,0) <>0 then 'Pcs' when ISNULL(PHMfix,0) <>0 then 'Fix' end) Hallmark,PPurity,PRate PurRate,Null Discount,Null TotalBeforeDisc,Null Amount,Null Tax"
                SSQL = SSQL & ",Null Total "
                ' The table name is fully qualified with the server name in brackets, then the
                ' database and owner.
                SSQL = SSQL & " from [" & HOServer & "]." & STOCKDB & ".Dbo.Taged D"
                SSQL = SSQL & " where isnull(D.de,'')<>'Y' and TagId='" & Replace(Trim(MSF.Item(MSF.Row, "TagID") & ""), "'", "''") & "' "
                ' The Taged half matches IDate against the grid's RDate and applies no RecIss or
                ' BillNo filter. The NonTaged half below applies both.
                SSQL = SSQL & " and IDate='" & Format(MSF.Item(MSF.Row, "RDate"), "dd/MMM/yyyy") & "'"
                ' UNION ALL appends the NonTaged rows after the Taged ones without removing
                ' duplicates. A tag found in both tables therefore yields two grid rows.
                SSQL = SSQL & " union all Select TagID,Pieces,GrsWeight GrsWt,NetWeight NetWt,RateID,cast((case when isnull(D.PRG,'')='P' then isnull(D.PurRate,0)*isnull(D.Pieces,0) else isnull(D.PurRate,0)*isnull(D.GrsWeight,0) end) as decimal(15,2)) PC"
                SSQL = SSQL & ",(case "
                SSQL = SSQL & " when ISNULL(PWasPer,0) <>0 then isnull(PWasper,0) when ISNULL(PWasgm,0) <>0 then isnull(PWasgm,0) "
                SSQL = SSQL & " when ISNULL(PWaspcs,0) <>0 then isnull(PWasPcs,0) when ISNULL(PWasfix,0) <>0 then isnull(PWasfix,0) "
                SSQL = SSQL & " end) PWastage,(case when ISNULL(PWasPer,0) <>0 then '%' when ISNULL(PWasgm,0) <>0 then 'Gm' "
                SSQL = SSQL & " when ISNULL(PWaspcs,0) <>0 then 'Pcs' when ISNULL(PWasfix,0) <>0 then 'Fix' end) Wastage,"
                SSQL = SSQL & " (case "
                SSQL = SSQL & " when ISNULL(PMcPer,0) <>0 then isnull(PMcper,0) when ISNULL(PMcgm,0) <>0 then isnull(PMcgm,0) "
                SSQL = SSQL & " when ISNULL(PMcpcs,0) <>0 then isnull(PMcPcs,0) when ISNULL(PMcfix,0) <>0 then isnull(PMcfix,0) "
                SSQL = SSQL & " end) PMaking,(case when ISNULL(PMcPer,0) <>0 then '%' when ISNULL(PMcgm,0) <>0 then 'Gm' "
                SSQL = SSQL & " when ISNULL(PMcpcs,0) <>0 then 'Pcs' when ISNULL(PMcfix,0) <>0 then 'Fix' end) Making,"
                SSQL = SSQL & " (case "
                SSQL = SSQL & " when ISNULL(PHMPer,0) <>0 then isnull(PHMper,0) when ISNULL(PHMgm,0) <>0 then isnull(PHMgm,0) "
                SSQL = SSQL & " when ISNULL(PHMpcs,0) <>0 then isnull(PHMPcs,0) when ISNULL(PHMfix,0) <>0 then isnull(PHMfix,0) "
                SSQL = SSQL & " end) PHallmark,(case when ISNULL(PHMPer,0) <>0 then '%' when ISNULL(PHMgm,0) <>0 then 'Gm' "
                SSQL = SSQL & " when ISNULL(PHMpcs,0) <>0 then 'Pcs' when ISNULL(PHMfix,0) <>0 then 'Fix' end) Hallmark,PPurity,PRate PurRate,Null Discount,Null TotalBeforeDisc,Null Amount,Null Tax"
                SSQL = SSQL & ",Null Total "
                SSQL = SSQL & " from [" & HOServer & "]." & STOCKDB & ".Dbo.NonTaged D"
                SSQL = SSQL & " where isnull(D.de,'')<>'Y' and TagId='" & Replace(Trim(MSF.Item(MSF.Row, "TagID") & ""), "'", "''") & "' and isnull(RecIss,'')='I'"
                SSQL = SSQL & " and RDate = '" & Format(MSF.Item(MSF.Row, "RDate"), "dd/MMM/yyyy") & "' "
                SSQL = SSQL & " and BillNo='" & Replace(Trim(MSF.Item(MSF.Row, "BillNo1") & ""), "'", "''") & "'"
            Else
                ' Only columns 13 and 14 have a details query; any other column leaves the
                ' header-only grid.
                Exit Sub
            End If
            ' SKDATA returns a SqlDataReader over the query run on TranCon. That reader is read
            ' forward once and closed after the loop.
            RdoDetails = SKDATA(SSQL, TranCon)
            Do While RdoDetails.Read
                ' Each record grows the grid by one row, and .Row moves to it so the Item writes
                ' land there.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                ' The & "" turns a NULL column into an empty string, which Val reads as 0. A
                ' missing value therefore shows as 0, or 0.000 for the weights.
                .Item(.Row, 0) = Trim(RdoDetails.Item("TagID") & "")
                .Item(.Row, 1) = Val(RdoDetails.Item("Pieces") & "")
                .Item(.Row, 2) = Format(Val(RdoDetails.Item("GrsWt") & ""), "0.000")
                .Item(.Row, 3) = Format(Val(RdoDetails.Item("NetWt") & ""), "0.000")
                .Item(.Row, 4) = Format(Val(RdoDetails.Item("RateID") & ""), "0.00")
                ' The amount and its unit are joined with a space, so 2.5 and '%' give "2.500 %".
                ' When the CASE returned NULL, the cell reads "0.000 " with no unit.
                .Item(.Row, 5) = Format(Val(RdoDetails.Item("PWastage") & ""), "0.000") & " " & Trim(RdoDetails.Item("Wastage") & "")
                .Item(.Row, 6) = Format(Val(RdoDetails.Item("PMaking") & ""), "0.00") & " " & Trim(RdoDetails.Item("Making") & "")
                .Item(.Row, 7) = Format(Val(RdoDetails.Item("PHallmark") & ""), "0.00") & " " & Trim(RdoDetails.Item("HallMark") & "")
                .Item(.Row, 8) = Format(Val(RdoDetails.Item("PPurity") & ""), "0.00")
                .Item(.Row, 9) = Format(Val(RdoDetails.Item("PurRate") & ""), "0.00")
                .Item(.Row, 10) = Format(Val(RdoDetails.Item("PC") & ""), "0.00")
                ' In column 13 mode these five values are NULL, so they format as 0.00 in the
                ' hidden columns.
                .Item(.Row, 11) = Format(Val(RdoDetails.Item("TotalBeforeDisc") & ""), "0.00")
                .Item(.Row, 12) = Format(Val(RdoDetails.Item("Discount") & ""), "0.00")
                .Item(.Row, 13) = Format(Val(RdoDetails.Item("Total") & ""), "0.00")
                .Item(.Row, 14) = Format(Val(RdoDetails.Item("Tax") & ""), "0.00")
                .Item(.Row, 15) = Format(Val(RdoDetails.Item("Amount") & ""), "0.00")
            Loop
            ' Closing the reader releases it after the last row, before the connection is used for
            ' anything else.
            RdoDetails.Close()
        End With
    End Sub

    ''' <summary>
    ''' Escape only hides the grid and keeps its rows; the next FillDetails call clears and rebuilds
    ''' it.
    ''' </summary>
    Private Sub MsfDetails_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfDetails.KeyDown
        If e.KeyCode = Keys.Escape Then MsfDetails.Visible = False
    End Sub
End Class
