' Handles the keys pressed in the tag-number box of an internal tag transfer form. Enter loads one
' tag: it rejects a tag already in the MsfTransfer grid, reads the Taged row, fills the product,
' charge and weight fields, and lists the tag's stones in LstAdd. F3 and F6 batch that load over
' many tags. For each tag they re-enter this handler and then call CboSubProductTo_KeyDown with
' the same E1 argument. F3 takes its tags from the bulk barcode selection, and F6 takes them from
' an estimate number. Escape re-reads the session date and then calls save.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Partial Public Class FrmTagInternalTransfer
    Inherits System.Windows.Forms.Form

    Private Sub TxtTagNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTagNo.KeyDown
        Dim K As Integer, I As Integer, J As Integer
        If e.KeyCode = Windows.Forms.Keys.F3 Then
            ' Answering No cancels the batch before the bulk dialog opens.
            If MsgBox("Are You Select Multy Barcode", MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, "A.Raman") = MsgBoxResult.No Then Exit Sub
            FrmBarcodeBulk.ShowDialog()
            ' MsfTagedShow is pointed at MainForm.MsfTaged after the dialog closes, so the loop
            ' reads whatever rows and "Sele" flags that grid then holds.
            MsfTagedShow = MainForm.MsfTaged
            With MsfTagedShow
                ' The loop starts at row 1, so row 0 is never treated as a tag. Only rows whose
                ' "Sele" column trims to "Y", in any case, are processed.
                For K = 1 To .Rows.Count - 1
                    If UCase(Trim(.Item(K, "Sele") & "")) = "Y" Then
                        TxtTagNo.Text = Trim(.Item(K, "TagID") & "")
                        ' Re-invokes this same handler with E1 for the tag just placed in
                        ' TxtTagNo. Which branch runs depends on E1's key code.
                        Call TxtTagNo_KeyDown(TxtTagNo, E1)
                        For I = 1 To 500
                            For J = 1 To 1000000

                            Next
                        Next
                        ' Takes the text after the first backtick in the target subproduct and
                        ' requires its numeric value to be positive. Example: "RING`12" gives
                        ' InStr 5, Mid from 6 gives "12", and 12 passes. With no backtick, InStr
                        ' gives 0 and Mid takes the whole text, so "RING" gives 0 and fails. On
                        ' failure, Exit Sub stops the whole batch, and later selected rows are
                        ' left unprocessed.
                        If Val(Trim(Mid(CboSubProductTo.Text, InStr(Trim(CboSubProductTo.Text), "`") + 1))) <= 0 Then MsgBox("Invalid SubProduct Name To") : CboSubProductTo.Focus() : Exit Sub
                        Call CboSubProductTo_KeyDown(CboSubProductTo, E1)
                        ' Clearing the box after each tag means the next row starts from an empty
                        ' tag number.
                        TxtTagNo.Text = ""
                    End If
                Next
            End With
        ElseIf e.KeyCode = Windows.Forms.Keys.F6 Then
            Dim BillNo As Integer = 0
            Dim SqlStr As String, Con As SqlClient.SqlConnection, Dn As SqlClient.SqlDataAdapter, Ds As DataSet
            ' Val turns a cancelled or non-numeric InputBox answer into 0, which the check below
            ' rejects.
            BillNo = Val(InputBox("Enter the Estimate No"))
            If Val(BillNo) <= 0 Then
                MsgBox("Invalid Estimate")
                Exit Sub
            End If
            ' Picks the distinct tags of that estimate dated on the form's date, with RecIss 'I'
            ' and a RefNo that is null or 0. The date is sent as dd/MMM/yyyy text.
            SqlStr = "select Distinct TagID from Estimate E where EstNo=" & Val(BillNo) & " and isnull(RefNo,0)=0 and EstDate='" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' "
            Con = New SqlConnection
            Con.ConnectionString = TranStr
            Dn = New SqlDataAdapter(SqlStr, Con)
            Ds = New DataSet
            ' The result table is named with Node_ID appended, and the grid binding below looks it
            ' up by that same name.
            Dn.Fill(Ds, "SKTagedBV" + Node_ID)
            With MsfTagedShow
                ' Clearing DataSource first forces the grid to rebind to the new table rather than
                ' keep the previous columns.
                .DataSource = Nothing
                .DataSource = Ds.Tables("SKTagedBV" + Node_ID)
                .Refresh()
            End With
            With MsfTagedShow
                ' Every bound row is processed here, with no selection flag. Otherwise each tag
                ' follows the same steps as the F3 loop, and the same subproduct check can stop it
                ' midway.
                For K = 1 To .Rows.Count - 1
                    TxtTagNo.Text = Trim(.Item(K, "TagID") & "")
                    Call TxtTagNo_KeyDown(TxtTagNo, E1)
                    For I = 1 To 500
                        For J = 1 To 1000000

                        Next
                    Next
                    If Val(Trim(Mid(CboSubProductTo.Text, InStr(Trim(CboSubProductTo.Text), "`") + 1))) <= 0 Then MsgBox("Invalid SubProduct Name To") : CboSubProductTo.Focus() : Exit Sub
                    Call CboSubProductTo_KeyDown(CboSubProductTo, E1)
                    TxtTagNo.Text = ""
                Next
            End With
        ElseIf e.KeyCode = Windows.Forms.Keys.Escape Then
            ' Saving needs at least one row past row 0 in MsfTransfer and a nonzero pieces,
            ' gross-weight or rate-id total. Otherwise only "No Record Found" is shown.
            If MsfTransfer.Rows.Count > 1 And (Val(TxtPcsTot.Text) > 0 Or Val(TxtGrsWtTot.Text) > 0 Or Val(TxtRateIDTot.Text) > 0) Then
                ' The date is first set to today, then overwritten by the latest session date if
                ' one exists.
                DtpDate.Value = Now.ToString("dd/MMM/yyyy")
                Dim RsTemp As SqlDataReader
                ' Max returns one row even when no session matches, so an empty Dates value is the
                ' usual failure. Both failure paths close the form without saving.
                RsTemp = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
                If RsTemp.Read Then
                    If Trim(RsTemp.Item("Dates") & "") <> "" Then
                        DtpDate.Value = Format(RsTemp.Item("Dates"), "dd/MMM/yyyy")
                        DateValid = True
                    Else
                        MsgBox("Date Session Failed")
                        DateValid = False
                        Me.Close()
                        Exit Sub
                    End If
                Else
                    MsgBox("Date Session Failed")
                    Me.Close()
                    Exit Sub
                End If
                ' save runs only after DtpDate holds the session date.
                Call save()
            Else
                MsgBox("No Record Found")
            End If
        ElseIf e.KeyCode = Windows.Forms.Keys.Enter Then
            Dim RsTemp As SqlDataReader
            ' TagExist stays False unless the tag is fully loaded at the end of the found branch.
            TagExist = False

            ''' Ask this details for double entry
            With MsfTransfer
                ' Compares the typed tag, trimmed and case-insensitive, with column 1 of every
                ' transfer row. A duplicate moves the grid cursor to that row and stops before any
                ' database read.
                For I = 1 To .Rows.Count - 1
                    If UCase(Trim(TxtTagNo.Text)) = UCase(Trim(.Item(I, 1) & "")) Then
                        MsgBox("This TagID " + UCase(Trim(.Item(I, 1) & "")) + " Already Exist at Line " & I)
                        .Row = I
                        .Col = 1
                        .Focus()
                        Exit Sub
                    End If
                Next
            End With
            EntMode = 2
            ' lblnew_Click runs with EntMode already 2, before any field is filled from the tag.
            Call lblnew_Click(lblnew, SKClick)
            ' Apostrophes are doubled so a tag containing a quote still forms a valid SQL literal.
            ' The filter keeps rows whose idate is null or empty and whose de is not 'Y'.
            RsTemp = SKDATA("Select * from Taged where Tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(idate,'')='' and isnull(de,'')<>'Y' ", TranCon)
            If RsTemp.Read Then
                Flag = Trim(RsTemp.Item("Flag") & "")

                CboLot.Text = Trim(RsTemp.Item("lotno") & "")
                lblRno.Text = Val(Trim(RsTemp.Item("lotintlineset") & ""))
                EntMode = 2
                ' CboLot_KeyDown runs after the lot number and lblRno are set from the tag row.
                Call CboLot_KeyDown(CboLot, E1)
            End If
            ' The same filter is queried again, and this second reader supplies every field below.
            RsTemp = SKDATA("Select * from Taged where Tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(idate,'')='' and isnull(de,'')<>'Y' ", TranCon)
            If RsTemp.Read Then
                DtpDate.Value = Format(RsTemp.Item("RDate"), "dd/MMM/yyyy")
                If Val(RsTemp.Item("Branch") & "") > 0 Then
                    ' Each lookup returns at most the one row matching the stored code, and the
                    ' combo is then set to its first item. Lookups are skipped when the stored
                    ' code is 0 or blank.
                    CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where Branchcode=" & Val(RsTemp.Item("Branch") & ""), MainCon, "")
                    CboBranch.Text = CboBranch.Items.Item(0)
                End If
                If Val(RsTemp.Item("Counter") & "") > 0 Then
                    CboPCounter = FillComboBox(CboPCounter, "select counter Name,CounterCode Code from PCounter where counterCode=" & Val(RsTemp.Item("Counter") & ""), MainCon, "")
                    CboPCounter.Text = CboPCounter.Items.Item(0)
                End If
                If Val(RsTemp.Item("ProCode") & "") > 0 Then
                    CboProName = FillComboBox1(CboProName, "select Proname Name,Procode Code from Product where isnull(active,'')<>'N' and ProCode=" & Val(RsTemp.Item("ProCode") & ""), MainCon, "", 1)
                    If CboProName.Items.Count > 0 Then CboProName.Text = CboProName.Items.Item(0)
                End If
                If Val(RsTemp.Item("Subcode") & "") > 0 Then
                    CboSubProName = FillComboBox1(CboSubProName, "select SubProName Name,Subcode Code from SubProduct where isnull(active,'')<>'N' and Subcode=" & Val(RsTemp.Item("Subcode") & ""), MainCon, "", 1)
                    CboSubProName.Text = CboSubProName.Items.Item(0)
                End If
                If Val(RsTemp.Item("TagType") & "") > 0 Then
                    CboTagType = FillComboBox1(CboTagType, "select Type Name,TagTypecode Code from TagType where TagTypeCode=" & Val(RsTemp.Item("TagType") & ""), MainCon, "", 1)
                    CboTagType.Text = CboTagType.Items.Item(0)
                End If
                ' Maps the stored setting letter: "O" gives OPEN, "C" gives CLOSE, and anything
                ' else, including blank, gives NONE.
                If UCase(Trim(RsTemp.Item("OpenCloseSet") & "")) = "O" Then
                    CboSettings.Text = "OPEN"
                ElseIf UCase(Trim(RsTemp.Item("OpenCloseSet") & "")) = "C" Then
                    CboSettings.Text = "CLOSE"
                Else
                    CboSettings.Text = "NONE"
                End If
                ' Only "Y" counts as a certificate. Blank or any other value shows NO.
                If UCase(Trim(RsTemp.Item("Certificate") & "")) = "Y" Then
                    CboCertificate.Text = "YES"
                Else
                    CboCertificate.Text = "NO"
                End If
                If Val(RsTemp.Item("SizeCode") & "") > 0 Then
                    CboSize = FillComboBoxNormal(CboSize, "select SizeName Name from SizeMaster where sizecode=" & Val(RsTemp.Item("sizecode") & ""), MainCon, "")
                    If CboSize.Items.Count >= 1 Then CboSize.Text = CboSize.Items.Item(0)
                End If
                If Val(RsTemp.Item("Maker") & "") > 0 Then
                    CboDesiner = FillComboBox1(CboDesiner, "Select CusName Name,CusCode Code from Customer where cuscode =" & Val(RsTemp.Item("Maker") & ""), MainCon, "", 1)
                    If CboDesiner.Items.Count > 0 Then CboDesiner.Text = CboDesiner.Items.Item(0)
                End If


                TxtRateId.Text = Trim(RsTemp.Item("rateid") & "")

                TxtOrdRepNo.Text = Trim(RsTemp.Item("OrderRepairNo") & "")
                TxtOrdLine.Text = Val(Trim(RsTemp.Item("StoneLine") & ""))

                TxtPcs.Text = Trim(RsTemp.Item("pieces") & "")
                TxtSalRate.Text = Trim(RsTemp.Item("Rate") & "")
                TxtGrsWt.Text = Trim(RsTemp.Item("grsweight") & "")
                TxtNetWt.Text = Trim(RsTemp.Item("netweight") & "")
                TxtLessWt.Text = Trim(RsTemp.Item("lessweight") & "")
                TxtPictName.Text = Trim(RsTemp.Item("Pictpath") & "")

                TxtDealerTagID.Text = Trim(RsTemp.Item("DealerTagID") & "")

                TxtRemarks.Text = Trim(RsTemp.Item("Remarks") & "")
                ' The first nonzero of per, pcs, fix and gm chooses the wastage mode, in that
                ' order. If both wasper and waspcs are nonzero, "%" wins and waspcs is ignored.
                ' The mode's KeyDown handler runs before the matching amount box is filled. The
                ' making-charge and hallmark blocks below follow the same order.
                If Val(RsTemp.Item("wasper") & "") <> 0 Then
                    CboWas.Text = "%"
                    Call CboWas_KeyDown(CboWas, E1)
                    TxtWasPer.Text = Val(RsTemp.Item("wasper") & "")
                ElseIf Val(RsTemp.Item("waspcs") & "") <> 0 Then
                    CboWas.Text = "PCS"
                    Call CboWas_KeyDown(CboWas, E1)
                    TxtWasPcs.Text = Val(RsTemp.Item("waspcs") & "")
                ElseIf Val(RsTemp.Item("wasfix") & "") <> 0 Then
                    CboWas.Text = "FIX"
                    Call CboWas_KeyDown(CboWas, E1)
                    TxtWasFix.Text = Val(RsTemp.Item("wasfix") & "")
                ElseIf Val(RsTemp.Item("wasgm") & "") <> 0 Then
                    CboWas.Text = "GM"
                    Call CboWas_KeyDown(CboWas, E1)
                    TxtWasgm.Text = Val(RsTemp.Item("wasgm") & "")
                Else
                    ' With all four wastage values zero, the mode is NONE and no amount box is
                    ' filled.
                    CboWas.Text = "NONE"
                    Call CboWas_KeyDown(CboWas, E1)
                End If
                If Val(RsTemp.Item("mcper") & "") <> 0 Then
                    CboMC.Text = "%"
                    Call CboMC_KeyDown(CboMC, E1)
                    TxtMCper.Text = Val(RsTemp.Item("mcper") & "")
                ElseIf Val(RsTemp.Item("mcpcs") & "") <> 0 Then
                    CboMC.Text = "PCS"
                    Call CboMC_KeyDown(CboMC, E1)
                    TxtMCpcs.Text = Val(RsTemp.Item("mcpcs") & "")
                ElseIf Val(RsTemp.Item("mcfix") & "") <> 0 Then
                    CboMC.Text = "FIX"
                    Call CboMC_KeyDown(CboMC, E1)
                    TxtMCfix.Text = Val(RsTemp.Item("mcfix") & "")
                ElseIf Val(RsTemp.Item("mcgm") & "") <> 0 Then
                    CboMC.Text = "GM"
                    Call CboMC_KeyDown(CboMC, E1)
                    TxtMCgm.Text = Val(RsTemp.Item("mcgm") & "")
                Else
                    CboMC.Text = "NONE"
                    Call CboMC_KeyDown(CboMC, E1)
                End If
                If Val(RsTemp.Item("hmper") & "") <> 0 Then
                    CboHm.Text = "%"
                    Call CboHm_KeyDown(CboHm, E1)
                    TxtHMper.Text = Val(RsTemp.Item("hmper") & "")
                ElseIf Val(RsTemp.Item("hmpcs") & "") <> 0 Then
                    CboHm.Text = "PCS"
                    Call CboHm_KeyDown(CboHm, E1)
                    TxtHMpcs.Text = Val(RsTemp.Item("hmpcs") & "")
                ElseIf Val(RsTemp.Item("hmfix") & "") <> 0 Then
                    CboHm.Text = "FIX"
                    Call CboHm_KeyDown(CboHm, E1)
                    TxtHMfix.Text = Val(RsTemp.Item("hmfix") & "")
                ElseIf Val(RsTemp.Item("hmgm") & "") <> 0 Then
                    CboHm.Text = "GM"
                    Call CboHm_KeyDown(CboHm, E1)
                    TxtHMgm.Text = Val(RsTemp.Item("hmgm") & "")
                Else
                    CboHm.Text = "NONE"
                    Call CboHm_KeyDown(CboHm, E1)
                End If
                lblRno.Text = Val(Trim(RsTemp.Item("lotintlineset") & ""))


                Dim PicPath As String
                PicPath = Trim(RsTemp.Item("PictPath") & "")
                ' The default picture is loaded first, so the box never keeps the previous tag's
                ' image. A stored picture is shown only when Dir finds that file under
                ' TxtPictPath.
                PhotoPicture.Load(SKCurDir + "\sksun.jpg")
                If Trim(PicPath) <> "" Then
                    If Dir(Trim(TxtPictPath.Text) + "\" + Trim(PicPath)) <> "" Then
                        PhotoPicture.Load(Trim(TxtPictPath.Text) + "/" + Trim(PicPath))
                    Else
                        PhotoPicture.Load(SKCurDir + "\sksun.jpg")
                    End If
                Else
                    PhotoPicture.Load(SKCurDir + "\sksun.jpg")
                End If
                ' These E-prefixed values hold the tag's stored pieces, weights, rate id and stone
                ' and diamond totals as read here, separately from the editable text boxes.
                EPcS = Val(TxtPcs.Text)
                ETotDiaPcs = Val(RsTemp.Item("diamondpcs") & "")
                ETotStPcs = Val(RsTemp.Item("stonepcs") & "")
                EGrsWt = Val(RsTemp.Item("GrsWeight") & "")
                ENetWt = Val(RsTemp.Item("NetWeight") & "")
                ERateId = Val(RsTemp.Item("RateId") & "")
                ERno = Val(RsTemp.Item("rno") & "")
                ETotStWtCt = Val(RsTemp.Item("stnwtct") & "")
                ETotDiaWtCt = Val(RsTemp.Item("diawtct") & "")
                ETotStWtGm = Val(RsTemp.Item("stnwtgm") & "")
                ETotDiaWtGm = Val(RsTemp.Item("diawtgm") & "")

                ETotStWtTot = Val(RsTemp.Item("stnwt") & "")
                ETotDiaWtTot = Val(RsTemp.Item("diawt") & "")

                ETotStWt = Val(RsTemp.Item("stonewt") & "")
                ETotStAmt = Val(RsTemp.Item("stoneamt") & "")
                ETotDiaWt = Val(RsTemp.Item("diamondwt") & "")
                ETotDiaAmt = Val(RsTemp.Item("diamondamt") & "")
                ' Stone and subproduct names come from correlated lookups in MAINDB. A missing
                ' product yields a blank name, while its code is still kept.
                RsTemp = SKDATA("Select (select top 1 ProName from " + MAINDB + ".Dbo.Product where procode=T.StoneProcode) StProName,(select top 1 SubProName from " + MAINDB + ".Dbo.SubProduct where procode=T.StoneProcode and subcode=T.StoneSubCode) StSubProName,* from TagStone T where Tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(idate,'')=''  and isnull(de,'')<>'Y' ", TranCon)
                Do While RsTemp.Read
                    With LstAdd
                        ' Each stone row gets a serial equal to the list count plus one. Name and
                        ' subproduct are written as name`code, the same backtick format parsed at
                        ' the subproduct check above. Later columns carry pieces, weight to 3
                        ' decimals, rate and amount to 2 decimals, the codes and the stone
                        ' weights.
                        .Items.Add(.Items.Count + 1)
                        .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(RsTemp.Item("StProname") & "") + "`" & Val(Trim(RsTemp.Item("Stoneprocode") & ""))
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Trim(RsTemp.Item("StSubProname") & "") + "`" & Val(Trim(RsTemp.Item("Stonesubcode") & ""))
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = Val(RsTemp.Item("Pieces") & "")
                        .Items(.Items.Count - 1).SubItems.Add(3).Text = Format(Val(RsTemp.Item("GrsWeight") & ""), "0.000")
                        .Items(.Items.Count - 1).SubItems.Add(4).Text = Format(Val(RsTemp.Item("Rate") & ""), "0.00")
                        .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(RsTemp.Item("pcg") & "")
                        .Items(.Items.Count - 1).SubItems.Add(6).Text = Format(Val(RsTemp.Item("Amount") & ""), "0.00")
                        .Items(.Items.Count - 1).SubItems.Add(7).Text = Val(RsTemp.Item("StoneProcode") & "")
                        .Items(.Items.Count - 1).SubItems.Add(8).Text = Val(RsTemp.Item("StoneSubCode") & "")
                        .Items(.Items.Count - 1).SubItems.Add(9).Text = Trim(RsTemp.Item("DiaStone") & "")
                        .Items(.Items.Count - 1).SubItems.Add(10).Text = Val(RsTemp.Item("StTagType") & "")
                        .Items(.Items.Count - 1).SubItems.Add(11).Text = Val(RsTemp.Item("StSizeCode") & "")
                        .Items(.Items.Count - 1).SubItems.Add(12).Text = Val(RsTemp.Item("DiaStnWt") & "")
                        .Items(.Items.Count - 1).SubItems.Add(13).Text = Val(RsTemp.Item("DiaStnWtCt") & "")
                        .Items(.Items.Count - 1).SubItems.Add(14).Text = Val(RsTemp.Item("DiaStnWtGM") & "")
                    End With
                Loop
                ' Calc runs only after all stone rows are listed. Focus then moves to the target
                ' subproduct for the transfer.
                Call Calc()
                EntMode = 2
                CboSubProductTo.Focus()
                TagExist = True
            Else
                ' EntMode 1 marks that no open row was found. The next query looks for the same
                ' tag with an issue date set.
                EntMode = 1
                ' Order by IDate Desc makes the message report the most recent sale date and its
                ' RecIssNo.
                RsTemp = SKDATA("Select * from Taged where Tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(idate,'')<>'' and isnull(de,'')<>'Y' Order by IDate Desc", TranCon)
                If RsTemp.Read Then
                    MsgBox("This TagNo Already Sold At " & Format(RsTemp.Item("IDate"), "dd/MMM/yyyy") & " BillNo : " & Val(RsTemp.Item("RecIssNo") & ""))

                Else
                    ' Neither an open row nor a sold row exists for this tag, so only a message is
                    ' shown and the fields keep what lblnew_Click left.
                    MsgBox("No Record Found")
                End If
            End If
        End If
    End Sub

End Class
