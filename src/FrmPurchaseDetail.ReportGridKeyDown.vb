' Handles keys pressed on the report grid: Ctrl+P prints, F4 exports to Excel, F3 rebuilds
' melting-process totals, and G prepares a transfer to the head-office branch. Printing and the F3
' update both read the checked branches, the cash counter and the date pickers, so those filters
' should match what the grid shows. F3 works inside one transaction on TranCon and closes that
' connection when it ends. G fills the destination branch and party combos, then moves focus to
' the transfer date.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports C1.Win.C1FlexGrid
Partial Public Class FrmPurchaseDetail
    Inherits System.Windows.Forms.Form

    Private Sub MsfReport_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        Dim Mcnt As Integer = 0, a As Integer = 0
        ' Mcnt becomes 1 only when Control is the sole modifier, so Ctrl+Shift+P leaves it 0 and
        ' falls through to the other key checks.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Mcnt = 1
        Else
            Mcnt = 0
        End If
        ' The print path always ends with Exit Sub, so F4, F3 and G are never tested after Ctrl+P.
        If Mcnt = 1 Then
            ' No is the default button; answering No prints through RecPrint instead of the grid.
            If MsgBox("Do You Want Lazer Print", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "R.Anand") = MsgBoxResult.Yes Then
                Dim Head, BrName As String, PageHead As String
                Head = "" : BrName = ""
                With CboBranch
                    ' Each branch item's text is read as name, backtick, code; the name part goes
                    ' into the heading. For example, checked "MAIN`1" and "EAST`2" give
                    ' "MAIN,EAST".
                    For a = 0 To .Items.Count - 1
                        If .Items(a).Checked = True Then
                            If Trim(BrName) <> "" Then BrName = BrName & ","
                            ' The comma is added before this test, so a checked ALL item still
                            ' contributes a separator but no name.
                            If Trim(Mid(Trim(.Items(a).Text), 1, 10)) = "ALL" Then
                            Else
                                BrName = BrName & Trim(Mid(.Items(a).Text, 1, InStr(Trim(.Items(a).Text), "`") - 1))
                            End If
                        End If
                    Next : End With
                ' For example, branch text "MAIN" and counter "C1" give "MAIN -C1"; with no
                ' counter the result is "MAIN " with no dash.
                BrName = BrName & " " & IIf(Trim(CboCashCounter.Text) = "", "", "-") & Trim(CboCashCounter.Text)
                Head = "PURCHASE DETAIL [" & BrName & "] FROM  " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
                Dim MsfPrnDoc As System.Drawing.Printing.PrintDocument
                PageHead = ""
                ' Settings are changed on the grid's own PrintDocument, so PrintGrid picks them
                ' up; margins are in hundredths of an inch.
                MsfPrnDoc = Me.MsfReport.PrintParameters.PrintDocument
                With MsfPrnDoc.DefaultPageSettings
                    .Landscape = False
                    If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRE0" Then
                        .Margins.Left = 100
                        .Margins.Top = 100
                        .Margins.Bottom = 100
                        .Margins.Right = 100
                    ElseIf UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                        ' These company codes get signature captions in the footer and a 300
                        ' bottom margin to leave room for signing.
                        PageHead = "       Prepared                                       Checked                                  Recommand                                 Authorised"
                        .Margins.Left = 100
                        .Margins.Top = 100
                        .Margins.Bottom = 300
                        .Margins.Right = 100
                    Else
                        .Margins.Left = 50
                        .Margins.Top = 100
                        .Margins.Bottom = 100
                        .Margins.Right = 10
                    End If
                End With
                ' The footer is PageHead, two tabs, then the page text, whose {0} and {1} are
                ' filled with the page number and page count.
                Me.MsfReport.PrintGrid("PURCHASEDETAIL", PrintGridFlags.FitToPage Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ShowPrintDialog, Head, PageHead & vbTab & vbTab & "Page {0} of {1}")
            Else
                Call RecPrint()
            End If
            Exit Sub
        End If
        If e.KeyCode = Keys.F4 Then
            Dim SaveFD As New System.Windows.Forms.SaveFileDialog
            Dim strFile As String = ""
            SaveFD.Filter = "(*.xls)|*.xls"
            If SaveFD.ShowDialog = Windows.Forms.DialogResult.OK Then
                strFile = SaveFD.FileName
            End If
            SaveFD.Dispose()
            ' Cancelling the dialog leaves strFile empty, so the export stops here.
            If Trim(strFile) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            Dim Ftyp As FileFlags
            Ftyp = FileFlags.IncludeFixedCells
            ' IncludeFixedCells writes the header rows to the sheet as well.
            MsfReport.SaveExcel(strFile, "PURCHASE", Ftyp)
            Dim Excel As Object
            ' Excel is late-bound through Object; StartExcel returning Nothing is treated as Excel
            ' not being installed.
            Excel = StartExcel()
            If Excel Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            Else
                Excel.Workbooks.Open(strFile)
                Excel.Visible = True
            End If
        ElseIf e.KeyCode = Keys.F3 Then
            If MsgBox("Are You UpDate", vbCritical + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, "R.Anand") = MsgBoxResult.Yes Then
                ' FrmMsgBox reads the shared MsgMessage, MsgTitle and MsgShow values and writes
                ' the typed text to MsgReturn.
                MsgReturn = "" : MsgMessage = "Enter Password" : MsgTitle = "R.Anand"
                FrmMsgBox.TxtInput.PasswordChar = "*"
                FrmMsgBox.TxtInput.Text = ""
                MsgShow = "3"
                FrmMsgBox.ShowDialog()
                ' The mask is cleared afterwards so later uses of the shared dialog show plain
                ' text.
                FrmMsgBox.TxtInput.PasswordChar = ""
                ' The typed value is trimmed and upper-cased; the stored parameter is only
                ' upper-cased.
                If UCase(Trim(MsgReturn)) = UCase(SKPARAMCONTROL("MELTINGUPDATEPASSWORD", "PARAMTEXT")) Then
                Else
                    MsgBox("Invalid Password")
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
            Dim cnsaleCondt As String = "", BrCondt As String, Tquery As String
            If Trim(CboCashCounter.Text) <> "" Then
                cnsaleCondt = " and D.CashCounterCode=(Select top 1 CashCounterCode from " & MAINDB & ".Dbo.CashCounter where Cashcounter='" & Replace(Trim(CboCashCounter.Text), "'", "''") & "') "
            End If
            Dim BrCode As String = ""
            BrCondt = ""
            With CboBranch
                For a = 0 To .Items.Count - 1
                    If .Items(a).Checked = True Then
                        If Trim(Mid(Trim(.Items(a).Text), 1, 10)) = "ALL" Then
                        Else
                            ' The numeric code after the backtick is kept, so "MAIN`1" and
                            ' "EAST`2" build "1,2,".
                            BrCondt = BrCondt & Val(Trim(Mid(.Items(a).Text, InStr(Trim(.Items(a).Text), "`") + 1))) & ","
                        End If
                    End If
                Next
            End With
            ' With no codes there is no branch filter. A trailing comma is stripped and the list
            ' wrapped, so "1,2," becomes " and isnull(branch,0) in(1,2) ".
            If Trim(BrCondt) = "" Then
            ElseIf Trim(BrCondt) = "0" Then
            ElseIf Mid(Trim(BrCondt), Len(Trim(BrCondt)), 1) = "," Then
                BrCondt = Mid(RTrim(BrCondt), 1, Len(RTrim(BrCondt)) - 1)
                BrCondt = " and isnull(branch,0) in(" & BrCondt & ") "
            Else
            End If
            ' Rows whose RDate lies within both dates, inclusive, are flagged de='Y' before the
            ' new totals are inserted.
            Tquery = "UpDate MeltingProcess Set de='Y' where RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            If Trim(CboMetal.Text) <> "" Then
                Tquery = Tquery & " and Metal=(select top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "')"
            End If
            Tquery = Tquery & BrCondt
            ' The flagging and the insert below run in one transaction: if either fails, both are rolled back.
            Dim PCmd As SqlCommand = SKCommand(Tquery, TranCon)
            ' The command may run as long as the connection's own timeout allows.
            PCmd.CommandTimeout = TranCon.ConnectionTimeout
            PCmd.Transaction = TranCon.BeginTransaction
            Try
                PCmd.ExecuteNonQuery()
                Tquery = "insert into MeltingProcess(RDate,Branch,Remark1,ProCode,Weight,LessWeight,NetWeight,PureWeight,PureWeights,Metal)"
                Tquery = Tquery & "select RDate,Branch,StockType,Procode,SUM(Weight) GrsWeight,SUM(LessWeight) LessWeight,SUM(NetWeight) NetWeight,"
                ' The source table name ends with Node_ID, so each node reads its own report
                ' table. Rows are summed per date, stock type, product code, metal and branch.
                Tquery = Tquery & "Sum(PureWeight) PureWeight,Sum(PureWeights) PureWeights,Metalcode from " & RepTranDB & ".Dbo.PURSDET" & Trim(Node_ID) & ""
                Tquery = Tquery & " group by RDate,StockType,Procode,Metalcode,Branch"
                PCmd.CommandText = Tquery
                PCmd.ExecuteNonQuery()
                PCmd.Transaction.Commit()
                MsgBox("UpDate Over")
            Catch ex As Exception
                ' A SqlTransaction that is already finished has no Connection, so rollback is
                ' skipped in that case.
                If PCmd.Transaction.Connection IsNot Nothing Then PCmd.Transaction.Rollback()
                MsgBox(ex.Message & " Error. Kindly ReTry")
            End Try
            ' TranCon is closed whether the update succeeded or failed.
            TranCon.Close()
        ElseIf e.KeyCode = Keys.G Then
            ' Rows already marked Y in GenYN cannot start a transfer.
            If UCase(Trim(MsfReport.Item(MsfReport.Row, "GenYN") & "")) = "Y" Then
                MsgBox("Invalid Selection") : Exit Sub
            End If
            Dim BR_LOCK As SqlClient.SqlDataReader, BrCode As String
            BrCode = ""
            ' The branch flagged 'H' is taken as head office, and only the first such row is used.
            BR_LOCK = SKDATA("Select * from Branch with (nolock) where isnull(Flag,'')='H'", MainCon)
            If BR_LOCK.Read Then
                TransferCompCode = ""
                ' The dealer key joins the default branch and the head-office code. For example,
                ' DefaultBranch 3 and BranchCode 1 give "BI3-1", which is then matched against
                ' AcHeadMaster.DealerSeal.
                BrCode = "BI" & Val(DefaultBranch) & "-" & Val(BR_LOCK.Item("BranchCode") & "")
                TransferCompCode = Trim(BR_LOCK.Item("CompCode") & "")
                CboToBranch = FillComboBox1(CboToBranch, "SELECT BRANCH NAME,BRANCHCODE CODE FROM Branch with (nolock) where BRANCHCODE=" & Val(BR_LOCK.Item("BranchCode") & "") & " ORDER BY NAME", MainCon, "", 1)
                If CboToBranch.Items.Count > 0 Then CboToBranch.Text = CboToBranch.Items(0)
                ' The reader is closed before the same variable is reused for the party lookup.
                BR_LOCK.Close()
                BR_LOCK = SKDATA("Select * From AcHeadMaster where DealerSeal='" & Trim(BrCode) & "' and isnull(de,'')<>'Y' ", TranCon)
                If BR_LOCK.Read Then
                    CmbParty = FillComboBox(CmbParty, "Select Top 1 CusName Name,CusCode Code from Customer with (nolock) where cuscode=" & Val(BR_LOCK.Item("cuscode") & "") & "", MainCon, "")
                    If CmbParty.Items.Count > 0 Then CmbParty.Text = CmbParty.Items(0)
                    BR_LOCK.Close()
                Else
                    BR_LOCK.Close()
                    MsgBox("Branch Party Name Not Exist") : Exit Sub
                End If
            Else
                BR_LOCK.Close()
                MsgBox("Invalid Head Office") : Exit Sub
            End If
            ' Focus moves to the transfer date so the transfer entry can continue.
            DtpTranDate.Focus()
        End If
    End Sub
End Class
