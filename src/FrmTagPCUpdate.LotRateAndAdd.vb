' Manages two grids on the tag update form. AddProc resets MsfTaged to a header-only layout of 30
' columns. Choosing a data row in MsfTaged then queries the purchase lines for that row and binds
' them to MsfPurchaseDetails. The row handler finds its keys by column index (CusCode 22, RecIssNo
' 4, RefNo 7, Branch 8, YearControl 9, TagID 10), so those indexes must change together with the
' header order in AddProc. The focus handlers call BackColorSk with 0 on leave and 1 on enter.
Option Strict Off
Option Explicit On
Imports System.Data
Imports System.Data.SqlClient


Partial Public Class FrmTagPCUpdate
    Inherits System.Windows.Forms.Form

    Private Sub TxtRateLot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRateLot.Leave
        ' Passes 0 as focus leaves the box; TxtTagNoLot_Enter passes 1 for the entering case.
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtRateLot_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRateLot.TextChanged
    End Sub

    ''' <summary>
    ''' Builds the purchase-detail query from the current MsfTaged row, runs it and binds the result
    ''' to MsfPurchaseDetails.
    ''' </summary>
    Private Sub MsfTaged_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfTaged.RowColChange
        Dim SSQL As String
        With MsfPurchaseDetails
            .DataSource = Nothing
            With MsfTaged
                ' Row 0 is the fixed header row, so only data rows cause a load; otherwise the
                ' detail grid is left unbound.
                If .Row > 0 Then
                    ' Appending "" turns a null cell into an empty string before Trim and UCase
                    ' run.
                    TxtTagNoLot.Text = UCase(Trim(.Item(.Row, 10) & ""))
                    ' BillNo falls back to RecIssNo when InvoiceNo is null or empty.
                    SSQL = "Select (Case when isnull(InvoiceNo,'')='' then RecIssNo else InvoiceNo end) BillNo,CONVERT(VARCHAR(10), InvDate, 103) InvDate,C.CusName,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProName,Metal,Pieces,Weight,NetWeight,Purity Touch,PureWeight,Rate,Amount,"
                    SSQL = SSQL & " (case "
                    ' The first nonzero of percent, gram, pieces and fixed wins, and Was gives its
                    ' unit in the same order. For example, WasPer 0 and WasGm 1.5 give Wastage 1.5
                    ' and Was 'Gm'. If all four are zero, both columns are null.
                    SSQL = SSQL & " when ISNULL(WasPer,0) <>0 then isnull(Wasper,0) when ISNULL(Wasgm,0) <>0 then isnull(Wasgm,0) "
                    SSQL = SSQL & " when ISNULL(Waspcs,0) <>0 then isnull(WasPcs,0) when ISNULL(Wasfix,0) <>0 then isnull(Wasfix,0) "
                    SSQL = SSQL & " end) Wastage,(case when ISNULL(WasPer,0) <>0 then '%' when ISNULL(Wasgm,0) <>0 then 'Gm' "
                    SSQL = SSQL & " when ISNULL(Waspcs,0) <>0 then 'Pcs' when ISNULL(Wasfix,0) <>0 then 'Fix' end) Was,"
                    SSQL = SSQL & " (case "
                    ' Making/MC and Hallmark/HM use the same first-nonzero pattern as wastage.
                    SSQL = SSQL & " when ISNULL(McPer,0) <>0 then isnull(Mcper,0) when ISNULL(Mcgm,0) <>0 then isnull(Mcgm,0) "
                    SSQL = SSQL & " when ISNULL(Mcpcs,0) <>0 then isnull(McPcs,0) when ISNULL(Mcfix,0) <>0 then isnull(Mcfix,0) "
                    SSQL = SSQL & " end) Making,(case when ISNULL(McPer,0) <>0 then '%' when ISNULL(Mcgm,0) <>0 then 'Gm' "
                    SSQL = SSQL & " when ISNULL(Mcpcs,0) <>0 then 'Pcs' when ISNULL(Mcfix,0) <>0 then 'Fix' end) MC,"
                    SSQL = SSQL & " (case "
                    SSQL = SSQL & " when ISNULL(HMPer,0) <>0 then isnull(HMper,0) when ISNULL(HMgm,0) <>0 then isnull(HMgm,0) "
                    SSQL = SSQL & " when ISNULL(HMpcs,0) <>0 then isnull(HMPcs,0) when ISNULL(HMfix,0) <>0 then isnull(HMfix,0) "
                    SSQL = SSQL & " end) Hallmark,(case when ISNULL(HMPer,0) <>0 then '%' when ISNULL(HMgm,0) <>0 then 'Gm' "
                    SSQL = SSQL & " when ISNULL(HMpcs,0) <>0 then 'Pcs' when ISNULL(HMfix,0) <>0 then 'Fix' end) HM,"
                    ' Only rows with flag 'D' whose de value is not 'Y' are kept. Style 106 gives
                    ' "dd mon yyyy", and REPLACE turns the spaces into slashes.
                    SSQL = SSQL & "RecIss,RecIssNo,RefNo,Remarks,(select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) UserName,BillDate,BillNo,D.Cuscode,REPLACE(CONVERT(VARCHAR(11), RDATE, 106), ' ', '/') REDate,IntLineSet,1 Sno  from DPurchase d inner join " & MAINDB & ".dbo.Customer C on C.Cuscode=D.Cuscode where isnull(d.de,'')<>'Y'  and d.flag in('D') "
                    ' Val yields 0 for an empty cell, which matches rows where the column is null
                    ' because of isnull(...,0).
                    SSQL = SSQL & " and  isnull(D.Cuscode,0)=" & Val(.Item(.Row, 22) & "") & " "
                    SSQL = SSQL & " and isnull(D.RecIssNo,0)=" & Val(.Item(.Row, 4) & "")
                    SSQL = SSQL & " and isnull(D.RefNo,0)=" & Val(.Item(.Row, 7) & "")
                    SSQL = SSQL & " and isnull(D.Branch,0)=" & Val(.Item(.Row, 8) & "")
                    ' YearControl is bound as a parameter, while the numeric keys are written into
                    ' the SQL text through Val.
                    SSQL = SSQL & " and isnull(D.YearControl,'')=@YearControl"
                    SSQL = SSQL & " Order by Intlineset "

                    Dim Cn As New SqlConnection
                    Dim dCmd As SqlDataAdapter
                    Dim dDs As DataSet
                    Cn.ConnectionString = TranStr
                    dCmd = New SqlDataAdapter(SSQL, Cn)
                    dCmd.SelectCommand.Parameters.AddWithValue("@YearControl", Trim(.Item(.Row, 9) & ""))
                    dDs = New DataSet
                    ' The table name carries Node_ID, and the same name is used to read the table
                    ' back.
                    dCmd.Fill(dDs, "SKTagedVi" & Node_ID)
                    MsfPurchaseDetails.DataSource = Nothing
                    MsfPurchaseDetails.DataSource = dDs.Tables("SKTagedVi" & Node_ID)
                    With MsfPurchaseDetails
                        ' Columns are hidden by position in the query's select list, so adding or
                        ' reordering select columns changes which ones are hidden.
                        .Cols(2).Visible = False
                        .Cols(1).Visible = False
                        .Cols(2).Visible = False
                        .Cols(20).Visible = False
                        .Cols(21).Visible = False
                        .Cols(22).Visible = False
                        .Cols(23).Visible = False
                        .Cols(24).Visible = False
                        .Cols(25).Visible = False
                        .Cols(26).Visible = False
                        .Cols(27).Visible = False
                        .Cols(28).Visible = False
                        .AutoSizeCols()
                    End With
                    Cn.Close()
                End If
            End With
        End With
    End Sub


    Private Sub CmdAdd_Click(sender As Object, e As EventArgs) Handles CmdAdd.Click
        Call AddProc()
        CboCategory.Focus()
    End Sub
    ''' <summary>
    ''' Clearing and setting one fixed row removes every data row. Row is then 0, so the labels
    ''' below are written into the header.
    ''' </summary>
    Private Sub AddProc()
        With MsfTaged
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 30
            .Rows.Fixed = 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Sele"
            .Item(.Row, 1) = "SF"
            .Item(.Row, 2) = "PurCost"
            .Item(.Row, 3) = "InvoiceNo"
            ' Hidden columns still hold the keys that MsfTaged_RowColChange reads by index.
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
            .Item(.Row, 28) = "Taged"
            .Cols(28).Visible = False
            .Item(.Row, 29) = "Metal"
            .Cols(29).Visible = False
            .AutoSizeCols()
        End With
    End Sub

    Private Sub TxtTagNoLot_Enter(sender As Object, e As EventArgs) Handles TxtTagNoLot.Enter
        BackColorSk(sender, 1)
    End Sub
End Class
