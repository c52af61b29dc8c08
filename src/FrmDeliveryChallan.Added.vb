' Sets up the delivery challan screen, works out each item's figures as its fields are confirmed
' with Enter, and saves the listed items in one transaction. Load fills the header choices, builds
' StrEstimate and starts a fresh entry through CmdAdd. The KeyDown handlers move focus from field
' to field. Each one computes its figure from the text of earlier fields through Val, so the
' results depend on those fields being filled in order first. SAVE reads each LstAdd row by fixed
' sub-item positions, numbers the challan under a Bcontrol update, inserts the rows, marks issued
' tags, and then commits or rolls back everything together.
Imports System.Data.SqlClient
' The delivery challan's start, clear, product list and save, and the handlers of its entry
' fields, as CmdAdd_Click, TxtRemarks_KeyDown (the row layout of LstAdd), CmbProduct_KeyDown
' (Escape ends the entry and saves), the party-wise challan ledger (cmdReport_Click) and the
' thermal prints read them, the way the screen's own handlers of the other
' fields do it. The save writes DeliveryChallan (flag 'D'), which the ledger reads back.
Partial Public Class FrmDeliveryChallan
    Inherits System.Windows.Forms.Form

    Private Sub FrmDeliveryChallan_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' KeyPreview lets the form get key events before the focused control does.
        ' VFrmDeliveryChallan stays True until FormClosed, and minimizing through CmdExit does not
        ' clear it.
        Me.KeyPreview = True
        VFrmDeliveryChallan = True
        ' Only this node's cash counters are listed. A null Active counts as active, because
        ' isnull turns it into '' and only 'N' is left out.
        CboCashCounter = SKFillCombo(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id=@Node_ID", MainCon, "", "@Node_ID", Trim(Node_ID))
        CboBranch = SKFillCombo(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode in(select BranchCode from .dbo.Branch with (nolock) where compcode=@CompCode) order by BranchCode", MainCon, "", "@CompCode", Trim(compcode))
        ' The first branch, in code order, becomes the default. If there are no branches the text
        ' stays as it was, and SAVE then reads the branch code as 0.
        If CboBranch.Items.Count > 0 Then CboBranch.Text = CboBranch.Items(0)
        ' The party categories the challan ledger reads, the document's direction, its tax kinds,
        ' and the transaction types whose ledger codes TxtRemarks_KeyDown reads from Category.
        FillList(CboCategory, "DEALER", "SMITH", "CUSTOMERS")
        FillList(CboRecIss, "ISSUE", "RECEIPT")
        FillList(CboTaxType, "LOCAL GST", "OTHERSTATE", "EXEMPTED")
        FillList(CboMetalType, "ORNAMENTS", "METAL")
        ' Each entry has the form "text`code". The screen reads the part after the backtick as the
        ' code.
        FillList(CboTrantype, "PURCHASE`PU", "PURCHASE RETURN`PR", "SALES RETURN`SA")
        ' The date is formatted to a string and converted back to a Date, which drops the time, so
        ' both range ends start at midnight.
        DtpFrDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        DtpToDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        ' The database (and server) of the stock that the tag number's lookups read.
        StrEstimate = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
        If Trim(StrEstimate) <> "" Then
            StrEstimate = StrEstimate & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) + ".Dbo."
        Else
            StrEstimate = TRANDB + ".Dbo."
        End If
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            ' A non-blank ESTIMATESERVER adds "[server]." in front, so the tag lookups use a
            ' four-part name on that server.
            StrEstimate = "[" & SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "]." & StrEstimate
        End If
        ' Runs CmdAdd's click handler so the screen opens on a fresh challan, the same reset SAVE
        ' uses after a commit.
        CmdAdd.PerformClick()
    End Sub

    ''' <summary>
    ''' Replaces the items and shows the first one. At least one text must be passed, because
    ''' Items(0) throws on an empty list.
    ''' </summary>
    Private Sub FillList(ByVal Cbo As ComboBox, ByVal ParamArray Texts() As String)
        Cbo.Items.Clear()
        Cbo.Items.AddRange(Texts)
        Cbo.Text = Cbo.Items(0)
    End Sub

    Private Sub FrmDeliveryChallan_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        VFrmDeliveryChallan = False
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        ' The form is minimized, not closed. FormClosed is not raised, and the entries and the
        ' open flag survive until the form is shown again.
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick, Timer1.Tick
        ' Handles both timers. When the main form's from date is later than its to date, SkTimer
        ' stops, a message shows, and End ends the whole application at once.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then SkTimer.Enabled = False : MsgBox("License Expired") : End
    End Sub

    ''' <summary>Empties the entry fields of one item and its stones, as after a row is added.</summary>
    Private Sub cls()
        ' Only the item and stone fields are emptied. The party, product, header choices and
        ' LstAdd rows stay, so the next item goes into the same challan.
        For Each T As Control In New Control() {TxtTagNo, TxtPieces, TxtWeight, TxtLessWt, TxtNetWt, TxtThreadWt, TxtPurity, TxtPurit, TxtPureWeight,
                                                TxtWastage, TxtWasPer, TxtWasgm, TxtWasFix, TxtWasPcs, TxtAlloy, TxtMc, TxtMCper, TxtMCgm, TxtMCfix, TxtMCpcs,
                                                TxtHallMark, TxtHMper, TxtHMgm, TxtHMfix, TxtHMpcs, TxtOthers, TxtOthRemarks, TxtRate, TxtAmount, TxtTax, TxtTaxPer,
                                                TxtTcsPer, TxtTcs, TxtTdsPer, TxtTds, TxtTotal, TxtRemarks, TxtStPcs, TxtStWt, TxtStRate, TxtStTaxPer, TxtStTax, TxtStAmt}
            T.Text = ""
        Next
        ' The stone list is cleared with the item so its stones do not carry over to the next
        ' item.
        DefaultWt = 0
        LstSt.Items.Clear()
    End Sub

    ''' <summary>F1 on the product: the active products, in the name`code form the screen reads.</summary>
    Private Sub Product()
        CmbProduct = FillComboBox1(CmbProduct, "select ProName Name,ProCode Code from Product where isnull(active,'')<>'N' order by ProName", MainCon, "", 1)
        ' If no active product exists, the message shows and the combo text is left unchanged.
        If CmbProduct.Items.Count > 0 Then CmbProduct.Text = CmbProduct.Items(0) Else MsgBox("Product Does't Exist")
    End Sub

    ''' <summary>
    ''' Saves the items of LstAdd as one challan of the party: one DeliveryChallan row (flag 'D',
    ''' RecIss 'I' for ISSUE, 'R' for RECEIPT) per item under the next challan number, and marks the
    ''' tags of an issue as issued (IDate, IRefNo, RecIssNo, IYearControl, IBranch), as the tag
    ''' lookup of a modified challan reads them.
    ''' </summary>
    Private Sub SAVE()
        ' The party code is the text after the first backtick, through Val. For example, "ABC`105"
        ' has the backtick at 4, so Mid from 5 gives 105. Text with no backtick gives InStr 0 and
        ' Val of the whole name, usually 0, which the check at 86 rejects.
        Dim PartyCode As Double = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
        ' The checks run in order (items, party, direction, then the confirmation). Each failure
        ' returns before any connection is opened, so nothing is written.
        If LstAdd.Items.Count = 0 Then MsgBox("No Items To Save") : CmbProduct.Focus() : Exit Sub
        If PartyCode = 0 Then MsgBox("Party Name Invalid") : CmbParty.Focus() : Exit Sub
        If CboRecIss.Text <> "ISSUE" And CboRecIss.Text <> "RECEIPT" Then MsgBox("Invalid Receipt / Issue") : CboRecIss.Focus() : Exit Sub
        If MsgBox("Do You Want Save", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "R.Anand") <> MsgBoxResult.Yes Then Exit Sub
        Dim RecIss As String = Mid(CboRecIss.Text, 1, 1)
        ' The branch code is read the same way as the party code and is 0 when there is no
        ' backtick.
        Dim Branch As Integer = Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
        Dim Con As New SqlConnection(TranStr)
        Con.Open()
        ' Every statement below runs on this one transaction. The Bcontrol update comes first, so
        ' a second save doing the same update waits on its locks until this one commits or rolls
        ' back. This keeps the max+1 numbers below from being taken twice.
        Dim Tran As SqlTransaction = Con.BeginTransaction
        Dim Cmd As New SqlCommand("Update Bcontrol set Lok='Y'", Con, Tran)
        Dim ChallanNo As Long
        Try
            Cmd.ExecuteNonQuery()
            ' Issues and receipts are numbered separately, and only flag 'D' rows count. isnull
            ' makes the first challan 1. If the last issue was 41, the next is 42.
            Cmd.CommandText = "select isnull(max(RecIssNo),0)+1 from DeliveryChallan where RecIss=@RecIss and flag='D'"
            Cmd.Parameters.AddWithValue("@RecIss", RecIss)
            ' Appending "" turns a null result into text before Val, so it cannot throw here.
            ChallanNo = Val(Cmd.ExecuteScalar() & "")
            Cmd.Parameters.Clear()
            ' The aggregate with no GROUP BY always returns one row, so the Read below succeeds
            ' even on an empty table. RefNo is then 1, and a null YearControl becomes "".
            Cmd.CommandText = "select isnull(max(RefNo),0)+1 RefNo,max(YearControl) YearControl from BControl"
            Dim RefNo As Long, BYear As String = ""
            Dim Rs As SqlDataReader = Cmd.ExecuteReader
            If Rs.Read Then RefNo = Val(Rs("RefNo") & "") : BYear = Rs("YearControl") & ""
            Rs.Close()
            ' Each row in the list becomes one DeliveryChallan row. Sub-items up to index 62 are
            ' read, so a row built with fewer sub-items throws, and the catch then rolls back the
            ' whole save.
            For Each Item As ListViewItem In LstAdd.Items
                Dim S As ListViewItem.ListViewSubItemCollection = Item.SubItems
                ' Every row of the challan shares ChallanNo, RefNo and YearControl. BillNo is the
                ' challan number as text. Blank numeric cells are stored as 0 through Val. UpTime
                ' is not zero-padded; for example, 9:05:07 is stored as "9:5:7".
                SKInsertRow(Cmd, "DeliveryChallan", New Dictionary(Of String, Object) From {
                    {"RecIss", RecIss}, {"RecIssNo", ChallanNo}, {"RefNo", RefNo}, {"BillNo", CStr(ChallanNo)}, {"InvoiceNo", Trim(TxtBillNo.Text)},
                    {"InvDate", DtpBillDate.Value.Date}, {"BillDate", DtpBillDate.Value.Date}, {"rdate", DtpTranDate.Value.Date}, {"cuscode", PartyCode},
                    {"metal", Trim(S(40).Text)}, {"SubCode", Val(S(2).Text)}, {"Pieces", Val(S(3).Text)}, {"Weight", Val(S(4).Text)}, {"Purity", Val(S(5).Text)},
                    {"PureWeight", Val(S(6).Text)}, {"Rate", Val(S(7).Text)}, {"Amount", Val(S(8).Text)}, {"Others", Val(S(10).Text)}, {"Wastage", Val(S(16).Text)},
                    {"LessWeight", Val(S(17).Text)}, {"NetWeight", Val(S(18).Text)}, {"MakCharge", Val(S(19).Text)}, {"Hallmark", Val(S(20).Text)},
                    {"IntLineSet", Val(S(21).Text)}, {"RecIssType", Trim(S(22).Text)}, {"McFix", Val(S(23).Text)}, {"McGm", Val(S(24).Text)},
                    {"McPcs", Val(S(25).Text)}, {"McPer", Val(S(26).Text)}, {"HMFix", Val(S(27).Text)}, {"HMGm", Val(S(28).Text)}, {"HMPcs", Val(S(29).Text)},
                    {"HMPer", Val(S(30).Text)}, {"WasFix", Val(S(31).Text)}, {"WasGm", Val(S(32).Text)}, {"WasPcs", Val(S(33).Text)}, {"WasPer", Val(S(34).Text)},
                    {"OthRemarks", Trim(S(51).Text)}, {"Remarks", Trim(S(52).Text)}, {"ThreadWeight", Val(S(53).Text)}, {"Branch", Branch},
                    {"ProjectCode", 4}, {"yearcontrol", Trim(BYear)}, {"Node_ID", Trim(Node_ID)}, {"flag", "D"}, {"UpStaff", Val(frmSKSUNMAIN.lblusercode.Text)},
                    {"UpDated", Now.Date}, {"UpTime", Now.Hour & ":" & Now.Minute & ":" & Now.Second}, {"de", "N"}})
                ' Only issue rows that carry a tag number mark a tag. The WHERE leaves tags that
                ' are already issued or deleted untouched. If no row matches, nothing changes and
                ' the save goes on.
                If RecIss = "I" And Trim(S(62).Text) <> "" Then
                    Cmd.CommandText = "update Taged set IDate=@Date,IRefNo=@RefNo,RecIssNo=@No,IYearControl=@Year,IBranch=@Branch,IType='DC' where TagId=@Tag and isnull(IDate,'')='' and isnull(de,'')<>'Y'"
                    ' The parameters are cleared after the update so the same names can be added
                    ' again for the next tagged row.
                    For Each P As SqlParameter In {New SqlParameter("@Date", DtpTranDate.Value.Date), New SqlParameter("@RefNo", RefNo), New SqlParameter("@No", ChallanNo),
                                                    New SqlParameter("@Year", Trim(BYear)), New SqlParameter("@Branch", Branch), New SqlParameter("@Tag", Trim(S(62).Text))}
                        Cmd.Parameters.Add(P)
                    Next
                    Cmd.ExecuteNonQuery()
                    Cmd.Parameters.Clear()
                End If
            Next
            ' This clears Lok and stores the RefNo just used, so the next save reads it back and
            ' adds 1.
            Cmd.CommandText = "Update Bcontrol set Lok='N',RefNo=@RefNo"
            Cmd.Parameters.AddWithValue("@RefNo", RefNo)
            Cmd.ExecuteNonQuery()
            Tran.Commit()
        Catch ex As Exception
            ' A failure undoes the inserted rows, the tag updates and the Bcontrol change
            ' together. Exit Sub skips the reset, so the listed items remain for another try.
            ' Finally closes the connection on both paths.
            Tran.Rollback()
            MsgBox(ex.Message & " Sorry this Record Not Save")
            Exit Sub
        Finally
            Con.Close()
        End Try
        ' Reached only after a commit. The number is shown, then a fresh challan is started.
        MsgBox("Challan No : " & ChallanNo)
        CmdAdd_Click(CmdAdd, SKClick)
    End Sub

    Private Sub FocusEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter, CboCategory.Enter, CboMetalType.Enter, CboPBranch.Enter, CboPCW.Enter, CboStSize.Enter, CboTaxType.Enter, ChkAdjustWt.Enter, CmbProduct.Enter, CmbSubProduct.Enter, TxtDiaTax.Enter, TxtHMfix.Enter, TxtHMgm.Enter, TxtHMpcs.Enter, TxtHMper.Enter, TxtLessWt.Enter, TxtMCfix.Enter, TxtMCgm.Enter, TxtMCpcs.Enter, TxtMCper.Enter, TxtNetWt.Enter, TxtPurDiaAmt.Enter, TxtPurDiaWt.Enter, TxtPurit.Enter, TxtStPcs.Enter, TxtStRate.Enter, TxtStTax.Enter, TxtStTaxPer.Enter, TxtStWt.Enter, TxtStnTax.Enter, TxtTSalDiaAmt.Enter, TxtTSalDiaWt.Enter, TxtTagNo.Enter, TxtTax.Enter, TxtTaxPer.Enter, TxtThreadWt.Enter, TxtTotAm.Enter, TxtTotAmount.Enter, TxtTotDiaAmt.Enter, TxtTotDiaWt.Enter, TxtTotDiaWtCt.Enter, TxtTotDiaWtTot.Enter, TxtTotOthers.Enter, TxtTotPieces.Enter, TxtTotPureWeight.Enter, TxtTotStAmt.Enter, TxtTotStWt.Enter, TxtTotStWtCt.Enter, TxtTotStWtGm.Enter, TxtTotStWtTot.Enter, TxtTotTax.Enter, TxtTotWastage.Enter, TxtTotWeight.Enter, TxtTotal.Enter, TxtWasFix.Enter, TxtWasPcs.Enter, TxtWasPer.Enter, TxtWasgm.Enter, TxtWastage.Enter, txtTotMc.Enter
        ' BackColorSk gets 1 on entry and 0 on leaving. The Enter and Leave lists differ (for
        ' example, CboHm and TxtAmount are only on Leave), so some fields only ever get the leave
        ' colour.
        BackColorSk(sender, 1)
    End Sub

    Private Sub FocusLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave, CboCategory.Leave, CboHm.Leave, CboMC.Leave, CboMetalType.Leave, CboPBranch.Leave, CboPCW.Leave, CboStSize.Leave, CboStSubcode.Leave, CboTaxType.Leave, CboWas.Leave, ChkAdjustWt.Leave, TxtAmount.Leave, TxtDiaTax.Leave, TxtHMfix.Leave, TxtHMgm.Leave, TxtHMpcs.Leave, TxtHMper.Leave, TxtLessWt.Leave, TxtMCfix.Leave, TxtMCgm.Leave, TxtMCpcs.Leave, TxtMCper.Leave, TxtNetWt.Leave, TxtOPWt.Leave, TxtPurDiaAmt.Leave, TxtPurDiaWt.Leave, TxtPurit.Leave, TxtStAmt.Leave, TxtStPcs.Leave, TxtStRate.Leave, TxtStTax.Leave, TxtStTaxPer.Leave, TxtStWt.Leave, TxtStnTax.Leave, TxtTSalDiaAmt.Leave, TxtTSalDiaWt.Leave, TxtTax.Leave, TxtTaxPer.Leave, TxtThreadWt.Leave, TxtTotAm.Leave, TxtTotAmount.Leave, TxtTotDiaAmt.Leave, TxtTotDiaWt.Leave, TxtTotDiaWtCt.Leave, TxtTotDiaWtTot.Leave, TxtTotOthers.Leave, TxtTotPieces.Leave, TxtTotPureWeight.Leave, TxtTotStAmt.Leave, TxtTotStWt.Leave, TxtTotStWtCt.Leave, TxtTotStWtGm.Leave, TxtTotStWtTot.Leave, TxtTotTax.Leave, TxtTotWastage.Leave, TxtTotWeight.Leave, TxtTotal.Leave, TxtWasFix.Leave, TxtWasPcs.Leave, TxtWasPer.Leave, TxtWasgm.Leave, TxtWastage.Leave, txtTotMc.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Enter on a field with nothing to work out goes on to the next field in the tab order (the
    ''' totals, the diamond figures and the header choices).
    ''' </summary>
    Private Sub NextField_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown, CboPBranch.KeyDown, CboTaxType.KeyDown, ChkAdjustWt.KeyDown, TxtPurit.KeyDown, TxtStnTax.KeyDown
        ' Moves forward through tab-stop controls, including nested ones, and wraps past the last
        ' control back to the first.
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, True, True, True, True)
    End Sub

    Private Sub CboCategory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCategory.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The party list follows the category.
            CmbParty_KeyDown(CmbParty, New KeyEventArgs(Keys.F1))
            CmbParty.Focus()
        End If
    End Sub

    Private Sub CboMetalType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMetalType.KeyDown, ChkVendorProduct.KeyDown
        If e.KeyCode = Keys.Enter Then CmbProduct.Focus()
    End Sub

    Private Sub CmbSubProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbSubProduct.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The sub-product needs a non-zero code after its backtick. Text with no backtick
            ' gives Val of the whole text, which is 0 for a plain name.
            If Val(Mid(CmbSubProduct.Text, InStr(CmbSubProduct.Text, "`") + 1)) = 0 Then MsgBox("Invalid SubProduct") : CmbSubProduct.Focus() : Exit Sub
            TxtPieces.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 on the sub-product is handed to the product combo's Enter handling.
            CmbProduct_KeyDown(CmbProduct, New KeyEventArgs(Keys.Enter))
        End If
    End Sub

    Private Sub TxtOPWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOPWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A zero or blank weight is left empty. Otherwise it gets three decimals, so "5.2"
            ' becomes "5.200".
            TxtOPWt.Text = IIf(Val(TxtOPWt.Text) = 0, "", Format(Val(TxtOPWt.Text), "0.000"))
            CmbProduct.Focus()
        End If
    End Sub

    ''' <summary>Net weight is the weight less the less weight and the thread weight.</summary>
    Private Sub TxtLessWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtLessWt.KeyDown, TxtThreadWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Both fields recompute it. For example, 10.5 - 0.25 - 0.1 gives "10.150".
            TxtNetWt.Text = Format(Val(TxtWeight.Text) - Val(TxtLessWt.Text) - Val(TxtThreadWt.Text), "0.000")
            TxtNetWt.Focus()
        End If
    End Sub

    Private Sub TxtNetWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtNetWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Focus moves on only when SkCheck sets SkChk. The flag is reset before moving, so the
            ' next check must set it again.
            SkCheck(sender, 2)
            If SkChk = False Then Exit Sub
            SkChk = False
            TxtPurity.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The wastage of the way CboWas chose: a percent of the net weight, grams per gram, fixed
    ''' grams or grams per piece; then the alloy.
    ''' </summary>
    Private Sub Wastage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasPer.KeyDown, TxtWasgm.KeyDown, TxtWasFix.KeyDown, TxtWasPcs.KeyDown, TxtWastage.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        If sender IsNot TxtWastage Then
            ' All four ways are added together, so only the non-zero fields count. For example,
            ' net 10 with 8% gives 0.800. Enter on TxtWastage itself keeps the typed wastage.
            TxtWastage.Text = Format(Val(TxtNetWt.Text) * Val(TxtWasPer.Text) / 100 + Val(TxtNetWt.Text) * Val(TxtWasgm.Text) + Val(TxtWasFix.Text) + Val(TxtPieces.Text) * Val(TxtWasPcs.Text), "0.000")
        End If
        ' For example, (10 + 0.800 + 0) x 91.6 / 100 gives 9.893. Alloy is read before TxtAlloy
        ' gets focus, so it counts only if it was filled earlier.
        TxtPureWeight.Text = Format((Val(TxtNetWt.Text) + Val(TxtWastage.Text) + Val(TxtAlloy.Text)) * Val(TxtPurity.Text) / 100, "0.000")
        TxtAlloy.Focus()
    End Sub

    ''' <summary>
    ''' The making charge of the way CboMC chose: a percent of the metal value (pure weight x
    ''' rate), per gram of net weight, fixed or per piece; then the hallmark.
    ''' </summary>
    Private Sub MC_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCper.KeyDown, TxtMCgm.KeyDown, TxtMCfix.KeyDown, TxtMCpcs.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        ' The percent part needs the rate already entered; with an empty rate it adds 0. For
        ' example, pure 9.893 x rate 6000 x 5% gives 2967.90.
        TxtMc.Text = Format(Val(TxtPureWeight.Text) * Val(TxtRate.Text) * Val(TxtMCper.Text) / 100 + Val(TxtNetWt.Text) * Val(TxtMCgm.Text) + Val(TxtMCfix.Text) + Val(TxtPieces.Text) * Val(TxtMCpcs.Text), "0.00")
        CboHm.Focus()
    End Sub

    ''' <summary>The hallmark charge of the way CboHm chose, as the making charge; then the others.</summary>
    Private Sub TxtHMpcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMpcs.KeyDown, TxtHMper.KeyDown, TxtHMgm.KeyDown, TxtHMfix.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        ' Same sum as the making charge, using the HM fields. For example, 1 piece at 45 per piece
        ' gives 45.00.
        TxtHallMark.Text = Format(Val(TxtPureWeight.Text) * Val(TxtRate.Text) * Val(TxtHMper.Text) / 100 + Val(TxtNetWt.Text) * Val(TxtHMgm.Text) + Val(TxtHMfix.Text) + Val(TxtPieces.Text) * Val(TxtHMpcs.Text), "0.00")
        TxtOthers.Focus()
    End Sub

    Private Sub TxtTaxPer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTaxPer.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' For example, amount 50000 at 3% gives 1500.00.
            TxtTax.Text = Format(Val(TxtAmount.Text) * Val(TxtTaxPer.Text) / 100, "0.00")
            TxtTax.Focus()
        End If
    End Sub

    Private Sub TxtTax_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTax.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The total adds TCS and TDS as they stand in their fields when Enter is pressed here.
            TxtTotal.Text = Format(Val(TxtAmount.Text) + Val(TxtTax.Text) + Val(TxtTcs.Text) + Val(TxtTds.Text), "0.00")
            TxtTcsPer.Focus()
        End If
    End Sub

    Private Sub TxtTotal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotal.KeyDown
        If e.KeyCode = Keys.Enter Then TxtRemarks.Focus()
    End Sub

    ''' <summary>The stone entry: size, pieces, weight, rate (value by pieces or weight as CboPCW says), tax.</summary>
    Private Sub Stone_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStSize.KeyDown, TxtStPcs.KeyDown, TxtStWt.KeyDown, TxtStRate.KeyDown, TxtStTaxPer.KeyDown, TxtStTax.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        If sender Is CboStSize Then
            CboPCW.Focus()
        ElseIf sender Is TxtStPcs Then
            TxtStWt.Focus()
        ElseIf sender Is TxtStWt Then
            TxtStRate.Focus()
        Else
            If sender IsNot TxtStTax Then
                ' The value is by pieces only when CboPCW reads exactly "PIECES"; any other text
                ' values by weight. For example, 12 pieces x 50 gives 600.00, and 3% tax on that
                ' gives 18.00. Enter on TxtStTax keeps the typed tax.
                TxtStAmt.Text = Format(IIf(Trim(CboPCW.Text) = "PIECES", Val(TxtStPcs.Text), Val(TxtStWt.Text)) * Val(TxtStRate.Text), "0.00")
                TxtStTax.Text = Format(Val(TxtStAmt.Text) * Val(TxtStTaxPer.Text) / 100, "0.00")
            End If
            ' Focus runs rate, then tax percent, then tax, then amount.
            If sender Is TxtStRate Then TxtStTaxPer.Focus() Else If sender Is TxtStTaxPer Then TxtStTax.Focus() Else TxtStAmt.Focus()
        End If
    End Sub

    ''' <summary>Delete takes the chosen stone out of the item's stones; Escape goes back to the item.</summary>
    Private Sub LstSt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstSt.KeyDown
        If e.KeyCode = Keys.Delete And LstSt.SelectedItems.Count > 0 Then
            LstSt.SelectedItems(0).Remove()
            ' The first column is renumbered 1 to n so the serial numbers have no gap after a
            ' delete, and then Calc runs.
            For I As Integer = 1 To LstSt.Items.Count
                LstSt.Items(I - 1).Text = I
            Next
            Calc()
        ElseIf e.KeyCode = Keys.Escape Then
            TxtPurity.Focus()
        End If
    End Sub

    Private Sub MSFView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MSFView.KeyDown
        ' Escape hides the view grid and returns focus to the Add button.
        If e.KeyCode = Keys.Escape Then MSFView.Visible = False : CmdAdd.Focus()
    End Sub

    ''' <summary>Nothing to do on these: the figures are worked out on Enter, and the choices are read when used.</summary>
    Private Sub NoAction(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged, CboMetalType.SelectedIndexChanged, CboPBranch.SelectedIndexChanged, CboWas.SelectedIndexChanged, CmbParty.SelectedIndexChanged, ChkAdjustWt.CheckedChanged, ChkVendorProduct.CheckedChanged, TxtBillNo.TextChanged, TxtBullion.TextChanged, TxtMCfix.TextChanged, TxtOthers.TextChanged, TxtPieces.TextChanged, TxtPurit.TextChanged, TxtStAmt.TextChanged, TxtStRate.TextChanged, TxtStTax.TextChanged, TxtStTaxPer.TextChanged, TxtTax.TextChanged, TxtTotal.TextChanged, TxtWastage.TextChanged, TxtWeight.TextChanged
    End Sub

    Private Sub SKPrintB_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrintB.PrintPage
    End Sub
End Class
