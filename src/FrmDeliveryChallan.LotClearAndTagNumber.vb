' Builds a list of tagged stock items for a delivery challan, one tag number at a time, in the
' MsfTaged grid. The clear button resets the grid to one header row with fixed column positions.
' Pressing Enter in the tag box looks that tag up in the stock database, joined to delivery
' challan records, and appends each matching row to the grid before calling CalcLot. The lookup
' writes into the column positions set by the clear button, so the two must be changed together.
Imports System.Data.SqlClient

Partial Public Class FrmDeliveryChallan
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hidden columns 3, 6 to 9, 21 and 22 are still filled by the tag lookup, so their positions
    ''' matter even though they are not shown.
    ''' </summary>
    Private Sub CmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdClear.Click
        With MsfTaged
            .Clear()
            ' The single remaining row becomes the fixed header, so data rows start at index 1,
            ' which the duplicate check in the tag lookup relies on.
            .Rows.Count = 1
            .Cols.Count = 28
            .Rows.Fixed = 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Sele"
            .Item(.Row, 1) = "SF"
            .Item(.Row, 2) = "PurCost"
            .Item(.Row, 3) = "InvoiceNo" : .Cols(3).Visible = False
            .Item(.Row, 4) = "RecIssNo"
            .Item(.Row, 5) = "RDate"
            .Item(.Row, 6) = "InvDate" : .Cols(6).Visible = False
            .Item(.Row, 7) = "RefNo" : .Cols(7).Visible = False
            .Item(.Row, 8) = "Branch" : .Cols(8).Visible = False
            .Item(.Row, 9) = "YearControl" : .Cols(9).Visible = False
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
            .Item(.Row, 21) = "RDates" : .Cols(21).Visible = False
            .Item(.Row, 22) = "CusCode" : .Cols(22).Visible = False
            .Item(.Row, 23) = "Wastage"
            .Item(.Row, 24) = "Making"
            .Item(.Row, 25) = "HallMark"
            .Item(.Row, 26) = "PPurity"
            .Item(.Row, 27) = "PurRate"
            .AutoSizeCols()
        End With
        TxtTagNoLot.Focus()
    End Sub

    Private Sub TxtTagNoLot_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTagNoLot.Enter
        ' Passes 1 on entry, and the Leave handler passes 0 for the same box.
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTagNoLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTagNoLot.KeyDown

        If e.KeyCode = Keys.Enter Then


            ' A blank entry runs no query and leaves the grid and CalcLot untouched.
            If Trim(TxtTagNoLot.Text) = "" Then Exit Sub


            With MsfTaged
                Dim CD As SqlDataReader
                Dim I As Integer
                Dim Str As String

                ' The comparison is trimmed and case-insensitive against column 10 (TagID) of
                ' every data row, so " ab12" matches "AB12". A hit reports the row index and stops
                ' before any query.
                For I = 1 To .Rows.Count - 1
                    If UCase(Trim(TxtTagNoLot.Text)) = UCase(Trim(.Item(I, 10) & "")) Then
                        MsgBox("This TagNo Already Exist at Line " & I)
                        Exit Sub
                    End If
                Next I

                ' PC is PurRate times Pieces when PRG is 'P', otherwise PurRate times GrsWeight.
                ' For example, rate 500 and weight 10.5 give 5250.00. Sele and SF are empty
                ' placeholders for columns 0 and 1.
                Str = "select distinct D.Maker,cast((case when isnull(D.PRG,'')='P' then isnull(D.PurRate,0)*isnull(D.Pieces,0) else isnull(D.PurRate,0)*isnull(D.GrsWeight,0) end) as decimal(15,2)) PC,'' SF,'' Sele,DP.InvoiceNo,DP.RecIssNo,DP.RDate,DP.InvDate,DP.RefNo,DP.Branch,DP.YearControl,D.LotNo,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where CusCode=D.Maker) DealerName,(select top 1 ProName from " & conset.MAINDB & ".Dbo.Product where ProCode=D.ProCode) ProductName,(select top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProductName,convert(varchar,D.RDate,103) PlusDate,D.TagID,D.Pieces,D.GrsWeight,D.LessWeight,D.NetWeight,D.RateID,D.RDate RDates"
                ' Picks the first nonzero wastage among percent, gram, piece and fixed, and labels
                ' its unit. PWasPer 0 and PWasgm 1.5 give 1.5 and 'Gm'. If all are zero, both
                ' columns are NULL.
                Str = Str & ",(case "
                Str = Str & " when ISNULL(PWasPer,0) <>0 then isnull(PWasper,0) when ISNULL(PWasgm,0) <>0 then isnull(PWasgm,0) "
                Str = Str & " when ISNULL(PWaspcs,0) <>0 then isnull(PWasPcs,0) when ISNULL(PWasfix,0) <>0 then isnull(PWasfix,0) "
                Str = Str & " end) PWastage,(case when ISNULL(PWasPer,0) <>0 then '%' when ISNULL(PWasgm,0) <>0 then 'Gm' "
                Str = Str & " when ISNULL(PWaspcs,0) <>0 then 'Pcs' when ISNULL(PWasfix,0) <>0 then 'Fix' end) Was,"

                ' Same first-nonzero rule for making charge.
                Str = Str & " (case "
                Str = Str & " when ISNULL(PMcPer,0) <>0 then isnull(PMcper,0) when ISNULL(PMcgm,0) <>0 then isnull(PMcgm,0) "
                Str = Str & " when ISNULL(PMcpcs,0) <>0 then isnull(PMcPcs,0) when ISNULL(PMcfix,0) <>0 then isnull(PMcfix,0) "
                Str = Str & " end) PMaking,(case when ISNULL(PMcPer,0) <>0 then '%' when ISNULL(PMcgm,0) <>0 then 'Gm' "
                Str = Str & " when ISNULL(PMcpcs,0) <>0 then 'Pcs' when ISNULL(PMcfix,0) <>0 then 'Fix' end) MC,"

                ' Same first-nonzero rule for hallmark charge.
                Str = Str & " (case "
                Str = Str & " when ISNULL(PHMPer,0) <>0 then isnull(PHMper,0) when ISNULL(PHMgm,0) <>0 then isnull(PHMgm,0) "
                Str = Str & " when ISNULL(PHMpcs,0) <>0 then isnull(PHMPcs,0) when ISNULL(PHMfix,0) <>0 then isnull(PHMfix,0) "
                Str = Str & " end) PHallmark,(case when ISNULL(PHMPer,0) <>0 then '%' when ISNULL(PHMgm,0) <>0 then 'Gm' "
                Str = Str & " when ISNULL(PHMpcs,0) <>0 then 'Pcs' when ISNULL(PHMfix,0) <>0 then 'Fix' end) HM,PPurity,PRate"

                ' Quotes in the tag are doubled so they stay inside the SQL literal. A stock row
                ' with no challan match has a null DP.SubCode, so the SubCode filter drops it.
                ' STKI-flagged and deleted rows on either side are also excluded.
                Str = Str & " from [" & conset.HOServer & "]." & conset.STOCKDB & ".Dbo.Taged D Left Outer Join DeliveryChallan DP On DP.LotNo=D.LotNo and Dp.CusCode=D.Maker where isnull(D.flag,'') not in('STKI') and isnull(D.de,'')<>'Y' and isnull(DP.de,'')<>'Y' and isnull(DP.SubCode,0) not in(0) and TagId='" & Replace(Trim(TxtTagNoLot.Text), "'", "''") & "' "
                ' Fixed-lot mode keeps only tags with a nonzero purchase rate, and the other mode
                ' keeps only zero-rate tags. With neither radio checked, no rate filter is added.
                If RadioFixLot.Checked = True Then Str = Str & " and isnull(D.PurRate,0)<>0 " Else If RadioWOFixLot.Checked = True Then Str = Str & " and isnull(D.PurRate,0)=0 "

                Str = Str & " Order by RDate,ProductName,TagID"
                CD = conset.SKDATA(Str, conset.TranCon)
                Do While CD.Read
                    ' Each reader row grows the grid by one and fills that new last row.
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = Trim(CD!Sele & "")
                    .Item(.Row, 1) = Trim(CD!SF & "")
                    ' Purchase cost is shown with no decimal places.
                    .Item(.Row, 2) = Format(Val(CD!PC & ""), "0")
                    .Item(.Row, 3) = Trim(CD!InvoiceNo & "")
                    .Item(.Row, 4) = Val(CD!RecIssNo & "")
                    .Item(.Row, 5) = Format(CD!RDate, "dd/MMM/yyyy")
                    .Item(.Row, 6) = Format(CD!InvDate, "dd/MMM/yyyy")
                    .Item(.Row, 7) = Val(CD!RefNo & "")
                    .Item(.Row, 8) = Val(CD!Branch & "")
                    .Item(.Row, 9) = Trim(CD!YearControl & "")
                    .Item(.Row, 10) = Trim(CD!TagID & "")
                    .Item(.Row, 11) = Val(CD!LotNo & "")
                    .Item(.Row, 12) = Trim(CD!DealerName & "")
                    .Item(.Row, 13) = Trim(CD!ProductName & "")
                    .Item(.Row, 14) = Trim(CD!SubProductName & "")
                    .Item(.Row, 15) = Trim(CD!PlusDate & "")
                    .Item(.Row, 16) = Val(CD!Pieces & "")
                    .Item(.Row, 17) = Format(Val(CD!GrsWeight & ""), "0.000")
                    .Item(.Row, 18) = Format(Val(CD!RateID & ""), "0.00")
                    .Item(.Row, 19) = Format(Val(CD!LessWeight & ""), "0.000")
                    .Item(.Row, 20) = Format(Val(CD!NetWeight & ""), "0.000")
                    .Item(.Row, 21) = Format(CD!RDates, "dd/MMM/yyyy")
                    .Item(.Row, 22) = Val(CD!Maker & "")
                    ' Value and unit are joined, so 2 with '%' shows "2%". When no charge is set,
                    ' the NULLs become "0" with no unit.
                    .Item(.Row, 23) = Val(CD!PWastage & "") & Trim(CD!Was & "")
                    .Item(.Row, 24) = Val(CD!PMaking & "") & Trim(CD!MC & "")
                    .Item(.Row, 25) = Val(CD!PHallmark & "") & Trim(CD!HM & "")
                    .Item(.Row, 26) = Format(Val(CD!PPurity & ""), "0.00")
                    .Item(.Row, 27) = Format(Val(CD!PRate & ""), "0.00")
                Loop

                ' Clears the box for the next tag, even when the query matched nothing.
                TxtTagNoLot.Text = ""

                TxtTagNoLot.Focus()
                .AutoSizeCols()
            End With
            ' Runs after every accepted lookup, including one that added no rows, so the grid
            ' totals reflect its current contents.
            CalcLot()
        End If


    End Sub

    Private Sub TxtTagNoLot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTagNoLot.Leave
        ' Passes 0 to undo the highlight set on entry.
        BackColorSk(sender, 0)
    End Sub

End Class
