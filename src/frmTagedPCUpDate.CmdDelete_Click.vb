' Soft-deletes a tagged piece after a password check: it loads the tag's open TagedPC record into
' the form with its stone lines, asks for confirmation, and then flags the tag's rows as deleted
' in four tables. The record is read twice, first to pick its lot through CboLot_KeyDown and then
' to fill the fields, so the values written here land after whatever the lot handler sets. The
' E-prefixed fields keep the record's stored totals, and ERno among them narrows the NonTaged
' updates. The four updates share one transaction on TScon, and a second transaction on Scon is
' committed or rolled back with it.
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Partial Public Class frmTagedPCUpDate
    Inherits System.Windows.Forms.Form

    Private Sub CmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        MsgMessage = "Enter Password"
        MsgTitle = "S.Solsatro"
        ' The password is read through the shared FrmMsgBox dialog, with the input masked only
        ' while it is shown, and the typed value is taken from MsgReturn afterwards.
        FrmMsgBox.TxtInput.PasswordChar = "*"
        FrmMsgBox.TxtInput.Text = ""
        MsgShow = "3"
        FrmMsgBox.ShowDialog()
        FrmMsgBox.TxtInput.PasswordChar = ""
        ' Both sides are upper-cased but only the entry is trimmed, so "abc " matches a stored
        ' "ABC". A match falls through the empty Then branch, and anything else stops before any
        ' record is read.
        If VB.UCase(VB.Trim(MsgReturn)) = VB.UCase(SKPARAMCONTROL("EDITPASSWORD", "PARAMTEXT")) Then
        Else
            MsgBox("Invalid Password")
            Exit Sub
        End If
        ' EntMode is set to 2 before any handler below is called, and it stays 2 even when the
        ' method exits early.
        EntMode = 2
        Dim tagRs As SqlDataReader
        ' Only an open tag matches: no issue date and not flagged deleted. Single quotes in the
        ' tag number are doubled so the literal stays closed.
        tagRs = SKDATA("Select * from TagedPC where Tagid='" & VB.Replace(VB.Trim(TxtTagNo.Text), "'", "''") & "' and isnull(idate,'')='' and isnull(de,'')<>'Y' ", TranCon)
        If tagRs.Read Then
            Dim lotNew As String = VB.Trim(tagRs("lotno") & "")
            CboLot.Text = lotNew
            CmdAdd_Click(CmdAdd, SKClick)
            ' The lot number is written again after CmdAdd_Click, so CboLot_KeyDown runs with this
            ' tag's lot whatever CmdAdd_Click left in the box.
            CboLot.Text = lotNew
            CboLot_KeyDown(CboLot, E1)
        End If
        ' The same query runs again, and every field below is filled from this second reader after
        ' the lot handler has run.
        tagRs = SKDATA("Select * from TagedPC where Tagid='" & VB.Replace(VB.Trim(TxtTagNo.Text), "'", "''") & "' and isnull(idate,'')='' and isnull(de,'')<>'Y' ", TranCon)
        If tagRs.Read Then
            ' RDate is formatted as dd/MMM/yyyy text and then converted back into the picker's
            ' date.
            DtpDate.Value = VB.Format(tagRs.Item("RDate"), "dd/MMM/yyyy")
            If Val(tagRs("Branch") & "") > 0 Then
                ' Each lookup fills the combo with only the row for the stored code, and Items(0)
                ' then selects it. A code of 0 or less leaves the combo as it was.
                CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where Branchcode=" & Val(tagRs("Branch") & ""), MainCon, "")
                CboBranch.Text = CboBranch.Items(0)
            End If
            ' The destination branch falls back to the source branch: StockBranchTo 7 selects
            ' branch 7, while StockBranchTo 0 with Branch 3 selects 3. When both are 0,
            ' CboBranchTo is left unchanged.
            If Val(tagRs("StockBranchTo") & "") > 0 Then
                If Val(tagRs("StockBranchTo") & "") > 0 Then
                    CboBranchTo = FillComboBox(CboBranchTo, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where Branchcode=" & Val(tagRs("StockBranchTo") & ""), MainCon, "")
                    CboBranchTo.Text = CboBranchTo.Items(0)
                End If
            Else
                If Val(tagRs("Branch") & "") > 0 Then
                    CboBranchTo = FillComboBox(CboBranchTo, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where Branchcode=" & Val(tagRs("Branch") & ""), MainCon, "")
                    CboBranchTo.Text = CboBranchTo.Items(0)
                End If
            End If
            If Val(tagRs("Counter") & "") > 0 Then
                CboPCounter = FillComboBox(CboPCounter, "select counter Name,CounterCode Code from PCounter where counterCode=" & Val(tagRs("Counter") & ""), MainCon, "")
                CboPCounter.Text = CboPCounter.Items(0)
            End If
            If Val(tagRs("ProCode") & "") > 0 Then
                ' Inactive products (active = 'N') are left out of this lookup, so Items.Count is
                ' checked before anything is selected.
                CboProName = FillComboBox1(CboProName, "select Proname Name,Procode Code from Product where isnull(active,'')<>'N' and ProCode=" & Val(tagRs("ProCode") & ""), MainCon, "", 1)
                If CboProName.Items.Count > 0 Then CboProName.Text = CboProName.Items(0)
            End If
            If Val(tagRs("Subcode") & "") > 0 Then
                CboSubProName = FillComboBox1(CboSubProName, "select SubProName Name,Subcode Code from SubProduct where isnull(active,'')<>'N' and Subcode=" & Val(tagRs("Subcode") & ""), MainCon, "", 1)
                CboSubProName.Text = CboSubProName.Items(0)
            End If
            If Val(tagRs("TagType") & "") > 0 Then
                CboTagType = FillComboBox1(CboTagType, "select Type Name,TagTypecode Code from TagType where TagTypeCode=" & Val(tagRs("TagType") & ""), MainCon, "", 1)
                CboTagType.Text = CboTagType.Items(0)
            End If
            ' 'O' and 'C', in any case and with spaces trimmed, map to OPEN and CLOSE. Anything
            ' else, including null, shows NONE.
            If VB.UCase(VB.Trim(tagRs("OpenCloseSet") & "")) = "O" Then
                CboSettings.Text = "OPEN"
            ElseIf VB.UCase(VB.Trim(tagRs("OpenCloseSet") & "")) = "C" Then
                CboSettings.Text = "CLOSE"
            Else
                CboSettings.Text = "NONE"
            End If
            ' Only 'Y' shows YES. Null or any other value shows NO.
            If VB.UCase(VB.Trim(tagRs("Certificate") & "")) = "Y" Then
                CboCertificate.Text = "YES"
            Else
                CboCertificate.Text = "NO"
            End If
            If Val(tagRs("SizeCode") & "") > 0 Then
                CboSize = FillComboBoxNormal(CboSize, "select SizeName Name from SizeMaster where sizecode=" & Val(tagRs("sizecode") & ""), MainCon, "")
                If CboSize.Items.Count >= 1 Then CboSize.Text = CboSize.Items(0)
            End If
            TxtRateId.Text = VB.Trim(tagRs("rateid") & "")
            TxtOrdRepNo.Text = VB.Trim(tagRs("OrderRepairNo") & "")
            TxtOrdLine.Text = Val(VB.Trim(tagRs("StoneLine") & ""))
            TxtPcs.Text = VB.Trim(tagRs("pieces") & "")
            TxtSalRate.Text = VB.Trim(tagRs("Rate") & "")
            TxtGrsWt.Text = VB.Trim(tagRs("grsweight") & "")
            TxtNetWt.Text = VB.Trim(tagRs("netweight") & "")
            TxtLessWt.Text = VB.Trim(tagRs("lessweight") & "")
            TxtPictName.Text = VB.Trim(tagRs("Pictpath") & "")
            TxtDealerTagID.Text = VB.Trim(tagRs("DealerTagID") & "")
            TxtRemarks.Text = VB.Trim(tagRs("Remarks") & "")
            ' Only the first non-zero of wasper, waspcs, wasfix and wasgm is loaded, in that
            ' order. For example, wasper 0 and waspcs 2 selects PCS and puts 2 in TxtWasPcs even
            ' if wasfix is also set. The mode handler runs before the amount box is filled. The MC
            ' and HM blocks below use the same order.
            If Val(tagRs("wasper") & "") <> 0 Then
                CboWas.Text = "%"
                Call CboWas_KeyDown(CboWas, E1)
                TxtWasPer.Text = Val(tagRs("wasper") & "")
            ElseIf Val(tagRs("waspcs") & "") <> 0 Then
                CboWas.Text = "PCS"
                Call CboWas_KeyDown(CboWas, E1)
                TxtWasPcs.Text = Val(tagRs("waspcs") & "")
            ElseIf Val(tagRs("wasfix") & "") <> 0 Then
                CboWas.Text = "FIX"
                Call CboWas_KeyDown(CboWas, E1)
                TxtWasFix.Text = Val(tagRs("wasfix") & "")
            ElseIf Val(tagRs("wasgm") & "") <> 0 Then
                CboWas.Text = "GM"
                Call CboWas_KeyDown(CboWas, E1)
                TxtWasgm.Text = Val(tagRs("wasgm") & "")
            Else
                CboWas.Text = "NONE"
                Call CboWas_KeyDown(CboWas, E1)
            End If
            If Val(tagRs("mcper") & "") <> 0 Then
                CboMC.Text = "%"
                Call CboMC_KeyDown(CboMC, E1)
                TxtMCper.Text = Val(tagRs("mcper") & "")
            ElseIf Val(tagRs("mcpcs") & "") <> 0 Then
                CboMC.Text = "PCS"
                Call CboMC_KeyDown(CboMC, E1)
                TxtMCpcs.Text = Val(tagRs("mcpcs") & "")
            ElseIf Val(tagRs("mcfix") & "") <> 0 Then
                CboMC.Text = "FIX"
                Call CboMC_KeyDown(CboMC, E1)
                TxtMCfix.Text = Val(tagRs("mcfix") & "")
            ElseIf Val(tagRs("mcgm") & "") <> 0 Then
                CboMC.Text = "GM"
                Call CboMC_KeyDown(CboMC, E1)
                TxtMCgm.Text = Val(tagRs("mcgm") & "")
            Else
                CboMC.Text = "NONE"
                Call CboMC_KeyDown(CboMC, E1)
            End If
            If Val(tagRs("hmper") & "") <> 0 Then
                CboHm.Text = "%"
                Call CboHm_KeyDown(CboHm, E1)
                TxtHMper.Text = Val(tagRs("hmper") & "")
            ElseIf Val(tagRs("hmpcs") & "") <> 0 Then
                CboHm.Text = "PCS"
                Call CboHm_KeyDown(CboHm, E1)
                TxtHMpcs.Text = Val(tagRs("hmpcs") & "")
            ElseIf Val(tagRs("hmfix") & "") <> 0 Then
                CboHm.Text = "FIX"
                Call CboHm_KeyDown(CboHm, E1)
                TxtHMfix.Text = Val(tagRs("hmfix") & "")
            ElseIf Val(tagRs("hmgm") & "") <> 0 Then
                CboHm.Text = "GM"
                Call CboHm_KeyDown(CboHm, E1)
                TxtHMgm.Text = Val(tagRs("hmgm") & "")
            Else
                CboHm.Text = "NONE"
                Call CboHm_KeyDown(CboHm, E1)
            End If

            ' lblRno holds the lot line set, which the delete statements later match against
            ' Lotintlineset.
            lblRno.Text = Val(VB.Trim(tagRs("lotintlineset") & ""))

            Dim pictPath As String = VB.Trim(tagRs("PictPath") & "")
            ' The placeholder image is loaded first. It is replaced only when a picture name is
            ' stored and Dir finds that file in the folder given by TxtPictPath.
            PhotoPicture.Load(SKCurDir & "\sksun.jpg")
            If VB.Trim(pictPath) <> "" Then
                If VB.Dir(VB.Trim(TxtPictPath.Text) & "\" & VB.Trim(pictPath), vbNormal) <> "" Then
                    PhotoPicture.Load(VB.Trim(TxtPictPath.Text) & "/" & VB.Trim(pictPath))
                Else
                    PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                End If
            Else
                PhotoPicture.Load(SKCurDir & "\sksun.jpg")
            End If
            ' These fields keep the totals as stored on the tag. EPcS takes the pieces from the
            ' text box filled above, and ERno later narrows the NonTaged deletes.
            EPcS = Val(TxtPcs.Text)
            ETotDiaPcs = Val(tagRs("diamondpcs") & "")
            ETotStPcs = Val(tagRs("stonepcs") & "")
            EGrsWt = Val(tagRs("GrsWeight") & "")
            ENetWt = Val(tagRs("NetWeight") & "")
            ERateId = Val(tagRs("RateId") & "")
            ERno = Val(tagRs("rno") & "")

            ETotStWtCt = Val(tagRs("stnwtct") & "")
            ETotDiaWtCt = Val(tagRs("diawtct") & "")

            ETotStWtGm = Val(tagRs("stnwtgm") & "")
            ETotDiaWtGm = Val(tagRs("diawtgm") & "")

            ETotStWtTot = Val(tagRs("stnwt") & "")
            ETotDiaWtTot = Val(tagRs("diawt") & "")

            ETotStWt = Val(tagRs("stonewt") & "")
            ETotStAmt = Val(tagRs("stoneamt") & "")
            ETotDiaWt = Val(tagRs("diamondwt") & "")
            ETotDiaAmt = Val(tagRs("diamondamt") & "")

            Dim StoneRs As SqlDataReader
            ' Stone names come from the main database through MAINDB. A missing product or
            ' subproduct row gives a null name, which shows as empty.
            StoneRs = SKDATA("Select (select top 1 ProName from " & MAINDB & ".Dbo.Product where procode=T.StoneProcode) StProName," & _
                    "(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where procode=T.StoneProcode and subcode=T.StoneSubCode) StSubProName," & _
                    "* from TagStonePC T where Tagid='" & VB.Replace(VB.Trim(TxtTagNo.Text), "'", "''") & "' and isnull(idate,'')=''  and isnull(de,'')<>'Y' ", TranCon)
            Do While StoneRs.Read
                With LstAdd
                    ' Each stone row is appended with a 1-based running number in the first
                    ' column. The product and subproduct cells hold a name and a code joined by a
                    ' backtick, so the name Ruby with code 12 gives Ruby`12, and the raw codes are
                    ' repeated in later columns. Weight is shown with three decimals, and rate and
                    ' amount with two.
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = VB.Trim(StoneRs("StProname") & "") & "`" & Val(VB.Trim(StoneRs("Stoneprocode") & ""))
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = VB.Trim(StoneRs("StSubProname") & "") & "`" & Val(VB.Trim(StoneRs("Stonesubcode") & ""))
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = Val(StoneRs("Pieces") & "")
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = VB.Format(Val(StoneRs("GrsWeight") & ""), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = VB.Format(Val(StoneRs("Rate") & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = VB.Trim(StoneRs("pcg") & "")
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = VB.Format(Val(StoneRs("Amount") & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = Val(StoneRs("StoneProcode") & "")
                    .Items(.Items.Count - 1).SubItems.Add(8).Text = Val(StoneRs("StoneSubCode") & "")
                    .Items(.Items.Count - 1).SubItems.Add(9).Text = VB.Trim(StoneRs("DiaStone") & "")
                    .Items(.Items.Count - 1).SubItems.Add(10).Text = Val(StoneRs("StTagType") & "")
                    .Items(.Items.Count - 1).SubItems.Add(11).Text = Val(StoneRs("StSizeCode") & "")
                    .Items(.Items.Count - 1).SubItems.Add(12).Text = Val(StoneRs("DiaStnWt") & "")
                    .Items(.Items.Count - 1).SubItems.Add(13).Text = Val(StoneRs("DiaStnWtCt") & "")
                    .Items(.Items.Count - 1).SubItems.Add(14).Text = Val(StoneRs("DiaStnWtGM") & "")
                End With
            Loop
            ' Calc runs once, after all stone rows are listed.
            Call Calc()

        Else
            ' This branch also covers a tag that was issued or deleted between the two reads.
            MsgBox("No Record Found")
            Exit Sub
        End If
        Dim i As Integer = 0
        CompanyCode = ""
        ' A user code that is 0 or not numeric stops the delete after the record has already been
        ' shown.
        If Val(lblUserCode.Text) = 0 Then
            MsgBox("Invalid User")
            Exit Sub
        End If

        Skcon = MsgBox("Do You Want Delete Record", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "S.SOLSATRO")
        If Skcon = vbYes Then
            ' From here any runtime error jumps to ErrDel, which tells failure from success by
            ' whether Err.Description is empty.
            On Error GoTo ErrDel
            Dim Yrctrl1 As String = ""
            Dim Scon As New SqlConnection(MainStr)
            Dim TScon As New SqlConnection(TranStr)
            Dim Day1 As Double = 1
            Dim TDRYNY As SqlDataReader
            Dim Cmd03 As SqlCommand
            Dim Tran As SqlTransaction
            Dim TYR As SqlDataReader
            Dim TCmd07 As SqlCommand
            Dim TTRAN1 As SqlTransaction

            Scon.Open()
            TScon.Open()
            Cmd03 = New SqlCommand("Select * from sysobjects", Scon)
            ' The sysobjects reader is closed again at once, before any transaction starts on
            ' Scon.
            TDRYNY = Cmd03.ExecuteReader
            If Not TDRYNY.IsClosed Then TDRYNY.Close()
            TCmd07 = New SqlCommand("select * from Bcontrol", TScon)
            TYR = TCmd07.ExecuteReader
            ' YearControl and RefNo come from the first Bcontrol row. Day1 stays 1 when there is
            ' no row or RefNo is null, and otherwise becomes RefNo + 1, so 41 gives 42.
            If TYR.Read = True Then
                Yrctrl1 = IIf(TYR("YearControl") & "" = "", "", TYR("YearControl"))
                If Not IsDBNull(TYR("RefNo")) Then
                    Day1 = TYR("RefNo") + 1
                End If
            End If
            ' The reader is closed before BeginTransaction is called on TScon.
            If Not TYR.IsClosed Then TYR.Close()
            Tran = Scon.BeginTransaction
            TTRAN1 = TScon.BeginTransaction
            ' i = 1 marks that both transactions exist, so ErrDel rolls back only for an error
            ' raised after this point.
            i = 1
            Cmd03.Transaction = Tran
            TCmd07.Transaction = TTRAN1
            ' @TagId is added once and stays on TCmd07 across all four CommandText changes below.
            TCmd07.Parameters.AddWithValue("@TagId", VB.Trim(TxtTagNo.Text))
            ' The delete is soft. De is set to 'Y' along with the user, the date as dd/MMM/yyyy
            ' and the time as unpadded H:M:S (for example 9:5:7), and Transfered is cleared.
            ' StrBranchDataTransfer11 is spliced in at the start of the SET list. Rows must still
            ' be open and must match the lot from CboLot and the line set from lblRno.
            TCmd07.CommandText = "update TagedPC set " & StrBranchDataTransfer11 & "Transfered='',De='Y',DeStaff=" & Val(lblUserCode.Text) & ",DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where TagId=@TagId and isnull(idate,'')='' and isnull(de,'')<>'Y'  and isnull(LotNo,0)=" & Val(CboLot.Text) & " and isnull(Lotintlineset,0)=" & Val(lblRno.Text)
            TCmd07.ExecuteNonQuery()

            TCmd07.CommandText = "update TagStonePC set " & StrBranchDataTransfer11 & "Transfered='',De='Y',DeStaff=" & Val(lblUserCode.Text) & ",DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where TagId=@TagId and isnull(idate,'')='' and isnull(de,'')<>'Y' and isnull(LotNo,0)=" & Val(CboLot.Text) & " and isnull(Lotintlineset,0)=" & Val(lblRno.Text)
            TCmd07.ExecuteNonQuery()

            ''NonTagedPC
            TCmd07.CommandText = "update NonTagedPC set " & StrBranchDataTransfer11 & "Transfered='',De='Y',DeStaff=" & Val(lblUserCode.Text) & ",DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where TagId=@TagId and isnull(idate,'')='' and isnull(de,'')<>'Y'  and isnull(LotNo,0)=" & Val(CboLot.Text) & " and isnull(Lotintlineset,0)=" & Val(lblRno.Text) & " and Rno=" & Val(ERno)
            ' The NonTaged updates use the same filter and also require Rno to equal the ERno read
            ' from the tag.
            TCmd07.ExecuteNonQuery()

            TCmd07.CommandText = "update NonTagStonePC set " & StrBranchDataTransfer11 & "Transfered='',De='Y',DeStaff=" & Val(lblUserCode.Text) & ",DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where TagId=@TagId and isnull(idate,'')='' and isnull(de,'')<>'Y' and isnull(LotNo,0)=" & Val(CboLot.Text) & " and isnull(Lotintlineset,0)=" & Val(lblRno.Text) & " and Rno=" & Val(ERno)
            TCmd07.ExecuteNonQuery()

' ErrDel is reached both by falling through after the last update and by a jump from an error.
ErrDel:
            If VB.Trim(Err.Description) <> "" Then
                MsgBox(Err.Description)
                ' If the error came before i was set, no transaction exists and only the
                ' connections are closed.
                If i = 1 Then
                    TTRAN1.Rollback()
                    Tran.Rollback()
                End If
                Scon.Close()
                TScon.Close()
                Exit Sub
            Else
                ' The Scon transaction is committed before the TScon one, which holds all four
                ' updates.
                Tran.Commit()
                TTRAN1.Commit()
                On Error GoTo 0
                Scon.Close()
                TScon.Close()
                ' After a successful delete, the form is reset through CmdAdd_Click, and the first
                ' lot in CboLot, if there is one, is loaded through CboLot_KeyDown.
                CmdAdd_Click(CmdAdd, SKClick)
                If CboLot.Items.Count > 0 Then
                    CboLot.Text = CboLot.Items(0)
                End If
                CboLot_KeyDown(CboLot, E1)
            End If
        End If
    End Sub
End Class
