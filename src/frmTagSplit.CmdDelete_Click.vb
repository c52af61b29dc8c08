' Soft-deletes one unissued tag after a password check and a Yes/No confirmation. The tag row is
' read from Taged into the form, including its wastage, making-charge and hallmark modes, its
' picture and its TagStone lines, and its totals are kept in E-prefixed fields. The same Delete
' click then marks the tag, its stones and any matching NonTaged rows as deleted and subtracts
' those totals from the Lot row. All writes run under two transactions, one per connection, which
' commit together or roll back together through the DelErr label. The lot view is then reloaded.
Imports System.Data.SqlClient
Partial Public Class frmTagSplit
    Inherits System.Windows.Forms.Form

    Private Sub CmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDelete.Click

        MsgMessage = "Enter Password"
        MsgTitle = "J.Smith"
        FrmMsgBox.TxtInput.PasswordChar = "*"
        FrmMsgBox.TxtInput.Text = ""
        MsgShow = "3"
        FrmMsgBox.ShowDialog()
        FrmMsgBox.TxtInput.PasswordChar = ""
        ' MsgReturn holds what was typed in FrmMsgBox once the dialog closes. The password mask is
        ' cleared before the check so later prompts show plain text. The comparison trims and
        ' upper-cases both sides, so " abc" matches a stored "ABC".
        If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("EDITPASSWORD", "PARAMTEXT")) Then
            MsgBox("Invalid Password")
            Exit Sub
        End If
        EntMode = 2
        Dim DrTempCashCode As SqlDataReader
        ' Finds the tag only while its idate is null or empty and de is not 'Y', so issued or
        ' already deleted tags are never loaded. Doubling quotes keeps a tag number such as O'1 in
        ' the literal as O''1.
        DrTempCashCode = SKDATA("Select * from Taged where Tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(idate,'')='' and isnull(de,'')<>'Y' ", TranCon)
        If DrTempCashCode.Read Then
            Dim LOTNO As String
            LOTNO = Trim(DrTempCashCode.Item("lotno") & "")
            CboLot.Text = LOTNO
            ' CmdAdd_Click runs between two assignments of the lot, so CboLot_KeyDown always sees
            ' the tag's own lot number, whatever the add handler leaves in the combo.
            CmdAdd_Click(CmdAdd, SKClick)
            CboLot.Text = LOTNO
            CboLot_KeyDown(CboLot, E1)
        End If
        ' Issues the same query again to get a fresh reader on the tag row for filling the rest of
        ' the form. When no row comes back, the Else branch below ends the method before anything
        ' is written.
        DrTempCashCode = SKDATA("Select * from Taged where Tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(idate,'')='' and isnull(de,'')<>'Y' ", TranCon)
        If DrTempCashCode.Read Then
            DtpDate.Value = Format(DrTempCashCode.Item("RDate"), "dd/MMM/yyyy")
            If Val(DrTempCashCode.Item("Branch") & "") > 0 Then
                ' The combo is refilled with only the tag's branch, so item 0 is that branch. The
                ' same pattern follows for counter, product, sub-product and tag type, each only
                ' when its stored code is above zero.
                CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where Branchcode=" & Val(DrTempCashCode.Item("Branch") & ""), MainCon, "")
                CboBranch.Text = CboBranch.Items(0)
            End If
            If Val(DrTempCashCode.Item("Counter") & "") > 0 Then
                CboPCounter = FillComboBox(CboPCounter, "select counter Name,CounterCode Code from PCounter where counterCode=" & Val(DrTempCashCode.Item("Counter") & ""), MainCon, "")
                CboPCounter.Text = CboPCounter.Items(0)
            End If
            If Val(DrTempCashCode.Item("ProCode") & "") > 0 Then
                CboProName = FillComboBox1(CboProName, "select Proname Name,Procode Code from Product where ProCode=" & Val(DrTempCashCode.Item("ProCode") & ""), MainCon, "", 1)
                CboProName.Text = CboProName.Items(0)
            End If
            If Val(DrTempCashCode.Item("Subcode") & "") > 0 Then
                CboSubProName = FillComboBox1(CboSubProName, "select SubProName Name,Subcode Code from SubProduct where Subcode=" & Val(DrTempCashCode.Item("Subcode") & ""), MainCon, "", 1)
                CboSubProName.Text = CboSubProName.Items(0)
            End If
            If Val(DrTempCashCode.Item("TagType") & "") > 0 Then
                CboTagType = FillComboBox1(CboTagType, "select Type Name,TagTypecode Code from TagType where TagTypeCode=" & Val(DrTempCashCode.Item("TagType") & ""), MainCon, "", 1)
                CboTagType.Text = CboTagType.Items(0)
            End If
            ' Maps the stored flag case-insensitively: O gives OPEN, C gives CLOSE, and anything
            ' else, including null, gives NONE.
            If UCase(Trim(DrTempCashCode.Item("OpenCloseSet") & "")) = "O" Then
                CboSettings.Text = "OPEN"
            ElseIf UCase(Trim(DrTempCashCode.Item("OpenCloseSet") & "")) = "C" Then
                CboSettings.Text = "CLOSE"
            Else
                CboSettings.Text = "NONE"
            End If
            If UCase(Trim(DrTempCashCode.Item("Certificate") & "")) = "Y" Then
                CboCertificate.Text = "YES"
            Else
                CboCertificate.Text = "NO"
            End If
            If Val(DrTempCashCode.Item("SizeCode") & "") > 0 Then
                ' Unlike the combos above, the size combo is filled without a code column, and its
                ' item 0 is selected only when the query returned a row.
                CboSize = FillComboBoxNormal(CboSize, "select SizeName Name from SizeMaster where sizecode=" & Val(DrTempCashCode.Item("sizecode") & ""), MainCon, "")
                If CboSize.Items.Count >= 1 Then
                    CboSize.Text = CboSize.Items(0)
                End If
            End If
            TxtRateId.Text = Trim(DrTempCashCode.Item("rateid") & "")
            TxtOrdRepNo.Text = Trim(DrTempCashCode.Item("OrderRepairNo") & "")
            ' Val turns a blank StoneLine into 0, so the line box shows 0 rather than empty.
            TxtOrdLine.Text = Val(Trim(DrTempCashCode.Item("StoneLine") & ""))
            TxtPcs.Text = Trim(DrTempCashCode.Item("pieces") & "")
            TxtSalRate.Text = Trim(DrTempCashCode.Item("Rate") & "")
            TxtGrsWt.Text = Trim(DrTempCashCode.Item("grsweight") & "")
            TxtNetWt.Text = Trim(DrTempCashCode.Item("netweight") & "")
            TxtLessWt.Text = Trim(DrTempCashCode.Item("lessweight") & "")
            TxtPictName.Text = Trim(DrTempCashCode.Item("Pictpath") & "")
            TxtDealerTagID.Text = Trim(DrTempCashCode.Item("DealerTagID") & "")
            TxtRemarks.Text = Trim(DrTempCashCode.Item("Remarks") & "")
            ' The first non-zero column wins, in the order per cent, pieces, fixed, gram. For
            ' example, wasper 0 and waspcs 2 selects PCS and writes 2. Each KeyDown handler runs
            ' before its value is written, so the value lands after whatever the handler changes.
            ' The MC and HM blocks below follow the same order.
            If Val(DrTempCashCode.Item("wasper") & "") <> 0 Then
                CboWas.Text = "%"
                CboWas_KeyDown(CboWas, E1)
                TxtWasPer.Text = Val(DrTempCashCode.Item("wasper") & "")
            ElseIf Val(DrTempCashCode.Item("waspcs") & "") <> 0 Then
                CboWas.Text = "PCS"
                CboWas_KeyDown(CboWas, E1)
                TxtWasPcs.Text = Val(DrTempCashCode.Item("waspcs") & "")
            ElseIf Val(DrTempCashCode.Item("wasfix") & "") <> 0 Then
                CboWas.Text = "FIX"
                CboWas_KeyDown(CboWas, E1)
                TxtWasFix.Text = Val(DrTempCashCode.Item("wasfix") & "")
            ElseIf Val(DrTempCashCode.Item("wasgm") & "") <> 0 Then
                CboWas.Text = "GM"
                CboWas_KeyDown(CboWas, E1)
                TxtWasgm.Text = Val(DrTempCashCode.Item("wasgm") & "")
            Else
                CboWas.Text = "NONE"
                CboWas_KeyDown(CboWas, E1)
            End If

            If Val(DrTempCashCode.Item("mcper") & "") <> 0 Then
                CboMC.Text = "%"
                CboMC_KeyDown(CboMC, E1)
                TxtMCper.Text = Val(DrTempCashCode.Item("mcper") & "")
            ElseIf Val(DrTempCashCode.Item("mcpcs") & "") <> 0 Then
                CboMC.Text = "PCS"
                CboMC_KeyDown(CboMC, E1)
                TxtMCpcs.Text = Val(DrTempCashCode.Item("mcpcs") & "")
            ElseIf Val(DrTempCashCode.Item("mcfix") & "") <> 0 Then
                CboMC.Text = "FIX"
                CboMC_KeyDown(CboMC, E1)
                TxtMCfix.Text = Val(DrTempCashCode.Item("mcfix") & "")
            ElseIf Val(DrTempCashCode.Item("mcgm") & "") <> 0 Then
                CboMC.Text = "GM"
                CboMC_KeyDown(CboMC, E1)
                TxtMCgm.Text = Val(DrTempCashCode.Item("mcgm") & "")
            Else
                CboMC.Text = "NONE"
                CboMC_KeyDown(CboMC, E1)
            End If

            If Val(DrTempCashCode.Item("hmper") & "") <> 0 Then
                CboHm.Text = "%"
                CboHm_KeyDown(CboHm, E1)
                TxtHMper.Text = Val(DrTempCashCode.Item("hmper") & "")
            ElseIf Val(DrTempCashCode.Item("hmpcs") & "") <> 0 Then
                CboHm.Text = "PCS"
                CboHm_KeyDown(CboHm, E1)
                TxtHMpcs.Text = Val(DrTempCashCode.Item("hmpcs") & "")
            ElseIf Val(DrTempCashCode.Item("hmfix") & "") <> 0 Then
                CboHm.Text = "FIX"
                CboHm_KeyDown(CboHm, E1)
                TxtHMfix.Text = Val(DrTempCashCode.Item("hmfix") & "")
            ElseIf Val(DrTempCashCode.Item("hmgm") & "") <> 0 Then
                CboHm.Text = "GM"
                CboHm_KeyDown(CboHm, E1)
                TxtHMgm.Text = Val(DrTempCashCode.Item("hmgm") & "")
            Else
                CboHm.Text = "NONE"
                CboHm_KeyDown(CboHm, E1)
            End If
            ' lblRno keeps the lot line of the tag. Together with CboLot it restricts every delete
            ' update to that one lot line.
            lblRno.Text = Val(Trim(DrTempCashCode.Item("lotintlineset") & ""))
            Dim PictName As String
            PictName = Trim(DrTempCashCode.Item("PictPath") & "")
            ' The default image is loaded first and replaced only when the stored file exists. The
            ' existence check joins the path with a backslash, while the load joins it with a
            ' forward slash.
            PhotoPicture.Load(SKCurDir & "\sksun.jpg")
            If Trim(PictName) <> "" Then
                If Dir(Trim(TxtPictPath.Text) & "\" & Trim(PictName)) <> "" Then
                    PhotoPicture.Load(Trim(TxtPictPath.Text) & "/" & Trim(PictName))
                Else
                    PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                End If
            Else
                PhotoPicture.Load(SKCurDir & "\sksun.jpg")
            End If

            ' These values are captured from the tag row before anything changes. The Lot update
            ' subtracts them, so they must come from the same row that is being deleted.
            EPcS = Val(TxtPcs.Text)
            ETotDiaPcs = Val(DrTempCashCode.Item("diamondpcs") & "")
            ETotStPcs = Val(DrTempCashCode.Item("stonepcs") & "")
            EGrsWt = Val(DrTempCashCode.Item("GrsWeight") & "")
            ENetWt = Val(DrTempCashCode.Item("NetWeight") & "")
            ERateId = Val(DrTempCashCode.Item("RateId") & "")
            ERno = Val(DrTempCashCode.Item("rno") & "")
            ETotStWtCt = Val(DrTempCashCode.Item("stnwtct") & "")
            ETotDiaWtCt = Val(DrTempCashCode.Item("diawtct") & "")
            ETotStWtGm = Val(DrTempCashCode.Item("stnwtgm") & "")
            ETotDiaWtGm = Val(DrTempCashCode.Item("diawtgm") & "")
            ETotStWtTot = Val(DrTempCashCode.Item("stnwt") & "")
            ETotDiaWtTot = Val(DrTempCashCode.Item("diawt") & "")
            ETotStWt = Val(DrTempCashCode.Item("stonewt") & "")
            ETotStAmt = Val(DrTempCashCode.Item("stoneamt") & "")
            ETotDiaWt = Val(DrTempCashCode.Item("diamondwt") & "")
            ETotDiaAmt = Val(DrTempCashCode.Item("diamondamt") & "")

            ' Correlated subqueries take the stone product and sub-product names from the MAINDB
            ' product tables, top 1 each. This gives each TagStone line a display name next to its
            ' codes.
            DrTempCashCode = SKDATA("Select (select top 1 ProName from " & MAINDB & ".Dbo.Product where procode=T.StoneProcode) StProName,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where procode=T.StoneProcode and subcode=T.StoneSubCode) StSubProName,* from TagStone T where Tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(idate,'')=''  and isnull(de,'')<>'Y' ", TranCon)
            Do While DrTempCashCode.Read
                With LstAdd
                    ' Rows are numbered from the current count, so they read 1, 2, 3 and so on
                    ' after whatever LstAdd already held.
                    .Items.Add(.Items.Count + 1)
                    ' The number passed to SubItems.Add is only initial text and is overwritten at
                    ' once. Name and code are joined with a backquote, so name Ruby with code 12
                    ' shows as Ruby`12.
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(DrTempCashCode.Item("StProname") & "") & "`" & Val(Trim(DrTempCashCode.Item("Stoneprocode") & ""))
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Trim(DrTempCashCode.Item("StSubProname") & "") & "`" & Val(Trim(DrTempCashCode.Item("Stonesubcode") & ""))
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = Val(DrTempCashCode.Item("Pieces") & "")
                    ' Weight is shown with three decimals; rate and amount with two.
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = Format(Val(DrTempCashCode.Item("GrsWeight") & ""), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Format(Val(DrTempCashCode.Item("Rate") & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(DrTempCashCode.Item("pcg") & "")
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = Format(Val(DrTempCashCode.Item("Amount") & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = Val(DrTempCashCode.Item("StoneProcode") & "")
                    .Items(.Items.Count - 1).SubItems.Add(8).Text = Val(DrTempCashCode.Item("StoneSubCode") & "")
                    .Items(.Items.Count - 1).SubItems.Add(9).Text = Trim(DrTempCashCode.Item("DiaStone") & "")
                    .Items(.Items.Count - 1).SubItems.Add(10).Text = Val(DrTempCashCode.Item("StTagType") & "")
                    .Items(.Items.Count - 1).SubItems.Add(11).Text = Val(DrTempCashCode.Item("StSizeCode") & "")
                    .Items(.Items.Count - 1).SubItems.Add(12).Text = Val(DrTempCashCode.Item("DiaStnWt") & "")
                    .Items(.Items.Count - 1).SubItems.Add(13).Text = Val(DrTempCashCode.Item("DiaStnWtCt") & "")
                    .Items(.Items.Count - 1).SubItems.Add(14).Text = Val(DrTempCashCode.Item("DiaStnWtGM") & "")
                End With
            Loop
            ' Calc runs only after every stone line has been added, so it sees the full list.
            Calc()
        Else
            MsgBox("No Record Found")
            Exit Sub
        End If
        ' Errlock and lockbugstring are not read later in this method.
        Dim Errlock As Integer = 0
        Dim lockbugstring As String = ""
        CompanyCode = ""
        ' Val of an empty or non-numeric user code is 0, so no delete runs without a logged-in
        ' user.
        If Val(lblUserCode.Text) = 0 Then
            MsgBox("Invalid User")
            Exit Sub
        End If
        SkCon = MsgBox("Do You Want Delete Record", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "J.SMITH")
        ' 6 is the Yes result of MsgBox, so only Yes continues to the delete.
        If SkCon = 6 Then
            Dim LockInt As Integer
            Dim PersonName As String
            LockInt = 0
            ' From here on, any runtime error jumps to DelErr. The normal path also falls through
            ' to that label, and the empty Err.Description then tells success apart from failure.
            On Error GoTo DelErr
            PersonName = ""
            Dim UpCon As New SqlConnection(MainStr)
            ' Taged and related tables are updated on the TranStr connection, and Lot and
            ' JewelOrder on the same command. Each connection gets its own transaction so both can
            ' be undone on error.
            Dim InCon As New SqlConnection(TranStr)
            UpCon.Open()
            InCon.Open()
            Dim TmpCommand As SqlCommand
            Dim TmpCommand1 As SqlCommand
            TmpCommand = New SqlCommand("Select * from sysobjects", UpCon)
            Dim TmpRs As SqlDataReader
            TmpRs = TmpCommand.ExecuteReader
            If TmpRs.IsClosed = False Then TmpRs.Close()
            TmpCommand1 = New SqlCommand("select * from Bcontrol", InCon)
            Dim TmpRs1 As SqlDataReader
            ' RefQty starts at 1. When Bcontrol has a non-null RefNo it becomes RefNo + 1, so a
            ' RefNo of 41 gives 42.
            Dim RefQty As Double = 1
            TmpRs1 = TmpCommand1.ExecuteReader
            If TmpRs1.Read Then
                PersonName = IIf(TmpRs1.Item("YearControl") & "" = "", "", TmpRs1.Item("YearControl"))
                If TmpRs1.Item("RefNo") IsNot DBNull.Value Then RefQty = TmpRs1.Item("RefNo") + 1
            End If
            ' The reader must be closed before the transaction starts and the same connection runs
            ' further commands.
            If TmpRs1.IsClosed = False Then TmpRs1.Close()
            Dim UpTran As SqlTransaction = UpCon.BeginTransaction
            Dim InTran As SqlTransaction = InCon.BeginTransaction
            ' LockInt marks that both transactions exist. An error before this point, such as a
            ' failed Open, skips the rollback and only closes the connections.
            LockInt = 1
            TmpCommand.Transaction = UpTran
            TmpCommand1.Transaction = InTran
            ' The @TagId parameter is added once and reused by every later CommandText assigned to
            ' TmpCommand1.
            TmpCommand1.Parameters.AddWithValue("@TagId", Trim(TxtTagNo.Text))
            ' Rows are marked with De='Y' and never removed. StrBranchDataTransfer11 is placed
            ' ahead of Transfered=, so it must be empty or end with a comma. The time is built
            ' without zero padding, so 9:05:07 is stored as 9:5:7.
            TmpCommand1.CommandText = "update Taged set " & StrBranchDataTransfer11 & "Transfered='',De='Y',DeStaff=" & Val(lblUserCode.Text) & ",DeDated='" & Now.Date.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where TagId=@TagId and isnull(idate,'')='' and isnull(de,'')<>'Y'  and isnull(LotNo,0)=" & Val(CboLot.Text) & " and isnull(Lotintlineset,0)=" & Val(lblRno.Text) & ""
            TmpCommand1.ExecuteNonQuery()


            TmpCommand1.CommandText = "update TagStone set " & StrBranchDataTransfer11 & "Transfered='',De='Y',DeStaff=" & Val(lblUserCode.Text) & ",DeDated='" & Now.Date.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where TagId=@TagId and isnull(idate,'')='' and isnull(de,'')<>'Y' and isnull(LotNo,0)=" & Val(CboLot.Text) & " and isnull(Lotintlineset,0)=" & Val(lblRno.Text) & ""
            TmpCommand1.ExecuteNonQuery()

            ' NonTaged and NonTagStone rows are also limited by Rno, taken from the deleted tag's
            ' rno column.
            TmpCommand1.CommandText = "update NonTaged set " & StrBranchDataTransfer11 & "Transfered='',De='Y',DeStaff=" & Val(lblUserCode.Text) & ",DeDated='" & Now.Date.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where TagId=@TagId and isnull(idate,'')='' and isnull(de,'')<>'Y'  and isnull(LotNo,0)=" & Val(CboLot.Text) & " and isnull(Lotintlineset,0)=" & Val(lblRno.Text) & " and Rno=" & Val(ERno) & ""
            TmpCommand1.ExecuteNonQuery()

            TmpCommand1.CommandText = "update NonTagStone set " & StrBranchDataTransfer11 & "Transfered='',De='Y',DeStaff=" & Val(lblUserCode.Text) & ",DeDated='" & Now.Date.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where TagId=@TagId and isnull(idate,'')='' and isnull(de,'')<>'Y' and isnull(LotNo,0)=" & Val(CboLot.Text) & " and isnull(Lotintlineset,0)=" & Val(lblRno.Text) & " and Rno=" & Val(ERno) & ""
            TmpCommand1.ExecuteNonQuery()

            ' Reverses the tag's share of the lot's completed totals and clears Completed. The
            ' amount removed is ERateId × EPcS, so a rate id of 250 with 2 pieces takes 500 off
            ' cAmount. Stone and diamond weights are each taken from both the gross and the net
            ' columns.
            TmpCommand1.CommandText = "update Lot set " & StrBranchDataTransfer11 & "Transfered='',Completed='',CPiece=isnull(cpiece,0)-" & Val(EPcS) & ",DiaCPiece=isnull(diaCpiece,0)-" & Val(ETotDiaPcs) & ",stnCPiece=isnull(stnCpiece,0)-" & Val(ETotStPcs) & ",cgrsweight=isnull(cgrsweight,0)-" & Val(EGrsWt) & ",cnetweight=isnull(cnetweight,0)-" & Val(ENetWt) & ",cAmount=isnull(cAmount,0)-" & Val(Val(ERateId) * Val(EPcS)) & ",CStnWtCt=isnull(CStnWtCt,0)-" & Val(ETotStWtCt) & ",CDiaWtCt=isnull(CDiaWtCt,0)-" & Val(ETotDiaWtCt) & ",CStnWtGm=isnull(CStnWtGm,0)-" & Val(ETotStWtGm) & ",CDiaWtGm=isnull(CDiaWtGm,0)-" & Val(ETotDiaWtGm) & ",CStnWt=isnull(CStnWt,0)-" & Val(ETotStWtTot) & ",CDiaWt=isnull(CDiaWt,0)-" & Val(ETotDiaWtTot) & ",stncgrsweight=isnull(stncgrsweight,0)-" & Val(ETotStWt) & ",stncnetweight=isnull(stncnetweight,0)-" & Val(ETotStWt) & ",stncamount=isnull(stncamount,0)-" & Val(ETotStAmt) & ",diacgrsweight=isnull(diacgrsweight,0)-" & Val(ETotDiaWt) & ",diacnetweight=isnull(diacnetweight,0)-" & Val(ETotDiaWt) & ",diacamount=isnull(diacamount,0)-" & Val(ETotDiaAmt) & " where LotNo=" & Val(CboLot.Text) & " and IntLineSet=" & Val(lblRno.Text) & ""
            TmpCommand1.ExecuteNonQuery()

            ' Undelivered orders that point at this tag lose their TagID, so they can be linked to
            ' another tag.
            TmpCommand1.CommandText = "update JewelOrder set " & StrBranchDataTransfer11 & "Transfered='',TagID='' where TagId=@TagId and isnull(DeliveryDate,'')='' and isnull(de,'')<>'Y' "
            TmpCommand1.ExecuteNonQuery()

DelErr:
            ' An error rolls back both transactions, the TranStr one first. Success commits the
            ' main connection first, then the transaction connection.
            If Trim(Err.Description) <> "" Then
                MsgBox(Err.Description)
                If LockInt = 1 Then
                    InTran.Rollback()
                    UpTran.Rollback()
                End If
                UpCon.Close()
                InCon.Close()
            Else
                UpTran.Commit()
                InTran.Commit()
                On Error GoTo 0
                UpCon.Close()
                InCon.Close()
                ' After a successful commit, the form is reset, the first lot is selected and its
                ' KeyDown reload runs. The deleted tag then drops out of the displayed lot.
                CmdAdd_Click(CmdAdd, SKClick)
                If CboLot.Items.Count > 0 Then
                    CboLot.Text = CboLot.Items(0)
                End If
                CboLot_KeyDown(CboLot, E1)
            End If
        End If
    End Sub
End Class
