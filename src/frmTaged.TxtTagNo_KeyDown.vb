' Handles function keys pressed in the tag-number box of the tag form, and each key drives a
' different path over the Taged, NonTaged and TagStone tables. F3 prints a duplicate tag through
' the barcode box's own key handler, and F6 edits the rate of a received non-tagged item. F2
' writes a label file and sends it to the printer through a batch file, and F1 or Enter loads an
' unsold tag and its stone lines into the form for editing. For listed company codes, F3 and F6
' first ask for the AUTHORISEPASSWORD parameter through the shared FrmMsgBox dialog, whose input
' and result pass through the shared Msg variables. Tag queries run on TranCon, while the lookups
' that fill combo boxes run on MainCon.
Imports System.Data.SqlClient
Partial Public Class frmTaged
    Inherits System.Windows.Forms.Form

    Private Sub TxtTagNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTagNo.KeyDown

        ' F3 prints a duplicate tag by passing the typed tag to the barcode box's KeyDown handler.
        If e.KeyCode = Keys.F3 Then


            ' The tag is copied into TxtBarTagNo because both the check query and the barcode
            ' handler read that box.
            TxtBarTagNo.Text = TxtTagNo.Text
            ' Only these company codes need the password, and only when the tag is still in stock.
            ' For any other code the print goes ahead with no check.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                Dim Adors As SqlDataReader
                ' The tag qualifies when it is not deleted and has no issue date, with null
                ' treated as empty by isnull. Quotes are doubled so that a tag id containing an
                ' apostrophe stays inside the SQL string literal. The nolock hint reads the
                ' product tables without taking shared locks.
                Adors = SKDATA("Select (Select Top 1 Metal from " & MAINDB & ".Dbo.Product with (nolock) where ProCode=(select Top 1 ProCode from " & MAINDB & ".dbo.SubProduct with (nolock) where subcode=t.subcode)) Metals, * from Taged T where isnull(de,'')<>'Y' and isnull(IDate,'')='' and TagId='" & Replace(Trim(TxtBarTagNo.Text), "'", "''") & "'", TranCon)
                ' If no in-stock row is found, no password is asked and the print still runs
                ' below.
                If Adors.Read Then
                    MsgMessage = "Enter the Password for Dublicate Tag Print"
                    MsgTitle = "R.Anand"
                    My.Forms.FrmMsgBox.TxtInput.PasswordChar = "*"
                    My.Forms.FrmMsgBox.TxtInput.Text = ""
                    MsgShow = "3"
                    ' ShowDialog blocks until the dialog closes, and the text typed into it is
                    ' then read from MsgReturn.
                    My.Forms.FrmMsgBox.ShowDialog()
                    ' The masking is cleared so later users of the same dialog instance see plain
                    ' text.
                    My.Forms.FrmMsgBox.TxtInput.PasswordChar = ""
                    ' The comparison ignores case. Surrounding spaces are trimmed from the typed
                    ' text but not from the stored parameter.
                    If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("AUTHORISEPASSWORD", "PARAMTEXT")) Then
                        MsgBox("Invalid Password")
                        Exit Sub
                    End If
                End If
            End If
            ' E1 is a shared key-event object passed in place of a real key press. The barcode box
            ' is cleared afterwards so the handler's input does not linger.
            TxtBarTagNo_KeyDown(TxtBarTagNo, E1)
            TxtBarTagNo.Text = ""

        ElseIf e.KeyCode = Keys.F6 Then


            ' F6 changes the stored rate of a received, non-deleted NonTaged row for the branch
            ' shown in CboBranch.
            TxtBarTagNo.Text = TxtTagNo.Text
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                Dim adors As SqlDataReader
                ' The branch code is the part of the combo text after the backtick. For example,
                ' "MAIN`3" gives InStr 5, Mid from 6 returns "3", and Val gives 3. Text without a
                ' backtick gives InStr 0, so Mid returns the whole text.
                adors = SKDATA("Select * from NonTaged T where RecIss='R' and isnull(de,'')<>'Y' and TagId='" & Replace(Trim(TxtBarTagNo.Text), "'", "''") & "' and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", TranCon)
                If adors.Read Then
                    MsgMessage = "Enter the Password for Rate Edit"
                    MsgTitle = "R.Anand"
                    My.Forms.FrmMsgBox.TxtInput.PasswordChar = "*"
                    My.Forms.FrmMsgBox.TxtInput.Text = ""
                    MsgShow = "3"
                    My.Forms.FrmMsgBox.ShowDialog()
                    My.Forms.FrmMsgBox.TxtInput.PasswordChar = ""
                    If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("AUTHORISEPASSWORD", "PARAMTEXT")) Then
                        MsgBox("Invalid Password")
                        Exit Sub
                    End If
                    ' Val turns a cancelled or non-numeric entry into 0, and the check below
                    ' rejects it. For example, "abc" gives 0 and "12.5x" gives 12.5.
                    Dim ERates As Double = Val(InputBox("Enter The Rate"))
                    If Val(ERates) <= 0 Then
                        MsgBox("Invalid Rate")
                        Exit Sub
                    End If
                    ' The update uses the same filter as the select above, so it changes every
                    ' matching row for that tag and branch. SKCREATE's Boolean result decides
                    ' which message is shown.
                    If SKCREATE("UpDate NonTaged Set RateID=" & Val(ERates) & " where RecIss='R' and isnull(de,'')<>'Y' and TagId='" & Replace(Trim(TxtBarTagNo.Text), "'", "''") & "' and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", TranCon) = True Then
                        MsgBox("Success")
                    Else
                        MsgBox("UpDate Failed. Kindly ReTry")
                    End If
                Else
                    ' This message appears only for the listed company codes. For other codes F6
                    ' does nothing except clear the barcode box.
                    MsgBox("Invalid TagNo", MsgBoxStyle.Critical, "R.Anand")
                End If
            End If
            TxtBarTagNo.Text = ""

        ElseIf e.KeyCode = Keys.F2 Then


            ' F2 acts only for this second list of company codes and does nothing for any other.
            If UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Then
                ' File number 1 is hard-coded and stays open while the password dialog is shown,
                ' so the dialog's answer can still add lines before the file is closed.
                FileOpen(1, SKCurDir & "\BarCode.Txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                PrintLine(1, Chr(2) & "e")
                PrintLine(1, Chr(2) & "O0215")
                PrintLine(1, Chr(2) & "f280")
                PrintLine(1, Chr(2) & "L")
                ' A print format of 1 chooses one command line and any other value chooses the
                ' other.
                If Val(TxtPrintFormat.Text) = 1 Then
                    PrintLine(1, "C0001")
                Else
                    PrintLine(1, "C0145")
                End If

                PrintLine(1, "D11")
                PrintLine(1, "PD")
                PrintLine(1, "H13")


                MsgMessage = "Enter the Password"
                MsgTitle = "R.Anand"
                My.Forms.FrmMsgBox.TxtInput.PasswordChar = "*"
                My.Forms.FrmMsgBox.TxtInput.Text = ""
                MsgShow = "3"
                My.Forms.FrmMsgBox.ShowDialog()
                My.Forms.FrmMsgBox.TxtInput.PasswordChar = ""
                ' The typed text picks which pair of label lines is written. Any other input still
                ' closes and prints the file, just without either pair.
                If UCase(Trim(MsgReturn)) = "MDP" Then
                    PrintLine(1, "191100100240005          MD")
                    PrintLine(1, "1e2101500070005BVSA120513")
                ElseIf UCase(Trim(MsgReturn)) = "P" Then
                    PrintLine(1, "191100100240005SUPERVISOR")
                    PrintLine(1, "1e2101500070005B120513")
                End If
                PrintLine(1, "E")
                FileClose(1)

                ' The batch file is created only when it is missing, so an existing BarCode.Bat is
                ' reused unchanged. It copies the label file to the PRN device with the type
                ' command.
                If Dir(SKCurDir & "\BarCode.Bat") = "" Then
                    FileOpen(1, SKCurDir & "\BarCode.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
                    PrintLine(1, "type """ & SKCurDir & "\BarCode.txt"">Prn")
                    PrintLine(1, "Exit")
                    FileClose(1)
                End If
                ' Shell starts the batch file without waiting for it to finish.
                Shell("""" & SKCurDir & "\BarCode.Bat""")
            End If

        ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.Enter Then
            ' CmdAdd_Click runs before anything is read, so whatever it sets is overwritten by the
            ' tag's values below.
            EntMode = 2 : CmdAdd_Click(CmdAdd, SKClick)

            Dim Adors As SqlDataReader
            ' The tag can be edited only when it is neither issued (IDate) nor approval-issued
            ' (OIdate) and is not deleted.
            Adors = SKDATA("Select * from Taged where Tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(idate,'')='' and isnull(OIdate,'')='' and isnull(de,'')<>'Y' ", TranCon)
            If Adors.Read Then
                Flag = Trim(Adors("Flag") & "")

                CboLot.Text = Trim(Adors("lotno") & "")
                lblRno.Text = Val(Trim(Adors("lotintlineset") & ""))
                EntMode = 2
                ' Setting the lot and line number first lets CboLot's handler run with the tag's
                ' lot already chosen.
                CboLot_KeyDown(CboLot, E1)
            End If
            ' The same query is run again so the fields below are filled after CboLot_KeyDown has
            ' finished and take the tag's own values.
            Adors = SKDATA("Select * from Taged where Tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(idate,'')='' and isnull(OIdate,'')='' and isnull(de,'')<>'Y' ", TranCon)
            If Adors.Read Then
                DtpDate.Value = Format(Adors("RDate"), "dd/MMM/yyyy")
                ' Each lookup combo is refilled with only the one row matching the stored code,
                ' then its first item is selected. A code of 0 or less leaves the combo as it was.
                If Val(Adors("Branch") & "") > 0 Then CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch with (nolock) where Branchcode=" & Val(Adors("Branch") & ""), MainCon, "") : CboBranch.Text = CboBranch.Items(0)
                ' The stock-to branch prefers StockBranchTo and falls back to the tag's own branch
                ' when StockBranchTo is 0.
                If Val(Adors("StockBranchTo") & "") > 0 Then
                    CboBranchTo = FillComboBox(CboBranchTo, "select Branch Name,BranchCode Code from Branch with (nolock) where Branchcode=" & Val(Adors("StockBranchTo") & ""), MainCon, "")
                    CboBranchTo.Text = CboBranchTo.Items(0)
                ElseIf Val(Adors("Branch") & "") > 0 Then
                    CboBranchTo = FillComboBox(CboBranchTo, "select Branch Name,BranchCode Code from Branch with (nolock) where Branchcode=" & Val(Adors("Branch") & ""), MainCon, "")
                    CboBranchTo.Text = CboBranchTo.Items(0)
                End If
                If Val(Adors("Counter") & "") > 0 Then CboPCounter = FillComboBox(CboPCounter, "select counter Name,CounterCode Code from PCounter with (nolock) where counterCode=" & Val(Adors("Counter") & ""), MainCon, "") : CboPCounter.Text = CboPCounter.Items(0)

                If Val(Adors("ProCode") & "") > 0 Then CboProName = FillComboBox1(CboProName, "select Proname Name,Procode Code from Product with (nolock) where isnull(active,'')<>'N' and ProCode=" & Val(Adors("ProCode") & ""), MainCon, "", 1) : If CboProName.Items.Count > 0 Then CboProName.Text = CboProName.Items(0)
                If Val(Adors("Subcode") & "") > 0 Then CboSubProName = FillComboBox1(CboSubProName, "select SubProName Name,Subcode Code from SubProduct with (nolock) where isnull(active,'')<>'N' and Subcode=" & Val(Adors("Subcode") & ""), MainCon, "", 1) : CboSubProName.Text = CboSubProName.Items(0)
                If Val(Adors("TagType") & "") > 0 Then CboTagType = FillComboBox1(CboTagType, "select Type Name,TagTypecode Code from Tagtype with (nolock) where TagTypeCode=" & Val(Adors("TagType") & ""), MainCon, "", 1) : CboTagType.Text = CboTagType.Items(0)

                ' The stored codes O and C map to OPEN and CLOSE. Any other value, blank included,
                ' shows NONE.
                If UCase(Trim(Adors("OpenCloseSet") & "")) = "O" Then
                    CboSettings.Text = "OPEN"
                ElseIf UCase(Trim(Adors("OpenCloseSet") & "")) = "C" Then
                    CboSettings.Text = "CLOSE"
                Else
                    CboSettings.Text = "NONE"
                End If
                If UCase(Trim(Adors("Certificate") & "")) = "Y" Then
                    CboCertificate.Text = "YES"
                Else
                    CboCertificate.Text = "NO"
                End If
                If Val(Adors("SizeCode") & "") > 0 Then CboSize = FillComboBoxNormal(CboSize, "select SizeName Name from SizeMaster with (nolock) where sizecode=" & Val(Adors("sizecode") & ""), MainCon, "") : If CboSize.Items.Count >= 1 Then CboSize.Text = CboSize.Items(0)
                If Val(Adors("Maker") & "") > 0 Then
                    CboDesiner = FillComboBox1(CboDesiner, "Select CusName Name,CusCode Code from customer with (nolock) where cuscode =" & Val(Adors("Maker") & ""), MainCon, "", 1)
                    If CboDesiner.Items.Count > 0 Then
                        CboDesiner.Text = CboDesiner.Items(0)
                    End If
                End If
                TxtRateId.Text = Trim(Adors("rateid") & "")
                TxtOrdRepNo.Text = Trim(Adors("OrderRepairNo") & "")
                TxtOrdLine.Text = Val(Trim(Adors("StoneLine") & ""))
                TxtPcs.Text = Trim(Adors("pieces") & "")
                TxtSalRate.Text = Trim(Adors("Rate") & "")
                TxtGrsWt.Text = Trim(Adors("grsweight") & "")
                TxtNetWt.Text = Trim(Adors("netweight") & "")
                TxtLessWt.Text = Trim(Adors("lessweight") & "")
                TxtPictName.Text = Trim(Adors("Pictpath") & "")
                TxtDealerTagID.Text = Trim(Adors("DealerTagID") & "")
                TxtCertificateNo.Text = Trim(Adors("CertificateNo") & "")
                TxtStyle.Text = Trim(Adors("StyleNo") & "")
                TxtRemarks.Text = Trim(Adors("Remarks") & "")
                ' The first non-zero column, checked in the order %, PCS, FIX, GM, chooses the
                ' wastage mode. For example, wasper 0 and waspcs 2 give "PCS" with TxtWasPcs set
                ' to 2. The combo's handler runs before the amount is written, so the amount is
                ' set after the handler has finished.
                If Val(Adors("wasper") & "") <> 0 Then
                    CboWas.Text = "%"
                    CboWas_KeyDown(CboWas, E1)

                    TxtWasPer.Text = Val(Adors("wasper") & "")
                ElseIf Val(Adors("waspcs") & "") <> 0 Then
                    CboWas.Text = "PCS"
                    CboWas_KeyDown(CboWas, E1)
                    TxtWasPcs.Text = Val(Adors("waspcs") & "")
                ElseIf Val(Adors("wasfix") & "") <> 0 Then
                    CboWas.Text = "FIX"
                    CboWas_KeyDown(CboWas, E1)
                    TxtWasFix.Text = Val(Adors("wasfix") & "")
                ElseIf Val(Adors("wasgm") & "") <> 0 Then
                    CboWas.Text = "GM"
                    CboWas_KeyDown(CboWas, E1)
                    TxtWasgm.Text = Val(Adors("wasgm") & "")
                Else
                    CboWas.Text = "NONE"
                    CboWas_KeyDown(CboWas, E1)
                End If
                ' Making charge follows the same first-non-zero rule as wastage.
                If Val(Adors("mcper") & "") <> 0 Then
                    CboMC.Text = "%"
                    CboMC_KeyDown(CboMC, E1)
                    TxtMCper.Text = Val(Adors("mcper") & "")
                ElseIf Val(Adors("mcpcs") & "") <> 0 Then
                    CboMC.Text = "PCS"
                    CboMC_KeyDown(CboMC, E1)
                    TxtMCpcs.Text = Val(Adors("mcpcs") & "")
                ElseIf Val(Adors("mcfix") & "") <> 0 Then
                    CboMC.Text = "FIX"
                    CboMC_KeyDown(CboMC, E1)
                    TxtMCfix.Text = Val(Adors("mcfix") & "")
                ElseIf Val(Adors("mcgm") & "") <> 0 Then
                    CboMC.Text = "GM"
                    CboMC_KeyDown(CboMC, E1)
                    TxtMCgm.Text = Val(Adors("mcgm") & "")
                Else
                    CboMC.Text = "NONE"
                    CboMC_KeyDown(CboMC, E1)
                End If
                ' The hm columns follow the same first-non-zero rule and the same
                ' handler-then-value order.
                If Val(Adors("hmper") & "") <> 0 Then
                    CboHm.Text = "%"
                    CboHm_KeyDown(CboHm, E1)
                    TxtHMper.Text = Val(Adors("hmper") & "")
                ElseIf Val(Adors("hmpcs") & "") <> 0 Then
                    CboHm.Text = "PCS"
                    CboHm_KeyDown(CboHm, E1)
                    TxtHMpcs.Text = Val(Adors("hmpcs") & "")
                ElseIf Val(Adors("hmfix") & "") <> 0 Then
                    CboHm.Text = "FIX"
                    CboHm_KeyDown(CboHm, E1)
                    TxtHMfix.Text = Val(Adors("hmfix") & "")
                ElseIf Val(Adors("hmgm") & "") <> 0 Then
                    CboHm.Text = "GM"
                    CboHm_KeyDown(CboHm, E1)
                    TxtHMgm.Text = Val(Adors("hmgm") & "")
                Else
                    CboHm.Text = "NONE"
                    CboHm_KeyDown(CboHm, E1)
                End If

                lblRno.Text = Val(Trim(Adors("lotintlineset") & ""))
                Dim PictName As String
                PictName = Trim(Adors("PictPath") & "")
                ' The default picture is shown first. It is replaced only when a picture name is
                ' stored and that file exists in the folder given by TxtPictPath.
                PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                If Trim(PictName) <> "" Then
                    If Dir(Trim(TxtPictPath.Text) & "\" & Trim(PictName), FileAttribute.Normal) <> "" Then
                        PhotoPicture.Load(Trim(TxtPictPath.Text) & "/" & Trim(PictName))
                    Else
                        PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                    End If
                Else
                    PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                End If

                ' These variables keep the loaded row's values. Appending "" before Val turns a
                ' null column into 0.
                EPcS = Val(TxtPcs.Text)
                ETotDiaPcs = Val(Adors("diamondpcs") & "")
                ETotStPcs = Val(Adors("stonepcs") & "")
                EGrsWt = Val(Adors("GrsWeight") & "")
                ENetWt = Val(Adors("NetWeight") & "")
                ERateId = Val(Adors("RateId") & "")
                ERno = Val(Adors("rno") & "")

                ETotStWtCt = Val(Adors("stnwtct") & "")
                ETotDiaWtCt = Val(Adors("diawtct") & "")

                ETotStWtGm = Val(Adors("stnwtgm") & "")
                ETotDiaWtGm = Val(Adors("diawtgm") & "")

                ETotStWtTot = Val(Adors("stnwt") & "")
                ETotDiaWtTot = Val(Adors("diawt") & "")

                ETotStWt = Val(Adors("stonewt") & "")
                ETotStAmt = Val(Adors("stoneamt") & "")
                ETotDiaWt = Val(Adors("diamondwt") & "")
                ETotDiaAmt = Val(Adors("diamondamt") & "")

                ' Stone lines get the same in-stock and not-deleted filter as the tag. Their
                ' product and sub-product names are looked up in MAINDB by the stone codes.
                Adors = SKDATA("Select (select top 1 ProName from " & MAINDB & ".Dbo.Product with (nolock) where procode=T.StoneProcode) StProName,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct with (nolock) where procode=T.StoneProcode and subcode=T.StoneSubCode) StSubProName,* from TagStone T where Tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(idate,'')='' and isnull(OIdate,'')=''  and isnull(de,'')<>'Y' ", TranCon)
                Do While Adors.Read
                    With LstAdd.Items
                        ' The row's first column is a running number, so the first stone read is
                        ' numbered one more than the number of rows already in the list.
                        .Add(.Count + 1)
                        ' Each subitem's Text is set right after it is added, replacing the value
                        ' passed to Add. Name columns hold the name, a backtick and the code, such
                        ' as "Name`12", which is the same form the branch combo is split on.
                        .Item(.Count - 1).SubItems.Add(0).Text = Trim(Adors("StProname") & "") & "`" & Val(Trim(Adors("Stoneprocode") & ""))
                        .Item(.Count - 1).SubItems.Add(1).Text = Trim(Adors("StSubProname") & "") & "`" & Val(Trim(Adors("Stonesubcode") & ""))
                        .Item(.Count - 1).SubItems.Add(2).Text = Val(Adors("Pieces") & "")
                        .Item(.Count - 1).SubItems.Add(3).Text = Format(Val(Adors("GrsWeight") & ""), "0.000")
                        .Item(.Count - 1).SubItems.Add(4).Text = Format(Val(Adors("Rate") & ""), "0.00")
                        .Item(.Count - 1).SubItems.Add(5).Text = Trim(Adors("pcg") & "")
                        .Item(.Count - 1).SubItems.Add(6).Text = Format(Val(Adors("Amount") & ""), "0.00")
                        .Item(.Count - 1).SubItems.Add(7).Text = Val(Adors("StoneProcode") & "")
                        .Item(.Count - 1).SubItems.Add(8).Text = Val(Adors("StoneSubCode") & "")
                        .Item(.Count - 1).SubItems.Add(9).Text = Trim(Adors("DiaStone") & "")
                        .Item(.Count - 1).SubItems.Add(10).Text = Val(Adors("StTagType") & "")
                        .Item(.Count - 1).SubItems.Add(11).Text = Val(Adors("StSizeCode") & "")
                        .Item(.Count - 1).SubItems.Add(12).Text = Val(Adors("DiaStnWt") & "")
                        .Item(.Count - 1).SubItems.Add(13).Text = Val(Adors("DiaStnWtCt") & "")
                        .Item(.Count - 1).SubItems.Add(14).Text = Val(Adors("DiaStnWtGM") & "")
                    End With
                Loop
                ' Calc runs only after all stone rows are in the list. EntMode is set last, so the
                ' form ends in mode 2 whatever the handlers above set.
                Call Calc() : EntMode = 2

            Else
                ' When no editable row exists, the form is set to mode 1 and the key press only
                ' explains why.
                EntMode = 1
                ' A sale is checked before an approval issue. Ordering by date descending makes
                ' the newest sale the one reported.
                Adors = SKDATA("Select * from Taged where Tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(idate,'')<>'' and isnull(de,'')<>'Y' Order by IDate Desc", TranCon)
                If Adors.Read Then
                    MsgBox("This TagNo Already Sold At " & Format(Adors("IDate"), "dd/MMM/yyyy") & " BillNo : " & Val(Adors("RecIssNo") & ""))
                Else
                    ' This check runs only when no sale exists, and it reports the newest approval
                    ' issue with its bill number.
                    Adors = SKDATA("Select * from Taged where Tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(OIdate,'')<>'' and isnull(de,'')<>'Y' Order by OIDate Desc", TranCon)
                    If Adors.Read Then
                        MsgBox("This TagNo Already Approval Issue At " & Format(Adors("OIDate"), "dd/MMM/yyyy") & " BillNo : " & Val(Adors("RecIssNo") & ""))
                    Else
                        MsgBox("No Record Found")
                    End If
                End If
            End If

        End If
    End Sub

End Class
