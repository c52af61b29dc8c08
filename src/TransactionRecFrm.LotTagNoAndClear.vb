' Builds a grid of tagged stock items by letting the user type one tag number at a time. The clear
' handler resets the grid to a single header row of 28 columns, some hidden. Pressing Enter in the
' tag box first checks the grid for that tag, then queries the stock and purchase tables. It
' appends each returned row in the same column order the header uses, empties the box and calls
' CalcLot. The box's Enter and Leave handlers pass it to BackColorSk with 1 and 0.
Imports System.Data.SqlClient
Imports System.Math
Partial Public Class TransactionRecFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clears the grid and leaves one row, which is also the fixed header, so rows added later
    ''' start at index 1. The column indexes set here are the ones the KeyDown loader writes to, so
    ''' a column moved here must be moved there too.
    ''' </summary>
    Private Sub CmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdClear.Click
        With MsfTaged
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 28
            .Rows.Fixed = 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Sele"
            .Item(.Row, 1) = "SF"
            .Item(.Row, 2) = "PurCost"
            .Item(.Row, 3) = "InvoiceNo"
            ' Hidden columns still receive values from the loader; they are only kept out of view.
            .Cols(3).Visible = False
            .Item(.Row, 4) = "RecIssNo"
            .Item(.Row, 5) = "RDate"
            .Item(.Row, 6) = "InvDate"
            .Cols(6).Visible = False
            .Item(.Row, 7) = "RefNo"
            .Cols(7).Visible = False
            .Item(.Row, 8) = "Branch"
            .Cols(8).Visible = False
            .Item(.Row, 9) = "YearControl"
            .Cols(9).Visible = False
            .Item(.Row, 10) = "TagID"
            .Item(.Row, 11) = "LotNo"
            .Item(.Row, 12) = "Dealer Name"
            .Item(.Row, 13) = "ProductName"
            .Item(.Row, 14) = "SubProductName"
            .Item(.Row, 15) = "PlusDate"
            .Item(.Row, 16) = "Pieces"
            .Item(.Row, 17) = "GrsWeight"
            .Item(.Row, 18) = "RateID"
            .Item(.Row, 19) = "LessWeight"
            .Item(.Row, 20) = "NetWeight"
            .Item(.Row, 21) = "RDates"
            .Cols(21).Visible = False
            .Item(.Row, 22) = "CusCode"
            .Cols(22).Visible = False
            .Item(.Row, 23) = "Wastage"
            .Item(.Row, 24) = "Making"
            .Item(.Row, 25) = "HallMark"
            .Item(.Row, 26) = "PPurity"
            .Item(.Row, 27) = "PurRate"
            .AutoSizeCols()
        End With
        TxtTagNoLot.Focus()
    End Sub

    Private Sub TxtTagNoLot_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTagNoLot.Enter
        ' Passes 1 to BackColorSk on entry; the Leave handler passes 0.
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Acts only on the Enter key.
    ''' </summary>
    Private Sub TxtTagNoLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTagNoLot.KeyDown
        Dim Qry As String
        Dim RsTemp As SqlDataReader
        Dim k As Integer
        If e.KeyCode = Keys.Enter Then
            ' A blank or all-space entry returns before any duplicate check or query.
            If Trim(TxtTagNoLot.Text) = "" Then Exit Sub
            With MsfTaged
                For k = 1 To .Rows.Count - 1
                    If UCase(Trim(TxtTagNoLot.Text)) = UCase(Trim(.Item(k, 10) & "")) Then
                        MsgBox("This TagNo Already Exist at Line " & k)
                        Exit Sub
                    End If
                Next
                ' PC is PurRate times Pieces when PRG is 'P', otherwise PurRate times GrsWeight,
                ' cast to decimal(15,2). With PurRate 5000 and GrsWeight 2.5 it is 12500.00; with
                ' PRG 'P' and Pieces 3 it is 15000.00. Sele and SF come back as empty strings.
                Qry = "select distinct D.Maker,cast((case when isnull(D.PRG,'')='P' then isnull(D.PurRate,0)*isnull(D.Pieces,0) else isnull(D.PurRate,0)*isnull(D.GrsWeight,0) end) as decimal(15,2)) PC,'' SF,'' Sele,DP.InvoiceNo,DP.RecIssNo,DP.RDate,DP.InvDate,DP.RefNo,DP.Branch,DP.YearControl,D.LotNo,(select top 1 CusName from " & MAINDB & ".Dbo.Customer with (nolock) where CusCode=D.Maker) DealerName,(select top 1 ProName from " & MAINDB & ".Dbo.Product with (nolock) where ProCode=D.ProCode) ProductName,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=D.SubCode) SubProductName,convert(varchar,D.RDate,103) PlusDate,D.TagID,D.Pieces,D.GrsWeight,D.LessWeight,D.NetWeight,D.RateID,D.RDate RDates"
                ' Wastage, making and hallmark each take the first nonzero of the Per, gm, pcs and
                ' fix columns, plus a matching unit label; if all four are zero, both the value
                ' and the label are NULL.
                Qry = Qry & ",(case "
                Qry = Qry & " when ISNULL(PWasPer,0) <>0 then isnull(PWasper,0) when ISNULL(PWasgm,0) <>0 then isnull(PWasgm,0) "
                Qry = Qry & " when ISNULL(PWaspcs,0) <>0 then isnull(PWasPcs,0) when ISNULL(PWasfix,0) <>0 then isnull(PWasfix,0) "
                Qry = Qry & " end) PWastage,(case when ISNULL(PWasPer,0) <>0 then '%' when ISNULL(PWasgm,0) <>0 then 'Gm' "
                Qry = Qry & " when ISNULL(PWaspcs,0) <>0 then 'Pcs' when ISNULL(PWasfix,0) <>0 then 'Fix' end) Was,"
                Qry = Qry & " (case "
                Qry = Qry & " when ISNULL(PMcPer,0) <>0 then isnull(PMcper,0) when ISNULL(PMcgm,0) <>0 then isnull(PMcgm,0) "
                Qry = Qry & " when ISNULL(PMcpcs,0) <>0 then isnull(PMcPcs,0) when ISNULL(PMcfix,0) <>0 then isnull(PMcfix,0) "
                Qry = Qry & " end) PMaking,(case when ISNULL(PMcPer,0) <>0 then '%' when ISNULL(PMcgm,0) <>0 then 'Gm' "
                Qry = Qry & " when ISNULL(PMcpcs,0) <>0 then 'Pcs' when ISNULL(PMcfix,0) <>0 then 'Fix' end) MC,"
                Qry = Qry & " (case "
                Qry = Qry & " when ISNULL(PHMPer,0) <>0 then isnull(PHMper,0) when ISNULL(PHMgm,0) <>0 then isnull(PHMgm,0) "
                Qry = Qry & " when ISNULL(PHMpcs,0) <>0 then isnull(PHMPcs,0) when ISNULL(PHMfix,0) <>0 then isnull(PHMfix,0) "
                Qry = Qry & " end) PHallmark,(case when ISNULL(PHMPer,0) <>0 then '%' when ISNULL(PHMgm,0) <>0 then 'Gm' "
                Qry = Qry & " when ISNULL(PHMpcs,0) <>0 then 'Pcs' when ISNULL(PHMfix,0) <>0 then 'Fix' end) HM,PPurity,PRate"
                ' Single quotes in the tag are doubled before being placed in the string. Rows
                ' need a flag other than STKI, no 'Y' in de on either table, and a nonzero
                ' DPurchase SubCode.
                Qry = Qry & " from [" & HOServer & "]." & STOCKDB & ".Dbo.Taged D" & _
                " Left Outer Join DPurchase DP On DP.LotNo=D.LotNo and Dp.CusCode=D.Maker where isnull(D.flag,'') not in('STKI') and isnull(D.de,'')<>'Y' and isnull(DP.de,'')<>'Y' and isnull(DP.SubCode,0) not in(0) and TagId='" & Replace(Trim(TxtTagNoLot.Text), "'", "''") & "' "

                ' The radio buttons keep only rates that are set or only rates that are zero; with
                ' neither checked, no rate filter is added.
                If RadioFixLot.Checked = True Then
                    Qry = Qry & " and isnull(D.PurRate,0)<>0 "
                ElseIf RadioWOFixLot.Checked = True Then
                    Qry = Qry & " and isnull(D.PurRate,0)=0 "
                End If

                Qry = Qry & " Order by RDate,ProductName,TagID"

                ' Every returned row is appended. DISTINCT removes only identical rows, so a tag
                ' can add several rows. If nothing matches, no row is added, but the box is still
                ' cleared.
                RsTemp = SKDATA(Qry, TranCon)
                Do While RsTemp.Read
                    .Rows.Count += 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = Trim(RsTemp("Sele") & "")
                    .Item(.Row, 1) = Trim(RsTemp("SF") & "")
                    ' The "0" format rounds the purchase cost to a whole number.
                    .Item(.Row, 2) = Format(Val(RsTemp("PC") & ""), "0")
                    .Item(.Row, 3) = Trim(RsTemp("InvoiceNo") & "")
                    .Item(.Row, 4) = Val(RsTemp("RecIssNo") & "")
                    .Item(.Row, 5) = Format(RsTemp("RDate"), "dd/MMM/yyyy")
                    .Item(.Row, 6) = Format(RsTemp("InvDate"), "dd/MMM/yyyy")
                    .Item(.Row, 7) = Val(RsTemp("RefNo") & "")
                    .Item(.Row, 8) = Val(RsTemp("Branch") & "")
                    .Item(.Row, 9) = Trim(RsTemp("YearControl") & "")
                    .Item(.Row, 10) = Trim(RsTemp("TagID") & "")
                    .Item(.Row, 11) = Val(RsTemp("LotNo") & "")
                    .Item(.Row, 12) = Trim(RsTemp("DealerName") & "")
                    .Item(.Row, 13) = Trim(RsTemp("ProductName") & "")
                    .Item(.Row, 14) = Trim(RsTemp("SubProductName") & "")
                    .Item(.Row, 15) = Trim(RsTemp("PlusDate") & "")
                    .Item(.Row, 16) = Val(RsTemp("Pieces") & "")
                    .Item(.Row, 17) = Format(Val(RsTemp("GrsWeight") & ""), "0.000")
                    .Item(.Row, 18) = Format(Val(RsTemp("RateID") & ""), "0.00")
                    .Item(.Row, 19) = Format(Val(RsTemp("LessWeight") & ""), "0.000")
                    .Item(.Row, 20) = Format(Val(RsTemp("NetWeight") & ""), "0.000")
                    .Item(.Row, 21) = Format(RsTemp("RDates"), "dd/MMM/yyyy")
                    ' The column headed CusCode is filled from Maker.
                    .Item(.Row, 22) = Val(RsTemp("Maker") & "")
                    ' The value and its unit are joined, so 12 with "%" gives "12%". A NULL value
                    ' turns into 0 through Val and has no label, giving "0".
                    .Item(.Row, 23) = Val(RsTemp("PWastage") & "") & Trim(RsTemp("Was") & "")
                    .Item(.Row, 24) = Val(RsTemp("PMaking") & "") & Trim(RsTemp("MC") & "")
                    .Item(.Row, 25) = Val(RsTemp("PHallmark") & "") & Trim(RsTemp("HM") & "")
                    .Item(.Row, 26) = Format(Val(RsTemp("PPurity") & ""), "0.00")
                    .Item(.Row, 27) = Format(Val(RsTemp("PRate") & ""), "0.00")
                Loop
                RsTemp.Close()
                ' The box is emptied and focused again so the next tag can be typed straight away.
                TxtTagNoLot.Text = ""
                TxtTagNoLot.Focus()
                .AutoSizeCols()
            End With
            ' CalcLot runs after every Enter with a new, non-blank tag, even when the query added
            ' no rows.
            Call CalcLot()
        End If
    End Sub

    Private Sub TxtTagNoLot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTagNoLot.Leave
        Call BackColorSk(sender, 0)
    End Sub

End Class
