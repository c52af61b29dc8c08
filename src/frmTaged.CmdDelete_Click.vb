' Deletes a tagged item. It first asks for the edit password. It then loads the tag from Taged
' into the form, or, if no live Taged row matches, shows the matching received NonTaged rows in a
' grid and stops. For a loaded tag it fills the fields and stone lines, records the tag's
' quantities in the E* fields and asks for confirmation. It then marks the tag and its related
' rows deleted inside a transaction and subtracts those quantities from the lot's completed
' totals. The load must come first, because the delete statements depend on CboLot, lblRno and the
' E* values it sets.
Imports System.Data.SqlClient

Partial Public Class frmTaged
    Inherits System.Windows.Forms.Form

    Private Sub CmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        ' FrmMsgBox takes its message, title and mode from these shared variables when it is
        ' shown, and hands the typed text back through MsgReturn.
        MsgMessage = "Enter Password"
        MsgTitle = "R.Anand"
        ' Masks the input only for this prompt; the mask is removed right after the dialog closes
        ' so that later prompts show plain text.
        FrmMsgBox.TxtInput.PasswordChar = "*"
        FrmMsgBox.TxtInput.Text = ""
        MsgShow = "3"
        FrmMsgBox.ShowDialog()
        FrmMsgBox.TxtInput.PasswordChar = ""
        ' The check ignores case and surrounding spaces on both sides; the expected text comes
        ' from the EDITPASSWORD parameter's PARAMTEXT. The empty Then branch means a match falls
        ' through and continues.
        If UCase(Trim(MsgReturn)) = UCase(SKPARAMCONTROL("EDITPASSWORD", "PARAMTEXT")) Then
        Else
            MsgBox("Invalid Password")
            Exit Sub
        End If
        ' Set before the lookups, so it is already in place when CmdAdd_Click and CboLot_KeyDown
        ' run below.
        EntMode = 2
        ' Only a live tag matches: not issued (idate empty) and not already deleted (de not 'Y').
        ' Single quotes in the tag number are doubled so the literal stays intact.
        Dim SkTagCon As SqlDataReader = SKDATA("Select * from Taged where Tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(idate,'')='' and isnull(de,'')<>'Y' ", TranCon)
        If SkTagCon.Read Then
            ' The lot number is kept in a local because CmdAdd_Click runs in between; it is
            ' written back afterwards so the lot survives whatever that handler does to the form.
            Dim BCol As String = Trim(SkTagCon!lotno & "")
            CboLot.Text = BCol
            CmdAdd_Click(CmdAdd, SKClick)
            CboLot.Text = BCol
            ' Raises the lot combo's key handler directly with E1 so the lot's details load as if
            ' the user had pressed a key there.
            CboLot_KeyDown(CboLot, E1)
        Else
            ' The branch code is the text after the backtick in CboBranch. For example "MAIN`3":
            ' InStr finds ` at 5, Mid from 6 gives "3", and Val gives 3. With no backtick, InStr
            ' returns 0 and Mid returns the whole text.
            SkTagCon = SKDATA("Select * from NonTaged where RecIss='R' and Tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(Flag,'')='RE' and isnull(Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " ", TranCon)
            If SkTagCon.Read Then
                ' The grid is placed at a fixed position and size over the form so the matching
                ' non-tagged receipts can be picked from it.
                With MsfNonTaged
                    .Visible = True
                    .Top = 32
                    .Left = 11
                    .Width = 993
                    .Height = 490
                    ' Rows are grouped per receipt line, with pieces and gross weight summed, and
                    ' ordered by date, reference, lot and lot line. Product and vendor names are
                    ' looked up in the MAINDB database, and Rno is a constant 0.
                    Dim StrFilter As String = " Select 0 Rno,convert(varchar,RDate,103) PlusDate,TagID,(Select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProName,sum(Pieces) Pieces,sum(GrsWeight) GrsWeight,RateID,(Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.Maker) VendorName,Branch,RDate,SubCode,RefNo,LotNo,LotIntLineSet from NonTaged D where RecIss='R' and Tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(Flag,'')='RE' and isnull(Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "" &
                   " group by TagID,SubCode,RateID,Maker,Branch,RDate,SubCode,RefNo,LotNo,LotIntLineSet Order by RDate,RefNo,LotNo,LotIntLineSet "
                    ' The adapter opens and closes this connection itself during Fill.
                    Dim ObjPCommand As New SqlConnection(TranStr)
                    Dim Objtend As New SqlDataAdapter(StrFilter, ObjPCommand)
                    Dim TenDataSet As New DataSet
                    ' The table name carries Node_ID, and the same name is used when the table is
                    ' read back for binding.
                    Objtend.Fill(TenDataSet, "SKNonTagPRep" & Node_ID)
                    ' Clearing DataSource first forces the grid to rebind to the new table.
                    .DataSource = Nothing
                    .DataSource = TenDataSet.Tables("SKNonTagPRep" & Node_ID)
                    ' Columns are hidden by position, so these indices must change with any change
                    ' to the column order of the query above.
                    .Cols(0).Visible = False
                    .Cols(8).Visible = False
                    .Cols(9).Visible = False
                    .Cols(10).Visible = False
                    .Cols(11).Visible = False
                    .Cols(13).Visible = False
                    .AutoSizeCols()
                    .Focus()
                End With
            Else
                MsgBox("Invalid TagId")
            End If
            ' Both outcomes of the non-tagged path end here; deletion continues only for a tag
            ' found in Taged.
            Exit Sub
        End If
        ' Queries the tag again to get a fresh reader on its row, now that the lot handlers above
        ' have run.
        SkTagCon = SKDATA("Select * from Taged where Tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(idate,'')='' and isnull(de,'')<>'Y' ", TranCon)
        If SkTagCon.Read Then
            ' The date is formatted as text and converted back when assigned to the picker's
            ' Value.
            DtpDate.Value = Format(SkTagCon!RDate, "dd/MMM/yyyy")
            If Val(SkTagCon!Branch & "") > 0 Then
                ' The combo is refilled with just this branch, so Items(0) is the tag's branch.
                CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch with (nolock) where Branchcode=" & Val(SkTagCon!Branch & ""), MainCon, "")
                CboBranch.Text = CboBranch.Items(0)
            End If

            ' The destination branch falls back to the tag's own branch when StockBranchTo is zero
            ' or empty.
            If Val(SkTagCon!StockBranchTo & "") > 0 Then
                If Val(SkTagCon!StockBranchTo & "") > 0 Then
                    CboBranchTo = FillComboBox(CboBranchTo, "select Branch Name,BranchCode Code from Branch with (nolock) where Branchcode=" & Val(SkTagCon!StockBranchTo & ""), MainCon, "")
                    CboBranchTo.Text = CboBranchTo.Items(0)
                End If
            Else
                If Val(SkTagCon!Branch & "") > 0 Then
                    CboBranchTo = FillComboBox(CboBranchTo, "select Branch Name,BranchCode Code from Branch with (nolock) where Branchcode=" & Val(SkTagCon!Branch & ""), MainCon, "")
                    CboBranchTo.Text = CboBranchTo.Items(0)
                End If
            End If


            If Val(SkTagCon!Counter & "") > 0 Then
                CboPCounter = FillComboBox(CboPCounter, "select counter Name,CounterCode Code from PCounter with (nolock) where counterCode=" & Val(SkTagCon!Counter & ""), MainCon, "")
                CboPCounter.Text = CboPCounter.Items(0)
            End If
            If Val(SkTagCon!ProCode & "") > 0 Then
                ' Only active products are loaded, so the list can be empty; Items(0) is read only
                ' when something came back.
                CboProName = FillComboBox1(CboProName, "select Proname Name,Procode Code from Product with (nolock) where isnull(active,'')<>'N' and ProCode=" & Val(SkTagCon!ProCode & ""), MainCon, "", 1)
                If CboProName.Items.Count > 0 Then CboProName.Text = CboProName.Items(0)
            End If
            If Val(SkTagCon!Subcode & "") > 0 Then
                CboSubProName = FillComboBox1(CboSubProName, "select SubProName Name,Subcode Code from SubProduct with (nolock) where isnull(active,'')<>'N' and Subcode=" & Val(SkTagCon!Subcode & ""), MainCon, "", 1)
                If CboSubProName.Items.Count > 0 Then CboSubProName.Text = CboSubProName.Items(0)
            End If
            If Val(SkTagCon!TagType & "") > 0 Then
                CboTagType = FillComboBox1(CboTagType, "select Type Name,TagTypecode Code from Tagtype with (nolock) where TagTypeCode=" & Val(SkTagCon!TagType & ""), MainCon, "", 1)
                CboTagType.Text = CboTagType.Items(0)
            End If

            ' OpenCloseSet maps 'O' to OPEN and 'C' to CLOSE; any other value, including empty,
            ' shows NONE.
            If UCase(Trim(SkTagCon!OpenCloseSet & "")) = "O" Then
                CboSettings.Text = "OPEN"
            ElseIf UCase(Trim(SkTagCon!OpenCloseSet & "")) = "C" Then
                CboSettings.Text = "CLOSE"
            Else
                CboSettings.Text = "NONE"
            End If

            If UCase(Trim(SkTagCon!Certificate & "")) = "Y" Then
                CboCertificate.Text = "YES"
            Else
                CboCertificate.Text = "NO"
            End If

            ' The size combo is left unchanged when no size row matches the code.
            If Val(SkTagCon!SizeCode & "") > 0 Then
                CboSize = FillComboBoxNormal(CboSize, "select SizeName Name from SizeMaster with (nolock) where sizecode=" & Val(SkTagCon!sizecode & ""), MainCon, "")
                If CboSize.Items.Count < 1 Then
                Else
                    CboSize.Text = CboSize.Items(0)
                End If

            End If
            TxtRateId.Text = Trim(SkTagCon!rateid & "")

            ' Stored as OrderRepairNo, with the line number taken from StoneLine.
            TxtOrdRepNo.Text = Trim(SkTagCon!OrderRepairNo & "")  'Order Repair No and Line Added
            TxtOrdLine.Text = Val(Trim(SkTagCon!StoneLine & ""))  'Order Repair No and Line Added

            TxtPcs.Text = Trim(SkTagCon!pieces & "")


            TxtSalRate.Text = Trim(SkTagCon!Rate & "")
            TxtGrsWt.Text = Trim(SkTagCon!grsweight & "")
            TxtNetWt.Text = Trim(SkTagCon!netweight & "")
            TxtLessWt.Text = Trim(SkTagCon!lessweight & "")
            TxtPictName.Text = Trim(SkTagCon!Pictpath & "")
            TxtDealerTagID.Text = Trim(SkTagCon!DealerTagID & "")
            TxtCertificateNo.Text = Trim(SkTagCon!CertificateNo & "")
            TxtStyle.Text = Trim(SkTagCon!StyleNo & "")
            TxtRemarks.Text = Trim(SkTagCon!Remarks & "")
            ' Wastage mode is the first nonzero field in the order %, PCS, FIX, GM. For example,
            ' wasper 0 and waspcs 2 gives PCS with TxtWasPcs = 2. The key handler runs before the
            ' value is written, so its mode setup does not overwrite the value.
            If Val(SkTagCon!wasper & "") <> 0 Then
                CboWas.Text = "%"
                CboWas_KeyDown(CboWas, E1)
                TxtWasPer.Text = Val(SkTagCon!wasper & "")
            Else
                If Val(SkTagCon!waspcs & "") <> 0 Then
                    CboWas.Text = "PCS"
                    CboWas_KeyDown(CboWas, E1)
                    TxtWasPcs.Text = Val(SkTagCon!waspcs & "")
                Else
                    If Val(SkTagCon!wasfix & "") <> 0 Then
                        CboWas.Text = "FIX"
                        CboWas_KeyDown(CboWas, E1)
                        TxtWasFix.Text = Val(SkTagCon!wasfix & "")
                    Else
                        If Val(SkTagCon!wasgm & "") <> 0 Then
                            CboWas.Text = "GM"
                            CboWas_KeyDown(CboWas, E1)
                            TxtWasgm.Text = Val(SkTagCon!wasgm & "")
                        Else
                            CboWas.Text = "NONE"
                            CboWas_KeyDown(CboWas, E1)
                        End If
                    End If
                End If
            End If
            ' Making charge uses the same precedence and handler-then-value order as wastage.
            If Val(SkTagCon!mcper & "") <> 0 Then
                CboMC.Text = "%"
                CboMC_KeyDown(CboMC, E1)
                TxtMCper.Text = Val(SkTagCon!mcper & "")
            Else
                If Val(SkTagCon!mcpcs & "") <> 0 Then
                    CboMC.Text = "PCS"
                    CboMC_KeyDown(CboMC, E1)
                    TxtMCpcs.Text = Val(SkTagCon!mcpcs & "")
                Else
                    If Val(SkTagCon!mcfix & "") <> 0 Then
                        CboMC.Text = "FIX"
                        CboMC_KeyDown(CboMC, E1)
                        TxtMCfix.Text = Val(SkTagCon!mcfix & "")
                    Else
                        If Val(SkTagCon!mcgm & "") <> 0 Then
                            CboMC.Text = "GM"
                            CboMC_KeyDown(CboMC, E1)
                            TxtMCgm.Text = Val(SkTagCon!mcgm & "")
                        Else
                            CboMC.Text = "NONE"
                            CboMC_KeyDown(CboMC, E1)
                        End If
                    End If
                End If
            End If

            ' Hallmark charge follows the same precedence: %, PCS, FIX, GM, else NONE.
            If Val(SkTagCon!hmper & "") <> 0 Then
                CboHm.Text = "%"
                CboHm_KeyDown(CboHm, E1)
                TxtHMper.Text = Val(SkTagCon!hmper & "")
            Else
                If Val(SkTagCon!hmpcs & "") <> 0 Then
                    CboHm.Text = "PCS"
                    CboHm_KeyDown(CboHm, E1)
                    TxtHMpcs.Text = Val(SkTagCon!hmpcs & "")
                Else
                    If Val(SkTagCon!hmfix & "") <> 0 Then
                        CboHm.Text = "FIX"
                        CboHm_KeyDown(CboHm, E1)
                        TxtHMfix.Text = Val(SkTagCon!hmfix & "")
                    Else
                        If Val(SkTagCon!hmgm & "") <> 0 Then
                            CboHm.Text = "GM"
                            CboHm_KeyDown(CboHm, E1)
                            TxtHMgm.Text = Val(SkTagCon!hmgm & "")
                        Else
                            CboHm.Text = "NONE"
                            CboHm_KeyDown(CboHm, E1)
                        End If
                    End If
                End If
            End If
            ' Lotintlineset goes into lblRno, which later selects the lot line in every delete
            ' statement and in the Lot update.
            lblRno.Text = Val(Trim(SkTagCon!Lotintlineset & ""))
            Dim StrImage As String = Trim(SkTagCon!PictPath & "")
            ' The default image loads first and is replaced only when the tag's picture file
            ' exists in the TxtPictPath folder.
            PhotoPicture.Load(SKCurDir & "\sksun.jpg")
            If Trim(StrImage) <> "" Then
                If Dir(Trim(TxtPictPath.Text) & "\" & Trim(StrImage)) <> "" Then
                    PhotoPicture.Load(Trim(TxtPictPath.Text) & "/" & Trim(StrImage))
                Else
                    PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                End If
            Else
                PhotoPicture.Load(SKCurDir & "\sksun.jpg")
            End If
            ' The E* fields record the tag's quantities at load time; the Lot update subtracts
            ' exactly these. Pieces come from the text box, and the other values come from the
            ' row.
            EPcS = Val(TxtPcs.Text)
            ETotDiaPcs = Val(SkTagCon!diamondpcs & "")
            ETotStPcs = Val(SkTagCon!stonepcs & "")
            EGrsWt = Val(SkTagCon!GrsWeight & "")
            ENetWt = Val(SkTagCon!NetWeight & "")
            ERateId = Val(SkTagCon!RateId & "")
            ERno = Val(SkTagCon!rno & "")
            ETotStWtCt = Val(SkTagCon!stnwtct & "")
            ETotDiaWtCt = Val(SkTagCon!diawtct & "")
            ETotStWtGm = Val(SkTagCon!stnwtgm & "")
            ETotDiaWtGm = Val(SkTagCon!diawtgm & "")
            ETotStWtTot = Val(SkTagCon!stnwt & "")
            ETotDiaWtTot = Val(SkTagCon!diawt & "")
            ETotStWt = Val(SkTagCon!stonewt & "")
            ETotStAmt = Val(SkTagCon!stoneamt & "")
            ETotDiaWt = Val(SkTagCon!diamondwt & "")
            ETotDiaAmt = Val(SkTagCon!diamondamt & "")
            ' Loads the tag's live stone lines, with the stone product and sub-product names
            ' looked up in MAINDB.
            SkTagCon = SKDATA("Select (select top 1 ProName from " & MAINDB & ".Dbo.Product with (nolock) where procode=T.StoneProcode) StProName,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct with (nolock) where procode=T.StoneProcode and subcode=T.StoneSubCode) StSubProName,* from TagStone T where Tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(idate,'')=''  and isnull(de,'')<>'Y' ", TranCon)
            While SkTagCon.Read
                With LstAdd
                    ' Rows are numbered 1..n in the order they are read.
                    .Items.Add(.Items.Count + 1)
                    ' Name and code are stored together as "name`code", the same backtick form
                    ' used for the branch text. The argument to SubItems.Add is only the initial
                    ' text and is replaced straight away; the columns follow the order of the
                    ' adds.
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(SkTagCon!StProname & "") + "`" + Val(Trim(SkTagCon!Stoneprocode & "")).ToString
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Trim(SkTagCon!StSubProname & "") + "`" + Val(Trim(SkTagCon!Stonesubcode & "")).ToString
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = Val(SkTagCon!Pieces & "")
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = Format(Val(SkTagCon!GrsWeight & ""), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Format(Val(SkTagCon!Rate & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(SkTagCon!pcg & "")
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = Format(Val(SkTagCon!Amount & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = Val(SkTagCon!StoneProcode & "")
                    .Items(.Items.Count - 1).SubItems.Add(8).Text = Val(SkTagCon!StoneSubCode & "")
                    .Items(.Items.Count - 1).SubItems.Add(9).Text = Trim(SkTagCon!DiaStone & "")
                    .Items(.Items.Count - 1).SubItems.Add(10).Text = Val(SkTagCon!StTagType & "")
                    .Items(.Items.Count - 1).SubItems.Add(11).Text = Val(SkTagCon!StSizeCode & "")
                    .Items(.Items.Count - 1).SubItems.Add(12).Text = Val(SkTagCon!DiaStnWt & "")
                    .Items(.Items.Count - 1).SubItems.Add(13).Text = Val(SkTagCon!DiaStnWtCt & "")
                    .Items(.Items.Count - 1).SubItems.Add(14).Text = Val(SkTagCon!DiaStnWtGM & "")
                End With
            End While
            ' Runs once all stone lines are in LstAdd.
            Call Calc()
        Else
            MsgBox("No Record Found")
            Exit Sub
        End If
        Dim ServerDelete As Integer
        Dim StrServerDeleteSource As String
        Dim StrCon As String
        ServerDelete = 0
        StrServerDeleteSource = ""
        CompanyCode = ""
        ' The user code is written to DeStaff, so a zero or empty code stops the delete.
        If Val(lblUserCode.Text) = 0 Then
            MsgBox("Invalid User")
            Exit Sub
        End If
        SkCon = MsgBox("Do You Want Delete Record", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "R.ANAND")
        If SkCon = vbYes Then
            Dim i As Integer
            i = 0
            ' From here any error jumps to ErrDelete. i stays 0 until both transactions exist, so
            ' a rollback is attempted only when there is something to roll back.
            On Error GoTo ErrDelete
            StrCon = ""
            'Retrive Master Connection Source Information
            Dim MainCon1 As SqlConnection
            Dim TranCon1 As SqlConnection
            Dim ObjMainCommand As SqlCommand
            Dim ObjTranCommand As SqlCommand
            Dim Recovery As SqlDataReader

            MainCon1 = New SqlConnection(MainStr)
            TranCon1 = New SqlConnection(TranStr)
            MainCon1.Open()
            TranCon1.Open()
            ' This reader is closed at once, and none of its rows are used.
            ObjMainCommand = New SqlCommand("Select * from sysobjects", MainCon1)
            Recovery = ObjMainCommand.ExecuteReader
            If Recovery.IsClosed = False Then Recovery.Close()
            ObjTranCommand = New SqlCommand("select * from Bcontrol", TranCon1)
            Recovery = ObjTranCommand.ExecuteReader
            Dim ReRefno1 As Double

            ReRefno1 = 1
            ' Reads the first Bcontrol row. YearControl goes into StrCon, and ReRefno1 becomes
            ' RefNo + 1 (RefNo 41 gives 42); a null RefNo leaves it at 1.
            If Recovery.Read Then
                StrCon = IIf(Recovery!YearControl & "" = "", "", Recovery!YearControl)
                If Recovery!RefNo Is System.DBNull.Value Then Else ReRefno1 = Recovery!RefNo + 1
            End If
            ' The reader must be closed before TranCon1 can start a transaction or run another
            ' command.
            If Recovery.IsClosed = False Then Recovery.Close()

            Dim tTransMainTran1 As SqlTransaction
            Dim tTransTran1 As SqlTransaction

            ' One transaction per connection. Every update below runs through ObjTranCommand, so
            ' they commit or roll back as a unit.
            tTransMainTran1 = MainCon1.BeginTransaction
            tTransTran1 = TranCon1.BeginTransaction
            i = 1


            ObjMainCommand.Transaction = tTransMainTran1
            ObjTranCommand.Transaction = tTransTran1

            ' A soft delete: the row is kept and flagged De='Y' with user, date and time, and
            ' Transfered is cleared. StrBranchDataTransfer11 is pasted in before Transfered, so it
            ' must be empty or end with a comma. DeTime is not zero-padded (9:5:7).
            ObjTranCommand.CommandText = "update Taged set " & StrBranchDataTransfer11 & "Transfered='',De='Y',DeStaff=" & Val(lblUserCode.Text) & ",DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where TagId='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(idate,'')='' and isnull(de,'')<>'Y'  and isnull(LotNo,0)=" & Val(CboLot.Text) & " and isnull(Lotintlineset,0)=" & Val(lblRno.Text)
            ObjTranCommand.ExecuteNonQuery()
            ObjTranCommand.CommandText = "update TagStone set " & StrBranchDataTransfer11 & "Transfered='',De='Y',DeStaff=" & Val(lblUserCode.Text) & ",DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where TagId='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(idate,'')='' and isnull(de,'')<>'Y' and isnull(LotNo,0)=" & Val(CboLot.Text) & " and isnull(Lotintlineset,0)=" & Val(lblRno.Text)
            ObjTranCommand.ExecuteNonQuery()
            ' Non-tagged rows are further limited to the Rno read from the tag, so only that
            ' receipt line is flagged.
            ObjTranCommand.CommandText = "update NonTaged set " & StrBranchDataTransfer11 & "Transfered='',De='Y',DeStaff=" & Val(lblUserCode.Text) & ",DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where TagId='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(idate,'')='' and isnull(de,'')<>'Y'  and isnull(LotNo,0)=" & Val(CboLot.Text) & " and isnull(Lotintlineset,0)=" & Val(lblRno.Text) & " and Rno=" & Val(ERno)
            ObjTranCommand.ExecuteNonQuery()
            ObjTranCommand.CommandText = "update NonTagStone set " & StrBranchDataTransfer11 & "Transfered='',De='Y',DeStaff=" & Val(lblUserCode.Text) & ",DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where TagId='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(idate,'')='' and isnull(de,'')<>'Y' and isnull(LotNo,0)=" & Val(CboLot.Text) & " and isnull(Lotintlineset,0)=" & Val(lblRno.Text) & " and Rno=" & Val(ERno)
            ObjTranCommand.ExecuteNonQuery()
            ' Reverses the tag's share of the lot's completed totals and clears Completed. cAmount
            ' drops by ERateId × EPcS: rate id 250 and 2 pieces gives 500. Stone gross and net
            ' both drop by ETotStWt, and likewise for diamond. isnull treats a missing counter as
            ' 0.
            ObjTranCommand.CommandText = "update Lot set " & StrBranchDataTransfer11 & "Transfered='',Completed='',CPiece=isnull(cpiece,0)-" & Val(EPcS) & ",DiaCPiece=isnull(diaCpiece,0)-" & Val(ETotDiaPcs) & ",stnCPiece=isnull(stnCpiece,0)-" & Val(ETotStPcs) & ",cgrsweight=isnull(cgrsweight,0)-" & Val(EGrsWt) & ",cnetweight=isnull(cnetweight,0)-" & Val(ENetWt) & ",cAmount=isnull(cAmount,0)-" & Val(Val(ERateId) * Val(EPcS)) & ",CStnWtCt=isnull(CStnWtCt,0)-" & Val(ETotStWtCt) & ",CDiaWtCt=isnull(CDiaWtCt,0)-" & Val(ETotDiaWtCt) & ",CStnWtGm=isnull(CStnWtGm,0)-" & Val(ETotStWtGm) & ",CDiaWtGm=isnull(CDiaWtGm,0)-" & Val(ETotDiaWtGm) & ",CStnWt=isnull(CStnWt,0)-" & Val(ETotStWtTot) & ",CDiaWt=isnull(CDiaWt,0)-" & Val(ETotDiaWtTot) & ",stncgrsweight=isnull(stncgrsweight,0)-" & Val(ETotStWt) & ",stncnetweight=isnull(stncnetweight,0)-" & Val(ETotStWt) & ",stncamount=isnull(stncamount,0)-" & Val(ETotStAmt) & ",diacgrsweight=isnull(diacgrsweight,0)-" & Val(ETotDiaWt) & ",diacnetweight=isnull(diacnetweight,0)-" & Val(ETotDiaWt) & ",diacamount=isnull(diacamount,0)-" & Val(ETotDiaAmt) & " where LotNo=" & Val(CboLot.Text) & " and IntLineSet=" & Val(lblRno.Text)
            ObjTranCommand.ExecuteNonQuery()
            ' Orders not yet delivered that point at this tag are unlinked by clearing their
            ' TagID.
            ObjTranCommand.CommandText = "update JewelOrder set " & StrBranchDataTransfer11 & "Transfered='',TagID='' where TagId='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(DeliveryDate,'')='' and isnull(de,'')<>'Y' "
            ObjTranCommand.ExecuteNonQuery()
' Both the normal flow and an error jump arrive here; an empty Err.Description means no error
' occurred. On error the connections are closed either way, and a rollback happens only once the
' transactions exist.
ErrDelete:  If Trim(Err.Description) <> "" Then
                MsgBox(Err.Description)
                If i = 1 Then
                    tTransTran1.Rollback()
                    tTransMainTran1.Rollback()
                End If
                MainCon1.Close()
                TranCon1.Close()
                Exit Sub
            End If
            ' Reached only when every update succeeded.
            tTransMainTran1.Commit()
            tTransTran1.Commit()
            ' Restores default error handling before the form is reset.
            On Error GoTo 0
            MainCon1.Close()
            TranCon1.Close()
            ' Resets the form, then selects and loads the first lot, if any.
            CmdAdd_Click(CmdAdd, SKClick)
            If CboLot.Items.Count > 0 Then CboLot.Text = CboLot.Items(0)
            CboLot_KeyDown(CboLot, E1)
        End If
    End Sub

End Class
