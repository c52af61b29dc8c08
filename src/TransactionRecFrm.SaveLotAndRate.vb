' Prices tagged stock rows in the MsfTaged grid and shows the purchase lines behind the selected
' row. SaveLotPC goes through rows marked "Y" and works out a cost from the lot controls. By
' weight it adds wastage, making and hallmark charges to the metal value; otherwise it multiplies
' pieces by the rate. It writes the cost to column 2, sends the rates to the Taged table and the
' cost to Sales tables through SKCREATE on TranCon, and marks column 1 "S" or "F".
' MsfTaged_RowColChange uses the selected row's key columns to load matching DPurchase lines into
' MsfPurchaseDetails.
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.Compatibility
Imports System.Math
Imports System.Data.SqlClient
Imports Microsoft.SqlServer
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports Microsoft.SqlServer.Management.Smo.Agent
Imports System.Management
Partial Public Class TransactionRecFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Column 17 is the weight basis and column 16 the piece count in every calculation below, and
    ''' column 10 is the TagId that keys every update.
    ''' </summary>
    Private Sub SaveLotPC()

        ' Row 0 is skipped, so data rows start at index 1.
        For I = 1 To MsfTaged.Rows.Count - 1
            ' Only rows whose column 0 reads "Y" after trimming and upper-casing are priced; other
            ' rows are left untouched.
            If UCase(Trim(MsfTaged.Item(I, 0) & "")) = "Y" Then
                Dim PRate As Double
                Dim HMGR, MCGR, FinalTotal, TotalPureGram, LabRate As Double
                Dim RG, WasPer, MC, HM As String

                ' VB keeps a loop-scoped local's value between iterations unless it is reassigned,
                ' so these resets stop one row's charges from carrying into the next.
                PRate = 0
                MCGR = 0
                HMGR = 0
                FinalTotal = 0
                TotalPureGram = 0
                RG = ""
                WasPer = ""
                MC = ""
                HM = ""
                LabRate = 0
                ' "WEIGHT" prices by weight with PRG "G"; any other type prices by pieces with PRG
                ' "P".
                If CboTypeLot.Text = "WEIGHT" Then
                    RG = "G"
                    If CboWasLot.Text = "%" Then
                        ' Each charge string sets only the chosen basis field and writes 0 to the
                        ' other three, so the update clears any basis left over from an earlier
                        ' save.
                        WasPer = ",PWasPer=" & Format(Val(TxtWasLot.Text), "0.000") & ",PWasFix=0,PWasGM=0,PWasPCs=0"
                        ' Percent wastage is extra weight rounded to 3 decimals, e.g. weight 10 at
                        ' 5% gives PRate 0.5.
                        PRate = CDbl(Format(Val(Format(Val(Val(Val(MsfTaged.Item(I, 17) & "") * Val(TxtWasLot.Text)) / 100), "0.000")), "0.000"))
                    ElseIf CboWasLot.Text = "FIX" Then
                        WasPer = ",PWasPer=0,PWasFix=" & Format(Val(TxtWasLot.Text), "0.000") & ",PWasGM=0,PWasPCs=0"
                        ' FIX uses the entered value as the wastage weight, whatever the row's
                        ' weight or pieces.
                        PRate = CDbl(Format(Val(Format(Val(TxtWasLot.Text), "0.000")), "0.000"))
                    ElseIf CboWasLot.Text = "GM" Then
                        WasPer = ",PWasPer=0,PWasFix=0,PWasGM=" & Format(Val(TxtWasLot.Text), "0.000") & ",PWasPCs=0"
                        PRate = CDbl(Format(Val(Format(Val(Val(MsfTaged.Item(I, 17) & "") * Val(TxtWasLot.Text)), "0.000")), "0.000"))
                    ElseIf CboWasLot.Text = "PCS" Then
                        WasPer = ",PWasPer=0,PWasFix=0,PWasGM=0,PWasPCs=" & Format(Val(TxtWasLot.Text), "0.000") & ""
                        PRate = CDbl(Format(Val(Format(Val(Val(MsfTaged.Item(I, 16) & "") * Val(TxtWasLot.Text)), "0.000")), "0.000"))
                    End If
                    If CboMCLot.Text = "%" Then
                        MC = ",PMCPer=" & Format(Val(TxtMCLot.Text), "0.000") & ",PMCFix=0,PMCGM=0,PMCPCs=0"
                        ' Percent making charge turns into grams and then money at the lot rate,
                        ' rounded to whole units, e.g. 10 g at 12% and rate 5000 gives 1.2 × 5000
                        ' = 6000. The FIX, GM and PCS branches are not multiplied by the rate.
                        MCGR = CDbl(Format(Val(Val(Val(Val(MsfTaged.Item(I, 17) & "") * Val(TxtMCLot.Text)) / 100)) * Val(TxtRateLot.Text), "0"))
                    ElseIf CboMCLot.Text = "FIX" Then
                        MC = ",PMCPer=0,PMCFix=" & Format(Val(TxtMCLot.Text), "0.000") & ",PMCGM=0,PMCPCs=0"
                        MCGR = CDbl(Format(Val(TxtMCLot.Text), "0"))
                    ElseIf CboMCLot.Text = "GM" Then
                        MC = ",PMCPer=0,PMCFix=0,PMCGM=" & Format(Val(TxtMCLot.Text), "0.000") & ",PMCPCs=0"
                        MCGR = CDbl(Format(Val(Val(MsfTaged.Item(I, 17) & "") * Val(TxtMCLot.Text)), "0"))
                    ElseIf CboMCLot.Text = "PCS" Then
                        MC = ",PMCPer=0,PMCFix=0,PMCGM=0,PMCPCs=" & Format(Val(TxtMCLot.Text), "0.000") & ""
                        MCGR = CDbl(Format(Val(Val(MsfTaged.Item(I, 16) & "") * Val(TxtMCLot.Text)), "0"))
                    End If
                    If CboHMLot.Text = "%" Then
                        HM = ",PHMPer=" & Format(Val(TxtHMLot.Text), "0.000") & ",PHMFix=0,PHMGM=0,PHMPCs=0"
                        ' Hallmark charges follow the same four bases and rounding as the making
                        ' charge.
                        HMGR = CDbl(Format(Val(Val(Val(Val(MsfTaged.Item(I, 17) & "") * Val(TxtHMLot.Text)) / 100)) * Val(TxtRateLot.Text), "0"))
                    ElseIf CboHMLot.Text = "FIX" Then
                        HM = ",PHMPer=0,PHMFix=" & Format(Val(TxtHMLot.Text), "0.000") & ",PHMGM=0,PHMPCs=0"
                        HMGR = CDbl(Format(Val(TxtHMLot.Text), "0"))
                    ElseIf CboHMLot.Text = "GM" Then
                        HM = ",PHMPer=0,PHMFix=0,PHMGM=" & Format(Val(TxtHMLot.Text), "0.000") & ",PHMPCs=0"
                        HMGR = CDbl(Format(Val(Val(MsfTaged.Item(I, 17) & "") * Val(TxtHMLot.Text)), "0"))
                    ElseIf CboHMLot.Text = "PCS" Then
                        HM = ",PHMPer=0,PHMFix=0,PHMGM=0,PHMPCs=" & Format(Val(TxtHMLot.Text), "0.000") & ""
                        HMGR = CDbl(Format(Val(Val(MsfTaged.Item(I, 16) & "") * Val(TxtHMLot.Text)), "0"))
                    End If
                    ' A blank or zero purity is written back as 100, so the value saved in PPurity
                    ' is 100 as well.
                    If Val(TxtPurityLot.Text) = 0 Then TxtPurityLot.Text = 100

                    ' Pure grams are (weight + wastage) × purity / 100, e.g. (10 + 0.5) × 91.6 /
                    ' 100 = 9.618.
                    TotalPureGram = CDbl(Format(Val(Val(Val(MsfTaged.Item(I, 17) & "") + Val(PRate)) * Val(TxtPurityLot.Text)) / 100, "0.000")) 'WT + WAST

                    ' Continuing the example with no hallmark charge: 9.618 × 5000 + 6000 = 54090,
                    ' rounded to whole units.
                    FinalTotal = CDbl(Format(Val(Val(TotalPureGram) * Val(TxtRateLot.Text)) + Val(MCGR) + Val(HMGR), "0"))
                    ' The per-gram rate saved as PurRate is the total divided by the row weight,
                    ' to 2 decimals; 54090 / 10 gives 5409.00.
                    LabRate = CDbl(Format(Val(FinalTotal) / Val(MsfTaged.Item(I, 17) & ""), "0.00"))
                    MsfTaged.Item(I, 2) = FinalTotal
                Else
                    ' Piece pricing zeroes every wastage, making and hallmark field and saves the
                    ' entered rate as PurRate; 3 pieces at 1200 give 3600.
                    RG = "P"
                    WasPer = ",PWasPer=0,PWasFix=0,PWasGM=0,PWasPCs=0"
                    MC = ",PMCPer=0,PMCFix=0,PMCGM=0,PMCPCs=0"
                    HM = ",PHMPer=0,PHMFix=0,PHMGM=0,PHMPCs=0"
                    LabRate = Val(TxtRateLot.Text)
                    FinalTotal = CDbl(Format(Val(Val(MsfTaged.Item(I, 16) & "") * Val(TxtRateLot.Text)), "0"))
                    MsfTaged.Item(I, 2) = FinalTotal
                End If

                ' SKCREATE's Boolean result decides the outcome. On False the row is marked "F", a
                ' message names the row index and tag, and no Sales update runs for that tag.
                ' Single quotes in the tag id are doubled before it is placed in the SQL text.
                If SKCREATE("UpDate [" & HOServer & "]." & STOCKDB & ".Dbo.Taged Set Transfered='',PRate=" & Format(Val(TxtRateLot.Text), "0.00") & ",PPurity=" & Format(Val(TxtPurityLot.Text), "0.00") & ",PRG='" & RG & "',PurRate=" & LabRate & "" & WasPer & "" & MC & "" & HM & " where TagId='" & Replace(Trim(MsfTaged.Item(I, 10) & ""), "'", "''") & "' ", TranCon) = False Then
                    MsfTaged.Item(I, 1) = "F"
                    MsgBox("Error At Line " & I & " TagID : " & Trim(MsfTaged.Item(I, 10) & ""))
                Else
                    ' For company code AEJ12 the cost goes to the local Sales table and to a Sales
                    ' table in a database named from "SRRG0" plus four characters of TRANDB
                    ' starting at position 6. Other companies update Sales on HOServer and
                    ' locally. These calls' results are not checked, so the row is marked "S" once
                    ' the Taged update succeeds.
                    If UCase(Trim(compcode)) = "AEJ12" Then
                        SKCREATE("UpDate Sales Set Transfered='',PC=" & Format(Val(FinalTotal), "0.00") & " where TagId='" & Replace(Trim(MsfTaged.Item(I, 10) & ""), "'", "''") & "' ", TranCon)
                        SKCREATE("UpDate SRRG0" & Mid(TRANDB, 6, 4) & ".Dbo.Sales Set Transfered='',PC=" & Format(Val(FinalTotal), "0.00") & " where TagId='" & Replace(Trim(MsfTaged.Item(I, 10) & ""), "'", "''") & "' ", TranCon)
                    Else
                        SKCREATE("UpDate [" & HOServer & "]." & STOCKDB & ".Dbo.Sales Set Transfered='',PC=" & Format(Val(FinalTotal), "0.00") & " where TagId='" & Replace(Trim(MsfTaged.Item(I, 10) & ""), "'", "''") & "' ", TranCon)
                        SKCREATE("UpDate Sales Set Transfered='',PC=" & Format(Val(FinalTotal), "0.00") & " where TagId='" & Replace(Trim(MsfTaged.Item(I, 10) & ""), "'", "''") & "' ", TranCon)
                    End If
                    MsfTaged.Item(I, 1) = "S"
                End If

            End If
        Next
        ' One notice is shown after every tagged row has been handled, whether each row succeeded
        ' or failed.
        MsgBox("Process Over")

    End Sub


    Private Sub TxtRateLot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRateLot.Leave
        ' Restores the rate box's background through BackColorSk when focus leaves it.
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRateLot_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRateLot.TextChanged

    End Sub
    Private Sub MsfTaged_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfTaged.RowColChange
        Dim Str As String
        Dim ConPur As SqlConnection
        Dim DAPur As SqlDataAdapter
        Dim DSPur As DataSet
        ' The details grid is cleared before the row check, so moving onto the header row leaves
        ' it empty rather than showing the previous tag's lines.
        MsfPurchaseDetails.DataSource = Nothing
        Dim MsfTag As C1.Win.C1FlexGrid.C1FlexGrid = MsfTaged
        If MsfTag.Row <= 0 Then Exit Sub
        Dim MsfPur As C1.Win.C1FlexGrid.C1FlexGrid = MsfPurchaseDetails
        TxtTagNoLot.Text = UCase(Trim(MsfTaged.Item(MsfTaged.Row, 10) & ""))
        ' BillNo falls back to RecIssNo when InvoiceNo is empty. Style 103 formats InvDate as
        ' dd/mm/yyyy.
        Str = "Select (Case when isnull(InvoiceNo,'')='' then RecIssNo else InvoiceNo end) BillNo,CONVERT(VARCHAR(10), InvDate, 103) InvDate,C.CusName,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=D.SubCode) SubProName,Metal,Pieces,Weight,NetWeight,Purity Touch,PureWeight,Rate,Amount,"
        Str = Str & " (case "
        ' Each CASE returns the first non-zero of per, gm, pcs and fix with a matching label. When
        ' all four are zero both columns come back NULL.
        Str = Str & " when ISNULL(WasPer,0) <>0 then isnull(Wasper,0) when ISNULL(Wasgm,0) <>0 then isnull(Wasgm,0) "
        Str = Str & " when ISNULL(Waspcs,0) <>0 then isnull(WasPcs,0) when ISNULL(Wasfix,0) <>0 then isnull(Wasfix,0) "
        Str = Str & " end) Wastage,(case when ISNULL(WasPer,0) <>0 then '%' when ISNULL(Wasgm,0) <>0 then 'Gm' "
        Str = Str & " when ISNULL(Waspcs,0) <>0 then 'Pcs' when ISNULL(Wasfix,0) <>0 then 'Fix' end) Was,"
        Str = Str & " (case "
        Str = Str & " when ISNULL(McPer,0) <>0 then isnull(Mcper,0) when ISNULL(Mcgm,0) <>0 then isnull(Mcgm,0) "
        Str = Str & " when ISNULL(Mcpcs,0) <>0 then isnull(McPcs,0) when ISNULL(Mcfix,0) <>0 then isnull(Mcfix,0) "
        Str = Str & " end) Making,(case when ISNULL(McPer,0) <>0 then '%' when ISNULL(Mcgm,0) <>0 then 'Gm' "
        Str = Str & " when ISNULL(Mcpcs,0) <>0 then 'Pcs' when ISNULL(Mcfix,0) <>0 then 'Fix' end) MC,"
        Str = Str & " (case "
        Str = Str & " when ISNULL(HMPer,0) <>0 then isnull(HMper,0) when ISNULL(HMgm,0) <>0 then isnull(HMgm,0) "
        Str = Str & " when ISNULL(HMpcs,0) <>0 then isnull(HMPcs,0) when ISNULL(HMfix,0) <>0 then isnull(HMfix,0) "
        Str = Str & " end) Hallmark,(case when ISNULL(HMPer,0) <>0 then '%' when ISNULL(HMgm,0) <>0 then 'Gm' "
        Str = Str & " when ISNULL(HMpcs,0) <>0 then 'Pcs' when ISNULL(HMfix,0) <>0 then 'Fix' end) HM,"
        Str = Str & "RecIss,RecIssNo,RefNo,Remarks,(select top 1 OperName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_Code=D.UpStaff) UserName,BillDate,BillNo,D.Cuscode,REPLACE(CONVERT(VARCHAR(11), RDATE, 106), ' ', '/') REDate,IntLineSet,1 Sno " & _
                    " from DPurchase D with (nolock) inner join " & MAINDB & ".dbo.Customer C with (nolock) on C.Cuscode=D.Cuscode" & _
                    " where isnull(d.de,'')<>'Y' " & _
                    " and d.flag in('D') "
        ' Customer, RecIssNo, RefNo and Branch come from row columns 22, 4, 7 and 8 through Val,
        ' so non-numeric text becomes 0. YearControl from column 9 is passed as a parameter.
        Str = Str & " and  isnull(D.Cuscode,0)=" & Val((MsfTaged.Item(MsfTaged.Row, 22) & "")) & " "
        Str = Str & " and isnull(D.RecIssNo,0)=" & Val((MsfTaged.Item(MsfTaged.Row, 4) & "")) & ""
        Str = Str & " and isnull(D.RefNo,0)=" & Val((MsfTaged.Item(MsfTaged.Row, 7) & "")) & ""
        Str = Str & " and isnull(D.Branch,0)=" & Val((MsfTaged.Item(MsfTaged.Row, 8) & "")) & ""
        Str = Str & " and isnull(D.YearControl,'')=@YearControl"
        Str = Str & " Order by Intlineset "
        ConPur = New SqlConnection
        ConPur.ConnectionString = TranStr
        DAPur = New SqlDataAdapter(Str, ConPur)
        DAPur.SelectCommand.Parameters.AddWithValue("@YearControl", Trim(MsfTaged.Item(MsfTaged.Row, 9) & ""))
        DSPur = New DataSet
        ' The DataSet table name carries Node_ID, and the grid binds to the table by that same
        ' name.
        DAPur.Fill(DSPur, "SKTagedVi" & Node_ID)
        MsfPur.DataSource = Nothing
        MsfPur.DataSource = DSPur.Tables("SKTagedVi" & Node_ID)


        ' Columns are hidden by position, so adding or reordering select-list columns changes
        ' which ones disappear.
        MsfPur.Cols(2).Visible = False
        MsfPur.Cols(1).Visible = False
        MsfPur.Cols(2).Visible = False
        MsfPur.Cols(20).Visible = False
        MsfPur.Cols(21).Visible = False
        MsfPur.Cols(22).Visible = False
        MsfPur.Cols(23).Visible = False
        MsfPur.Cols(24).Visible = False
        MsfPur.Cols(25).Visible = False
        MsfPur.Cols(26).Visible = False
        MsfPur.Cols(27).Visible = False
        MsfPur.Cols(28).Visible = False
        ' Column widths are fitted after hiding, so only the visible columns set the layout.
        MsfPur.AutoSizeCols()
        ' Only the local references are cleared; both grids stay on the form with their data.
        MsfPur = Nothing
        MsfTag = Nothing
    End Sub


End Class
