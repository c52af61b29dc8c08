' Handles keys pressed on the sales view grid MsfView: Ctrl+P prints it, F4 exports it to an Excel
' file and opens that file, E loads the selected sale back into the entry screen for editing,
' Escape hides the grid, and Delete soft-deletes the selected sale. The edit and delete paths find
' the sale again from the row's RefNo, BillNo, YearControl, RDate and RecIssNo cells, and the
' delete path also uses RDate and REDate. Delete serialises itself through the Lok flag in
' BControl. It runs all its updates inside one transaction on TranCon, which it commits or rolls
' back in a shared error block.
Imports System.Data.SqlClient
Partial Public Class FrmDeaSales
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a single-quoted SQL literal, so O'Neil
    ''' becomes O''Neil.
    ''' </summary>
    Private Shared Function QuoteSqlText(ByVal Value As String) As String
        Return Replace(Value, "'", "''")
    End Function
    ''' <summary>
    ''' Keys not handled here fall through every branch and do nothing; D returns at once.
    ''' </summary>
    Private Sub MsfView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfView.KeyDown
        Dim RSTView As SqlDataReader = Nothing
        Dim strViewSql As String = ""
        Dim XlApp As Object
        Dim FilUD As SaveFileDialog
        Dim FileN As String
        strViewSql = ""
        If e.KeyCode = Keys.D Then Exit Sub
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then  'CTRL+P
            ' The print header shows the date range picked in the two date controls, written as
            ' day/short month name/year.
            strViewSql = "REPORT FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            ' The footer text starts with two tabs so the page counter lands in the right-hand
            ' section, and the grid fills {0} and {1} with the current page and the page total.
            MsfView.PrintGrid("REPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, strViewSql, "" & vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            FilUD = New SaveFileDialog
            FileN = ""
            ' A cancelled dialog leaves FileN empty, and the check after Dispose turns that into
            ' an error message.
            FilUD.Filter = "(*.xls)|*.xls"
            If FilUD.ShowDialog() = DialogResult.OK Then
                FileN = FilUD.FileName
            End If
            FilUD.Dispose()
            If Trim(FileN) = "" Then MsgBox("InValid File") : Exit Sub
            ' Fixed cells are included so the column headings go into the workbook too.
            MsfView.SaveExcel(FileN, "Report", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            ' StartExcel returns a late-bound Excel instance, or Nothing when Excel can't be
            ' started, and only then is the saved file opened and shown.
            XlApp = StartExcel()
            If XlApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            XlApp.Workbooks.Open(FileN)
            XlApp.Visible = True
        ElseIf e.KeyCode = Keys.E Then
            Dim RnoPos As Integer
            ' RnoPos holds the selected grid row from before the Add handler runs.
            RnoPos = MsfView.Row
            ' The Add button handler runs first, then the fields below are filled from the
            ' selected sale.
            cmdAdd_Click(cmdAdd, SKClick)
            ' This reads the sale's header record, skipping soft-deleted rows (de = 'Y'); text
            ' keys are quoted and numeric keys pass through Val, so a blank cell becomes 0.
            strViewSql = "select * from DPurchase C where refno=" & Val(MsfView.Item(MsfView.Row, "RefNo") & "") & " and BillNo='" & QuoteSqlText(Trim(MsfView.Item(MsfView.Row, "BillNo") & "")) & "' and YearControl='" & QuoteSqlText(Trim(MsfView.Item(MsfView.Row, "YearControl") & "")) & "' and RDate='" & QuoteSqlText(Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy")) & "' and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "RecIssNo") & "") & " and isnull(de,'')<>'Y' and cuscode=" & Val(MsfView.Item(MsfView.Row, "CusCode") & "")
            RSTView = SKDATA(strViewSql, TranCon)
            If RSTView.Read Then
                ' The E-prefixed fields keep the record's original keys, for use once the edit is
                ' saved; they are cleared first so no values remain from an earlier record.
                ERefno = 0 : EBranch = 0 : ELotNo = 0 : ERecIssNo = 0 : EYearControl = "" : ENode_Id = "" : EBillNo = "" : ERDate = "" : CmbParty.Text = "" : CboBranch.Text = ""
                TxtRecIssNo.Text = Val(Trim(RSTView!RecIssNo & ""))
                DtpBillDate.Value = Format(RSTView!BillDate, "dd/MMM/yyyy")
                DtpTranDate.Value = Format(RSTView!RDate, "dd/MMM/yyyy")
                ERDate = Format(RSTView!RDate, "dd/MMM/yyyy")
                ERecIssNo = Val(Trim(RSTView!RecIssNo & ""))
                ERefno = Val(Trim(RSTView!RefNo & ""))
                EBranch = Val(Trim(RSTView!Branch & ""))
                ELotNo = Val(Trim(RSTView!LotNo & ""))
                EYearControl = Trim(RSTView!YearControl & "")
                ENode_Id = Trim(RSTView!Node_ID & "")
                EBillNo = Trim(RSTView!BillNo & "")
                TxtBillNo.Text = Trim(RSTView!InvoiceNo & "")
                ' Any RecIss value other than R, blank included, shows as ISSUE.
                If UCase(Trim(RSTView!RecIss & "")) = "R" Then CboRecIss.Text = "RECEIPT" Else CboRecIss.Text = "ISSUE"
                CboTaxType.Text = Trim(RSTView!TaxType & "")
                ' Each two-letter code maps to a combo entry written as NAME`CODE; an unknown or
                ' blank code falls back to OTHERS`OT, the same as OT.
                If UCase(Trim(RSTView!Trantype & "")) = "OT" Then
                    CboTrantype.Text = "OTHERS`OT"
                ElseIf UCase(Trim(RSTView!Trantype & "")) = "PU" Then
                    CboTrantype.Text = "PURCHASE`PU"
                ElseIf UCase(Trim(RSTView!Trantype & "")) = "PR" Then
                    CboTrantype.Text = "PURCHASE RETURN`PR"
                ElseIf UCase(Trim(RSTView!Trantype & "")) = "CN" Then
                    CboTrantype.Text = "CREDIT NOTE`CN"
                ElseIf UCase(Trim(RSTView!Trantype & "")) = "SA" Then
                    CboTrantype.Text = "SALES`SA"
                ElseIf UCase(Trim(RSTView!Trantype & "")) = "RE" Then
                    CboTrantype.Text = "REPAIR`RE"
                ElseIf UCase(Trim(RSTView!Trantype & "")) = "AP" Then
                    CboTrantype.Text = "APPROVAL`AP"
                ElseIf UCase(Trim(RSTView!Trantype & "")) = "MF" Then
                    CboTrantype.Text = "MANUFACTURING`MF"
                ElseIf UCase(Trim(RSTView!Trantype & "")) = "BR" Then
                    CboTrantype.Text = "BRANCH`BR"
                Else
                    CboTrantype.Text = "OTHERS`OT"
                End If
                ' Loads only the sale's customer into the party combo, then selects it and runs
                ' the party KeyDown handler, as if the user had confirmed it.
                CmbParty = FillComboBox(CmbParty, "Select Top 1 CusName Name,CusCode Code from Customer where cuscode=" & Val(RSTView!cuscode & ""), MainCon, "")
                If CmbParty.Items.Count > 0 Then CmbParty.Text = CmbParty.Items(0) : CmbParty_KeyDown(CmbParty, E1)
            End If
            ' The same header query runs again, this time to look up the sale's branch name for
            ' CboBranch.
            strViewSql = "select * from DPurchase C where refno=" & Val(MsfView.Item(MsfView.Row, "RefNo") & "") & " and BillNo='" & QuoteSqlText(Trim(MsfView.Item(MsfView.Row, "BillNo") & "")) & "' and YearControl='" & QuoteSqlText(Trim(MsfView.Item(MsfView.Row, "YearControl") & "")) & "' and RDate='" & QuoteSqlText(Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy")) & "' and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "RecIssNo") & "") & " and isnull(de,'')<>'Y' and cuscode=" & Val(MsfView.Item(MsfView.Row, "CusCode") & "")
            RSTView = SKDATA(strViewSql, TranCon)
            If RSTView.Read Then
                CboBranch = FillComboBox(CboBranch, "Select Top 1 Branch Name,BranchCode Code from .dbo.Branch with (nolock) where Branchcode=" & Val(RSTView!Branch & ""), MainCon, "")
                If CboBranch.Items.Count > 0 Then CboBranch.Text = CboBranch.Items(0)
            End If
            With Msf
                Dim I As Integer = 0
                Dim J As Integer = 0
                Dim PName As String = ""
                Dim IntLine As String = ""
                ' Loads the sale's item lines: only rows with Flag D and entry point DEASALES, not
                ' soft-deleted, not marked StGri and with a tax type, sorted by IntLineSet. The
                ' subqueries add the product, sub-product, style and size names from the main
                ' database.
                strViewSql = "Select *,(Select top 1 ProName from " & MAINDB & ".Dbo.Product where Procode=D.Procode) ProName,(Select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where Subcode=D.Subcode) SubProName,(Select top 1 StyleName from " & MAINDB & ".Dbo.StyleMaster where Stylecode=D.Stylecode) StyleName,(Select top 1 SizeName from " & MAINDB & ".Dbo.SizeMaster where Sizecode=D.Sizecode) SizeName from DPurchase D where isnull(De,'')<>'Y' and Flag='D' and EntryPoint in('DEASALES') and isnull(StGri,'')<>'Y' and refno=" & Val(MsfView.Item(MsfView.Row, "RefNo") & "") & " and BillNo='" & QuoteSqlText(Trim(MsfView.Item(MsfView.Row, "BillNo") & "")) & "' and YearControl='" & QuoteSqlText(Trim(MsfView.Item(MsfView.Row, "YearControl") & "")) & "' and RDate='" & QuoteSqlText(Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy")) & "' and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "RecIssNo") & "") & " and isnull(de,'')<>'Y' and isnull(TaxType,'')<>'' Order By IntLineSet"
                RSTView = SKDATA(strViewSql, TranCon)
                Do While RSTView.Read
                    ' Each record adds one row at the end of Msf, and column 0 holds that row's
                    ' index as the line number.
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = .Row
                    .Item(.Row, 1) = Trim(RSTView!ProName & "")
                    .Item(.Row, 2) = Val(RSTView!ProCode & "")
                    .Item(.Row, 3) = Trim(RSTView!SubProName & "")
                    .Item(.Row, 4) = Val(RSTView!SubCode & "")
                    .Item(.Row, 5) = Trim(RSTView!StyleName & "")
                    .Item(.Row, 6) = Val(RSTView!StyleCode & "")
                    .Item(.Row, 7) = Trim(RSTView!SizeName & "")
                    .Item(.Row, 8) = Val(RSTView!SizeCode & "")
                    .Item(.Row, 9) = Val(RSTView!Pieces & "")
                    ' Weight always shows three decimals, so 2.5 appears as 2.500 and a blank
                    ' weight as 0.000.
                    .Item(.Row, 10) = Format(Val(RSTView!Weight & ""), "0.000")
                    .Item(.Row, 11) = Trim(RSTView!Categorycode & "")
                    .Item(.Row, 12) = Trim(RSTView!Metal & "")
                    .Item(.Row, 13) = Trim(RSTView!MetalType & "")
                    .Item(.Row, 14) = Val(RSTView!PurchaseCode & "")
                    .Item(.Row, 15) = Val(RSTView!PTaxCode & "")
                Loop
                ' Once the lines are loaded, the totals are recalculated and the input fields
                ' cleared, and EntMode 2 puts the form in edit mode before the entry frame
                ' replaces the view frame.
                Calc()
                cls()
                EntMode = 2
                Frame1.Visible = True : FrameView.Visible = False
                CmbSubProduct.Focus()
            End With
        ElseIf e.KeyCode = Keys.Escape Then
            MsfView.Visible = False
        ElseIf e.KeyCode = Keys.Delete Then
            If MsgBox("Do You Confirm Delete", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
            With MsfView
                ' A row whose De cell is Y has already been deleted and is rejected before the
                ' user is asked for a reason.
                If UCase(Trim(.Item(.Row, "De") & "")) = "Y" Then MsgBox("Already Delete", MsgBoxStyle.OkOnly) : Exit Sub
                Dim StrLockConS As SqlCommand
                Dim IsDelete As Boolean = False
                Dim IsStockJournal As Boolean = True
                Dim VDelReason As String
                Dim VBLOK As Integer
                VDelReason = InputBox("Enter the Reason", "")
                ' The trimmed reason must be at least five characters, so "abc" or five spaces is
                ' refused.
                If Len(Trim(VDelReason)) < 5 Then MsgBox("Invalid Reason", MsgBoxStyle.OkOnly) : Exit Sub
                ' From here, any runtime error jumps to Err_Handler, which decides between retry,
                ' rollback and commit.
                On Error GoTo Err_Handler
                StrLockConS = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
Again:
                ' VBLOK stays 0 until the transaction has begun, so a retry from Again only rolls
                ' back work that was really started.
                VBLOK = 0
                MainForm.RSS = SKDATA("Select * from BControl", TranCon)
                If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
                MainForm.StrSqlT = New SqlCommand("select * from DPurchase", TranCon)
                ' State is read as a Boolean: Open is non-zero and Closed is zero, so an open
                ' connection is closed and then reopened.
                If MainForm.StrSqlT.Connection.State Then MainForm.StrSqlT.Connection.Close()
                MainForm.StrSqlT.Connection.Open() : MainForm.StrSqlT.ExecuteNonQuery()
                Dim I As Integer = 0
Check:
                ' Polls BControl until it finds a row whose Lok is not Y, which means no other
                ' delete holds the lock.
                RSTView = SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
                If RSTView.Read Then
                    If RSTView.IsClosed = False Then RSTView.Close()
                Else
                    If RSTView.IsClosed = False Then RSTView.Close()
                    I = I + 1
                    If I >= 1000 Then
                        Dim ANS As String = MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "J.DOE")
                        If ANS = vbYes Then GoTo Check
                        MsgBox("Sorry this Record Not Delete", MsgBoxStyle.OkOnly)
                        Exit Sub
                    Else
                        GoTo Check
                    End If
                End If
                If StrLockConS.Connection.State Then StrLockConS.Connection.Close()
                ' If the sale has any row marked as backed up (bckup = 'Y'), the delete is
                ' refused; the transaction has not begun yet, so there is nothing to roll back.
                strViewSql = "select * from " & TRANDB & ".Dbo.DPurchase C where refno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and YearControl=@YearControl and RDate=@RDate and isnull(bckup,'')='Y'"
                StrLockConS = New SqlCommand(strViewSql, MainCon)
                StrLockConS.Parameters.AddWithValue("@YearControl", Trim(MsfView.Item(MsfView.Row, "YearControl") & ""))
                StrLockConS.Parameters.AddWithValue("@RDate", Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy"))
                StrLockConS.Connection.Open() : StrLockConS.ExecuteNonQuery()
                MainForm.RSS = StrLockConS.ExecuteReader
                If MainForm.RSS.Read Then
                    MsgBox("Delete Not Allow", MsgBoxStyle.OkOnly)
                    Exit Sub
                End If
                If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
                ' Every update from here to the unlock runs in this single transaction on TranCon.
                TRANS = TranCon.BeginTransaction
                VBLOK = 1
                MainForm.StrSqlT = New SqlCommand("select * from DPurchase", TranCon) : MainForm.StrSqlT.Transaction = TRANS
                ' The parameters are added once and shared by every command text set below;
                ' @REDate comes from the row's REDate cell.
                MainForm.StrSqlT.Parameters.AddWithValue("@DelReason", Trim(VDelReason))
                MainForm.StrSqlT.Parameters.AddWithValue("@YearControl", Trim(.Item(.Row, "YearControl") & ""))
                MainForm.StrSqlT.Parameters.AddWithValue("@REDate", Trim(.Item(.Row, "REDate")))
                ' Setting Lok to Y inside the transaction makes other users' delete polls wait
                ' until this one commits or rolls back.
                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y'" : MainForm.StrSqlT.ExecuteNonQuery()
                ' DeTime is built from hours, minutes and seconds with no padding, so 9:05:07 is
                ' stored as 9:5:7.
                MainForm.StrSqlT.CommandText = "Update " & StrEstimate & "NonTaged set Transfered='',DelReason=@DelReason,de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(UserCode) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and RefNo=" & Val(.Item(.Row, "RefNo") & "") & " and YearControl =@YearControl and Rdate=@REDate"
                MainForm.StrSqlT.ExecuteNonQuery()
                MainForm.StrSqlT.CommandText = "Update " & StrEstimate & "NonTagStone set Transfered='',DelReason=@DelReason,de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(UserCode) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and RefNo=" & Val(.Item(.Row, "RefNo") & "") & " and YearControl =@YearControl and Rdate=@REDate"
                MainForm.StrSqlT.ExecuteNonQuery()
                ' Tagged stock and stones are not marked deleted; they are released by clearing
                ' IDate and the Transfered flag on the rows this sale issued.
                MainForm.StrSqlT.CommandText = "Update " & StrEstimate & "TagStone set Transfered='',IDate=Null where RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and IRefNo=" & Val(.Item(.Row, "RefNo") & "") & " and IYearControl =@YearControl and Idate=@REDate"
                MainForm.StrSqlT.ExecuteNonQuery()
                MainForm.StrSqlT.CommandText = "Update " & StrEstimate & "Taged set Transfered='',IDate=Null where RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and IRefNo=" & Val(.Item(.Row, "RefNo") & "") & " and IYearControl =@YearControl and Idate=@REDate"
                MainForm.StrSqlT.ExecuteNonQuery()
                MainForm.StrSqlT.CommandText = "Update Dpurchase set Transfered='',DelReason=@DelReason,de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and RefNo=" & Val(.Item(.Row, "RefNo") & "") & " and YearControl =@YearControl and Rdate=@REDate"
                MainForm.StrSqlT.ExecuteNonQuery()
                MainForm.StrSqlT.CommandText = "Update Outstanding set Transfered='',DelReason=@DelReason,de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and RefNo=" & Val(.Item(.Row, "RefNo") & "") & " and YearControl =@YearControl and Rdate=@REDate"
                MainForm.StrSqlT.ExecuteNonQuery()
                ' IsStockJournal is set to True above, so the Lot row on the head-office stock
                ' server is always marked deleted, with EDIT as its reason.
                If IsStockJournal = True Then MainForm.StrSqlT.CommandText = "Update [" & HOServer & "]." & STOCKDB & ".Dbo.Lot set de='Y',DelReason='EDIT',Transfered='',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(frmSKSUNMAIN.lblusercode.Text) & " where RefNo=" & Val(.Item(.Row, "RefNo") & "") & " and RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and YearControl=@YearControl and IDate=@REDate and isnull(de,'')<>'Y' " : MainForm.StrSqlT.ExecuteNonQuery()
                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'" : MainForm.StrSqlT.ExecuteNonQuery()
' Normal flow falls through into this label too, so an empty error description means every update
' succeeded and the work is committed.
Err_Handler:
                If Trim(Err.Description) <> "" Then
                    ' Answering Yes rolls back any started transaction and runs the whole delete
                    ' again from Again; answering No rolls back and stops.
                    If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = vbYes Then
                        Err.Description = ""
                        If VBLOK = 1 Then TRANS.Rollback()
                        Err.Description = "" : GoTo Again
                    End If
                    Err.Description = "" : TRANS.Rollback()
                Else
                    TRANS.Commit() : MsgBox("Delete Success", MsgBoxStyle.Information Or MsgBoxStyle.MsgBoxSetForeground, "J.Doe")
                End If
                ' The view is refreshed after a commit or a rollback, so the grid shows the
                ' current state of the records.
                Call cmdViewV_Click(cmdViewV, E1)
            End With
        End If
    End Sub
End Class
