' Line values pass through the Enter-key handlers in a fixed chain: net weight, then pure weight,
' amount, tax and total, each written into the text box the next step reads. Load fills the choice
' lists, builds the StrEstimate database prefix and ends by running the new-entry reset. SAVE
' reads the finished lines back from LstAdd by column position, so its indexes depend on the
' column order laid down in CmdAdd_Click. It takes its numbers from BControl and writes its rows
' through one transaction. Only after the commit does it write the voucher file, offer printing
' and reset the form.
Imports System.Data.SqlClient

' Members the ornament receipt screen calls: its start, the colour codes,
' the entry-field clear, the product list, the key steps of a line that the screen's own code
' calls by name, the view FrmSmithDetails drills into, and the save, which writes what the
' screen's report (cmdReport_Click), its prints and its outstanding list (FillDetails) read back:
' the lines into DPurchase and the bill and its settlements into OutStanding.
Partial Public Class TransactionRecFrm
    Inherits System.Windows.Forms.Form

    Private Enum ColorType
        leaveColor = 0
        enterColor = 1
    End Enum

    ''' <summary>The line count of a print's item rows (ThermalPrint).</summary>
    Private Bcount As Integer

    Private Sub TransactionRecFrm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CboCashCounter = SKFillCombo(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id=@Node", MainCon, "", "@Node", Trim(Node_ID))
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' order by BranchCode", MainCon, "")
        If CboBranch.Items.Count > 0 Then CboBranch.Text = CboBranch.Items(0)
        CboTrantype.Items.Clear()
        ' Each choice is a caption and a code split by a backtick, and SAVE keeps only the text
        ' after the backtick, so "PURCHASE RETURN`PR" is stored as PR.
        CboTrantype.Items.AddRange(New Object() {"PURCHASE`PU", "PURCHASE RETURN`PR", "SALES`SA", "REPAIR`RE", "APPROVAL`AP", "MANUFACTURING`MF", "BRANCH`BR", "OTHERS`OT"})
        CboTrantype.Text = CboTrantype.Items(0)
        CboRecIss.Items.Clear() : CboRecIss.Items.AddRange(New Object() {"RECEIPT", "ISSUE"}) : CboRecIss.Text = "RECEIPT"
        CboTaxType.Items.Clear() : CboTaxType.Items.AddRange(New Object() {"LOCAL GST", "OTHERSTATE", "EXEMPTED"}) : CboTaxType.Text = "LOCAL GST"
        StrEstimate = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
        If Trim(StrEstimate) <> "" Then
            ' Mid from Len-3 returns the last four characters of TRANDB, so a TRANDB of ABCD1234
            ' gives the estimate code followed by 1234.Dbo. With no estimate code, the transaction
            ' database itself is used.
            StrEstimate = StrEstimate & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) + ".Dbo."
        Else
            StrEstimate = TRANDB + ".Dbo."
        End If
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            ' A configured server name is wrapped in brackets and put in front, giving a
            ' server.database.Dbo. prefix.
            StrEstimate = "[" & SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "]." & StrEstimate
        End If
        ' Resetting through the Add button makes the date session check run when the form opens,
        ' and a failed check closes the form at once.
        CmdAdd.PerformClick()
    End Sub

    ''' <summary>Clears the line being entered, as after a line goes on the list.</summary>
    Private Sub cls()
        For Each T As TextBox In New TextBox() {TxtPieces, TxtWeight, TxtLessWt, TxtNetWt, TxtPurity, TxtPurit, TxtPureWeight, TxtRate, TxtAmount,
                                                TxtMc, TxtOthers, TxtWastage, TxtHallMark, TxtTaxPer, TxtTax, TxtTcsPer, TxtTcs, TxtTdsPer, TxtTds, TxtTotal,
                                                TxtWasPer, TxtWasgm, TxtWasFix, TxtWasPcs, TxtMCper, TxtMCgm, TxtMCfix, TxtMCpcs, TxtHMper, TxtHMgm, TxtHMfix, TxtHMpcs,
                                                TxtAlloy, TxtTagNo, TxtThreadWt, TxtRndOff, TxtOthRemarks}
            T.Text = ""
        Next
        TxtRemarks.Text = ""
        ' Items.Clear empties the stone rows but keeps the columns that CmdAdd_Click built, unlike
        ' the Clear used there.
        LstSt.Items.Clear()
        TxtSAmount = 0 : TxtSTax = 0 : DefaultWt = 0
    End Sub

    ''' <summary>F1 on the product: the active products.</summary>
    Private Sub Product()
        CmbProduct = FillComboBox1(CmbProduct, "select ProName Name,ProCode Code from .dbo.Product with (nolock) where isnull(active,'')<>'N' order by ProName", MainCon, "", 1)
    End Sub

    Private Sub CmbSubProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbSubProduct.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The code is the text after the backtick. With no backtick, InStr gives 0 and the
            ' whole text is read, so "RING`12" gives 12, while a bare name that does not start
            ' with a digit gives 0 and stops here.
            If Val(Mid(CmbSubProduct.Text, InStr(CmbSubProduct.Text, "`") + 1)) = 0 Then MsgBox("Please select SubProName") : Exit Sub
            TxtPurity.Focus()
            ' The same Enter event is passed on, so the purity step runs at once as if Enter had
            ' been pressed there.
            TxtPurity_KeyDown(TxtPurity, e)
        ElseIf e.KeyCode = Keys.F1 Then
            CmbSubProduct = SKFillCombo1(CmbSubProduct, "select SubProName Name,SubCode Code from .dbo.SubProduct with (nolock) where isnull(active,'')<>'N' and Procode=@Procode order by SubProName", MainCon, "", 1, "@Procode", Val(Mid(CmbProduct.Text, InStr(CmbProduct.Text, "`") + 1)))
        End If
    End Sub

    ''' <summary>The wastage, making and hallmark values: Enter goes on to the next charge.</summary>
    Private Sub TxtWas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasPer.KeyDown, TxtWasgm.KeyDown, TxtWasFix.KeyDown, TxtWasPcs.KeyDown
        ' Whichever of the four wastage boxes has focus, Enter moves to TxtAlloy.
        If e.KeyCode = Keys.Enter Then TxtAlloy.Focus()
    End Sub

    Private Sub TxtMC_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCper.KeyDown, TxtMCgm.KeyDown, TxtMCfix.KeyDown, TxtMCpcs.KeyDown
        If e.KeyCode = Keys.Enter Then CboHm.Focus()
    End Sub

    Private Sub TxtHMpcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMper.KeyDown, TxtHMgm.KeyDown, TxtHMfix.KeyDown, TxtHMpcs.KeyDown
        If e.KeyCode = Keys.Enter Then TxtPieces.Focus()
    End Sub

    Private Sub TxtLessWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtLessWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Blank boxes read as 0 through Val. A weight of 10.5 and a less weight of 0.25 give a
            ' net weight of 10.250.
            TxtNetWt.Text = Format(Val(TxtWeight.Text) - Val(TxtLessWt.Text), "0.000")
            TxtNetWt.Focus()
        End If
    End Sub

    ''' <summary>The pure weight of the net weight with wastage and alloy at the purity, as TxtPurity works it out.</summary>
    Private Sub TxtNetWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtNetWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Wastage and alloy are added to the net weight before the purity is applied. Net 10,
            ' wastage 0.5 and alloy 0 at purity 91.6 give 10.5 × 0.916 = 9.618.
            TxtPureWeight.Text = Format(Val(Val(TxtNetWt.Text) + Val(TxtWastage.Text) + Val(TxtAlloy.Text)) * (Val(TxtPurity.Text) / 100), "0.000")
            TxtRate.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Works out the charges as Esc on the stones does, and the amount at the rate with them and the
    ''' stones, which Enter on the amount then taxes and totals (its Calc keeps the amount it is given).
    ''' </summary>
    Private Sub TxtRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The stone handler runs first with a constructed Escape key, so the amount below
            ' reads the charge and stone boxes as that handler leaves them.
            CboStProcode_KeyDown(CboStProcode, New KeyEventArgs(Keys.Escape))
            ' The priced quantity is the pieces only when the weight is 0 and pieces are given;
            ' otherwise it is the pure weight. Stone and diamond amounts go in net of their own
            ' taxes. Pure weight 9.618 at rate 6000 with no charges gives 57708.00, and weight 0
            ' with 2 pieces at 500 gives 1000.00.
            TxtAmount.Text = Format(IIf(Val(TxtWeight.Text) = 0 And Val(TxtPieces.Text) <> 0, Val(TxtPieces.Text), Val(TxtPureWeight.Text)) * Val(TxtRate.Text) + Val(TxtHallMark.Text) + Val(TxtMc.Text) + Val(TxtOthers.Text) + Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text) + Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text), "0.00")
            ' Passing the caller's Enter event on lets the amount step tax and total the line
            ' without another key press.
            TxtAmount_KeyDown(TxtAmount, e)
        End If
    End Sub

    Private Sub TxtTaxPer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTaxPer.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Stone and diamond amounts leave the taxable base, and their own taxes are added once
            ' at the end. For amount 10000, stones 1000 carrying tax 30, and a 3% rate, the base
            ' is 10000 − 1000 + 30 = 9030, and the tax is 270.90 + 30 = 300.90.
            TxtTax.Text = Format(Val(Val(TxtAmount.Text) - Val(TxtTotDiaAmt.Text) + Val(TxtDiaTax.Text) - Val(TxtTotStAmt.Text) + Val(TxtStnTax.Text)) * Val(TxtTaxPer.Text) / 100 + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.00")
            TxtTax.Focus()
        End If
    End Sub

    Private Sub TxtTax_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTax.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' TCS and TDS are both added, so each must be filled before Enter on the tax for the
            ' total to include it.
            TxtTotal.Text = Format(Val(TxtAmount.Text) + Val(TxtTax.Text) + Val(TxtTcs.Text) + Val(TxtTds.Text), "0.00")
            TxtTcsPer.Focus()
        End If
    End Sub

    Private Sub TxtTotal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotal.KeyDown
        If e.KeyCode = Keys.Enter Then TxtRemarks.Focus()
    End Sub

    ''' <summary>The whole weight of the receipt, which the lines' weights are adjusted to.</summary>
    Private Sub TxtOPWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOPWt.KeyDown
        If e.KeyCode = Keys.Enter Then TxtBullion.Focus()
    End Sub

    ''' <summary>The entries listed by the report, narrowed by TxtFilters (as FrmSmithDetails sets it).</summary>
    Public Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        cmdReport_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Saves the listed lines as one receipt (RecIss of the lines, R from TxtRemarks) of the party:
    ''' each line a DPurchase row (flag D, entry point ORNAMENTS RECEIPTS / ISSUE) under the next
    ''' RefNo and the receipt (DPurRecNo) or issue (DPurIssNo, DPurRetNo for PR) number, a line at
    ''' a rate counting as amount (ConvertString '') and one without as weight and amount (WC), as
    ''' the party balance reads them; the bill's total as an OutStanding row, and each amount set
    ''' against an open bill in MsfOutStanding (column 6, a receipt negative) as another.
    ''' </summary>
    Private Sub SAVE()
        ' Each check stops the save before the confirmation question, so nothing is written for a
        ' bad party, an empty list, a blank counter or a branch code of 0 or less.
        Dim CusCode As Double = CodePart(CmbParty.Text)
        If CusCode <= 0 Then MsgBox("Invalid Party Name") : CmbParty.Focus() : Exit Sub
        If LstAdd.Items.Count = 0 Then MsgBox("Invalid Details") : CmbProduct.Focus() : Exit Sub
        Dim CashCounter As String = Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))
        If CashCounter = "" Then MsgBox("Invalid CashCounter") : CboCashCounter.Focus() : Exit Sub
        Dim Branch As Integer = CodePart(CboBranch.Text)
        If Branch <= 0 Then MsgBox("Invalid Branch") : Exit Sub
        If MsgBox("Do You Want Save", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "M.Raman") <> MsgBoxResult.Yes Then Exit Sub
        Dim TranType As String = Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1))
        ' Only the first line's RecIss column (index 44) decides the direction, and every line is
        ' saved under it. Anything other than I, blank included, counts as a receipt.
        Dim RecIss As String = IIf(UCase(Trim(LstAdd.Items(0).SubItems(44).Text)) = "I", "I", "R")
        ' Counter is always one of three fixed BControl column names: receipts use DPurRecNo, a PR
        ' issue uses DPurRetNo and any other issue uses DPurIssNo.
        Dim Counter As String = IIf(RecIss = "R", "DPurRecNo", IIf(TranType = "PR", "DPurRetNo", "DPurIssNo"))
        Dim Con As New SqlConnection(TranStr), Tr As SqlTransaction = Nothing
        Dim RefNo As Double, RecIssNo As Double, YearControl As String = "", BillNo As String
        Try
            Con.Open()
            Tr = Con.BeginTransaction()
            Dim Cmd As New SqlCommand("select isnull(RefNo,0)+1,isnull(" & Counter & ",0)+1,isnull(YearControl,'') from BControl", Con, Tr)
            Dim Rd As SqlDataReader = Cmd.ExecuteReader()
            ' With no BControl row, Read is false, both numbers stay 0 and YearControl stays
            ' empty, so the update below changes nothing.
            If Rd.Read Then RefNo = Rd(0) : RecIssNo = Rd(1) : YearControl = Rd(2)
            Rd.Close()
            ' The update has no WHERE clause, so every BControl row gets the new numbers.
            Cmd.CommandText = "update BControl set RefNo=@RefNo," & Counter & "=@RecIssNo"
            Cmd.Parameters.AddWithValue("@RefNo", RefNo)
            Cmd.Parameters.AddWithValue("@RecIssNo", RecIssNo)
            Cmd.ExecuteNonQuery()
            ' UpTime is not padded, so 09:05:07 is stored as 9:5:7.
            Dim Now1 As Date = Now, UpTime As String = Now1.Hour & ":" & Now1.Minute & ":" & Now1.Second
            ' The bill number joins the transaction code, counter code, bill date as ddMMyy, time
            ' as HHmmss and branch code. For PU, counter 3 and branch 2, it reads PU3, then six
            ' date digits, six time digits and 2. Two saves in the same second with the same
            ' values get the same number.
            BillNo = TranType & CashCounter & Format(DtpBillDate.Value, "ddMMyy") & Format(Now1, "HHmmss") & Branch
            ' Entry holds the columns that every row shares, and each DPurchase line and
            ' OutStanding row starts from a copy of it. ProjectCode 4 matches the project whose
            ' date session CmdAdd_Click reads.
            Dim Entry As New Dictionary(Of String, Object) From {
                {"CusCode", CusCode}, {"RDate", DtpTranDate.Value.Date}, {"BillDate", DtpBillDate.Value.Date}, {"BillNo", BillNo},
                {"InvDate", DtpBillDate.Value.Date}, {"InvoiceNo", UCase(Trim(TxtBillNo.Text))}, {"TranType", TranType}, {"RecIss", RecIss},
                {"RefNo", RefNo}, {"RecIssNo", RecIssNo}, {"YearControl", YearControl}, {"Branch", Branch}, {"ProjectCode", 4},
                {"EntryPoint", "ORNAMENTS RECEIPTS / ISSUE"}, {"CashCounterCode", CashCounter}, {"Node_ID", Node_ID},
                {"upstaff", Val(frmSKSUNMAIN.lblusercode.Text)}, {"updated", Now1.Date}, {"uptime", UpTime}, {"edi", "N"}, {"de", "N"}, {"Transfered", ""}}
            Dim Total As Double = 0
            For Each It As ListViewItem In LstAdd.Items
                Dim S As ListViewItem.ListViewSubItemCollection = It.SubItems
                ' Because each line starts from a copy, line-only keys never reach the bill rows.
                ' Add throws on a key already present, so repeating one of Entry's keys below
                ' would abort the save and roll it back.
                Dim Line As New Dictionary(Of String, Object)(Entry)
                ' Values are read by LstAdd column position. Amount and TotalAmt both take the
                ' line total at 15, MakCharge takes MC at 19, and IntLineSet numbers the lines
                ' from 1. A rate of 0 marks the line WC.
                For Each C As KeyValuePair(Of String, Object) In New Dictionary(Of String, Object) From {
                        {"ProCode", Val(S(1).Text)}, {"SubCode", Val(S(2).Text)}, {"Pieces", Val(S(3).Text)}, {"Weight", Val(S(4).Text)},
                        {"Purity", Val(S(5).Text)}, {"PureWeight", Val(S(6).Text)}, {"Rate", Val(S(7).Text)}, {"Amount", Val(S(15).Text)},
                        {"MakCharge", Val(S(19).Text)}, {"Others", Val(S(10).Text)}, {"CategoryCode", Trim(S(11).Text)},
                        {"PurchaseCode", Val(S(12).Text)}, {"PTaxCode", Val(S(13).Text)}, {"Tax", Val(S(14).Text)}, {"TotalAmt", Val(S(15).Text)},
                        {"Wastage", Val(S(16).Text)}, {"LessWeight", Val(S(17).Text)}, {"NetWeight", Val(S(18).Text)}, {"HM", Val(S(20).Text)},
                        {"StoneLine", Val(S(21).Text)}, {"McFix", Val(S(23).Text)}, {"McGm", Val(S(24).Text)}, {"McPcs", Val(S(25).Text)},
                        {"McPer", Val(S(26).Text)}, {"HmFix", Val(S(27).Text)}, {"HmGm", Val(S(28).Text)}, {"HmPcs", Val(S(29).Text)},
                        {"HmPer", Val(S(30).Text)}, {"WasFix", Val(S(31).Text)}, {"WasGm", Val(S(32).Text)}, {"WasPcs", Val(S(33).Text)},
                        {"WasPer", Val(S(34).Text)}, {"StnWt", Val(S(48).Text)}, {"DiaWt", Val(S(45).Text)}, {"StoneAmt", Val(S(37).Text)},
                        {"DiamondAmt", Val(S(38).Text)}, {"TaxPer", Val(S(39).Text)}, {"Metal", Trim(S(40).Text)}, {"StoneTax", Val(S(41).Text)},
                        {"DiamondTax", Val(S(42).Text)}, {"BillType", Trim(S(43).Text)}, {"DiaWtCt", Val(S(46).Text)}, {"DiaWtGm", Val(S(47).Text)},
                        {"StnWtCt", Val(S(49).Text)}, {"StnWtGm", Val(S(50).Text)}, {"OthRemarks", Trim(S(51).Text)}, {"Remarks", Trim(S(52).Text)},
                        {"ThreadWeight", Val(S(53).Text)}, {"StonePcs", Val(S(54).Text)}, {"DiamondPcs", Val(S(55).Text)},
                        {"ProductPurity", Val(S(58).Text)}, {"MetalType", Trim(S(59).Text)}, {"Alloy", Val(S(61).Text)}, {"TAGID", Trim(S(62).Text)},
                        {"TcsPer", Val(S(63).Text)}, {"Tcs", Val(S(64).Text)}, {"TdsPer", Val(S(65).Text)}, {"Tds", Val(S(66).Text)},
                        {"IntLineSet", It.Index + 1}, {"Flag", "D"}, {"pcg", "G"}, {"TaxType", Trim(CboTaxType.Text)}, {"Bullion", Trim(TxtBullion.Text)},
                        {"CreditDays", Val(TxtCreditDays.Text)}, {"ConvertString", IIf(Val(S(7).Text) = 0, "WC", "")}}
                    Line.Add(C.Key, C.Value)
                Next
                SKInsertRow(Cmd, "DPurchase", Line)
                ' The bill amount is the sum of the column 15 line totals, the same value stored
                ' as each line's Amount.
                Total = Total + Val(S(15).Text)
            Next
            Dim Bill As New Dictionary(Of String, Object)(Entry)
            Bill.Remove("InvDate")
            ' The due date is the bill date plus the credit days. A blank credit days reads as 0
            ' and gives the bill date itself.
            Bill.Add("DueDate", DtpBillDate.Value.Date.AddDays(Val(TxtCreditDays.Text)))
            Bill.Add("AgainstCusCode", 0)
            ' A zero total writes no bill row, but settlements are still saved, and the indexer
            ' below then creates the Amount key on its first assignment.
            If Total <> 0 Then
                Bill.Add("Amount", Total)
                SKInsertRow(Cmd, "OutStanding", Bill)
            End If
            ' Row 0 is the header, so settlements start at row 1, and only rows with a non-zero
            ' Credit (column 6) are written. Reusing Bill gives each row the settled bill's
            ' number, party and project from columns 7 to 9, but keeps this receipt's dates. A
            ' credit of −500 is stored as R with amount 500.
            For r As Integer = 1 To MsfOutStanding.Rows.Count - 1
                If Val(MsfOutStanding.Item(r, 6) & "") <> 0 Then
                    Bill("BillNo") = Trim(MsfOutStanding.Item(r, 7) & "")
                    Bill("AgainstCusCode") = Val(MsfOutStanding.Item(r, 8) & "")
                    Bill("ProjectCode") = Val(MsfOutStanding.Item(r, 9) & "")
                    Bill("RecIss") = IIf(Val(MsfOutStanding.Item(r, 6) & "") < 0, "R", "I")
                    Bill("Amount") = Math.Abs(Val(MsfOutStanding.Item(r, 6) & ""))
                    SKInsertRow(Cmd, "OutStanding", Bill)
                End If
            Next
            ' Commit comes only after every row has been written, so a failure before this point
            ' also rolls back the numbering taken above.
            Tr.Commit()
        Catch ex As Exception
            ' The transaction's Connection is Nothing once it has been committed or rolled back,
            ' and Rollback runs only while it is still set. Exit Sub skips the voucher and the
            ' reset, so the entered lines stay on screen.
            If Tr IsNot Nothing AndAlso Tr.Connection IsNot Nothing Then Tr.Rollback()
            MsgBox(ex.Message)
            Exit Sub
        Finally
            ' Finally closes the connection on both paths, including the Exit Sub in Catch.
            Con.Close()
        End Try
        MsgBox(IIf(RecIss = "R", "Receipt No : ", "Issue No : ") & RecIssNo, MsgBoxStyle.Information, "M.Raman")
        ' The voucher the prints (RecPrintSRR84) read.
        FileOpen(1, SKCurDir & "\Print.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
        PrintLine(1, "RefNo" & Space(7) & ":" & RefNo)
        PrintLine(1, "RecIssNo" & Space(4) & ":" & RecIssNo)
        PrintLine(1, "BillType" & Space(4) & ":" & RecIss)
        PrintLine(1, "YearControl" & Space(1) & ":" & YearControl)
        ' The BillDate line carries DtpTranDate, not the bill date picker.
        PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpTranDate.Value, "dd/MMM/yyyy"))
        FileClose(1)
        ' DefaultButton2 makes No the default answer.
        If MsgBox("Do You Want Print", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "M.Raman") = MsgBoxResult.Yes Then RecPrintSRR84()
        ' The reset runs the date session check again, and a failed check closes the form.
        CmdAdd_Click(CmdAdd, SKClick)
    End Sub
End Class
