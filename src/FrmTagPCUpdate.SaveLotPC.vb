' Recalculates and saves lot-level purchase pricing for the rows ticked in the MsfTaged grid.
' SaveLotPC reads the lot settings from the form's combo and text boxes, computes a cost and a
' rate for each ticked row, writes the cost back into the grid and updates the matching Taged or
' NonTaged stock record through conset.SKCREATE on conset.TranCon. When SalesUpDate is True it
' then rewrites PC in two Sales tables, which two depending on conset.compcode, and records S or F
' in grid column 1 for each row.
Partial Public Class FrmTagPCUpdate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every statement goes through conset.SKCREATE, and a False return is treated as failure. A
    ''' failure is reported per row and the loop carries on, so one bad tag does not stop the rest
    ''' of the lot.
    ''' </summary>
    Private Sub SaveLotPC()
        Dim j As Integer
        With MsfTaged
            Dim BtnName As String
            ' Starts at row 1, so row 0 is never processed. Only rows whose column 0 reads "Y"
            ' (case and surrounding spaces ignored) are priced and saved.
            For j = 1 To .Rows.Count - 1
                If UCase(Trim(.Item(j, 0) & "")) = "Y" Then
                    Dim CsVal As Double, OtVal As Double, HmVal As Double, AdVal As Double
                    Dim Rg As String, WsAdParam As String, RpAdParam As String, HmAdParam As String, NewRate As Double
                    Dim BasePPC As Double = 0
                    Dim SalesOk As Boolean = True
                    ' VB.NET locals declared inside a loop body without an initializer keep the
                    ' previous iteration's value. These resets stop a row from inheriting the
                    ' previous row's charges or SQL fragments.
                    OtVal = 0
                    HmVal = 0
                    CsVal = 0
                    AdVal = 0
                    Rg = ""
                    WsAdParam = ""
                    RpAdParam = ""
                    HmAdParam = ""
                    NewRate = 0
                    ' Any lot type other than exactly "WEIGHT" falls to the piece-rate branch.
                    If CboTypeLot.Text = "WEIGHT" Then
                        Rg = "G"
                        ' Wastage mode: % takes a percentage of the column 17 quantity, GM
                        ' multiplies column 17, PCS multiplies column 16, and FIX uses the entered
                        ' amount as is. If the combo text matches none of these, WsAdParam stays
                        ' empty, so the stock update leaves the PWas columns untouched and BasePPC
                        ' stays 0.
                        If CboWasLot.Text = "%" Then
                            WsAdParam = ",PWasPer=" & Format(Val(TxtWasLot.Text), "0.000") & ",PWasFix=0,PWasGM=0,PWasPCs=0"
                            ' The nested Format/Val pair rounds to three decimals. Example: column
                            ' 17 = 10 and 5 % wastage give 10 × 5 / 100 = 0.500.
                            BasePPC = Format(Val(Format(Val(Val(Val(.Item(j, 17) & "") * Val(TxtWasLot.Text)) / 100), "0.000")), "0.000")
                        ElseIf CboWasLot.Text = "FIX" Then
                            WsAdParam = ",PWasPer=0,PWasFix=" & Format(Val(TxtWasLot.Text), "0.000") & ",PWasGM=0,PWasPCs=0"
                            BasePPC = Format(Val(Format(Val(TxtWasLot.Text), "0.000")), "0.000")
                        ElseIf CboWasLot.Text = "GM" Then
                            WsAdParam = ",PWasPer=0,PWasFix=0,PWasGM=" & Format(Val(TxtWasLot.Text), "0.000") & ",PWasPCs=0"
                            BasePPC = Format(Val(Format(Val(Val(.Item(j, 17) & "") * Val(TxtWasLot.Text)), "0.000")), "0.000")
                        ElseIf CboWasLot.Text = "PCS" Then
                            WsAdParam = ",PWasPer=0,PWasFix=0,PWasGM=0,PWasPCs=" & Format(Val(TxtWasLot.Text), "0.000") & ""
                            BasePPC = Format(Val(Format(Val(Val(.Item(j, 16) & "") * Val(TxtWasLot.Text)), "0.000")), "0.000")
                        End If
                        ' Making charge uses the same four modes as wastage, but the % case is
                        ' also multiplied by the lot rate and every result is rounded to a whole
                        ' number. As with wastage, an unmatched mode leaves RpAdParam empty and
                        ' OtVal at 0.
                        If CboMCLot.Text = "%" Then
                            RpAdParam = ",PMCPer=" & Format(Val(TxtMCLot.Text), "0.000") & ",PMCFix=0,PMCGM=0,PMCPCs=0"
                            ' Example: column 17 = 10, 2 % and rate 100 give 10 × 2 / 100 × 100 =
                            ' 20.
                            OtVal = Format((Val(Val(Val(Val(.Item(j, 17) & "") * Val(TxtMCLot.Text)) / 100)) * Val(TxtRateLot.Text)), "0")
                        ElseIf CboMCLot.Text = "FIX" Then
                            RpAdParam = ",PMCPer=0,PMCFix=" & Format(Val(TxtMCLot.Text), "0.000") & ",PMCGM=0,PMCPCs=0"
                            OtVal = Format(Val(TxtMCLot.Text), "0")
                        ElseIf CboMCLot.Text = "GM" Then
                            RpAdParam = ",PMCPer=0,PMCFix=0,PMCGM=" & Format(Val(TxtMCLot.Text), "0.000") & ",PMCPCs=0"
                            OtVal = Format(Val(Val(.Item(j, 17) & "") * Val(TxtMCLot.Text)), "0")
                        ElseIf CboMCLot.Text = "PCS" Then
                            RpAdParam = ",PMCPer=0,PMCFix=0,PMCGM=0,PMCPCs=" & Format(Val(TxtMCLot.Text), "0.000") & ""
                            OtVal = Format(Val(Val(.Item(j, 16) & "") * Val(TxtMCLot.Text)), "0")
                        End If
                        ' Same four-mode rule for the HM charge, rounded to whole numbers; an
                        ' unmatched mode leaves HmAdParam empty and HmVal at 0.
                        If CboHMLot.Text = "%" Then
                            HmAdParam = ",PHMPer=" & Format(Val(TxtHMLot.Text), "0.000") & ",PHMFix=0,PHMGM=0,PHMPCs=0"
                            HmVal = Format((Val(Val(Val(Val(.Item(j, 17) & "") * Val(TxtHMLot.Text)) / 100)) * Val(TxtRateLot.Text)), "0")
                        ElseIf CboHMLot.Text = "FIX" Then
                            HmAdParam = ",PHMPer=0,PHMFix=" & Format(Val(TxtHMLot.Text), "0.000") & ",PHMGM=0,PHMPCs=0"
                            HmVal = Format(Val(TxtHMLot.Text), "0")
                        ElseIf CboHMLot.Text = "GM" Then
                            HmAdParam = ",PHMPer=0,PHMFix=0,PHMGM=" & Format(Val(TxtHMLot.Text), "0.000") & ",PHMPCs=0"
                            HmVal = Format(Val(Val(.Item(j, 17) & "") * Val(TxtHMLot.Text)), "0")
                        ElseIf CboHMLot.Text = "PCS" Then
                            HmAdParam = ",PHMPer=0,PHMFix=0,PHMGM=0,PHMPCs=" & Format(Val(TxtHMLot.Text), "0.000") & ""
                            HmVal = Format(Val(Val(.Item(j, 16) & "") * Val(TxtHMLot.Text)), "0")
                        End If
                        ' Writes 100 back into the text box itself. Later rows and the PPurity
                        ' value in the stock update at the next SQL step therefore also see 100.
                        If Val(TxtPurityLot.Text) = 0 Then TxtPurityLot.Text = 100
                        ' Quantity plus wastage, scaled by purity, to three decimals. Example: (10
                        ' + 0.5) × 100 / 100 = 10.500.
                        AdVal = Format((Val((Val(Val(.Item(j, 17) & "") + Val(BasePPC))) * Val(TxtPurityLot.Text)) / 100), "0.000")
                        ' Continuing the example with HM FIX 50: 10.5 × 100 + 20 + 50 = 1120.
                        CsVal = Format((Val((Val(AdVal)) * Val(TxtRateLot.Text))) + Val(OtVal) + Val(HmVal), "0")
                        ' The per-unit rate saved as PurRate and used for non-tagged Sales rows.
                        ' In the example, 1120 / 10 = 112.00.
                        NewRate = Format(Val(CsVal) / Val(.Item(j, 17) & ""), "0.00")
                        ' Column 2 of the grid shows the computed cost after the save.
                        .Item(j, 2) = CsVal
                    Else
                        ' Piece-rate lots send all wastage, MC and HM parameters as zero and use
                        ' the lot rate unchanged as PurRate.
                        Rg = "P"
                        WsAdParam = ",PWasPer=0,PWasFix=0,PWasGM=0,PWasPCs=0"
                        RpAdParam = ",PMCPer=0,PMCFix=0,PMCGM=0,PMCPCs=0"
                        HmAdParam = ",PHMPer=0,PHMFix=0,PHMGM=0,PHMPCs=0"
                        NewRate = Val(TxtRateLot.Text)
                        ' Example: column 16 = 3 at rate 250 gives a cost of 750.
                        CsVal = Format(Val(Val(.Item(j, 16) & "") * Val(TxtRateLot.Text)), "0")
                        .Item(j, 2) = CsVal
                    End If

                    'Tag Table
                    BtnName = "Taged"
                    ' Column 28 chooses the stock table: "Y" updates Taged, anything else updates
                    ' NonTaged on the same HO server database.
                    If UCase(Trim(.Item(j, 28) & "")) <> "Y" Then BtnName = "NonTaged"
                    ' Clears Transfered and sets rate, purity, PRG and PurRate, plus whichever
                    ' wastage, MC and HM fragments were built above, for the row's TagId from
                    ' column 10. Single quotes in the TagId are doubled so the string literal
                    ' stays intact.
                    If conset.SKCREATE("UpDate [" & conset.HOServer & "]." & conset.STOCKDB & ".Dbo." & BtnName & " Set Transfered='',PRate=" & Format(Val(TxtRateLot.Text), "0.00") & "," & _
                    "PPurity=" & Format(Val(TxtPurityLot.Text), "0.00") & ",PRG='" & Rg & "',PurRate=" & NewRate & "" & _
                    WsAdParam & RpAdParam & HmAdParam & " where TagId='" & Replace(Trim(.Item(j, 10) & ""), "'", "''") & "' ", conset.TranCon) = False Then
                        ' If the stock update fails, the Sales updates are skipped for this row
                        ' and it is marked F straight away.
                        .Item(j, 1) = "F"
                        MsgBox("Error At Line " & j & " TagID : " & Trim(.Item(j, 10) & ""))
                    Else
                        ' Each branch below issues two Sales updates for the TagId. The second
                        ' runs even if the first fails, and any failure clears SalesOk.
                        If SalesUpDate = True Then
                            'sales table
                            If UCase(Trim(conset.compcode)) = "AEJ12" Then
                                ' Non-tagged rows have PC recomputed in SQL from the stored Pieces
                                ' or Weight times NewRate, with NULL counted as 0. Tagged rows get
                                ' the computed cost directly.
                                If UCase(Trim(.Item(j, 28) & "")) <> "Y" Then
                                    If Rg = "P" Then
                                        If conset.SKCREATE("UpDate Sales Set Transfered='',PC=isnull(Pieces,0)*" & Format(Val(NewRate), "0.00") & " where TagId='" & Replace(Trim(.Item(j, 10) & ""), "'", "''") & "' ", conset.TranCon) = False Then
                                            SalesOk = False
                                        End If
                                        ' The second database name is "SRRG0" followed by
                                        ' characters 6 to 9 of conset.TRANDB.
                                        If conset.SKCREATE("UpDate SRRG0" & Mid(conset.TRANDB, 6, 4) & ".Dbo.Sales Set Transfered='',PC=isnull(Pieces,0)*" & Format(Val(NewRate), "0.00") & " where TagId='" & Replace(Trim(.Item(j, 10) & ""), "'", "''") & "' ", conset.TranCon) = False Then
                                            SalesOk = False
                                        End If
                                    Else
                                        If conset.SKCREATE("UpDate Sales Set Transfered='',PC=isnull(Weight,0)*" & Format(Val(NewRate), "0.00") & " where TagId='" & Replace(Trim(.Item(j, 10) & ""), "'", "''") & "' ", conset.TranCon) = False Then
                                            SalesOk = False
                                        End If
                                        If conset.SKCREATE("UpDate SRRG0" & Mid(conset.TRANDB, 6, 4) & ".Dbo.Sales Set Transfered='',PC=isnull(Weight,0)*" & Format(Val(NewRate), "0.00") & " where TagId='" & Replace(Trim(.Item(j, 10) & ""), "'", "''") & "' ", conset.TranCon) = False Then
                                            SalesOk = False
                                        End If
                                    End If
                                Else
                                    ' Tagged rows store the whole row cost CsVal as PC, formatted
                                    ' to two decimals.
                                    If conset.SKCREATE("UpDate Sales Set Transfered='',PC=" & Format(Val(CsVal), "0.00") & " where TagId='" & Replace(Trim(.Item(j, 10) & ""), "'", "''") & "' ", conset.TranCon) = False Then
                                        SalesOk = False
                                    End If
                                    If conset.SKCREATE("UpDate SRRG0" & Mid(conset.TRANDB, 6, 4) & ".Dbo.Sales Set Transfered='',PC=" & Format(Val(CsVal), "0.00") & " where TagId='" & Replace(Trim(.Item(j, 10) & ""), "'", "''") & "' ", conset.TranCon) = False Then
                                        SalesOk = False
                                    End If
                                End If
                                'sales table
                            ElseIf UCase(Trim(conset.compcode)) = "SRRD8" Or UCase(Trim(conset.compcode)) = "SRRE5" Or UCase(Trim(conset.compcode)) = "SRRE1" Then
                                If UCase(Trim(.Item(j, 28) & "")) <> "Y" Then
                                    If Rg = "P" Then
                                        If conset.SKCREATE("UpDate Sales Set Transfered='',PC=isnull(Pieces,0)*" & Format(Val(NewRate), "0.00") & " where TagId='" & Replace(Trim(.Item(j, 10) & ""), "'", "''") & "' ", conset.TranCon) = False Then
                                            SalesOk = False
                                        End If
                                        If conset.SKCREATE("UpDate IIIII" & Mid(conset.TRANDB, 6, 4) & ".Dbo.Sales Set Transfered='',PC=isnull(Pieces,0)*" & Format(Val(NewRate), "0.00") & " where TagId='" & Replace(Trim(.Item(j, 10) & ""), "'", "''") & "' ", conset.TranCon) = False Then
                                            SalesOk = False
                                        End If
                                    Else
                                        If conset.SKCREATE("UpDate Sales Set Transfered='',PC=isnull(Weight,0)*" & Format(Val(NewRate), "0.00") & " where TagId='" & Replace(Trim(.Item(j, 10) & ""), "'", "''") & "' ", conset.TranCon) = False Then
                                            SalesOk = False
                                        End If
                                        If conset.SKCREATE("UpDate IIIII" & Mid(conset.TRANDB, 6, 4) & ".Dbo.Sales Set Transfered='',PC=isnull(Weight,0)*" & Format(Val(NewRate), "0.00") & " where TagId='" & Replace(Trim(.Item(j, 10) & ""), "'", "''") & "' ", conset.TranCon) = False Then
                                            SalesOk = False
                                        End If
                                    End If
                                Else
                                    If conset.SKCREATE("UpDate Sales Set Transfered='',PC=" & Format(Val(CsVal), "0.00") & " where TagId='" & Replace(Trim(.Item(j, 10) & ""), "'", "''") & "' ", conset.TranCon) = False Then
                                        SalesOk = False
                                    End If
                                    If conset.SKCREATE("UpDate IIIII" & Mid(conset.TRANDB, 6, 4) & ".Dbo.Sales Set Transfered='',PC=" & Format(Val(CsVal), "0.00") & " where TagId='" & Replace(Trim(.Item(j, 10) & ""), "'", "''") & "' ", conset.TranCon) = False Then
                                        SalesOk = False
                                    End If
                                End If
                            Else
                                ' Every other company code updates Sales in the HO server stock
                                ' database first and then the local Sales table.
                                If UCase(Trim(.Item(j, 28) & "")) <> "Y" Then
                                    If Rg = "P" Then
                                        ' Piece-rate lots price by Pieces, so PC here is pieces
                                        ' times the lot rate.
                                        If conset.SKCREATE("UpDate [" & conset.HOServer & "]." & conset.STOCKDB & ".Dbo.Sales Set Transfered='',PC=isnull(Pieces,0)*" & Format(Val(NewRate), "0.00") & " where TagId='" & Replace(Trim(.Item(j, 10) & ""), "'", "''") & "' ", conset.TranCon) = False Then
                                            SalesOk = False
                                        End If
                                        If conset.SKCREATE("UpDate Sales Set Transfered='',PC=isnull(Pieces,0)*" & Format(Val(NewRate), "0.00") & " where TagId='" & Replace(Trim(.Item(j, 10) & ""), "'", "''") & "' ", conset.TranCon) = False Then
                                            SalesOk = False
                                        End If
                                    Else
                                        ' Weight lots price by Weight, so PC is weight times the
                                        ' rate derived for the row.
                                        If conset.SKCREATE("UpDate [" & conset.HOServer & "]." & conset.STOCKDB & ".Dbo.Sales Set Transfered='',PC=isnull(Weight,0)*" & Format(Val(NewRate), "0.00") & " where TagId='" & Replace(Trim(.Item(j, 10) & ""), "'", "''") & "' ", conset.TranCon) = False Then
                                            SalesOk = False
                                        End If
                                        If conset.SKCREATE("UpDate Sales Set Transfered='',PC=isnull(Weight,0)*" & Format(Val(NewRate), "0.00") & " where TagId='" & Replace(Trim(.Item(j, 10) & ""), "'", "''") & "' ", conset.TranCon) = False Then
                                            SalesOk = False
                                        End If
                                    End If
                                Else
                                    ' Same CsVal rule for tagged rows as in the company-specific
                                    ' branches.
                                    If conset.SKCREATE("UpDate [" & conset.HOServer & "]." & conset.STOCKDB & ".Dbo.Sales Set Transfered='',PC=" & Format(Val(CsVal), "0.00") & " where TagId='" & Replace(Trim(.Item(j, 10) & ""), "'", "''") & "' ", conset.TranCon) = False Then
                                        SalesOk = False
                                    End If
                                    If conset.SKCREATE("UpDate Sales Set Transfered='',PC=" & Format(Val(CsVal), "0.00") & " where TagId='" & Replace(Trim(.Item(j, 10) & ""), "'", "''") & "' ", conset.TranCon) = False Then
                                        SalesOk = False
                                    End If
                                End If
                            End If
                            'sales table
                        End If
                        ' "S" needs the stock-table update and every Sales update to succeed. A
                        ' failed Sales update marks the row "F".
                        If SalesOk Then
                            .Item(j, 1) = "S"
                        Else
                            .Item(j, 1) = "F"
                            ' The message gives the grid row index and TagId, the same as for a
                            ' stock-table failure.
                            MsgBox("Error At Line " & j & " TagID : " & Trim(.Item(j, 10) & ""))
                        End If
                    End If
                End If
            Next
            ' Shown once after all rows, whether or not any row failed; column 1 of the grid shows
            ' which rows succeeded.
            MsgBox("Process Over")
        End With
    End Sub
End Class
