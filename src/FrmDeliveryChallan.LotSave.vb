' Recalculates purchase costs for the tag rows selected in the MsfTaged grid and writes them back
' to the Taged and Sales tables, using the rate, purity, wastage, making and hallmark entries of
' the Lot controls. SaveLotPC reads columns 16 and 17 of each selected row, works out a making
' value, shows it in column 2, runs the updates through conset.SKCREATE on conset.TranCon, and
' records the outcome in column 1. MsfTaged_RowColChange fills MsfPurchaseDetails with the
' delivery challan lines that match the current MsfTaged row. Option Strict Off lets Format
' results and numbers pass between String and Double without casts.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Public Class FrmDeliveryChallan
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once over the whole grid and reports "Process Over" at the end; it only acts on rows
    ''' whose column 0 reads "Y" after trimming and upper-casing.
    ''' </summary>
    Private Sub SaveLotPC()
        Dim i As Integer
        Dim HMAmt As Double
        Dim MCamt As Double
        Dim HMStr As String
        Dim MCStr As String
        Dim PurStr As String
        Dim wasStr As String
        Dim was As Double
        Dim NetWeight As Double
        Dim Making As Double
        Dim Purrate As Double
        With MsfTaged
            For i = 1 To .Rows.Count - 1
                If UCase(Trim(.Item(i, 0) & "")) = "Y" Then
                    ' Every working value is cleared for each row, so nothing from the previous
                    ' tag carries into the SQL fragments or the amounts.
                    was = 0 : MCamt = 0 : HMAmt = 0 : Making = 0 : NetWeight = 0
                    PurStr = "" : wasStr = "" : MCStr = "" : HMStr = "" : Purrate = 0
                    ' A WEIGHT lot is priced from wastage, making and hallmark charges and marked
                    ' "G". Any other lot type is priced per piece and marked "P", with every
                    ' wastage, MC and HM column set to zero.
                    If CboTypeLot.Text = "WEIGHT" Then
                        PurStr = "G"
                        ' Each unit choice builds a SET fragment that writes the entered value
                        ' into one of the four PWas columns and zeroes the other three. If no
                        ' option matches, wasStr stays empty and was stays 0.
                        If CboWasLot.Text = "%" Then
                            wasStr = ",PWasPer=" & Format(Val(TxtWasLot.Text), "0.000") & ",PWasFix=0,PWasGM=0,PWasPCs=0"
                            ' Example: 2 % wastage on a column 17 value of 10 gives 10 * 2 / 100 =
                            ' 0.200. FIX uses the entry as it is, GM multiplies it by column 17,
                            ' and PCS multiplies it by column 16.
                            was = Format(Val(Format(Val(Val(Val(.Item(i, 17) & "")) * Val(TxtWasLot.Text)) / 100, "0.000")), "0.000")
                        ElseIf CboWasLot.Text = "FIX" Then
                            wasStr = ",PWasPer=0,PWasFix=" & Format(Val(TxtWasLot.Text), "0.000") & ",PWasGM=0,PWasPCs=0"
                            was = Format(Val(Format(Val(TxtWasLot.Text), "0.000")), "0.000")
                        ElseIf CboWasLot.Text = "GM" Then
                            wasStr = ",PWasPer=0,PWasFix=0,PWasGM=" & Format(Val(TxtWasLot.Text), "0.000") & ",PWasPCs=0"
                            was = Format(Val(Format(Val(Val(Val(.Item(i, 17) & "")) * Val(TxtWasLot.Text)), "0.000")), "0.000")
                        ElseIf CboWasLot.Text = "PCS" Then
                            wasStr = ",PWasPer=0,PWasFix=0,PWasGM=0,PWasPCs=" & Format(Val(TxtWasLot.Text), "0.000") & ""
                            was = Format(Val(Format(Val(Val(Val(.Item(i, 16) & "")) * Val(TxtWasLot.Text)), "0.000")), "0.000")
                        End If

                        If CboMCLot.Text = "%" Then
                            MCStr = ",PMCPer=" & Format(Val(TxtMCLot.Text), "0.000") & ",PMCFix=0,PMCGM=0,PMCPCs=0"
                            ' Percent making is charged on column 17 at the lot rate. With 10 % of
                            ' 10 at a rate of 5000, that is 1 * 5000 = 5000, rounded to a whole
                            ' number.
                            MCamt = Format(Val(Val(Val(Val(Val(.Item(i, 17) & "")) * Val(TxtMCLot.Text)) / 100) * Val(TxtRateLot.Text)), "0")
                        ElseIf CboMCLot.Text = "FIX" Then
                            MCStr = ",PMCPer=0,PMCFix=" & Format(Val(TxtMCLot.Text), "0.000") & ",PMCGM=0,PMCPCs=0"
                            MCamt = Format(Val(TxtMCLot.Text), "0")
                        ElseIf CboMCLot.Text = "GM" Then
                            MCStr = ",PMCPer=0,PMCFix=0,PMCGM=" & Format(Val(TxtMCLot.Text), "0.000") & ",PMCPCs=0"
                            MCamt = Format(Val(Val(Val(Val(.Item(i, 17) & "")) * Val(TxtMCLot.Text))), "0")
                        ElseIf CboMCLot.Text = "PCS" Then
                            MCStr = ",PMCPer=0,PMCFix=0,PMCGM=0,PMCPCs=" & Format(Val(TxtMCLot.Text), "0.000") & ""
                            MCamt = Format(Val(Val(Val(Val(.Item(i, 16) & "")) * Val(TxtMCLot.Text))), "0")
                        End If

                        ' Hallmark follows the same four modes as making: % is converted through
                        ' the lot rate, FIX is taken as it is, and GM and PCS multiply the entry
                        ' by column 17 or 16.
                        If CboHMLot.Text = "%" Then
                            HMStr = ",PHMPer=" & Format(Val(TxtHMLot.Text), "0.000") & ",PHMFix=0,PHMGM=0,PHMPCs=0"
                            HMAmt = Format(Val(Val(Val(Val(Val(.Item(i, 17) & "")) * Val(TxtHMLot.Text)) / 100) * Val(TxtRateLot.Text)), "0")
                        ElseIf CboHMLot.Text = "FIX" Then
                            HMStr = ",PHMPer=0,PHMFix=" & Format(Val(TxtHMLot.Text), "0.000") & ",PHMGM=0,PHMPCs=0"
                            HMAmt = Format(Val(TxtHMLot.Text), "0")
                        ElseIf CboHMLot.Text = "GM" Then
                            HMStr = ",PHMPer=0,PHMFix=0,PHMGM=" & Format(Val(TxtHMLot.Text), "0.000") & ",PHMPCs=0"
                            HMAmt = Format(Val(Val(Val(Val(.Item(i, 17) & "")) * Val(TxtHMLot.Text))), "0")
                        ElseIf CboHMLot.Text = "PCS" Then
                            HMStr = ",PHMPer=0,PHMFix=0,PHMGM=0,PHMPCs=" & Format(Val(TxtHMLot.Text), "0.000") & ""
                            HMAmt = Format(Val(Val(Val(Val(.Item(i, 16) & "")) * Val(TxtHMLot.Text))), "0")
                        End If

                        ' An empty or zero purity is replaced with 100 in the text box itself. The
                        ' calculation then treats it as full purity, and the Taged update also
                        ' stores 100.00.
                        If Val(TxtPurityLot.Text) = 0 Then TxtPurityLot.Text = 100
                        ' Wastage is added before purity is applied. From the example above: (10 +
                        ' 0.2) * 100 / 100 = 10.200.
                        NetWeight = Format(Val(Val(Val(Val(.Item(i, 17) & "")) + Val(was)) * Val(TxtPurityLot.Text)) / 100, "0.000")

                        ' Continuing the example with HM FIX 50: 10.2 * 5000 + 5000 + 50 = 56050.
                        Making = Format(Val(Val(NetWeight) * Val(TxtRateLot.Text)) + Val(MCamt) + Val(HMAmt), "0")

                        ' Purrate spreads the making value over column 17, here 56050 / 10 =
                        ' 5605.00. This is what goes into PurRate for weight lots.
                        Purrate = Format(Val(Making) / Val(Val(.Item(i, 17) & "")), "0.00")

                        .Item(i, 2) = Making
                    Else
                        PurStr = "P"

                        wasStr = ",PWasPer=0,PWasFix=0,PWasGM=0,PWasPCs=0"

                        MCStr = ",PMCPer=0,PMCFix=0,PMCGM=0,PMCPCs=0"

                        HMStr = ",PHMPer=0,PHMFix=0,PHMGM=0,PHMPCs=0"

                        ' For piece lots the purchase rate is the lot rate itself, and making is
                        ' column 16 times that rate. For example, 3 * 1500 = 4500.
                        Purrate = Val(TxtRateLot.Text)


                        Making = Format(Val(Val(Val(.Item(i, 16) & "")) * Val(TxtRateLot.Text)), "0")

                        .Item(i, 2) = Making
                    End If
                    ' Updates the Taged row found by the TagId in column 10, doubling single
                    ' quotes so the tag fits inside the SQL literal. It also clears Transfered and
                    ' stores rate, purity, the G or P flag, purchase rate and the three SET
                    ' fragments.
                    If conset.SKCREATE("UpDate [" & conset.HOServer & "]." & conset.STOCKDB & ".Dbo.Taged Set Transfered='',PRate=" & Format(Val(TxtRateLot.Text), "0.00") & ",PPurity=" & Format(Val(TxtPurityLot.Text), "0.00") & ",PRG='" & PurStr & "',PurRate=" & Purrate & "" & wasStr & "" & MCStr & "" & HMStr & " where TagId='" & Replace(Trim(.Item(i, 10) & ""), "'", "''") & "' ", conset.TranCon) = False Then
                        ' A failed Taged update marks the row "F", names the grid row and tag, and
                        ' skips the Sales updates for that tag.
                        .Item(i, 1) = "F"
                        MsgBox("Error At Line " & i & " TagID : " & Trim(.Item(i, 10) & ""))
                    Else
                        ' For company code AEJ12, the making value goes to the local Sales table
                        ' and to a Sales table in a database named from "SRRG0" plus four
                        ' characters of conset.TRANDB starting at position 6. Other companies
                        ' update Sales on the HO server's stock database and the local Sales
                        ' table.
                        If UCase(Trim(conset.compcode)) = "AEJ12" Then
                            If conset.SKCREATE("UpDate Sales Set Transfered='',PC=" & Format(Val(Making), "0.00") & " where TagId='" & Replace(Trim(.Item(i, 10) & ""), "'", "''") & "' ", conset.TranCon) = False Then

                            End If

                            If conset.SKCREATE("UpDate SRRG0" & Mid(conset.TRANDB, 6, 4) & ".Dbo.Sales Set Transfered='',PC=" & Format(Val(Making), "0.00") & " where TagId='" & Replace(Trim(.Item(i, 10) & ""), "'", "''") & "' ", conset.TranCon) = False Then

                            End If
                        Else
                            If conset.SKCREATE("UpDate [" & conset.HOServer & "]." & conset.STOCKDB & ".Dbo.Sales Set Transfered='',PC=" & Format(Val(Making), "0.00") & " where TagId='" & Replace(Trim(.Item(i, 10) & ""), "'", "''") & "' ", conset.TranCon) = False Then

                            End If

                            If conset.SKCREATE("UpDate Sales Set Transfered='',PC=" & Format(Val(Making), "0.00") & " where TagId='" & Replace(Trim(.Item(i, 10) & ""), "'", "''") & "' ", conset.TranCon) = False Then

                            End If
                        End If
                        ' The row is marked "S" once the Taged update succeeds. The results of the
                        ' Sales updates are not checked before this.
                        .Item(i, 1) = "S"
                    End If
                End If
            Next i
            MsgBox("Process Over")
        End With
    End Sub

    Private Sub TxtRateLot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRateLot.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtRateLot_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRateLot.TextChanged

    End Sub
    ''' <summary>
    ''' Runs whenever the grid cell changes. The details grid is cleared first, so a header row (Row
    ''' &lt;= 0) leaves it empty.
    ''' </summary>
    Private Sub MsfTaged_RowColChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfTaged.RowColChange
        Dim Str As String
        Dim Adp As SqlDataAdapter
        Dim ds As DataSet
        MsfPurchaseDetails.DataSource = Nothing
        With MsfTaged
            If .Row <= 0 Then Exit Sub

            With MsfPurchaseDetails
                ' Shows the current tag's number, taken from column 10 in upper case.
                TxtTagNoLot.Text = UCase(Trim(MsfTaged.Item(MsfTaged.Row, 10) & ""))

                ' Invoice number is shown as BillNo, falling back to RecIssNo when it is blank.
                ' Subproduct and operator names are taken from the first matching row in the main
                ' database.
                Str = "Select (Case when isnull(InvoiceNo,'')='' then RecIssNo else InvoiceNo end) BillNo" & _
                    ",CONVERT(VARCHAR(10), InvDate, 103) InvDate,C.CusName" & _
                    ",(select top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProName" & _
                    ",Metal,Pieces,Weight,NetWeight,Purity Touch,PureWeight,Rate,Amount,"
                ' Each CASE picks the first non-zero of the Per, Gm, Pcs and Fix columns, checked
                ' in that order, and a matching label column shows the unit. When all four are
                ' zero or null, both value and label come back null.
                Str = Str & " (case "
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
                Str = Str & "RecIss,RecIssNo,RefNo,Remarks,(select top 1 OperName from " & conset.MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) UserName,BillDate,BillNo,D.Cuscode,REPLACE(CONVERT(VARCHAR(11), RDATE, 106), ' ', '/') REDate,IntLineSet,1 Sno "
                ' Only delivery challan lines with flag 'D' and de not equal to 'Y' are listed,
                ' joined to their customer.
                Str = Str & " from DeliveryChallan d inner join " & conset.MAINDB & ".dbo.Customer C on C.Cuscode=D.Cuscode where isnull(d.de,'')<>'Y'  and d.flag in('D') "
                ' Matching uses the current row's customer code (column 22), RecIssNo (column 4),
                ' RefNo (column 7) and Branch (column 8). Each is passed through Val, so a blank
                ' cell compares as 0.
                Str = Str & " and  isnull(D.Cuscode,0)=" & Val(MsfTaged.Item(MsfTaged.Row, 22) & "") & " "
                Str = Str & " and isnull(D.RecIssNo,0)=" & Val(MsfTaged.Item(MsfTaged.Row, 4) & "") & ""
                Str = Str & " and isnull(D.RefNo,0)=" & Val(MsfTaged.Item(MsfTaged.Row, 7) & "") & ""
                Str = Str & " and isnull(D.Branch,0)=" & Val(MsfTaged.Item(MsfTaged.Row, 8) & "") & ""
                ' Year control comes from column 9 and is the one value sent as a SqlParameter
                ' rather than put into the SQL text.
                Str = Str & " and isnull(D.YearControl,'')=@YearControl"
                Str = Str & " Order by Intlineset "
                ' A separate connection is opened from conset.TranStr for this lookup. The Finally
                ' block closes it even if filling or binding the grid throws.
                Dim Con As New SqlConnection
                Con.ConnectionString = conset.TranStr
                Con.Open()
                Try
                Adp = New SqlDataAdapter(Str, Con)
                Adp.SelectCommand.Parameters.AddWithValue("@YearControl", Trim(MsfTaged.Item(MsfTaged.Row, 9) & ""))
                ds = New DataSet
                ' The table name ends with conset.Node_ID, and the grid is bound to that same
                ' name.
                Adp.Fill(ds, "SKTagedVi" & conset.Node_ID)
                .DataSource = Nothing
                .DataSource = ds.Tables("SKTagedVi" & conset.Node_ID)
                ' Columns are hidden by position, so these indexes depend on the column order of
                ' the SELECT above.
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
                Finally
                Con.Close()
                End Try

            End With


        End With
    End Sub

End Class
