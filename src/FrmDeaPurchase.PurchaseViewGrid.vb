' Keyboard commands on the MsfView result grid of the purchase form: Ctrl+P prints the grid, F4
' exports it to an .xls file and opens it in Excel, E loads the selected entry back into the entry
' form for editing, Escape hides the grid, and Delete soft-deletes the selected entry with a
' reason. Edit and delete both key on the selected row's RefNo, RecIssNo, BillNo, YearControl and
' date cells. Every DPurchase read in the edit path goes through OpenDPurchaseReader, which closes
' the previous reader on TranCon before opening the next, because the handler reuses one reader
' variable and one connection. Deletion waits on the BControl Lok flag, then marks rows in several
' tables inside one TranCon transaction, with On Error labels deciding rollback, retry or commit.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports C1.Win.C1FlexGrid
Imports System.IO
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Math
Imports Microsoft.VisualBasic

Partial Public Class FrmDeaPurchase
    Inherits System.Windows.Forms.Form

    Private Sub MsfView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfView.KeyDown
        Dim rs As SqlDataReader = Nothing
        Dim QryStr As String = ""

        QryStr = ""
        ' D is rejected before any other test, whatever modifiers are held, so Ctrl+D does nothing
        ' here either.
        If e.KeyCode = Keys.D Then Exit Sub
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            ' The header shows the DtpFrDate to DtpToDate range in dd/MMM/yyyy form; in the footer
            ' the two tabs push the page counter into the right-hand section, with {0} and {1}
            ' filled in by the grid's print routine.
            QryStr = "REPORT FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            MsfView.PrintGrid("REPORT", PrintGridFlags.ShowPrintDialog + PrintGridFlags.ShowPreviewDialog + PrintGridFlags.ShowPageSetupDialog + PrintGridFlags.FitToPage, QryStr, "" & vbTab & vbTab & "Page {0} of {1}")
            Exit Sub
        ElseIf e.KeyCode = Keys.F4 Then
            Dim SFD As New SaveFileDialog
            Dim FilePath As String = ""
            SFD.Filter = "(*.xls)|*.xls"
            ' Cancelling the dialog leaves FilePath empty, which the next check reports as an
            ' invalid file.
            If SFD.ShowDialog = Windows.Forms.DialogResult.OK Then FilePath = SFD.FileName
            SFD.Dispose()
            If Trim(FilePath) = "" Then MsgBox("InValid File") : Exit Sub
            ' The file is written before Excel is looked for, so it stays on disk even when Excel
            ' cannot be started.
            MsfView.SaveExcel(FilePath, "Report", FileFlags.IncludeFixedCells)
            Dim ExcelSheet = StartExcel()
            If ExcelSheet Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ExcelSheet.Workbooks.Open(FilePath)
            ExcelSheet.Visible = True
        ElseIf e.KeyCode = Keys.E Then
            Dim I As Integer
            I = MsfView.Row
            Call cmdAdd_Click(cmdAdd, SKClick)
            ' Val turns a blank or non-numeric grid cell into 0, which is then used as the key;
            ' BillNo, YearControl and the date are bound as parameters by OpenDPurchaseReader.
            QryStr = "select * from DPurchase C where refno=" & Val(MsfView.Item(MsfView.Row, "RefNo") & "") & " and BillNo=@BillNo and YearControl=@YearControl and RDate=@RDate and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "RecIssNo") & "") & " and isnull(de,'')<>'Y' and cuscode=" & Val(MsfView.Item(MsfView.Row, "CusCode") & "")
            rs = OpenDPurchaseReader(rs, QryStr, Trim(MsfView.Item(MsfView.Row, "BillNo") & ""), Trim(MsfView.Item(MsfView.Row, "YearControl") & ""), Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy"))
            ' Only the first matching header row is used; if none matches, the form keeps whatever
            ' cmdAdd_Click left, and the detail lines below are still loaded.
            If rs.Read Then
                ' The E-prefixed fields are cleared first so nothing from a previously edited
                ' entry survives, then refilled from this row's key columns.
                ERefno = 0
                EBranch = 0
                ELotNo = 0
                ERecIssNo = 0
                EYearControl = ""
                ENode_Id = ""
                EBillNo = ""
                ERDate = ""
                CmbParty.Text = "" : CboBranch.Text = ""
                TxtRecIssNo.Text = Val(Trim(rs!RecIssNo & ""))
                DtpBillDate.Value = Format(rs!BillDate, "dd/MMM/yyyy")
                DtpTranDate.Value = Format(rs!RDate, "dd/MMM/yyyy")
                ERDate = Format(rs!RDate, "dd/MMM/yyyy")
                ERecIssNo = Val(Trim(rs!RecIssNo & ""))
                ERefno = Val(Trim(rs!RefNo & ""))
                EBranch = Val(Trim(rs!Branch & ""))
                ELotNo = Val(Trim(rs!LotNo & ""))
                EYearControl = Trim(rs!YearControl & "")
                ENode_Id = Trim(rs!Node_ID & "")
                EBillNo = Trim(rs!BillNo & "")
                TxtBillNo.Text = Trim(rs!InvoiceNo & "")

                If UCase(Trim(rs!RecIss & "")) = "R" Then
                    CboRecIss.Text = "RECEIPT"
                Else
                    CboRecIss.Text = "ISSUE"
                End If
                CboTaxType.Text = Trim(rs!TaxType & "")
                ' Stored codes map to combo texts of the form NAME`CODE, e.g. PR becomes PURCHASE
                ' RETURN`PR; any code not listed, blank included, falls back to OTHERS`OT.
                If UCase(Trim(rs!Trantype & "")) = "OT" Then
                    CboTrantype.Text = "OTHERS`OT"
                ElseIf UCase(Trim(rs!Trantype & "")) = "PU" Then
                    CboTrantype.Text = "PURCHASE`PU"
                ElseIf UCase(Trim(rs!Trantype & "")) = "PR" Then
                    CboTrantype.Text = "PURCHASE RETURN`PR"
                ElseIf UCase(Trim(rs!Trantype & "")) = "CN" Then
                    CboTrantype.Text = "CREDIT NOTE`CN"
                ElseIf UCase(Trim(rs!Trantype & "")) = "SA" Then
                    CboTrantype.Text = "SALES`SA"
                ElseIf UCase(Trim(rs!Trantype & "")) = "RE" Then
                    CboTrantype.Text = "REPAIR`RE"
                ElseIf UCase(Trim(rs!Trantype & "")) = "AP" Then
                    CboTrantype.Text = "APPROVAL`AP"
                ElseIf UCase(Trim(rs!Trantype & "")) = "MF" Then
                    CboTrantype.Text = "MANUFACTURING`MF"
                ElseIf UCase(Trim(rs!Trantype & "")) = "BR" Then
                    CboTrantype.Text = "BRANCH`BR"
                Else
                    CboTrantype.Text = "OTHERS`OT"
                End If
                ' The party combo is filled with at most the one customer of this header, which is
                ' then selected and passed to CmbParty_KeyDown as if a key had been pressed, so
                ' that handler's selection logic runs here too.
                CmbParty = FillComboBox(CmbParty, "Select Top 1 CusName Name,CusCode Code from Customer where cuscode=" & Val(rs!cuscode & "") & "", MainCon, "")
                If CmbParty.Items.Count > 0 Then
                    CmbParty.Text = CmbParty.Items.Item(0)
                    Call CmbParty_KeyDown(CmbParty, E1)
                End If
            End If

            ' The header is read a second time to take its Branch; OpenDPurchaseReader closes the
            ' first reader before reopening.
            QryStr = "select * from DPurchase C where refno=" & Val(MsfView.Item(MsfView.Row, "RefNo") & "") & " and BillNo=@BillNo and YearControl=@YearControl and RDate=@RDate and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "RecIssNo") & "") & " and isnull(de,'')<>'Y' and cuscode=" & Val(MsfView.Item(MsfView.Row, "CusCode") & "")
            rs = OpenDPurchaseReader(rs, QryStr, Trim(MsfView.Item(MsfView.Row, "BillNo") & ""), Trim(MsfView.Item(MsfView.Row, "YearControl") & ""), Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy"))
            If rs.Read Then
                CboBranch = FillComboBox(CboBranch, "Select Top 1 Branch Name,BranchCode Code from .dbo.Branch with (nolock) where Branchcode=" & Val(rs!Branch & "") & "", MainCon, "")
                If CboBranch.Items.Count > 0 Then
                    CboBranch.Text = CboBranch.Items.Item(0)
                End If
            End If

            With Msf
                Dim J As Integer, K As Integer, Str As String, Str1 As String
                J = 0 : K = 0 : Str = "" : Str1 = ""

                ' Detail lines: only rows with Flag D from the DEAPURCHASE entry point, not
                ' deleted, not flagged StGri and with a non-empty TaxType, in IntLineSet order;
                ' names come from MAINDB lookups by code.
                QryStr = "Select *,(Select top 1 ProName from " & MAINDB & ".Dbo.Product where Procode=D.Procode) ProName,(Select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where Subcode=D.Subcode) SubProName,(Select top 1 StyleName from " & MAINDB & ".Dbo.StyleMaster where Stylecode=D.Stylecode) StyleName,(Select top 1 SizeName from " & MAINDB & ".Dbo.SizeMaster where Sizecode=D.Sizecode) SizeName from DPurchase D where isnull(De,'')<>'Y' and Flag='D' and EntryPoint in('DEAPURCHASE') and isnull(StGri,'')<>'Y' and refno=" & Val(MsfView.Item(MsfView.Row, "RefNo") & "") & " and BillNo=@BillNo and YearControl=@YearControl and RDate=@RDate and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "RecIssNo") & "") & " and isnull(de,'')<>'Y' and isnull(TaxType,'')<>'' Order By IntLineSet"
                rs = OpenDPurchaseReader(rs, QryStr, Trim(MsfView.Item(MsfView.Row, "BillNo") & ""), Trim(MsfView.Item(MsfView.Row, "YearControl") & ""), Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy"))
                While rs.Read
                    ' Each line is appended after the rows Msf already holds; column 0 gets the
                    ' grid row index, and columns 1 to 15 keep a fixed layout of name and code
                    ' pairs, then pieces, weight and the remaining codes.
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = .Row
                    .Item(.Row, 1) = Trim(rs!ProName & "")
                    .Item(.Row, 2) = Val(rs!ProCode & "")
                    .Item(.Row, 3) = Trim(rs!SubProName & "")
                    .Item(.Row, 4) = Val(rs!SubCode & "")
                    .Item(.Row, 5) = Trim(rs!StyleName & "")
                    .Item(.Row, 6) = Val(rs!StyleCode & "")
                    .Item(.Row, 7) = Trim(rs!SizeName & "")
                    .Item(.Row, 8) = Val(rs!SizeCode & "")
                    .Item(.Row, 9) = Val(rs!Pieces & "")
                    ' Weight is shown with three decimals, e.g. 12.5 becomes 12.500 and a blank
                    ' becomes 0.000.
                    .Item(.Row, 10) = Format(Val(rs!Weight & ""), "0.000")
                    .Item(.Row, 11) = Trim(rs!Categorycode & "")
                    .Item(.Row, 12) = Trim(rs!Metal & "")
                    .Item(.Row, 13) = Trim(rs!MetalType & "")
                    .Item(.Row, 14) = Val(rs!PurchaseCode & "")
                    .Item(.Row, 15) = Val(rs!PTaxCode & "")
                End While
            End With
            Calc()
            cls()
            EntMode = 2
            Frame1.Visible = True
            FrameView.Visible = False
            CmbSubProduct.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape only hides the grid; FrameView itself stays visible.
            MsfView.Visible = False
        ElseIf e.KeyCode = Keys.Delete Then
            If MsgBox("Do You Confirm Delete", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                With MsfView
                    Dim bckup As Boolean = True
                    Dim deedit As Boolean = False
                    Dim Ans As String, Ans1 As String, Chk As SqlCommand, i As Integer, Tim As Integer
                    Dim Rs1 As SqlDataReader

                    ' A row already marked De=Y is refused before a reason is asked for.
                    If UCase(Trim(.Item(.Row, "De") & "")) = "Y" Then MsgBox("Already Delete") : Exit Sub
                    Ans = InputBox("Enter the Reason")
                    ' The reason must have at least five characters after trimming, e.g. "dup" is
                    ' refused.
                    If Len(Trim(Ans)) < 5 Then MsgBox("Invalid Reason") : Exit Sub
                    '------------
                    On Error GoTo L1
                    Chk = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
Entry:
                    ' i stays 0 until the transaction is begun, telling L1 whether there is a
                    ' transaction to roll back before a retry.
                    i = 0
                    MainForm.RSS = SKDATA("Select * from BControl", TranCon)
                    If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()
                    ' TranCon is closed and reopened through this command, so each pass, including
                    ' a retry from L1, starts on a freshly opened connection.
                    MainForm.StrSqlT = New SqlCommand("select * from DPurchase", TranCon)
                    If MainForm.StrSqlT.Connection.State <> ConnectionState.Closed Then MainForm.StrSqlT.Connection.Close()
                    MainForm.StrSqlT.Connection.Open()
                    MainForm.StrSqlT.ExecuteNonQuery()
                    Tim = 0
L4:
                    ' Polls BControl for a row whose Lok is not Y; the delete goes ahead as soon
                    ' as one exists.
                    Rs1 = SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
                    If Rs1.Read Then
                        If Not Rs1.IsClosed Then Rs1.Close()
                        GoTo L2
                    Else
                        If Not Rs1.IsClosed Then Rs1.Close()
                        ' Tim is never reset, so the first prompt comes after 1000 failed polls,
                        ' and after a Yes each further failed poll (Tim 1001 and up) prompts again
                        ' at once.
                        Tim = Tim + 1
                        If Not Tim >= 1000 Then GoTo L4
                        Ans1 = MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "S.SOLSATRO")
                        If Ans1 = vbYes Then GoTo L4 Else MsgBox("Sorry this Record Not Delete") : Exit Sub
                    End If
L2:
                    '------------
                    If Chk.Connection.State <> ConnectionState.Closed Then Chk.Connection.Close()
                    ' An entry with DPurchase rows carrying bckup=Y in TRANDB cannot be deleted;
                    ' YearControl and the date are bound as parameters, the other values are
                    ' written into the text.
                    QryStr = "select * from " & TRANDB & ".Dbo.DPurchase C where refno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and YearControl=@YearControl and RDate=@RDate and isnull(bckup,'')='Y'"
                    Chk = New SqlCommand(QryStr, MainCon)
                    Chk.Parameters.AddWithValue("@YearControl", Trim(MsfView.Item(MsfView.Row, "YearControl") & ""))
                    Chk.Parameters.AddWithValue("@RDate", Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy"))
                    Chk.Connection.Open()
                    Chk.ExecuteNonQuery()
                    MainForm.RSS = Chk.ExecuteReader
                    If MainForm.RSS.Read Then
                        MsgBox("Delete Not Allow")
                        Exit Sub
                    End If
                    If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()
                    '------------
                    TRANS = TranCon.BeginTransaction
                    i = 1
                    MainForm.StrSqlT = New SqlCommand("select * from DPurchase", TranCon)
                    MainForm.StrSqlT.Transaction = TRANS
                    ' Lok is set to Y inside the transaction, the same flag the L4 loop waits on,
                    ' and set back to N just before the commit.
                    MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y'"
                    MainForm.StrSqlT.ExecuteNonQuery()
                    ' These three parameters are added once and reused by every command text that
                    ' follows; the deletion matches the row's REDate cell.
                    MainForm.StrSqlT.Parameters.AddWithValue("@DelReason", Trim(Ans))
                    MainForm.StrSqlT.Parameters.AddWithValue("@YearControl", Trim(.Item(.Row, "YearControl") & ""))
                    MainForm.StrSqlT.Parameters.AddWithValue("@REDate", Trim(.Item(.Row, "REDate")))
                    ' Deleted rows are stamped with the reason, user code, a dd/MMM/yyyy date and
                    ' a time built from Now.Hour, Now.Minute and Now.Second without zero padding,
                    ' e.g. 9:5:7.
                    MainForm.StrSqlT.CommandText = "Update " & StrEstimate & "NonTaged set Transfered='',DelReason=@DelReason,de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(UserCode) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and RefNo=" & Val(.Item(.Row, "RefNo") & "") & " and YearControl =@YearControl and Rdate=@REDate"
                    MainForm.StrSqlT.ExecuteNonQuery()
                    MainForm.StrSqlT.CommandText = "Update " & StrEstimate & "NonTagStone set Transfered='',DelReason=@DelReason,de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(UserCode) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and RefNo=" & Val(.Item(.Row, "RefNo") & "") & " and YearControl =@YearControl and Rdate=@REDate"
                    MainForm.StrSqlT.ExecuteNonQuery()
                    ' Tagged rows are not marked deleted; they are released by clearing IDate and
                    ' Transfered on rows issued under this RefNo, year and date.
                    MainForm.StrSqlT.CommandText = "Update " & StrEstimate & "TagStone set Transfered='',IDate=Null where RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and IRefNo=" & Val(.Item(.Row, "RefNo") & "") & " and IYearControl =@YearControl and Idate=@REDate"
                    MainForm.StrSqlT.ExecuteNonQuery()
                    MainForm.StrSqlT.CommandText = "Update " & StrEstimate & "Taged set Transfered='',IDate=Null where RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and IRefNo=" & Val(.Item(.Row, "RefNo") & "") & " and IYearControl =@YearControl and Idate=@REDate"
                    MainForm.StrSqlT.ExecuteNonQuery()
                    ' DPurchase and Outstanding rows of the entry are marked deleted the same way
                    ' as the non-tagged tables.
                    MainForm.StrSqlT.CommandText = "Update Dpurchase set Transfered='',DelReason=@DelReason,de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and RefNo=" & Val(.Item(.Row, "RefNo") & "") & " and YearControl =@YearControl and Rdate=@REDate"
                    MainForm.StrSqlT.ExecuteNonQuery()
                    MainForm.StrSqlT.CommandText = "Update Outstanding set Transfered='',DelReason=@DelReason,de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and RefNo=" & Val(.Item(.Row, "RefNo") & "") & " and YearControl =@YearControl and Rdate=@REDate"
                    MainForm.StrSqlT.ExecuteNonQuery()
                    ' bckup is set True at the top of this block, so the Lot rows on the HOServer
                    ' linked server are always marked deleted with reason EDIT, through the same
                    ' transaction command.
                    If bckup = True Then
                        MainForm.StrSqlT.CommandText = "Update [" & HOServer & "]." & STOCKDB & ".Dbo.Lot set de='Y',DelReason='EDIT',Transfered='',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(frmSKSUNMAIN.lblusercode.Text) & " where RefNo=" & Val(.Item(.Row, "RefNo") & "") & " and RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and YearControl=@YearControl and IDate=@REDate and isnull(de,'')<>'Y' "
                        MainForm.StrSqlT.ExecuteNonQuery()
                    End If
                    MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'"
                    MainForm.StrSqlT.ExecuteNonQuery()
L1:
                    ' Normal flow also falls through to here with an empty Err.Description and
                    ' commits.
                    If Trim(Err.Description) <> "" Then
                        ' Yes rolls back if the transaction was begun and reruns the whole
                        ' sequence from Entry, lock wait included; No rolls back.
                        If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = vbYes Then
                            Err.Description = ""
                            If i = 1 Then
                                TRANS.Rollback()
                            End If
                            Err.Description = ""
                            GoTo Entry
                        Else
                            Err.Description = ""
                            TRANS.Rollback()
                        End If
                    Else
                        TRANS.Commit()
                        MsgBox("Delete Success", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "S.Solsatro")
                    End If
                    ' The view is refreshed on every path that reaches here, whether committed or
                    ' rolled back.
                    cmdViewV_Click(cmdViewV, E1)
                End With
            End If
        End If
    End Sub

    Private Function OpenDPurchaseReader(ByVal Prev As SqlDataReader, ByVal Sql As String, ByVal BillNo As String, ByVal YearControl As String, ByVal RDate As String) As SqlDataReader
        If Prev IsNot Nothing AndAlso Not Prev.IsClosed Then Prev.Close()
        Dim Cmd As New SqlCommand(Sql, TranCon)
        Cmd.Parameters.AddWithValue("@BillNo", BillNo)
        Cmd.Parameters.AddWithValue("@YearControl", YearControl)
        Cmd.Parameters.AddWithValue("@RDate", RDate)
        If TranCon.State <> ConnectionState.Open Then TranCon.Open()
        Return Cmd.ExecuteReader
    End Function

End Class
