' Handles the keyboard on the smith-details grid and on the fields that pick a customer and a
' branch. On the grid, Ctrl+P prints it with the chosen date range as the header, Enter opens the
' row's source record in the transaction form, and F4 saves the grid to a workbook and opens it in
' Excel. The ID and cell-number lookups each read the customer table, fill the ledger combo for
' the found customer code, select its first entry and pass on to the ledger combo's key handler.
' Branch keys fill the branch list with a query chosen by company code and the head-office flag.
Imports System.Data.SqlClient
Partial Public Class FrmSmithDetails
    Inherits System.Windows.Forms.Form

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Dim Str As String = "", FpStr As String = ""
            ' Both picker values are formatted as two-digit day, abbreviated month name and
            ' four-digit year to build the printed header line.
            Str = "SMITH DETAILS From " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " To " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            Msf.PrintGrid("SMITH DETAILS", CType(29, C1.Win.C1FlexGrid.PrintGridFlags), Str, vbTab & vbTab & _
            "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.Enter Then
            ' Marking Enter handled keeps the grid from also acting on the key, such as moving to
            ' the next row.
            e.Handled = True
            With Msf
                ' Enter does nothing unless the row can locate its record: column 17 and columns 1
                ' and 2 must be non-blank, and columns 18, 0, 3 and 16 must give Val above zero.
                If Trim(.Item(.Row, 17) & "") <> "" And Val(.Item(.Row, 18) & "") > 0 And Val(.Item(.Row, 0) & "") > 0 And Val(.Item(.Row, 3) & "") > 0 And Val(.Item(.Row, 16) & "") > 0 And Trim(.Item(.Row, 1) & "") <> "" And Trim(.Item(.Row, 2) & "") <> "" Then
                    ' Only rows whose trimmed, upper-cased column 17 equals one of these two names
                    ' open the transaction form; any other name is ignored.
                    If UCase(Trim(.Item(.Row, 17) & "")) = "TRANSACTIONRECFRM" Or UCase(Trim(.Item(.Row, 17) & "")) = "ORNAMENTS RECEIPTS / ISSUE" Then
                        ' ReturnSet is set to this form's name before the main form's menu handler
                        ' opens the entry form.
                        ReturnSet = "SMITH DETAILS"
                        MainForm.VISIBLES()
                        MainForm.MnuOrnamentMetalEntry_Click(MainForm.MnuOrnamentMetalEntry, SKClick)

                        ' Builds the filter from the row: column 0 to RefNo, 3 to RecIssNo, 1 to
                        ' YearControl, 16 to Branch, 2 to RDate and 18 to CusCode. Text columns
                        ' have single quotes doubled, and numeric ones pass through Val, so a
                        ' RefNo cell of "12" gives " and isnull(D.RefNo,0)=12".
                        TransactionRecFrm.TxtFilters.Text = " and isnull(D.RefNo,0)=" & Val(Msf.Item(Msf.Row, 0) & "") & " and isnull(D.RecIssNo,0)=" & Val(Msf.Item(Msf.Row, 3) & "") & " and isnull(D.YearControl,'')='" & Replace(Trim(Msf.Item(Msf.Row, 1) & ""), "'", "''") & "' and isnull(D.Branch,0)=" & Val(Msf.Item(Msf.Row, 16) & "") & " and D.RDate='" & Replace(Trim(Msf.Item(Msf.Row, 2) & ""), "'", "''") & "' and isnull(D.CusCode,0)=" & Val(Msf.Item(Msf.Row, 18) & "") & " "

                        ' The filter text must already be set when the view command runs, because
                        ' the view is triggered straight after it is written.
                        TransactionRecFrm.CmdView_Click(TransactionRecFrm.CmdView, SKClick)
                    End If
                End If
            End With
        ElseIf e.KeyCode = Keys.F4 Then
            Dim FileDLG As New SaveFileDialog
            Dim strfile As String = ""
            FileDLG.Filter = "(*.xls)|*.xls"
            ' On cancel strfile stays empty, which the check below turns into an error message and
            ' an early exit.
            If FileDLG.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                strfile = FileDLG.FileName
            End If
            FileDLG.Dispose()
            If Trim(strfile) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' The file is written before Excel is started, so it exists even when Excel is not
            ' found.
            Msf.SaveExcel(strfile, "SMITHDETAILS", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)

            Dim xlApp As Object
            xlApp = StartExcel()

            ' StartExcel returning Nothing is treated as Excel being unavailable; the saved file
            ' is kept but not opened.
            If xlApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This " & _
                "operation requires MS Excel to be installed on this machine.", _
                MsgBoxStyle.Critical)
                Exit Sub
            End If

            ' xlApp is late-bound as Object, so Workbooks.Open and Visible are resolved at run
            ' time.
            xlApp.Workbooks.Open(strfile)
            xlApp.Visible = True
        ElseIf e.KeyCode = Keys.Escape Then
        End If
    End Sub

    Private Sub TxtCusID_Enter(ByVal Sender As Object, ByVal e As System.EventArgs) Handles TxtCusID.Enter
        BackColorSk(sender, 1)
    End Sub

    Public Sub TxtCusID_KeyDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCusID.KeyDown
        Dim DR As SqlDataReader
        If e.KeyCode = Keys.Enter Then
            If Trim(TxtCusID.Text) <> "" Then
                ' Matches the short name exactly, skips rows whose de flag is 'Y', and requires
                ' Category to contain SMITH, VENDOR or DEALER; only the first returned row is
                ' used.
                DR = SKDATA("Select * from customer A where Oper_ShName='" & Replace(Trim(TxtCusID.Text), "'", "''") & "' and isnull(de,'')<>'Y' and (isnull(A.Category,'') like '%SMITH%' or isnull(A.Category,'') like '%VENDOR%' or isnull(A.Category,'') like '%DEALER%')", MainCon)
                If DR.Read Then
                    ' Val makes a missing or non-numeric CusCode become 0.
                    TxtCusCode.Text = Val(DR!CusCode & "")
                    TxtCell.Text = Trim(DR!Cell & "")
                    ' The ledger list comes from AcHeadMaster on TranCon, with names looked up in
                    ' the customer table of MAINDB, and uses the same category filter for the
                    ' found customer code.
                    CmbLedger = FillComboBoxSet1(CmbLedger, "select (select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) Name,CusCode code from AcHeadMaster a where isnull(de,'')<>'Y' and (isnull(A.Category,'') like '%SMITH%' or isnull(A.Category,'') like '%VENDOR%' or isnull(A.Category,'') like '%DEALER%') and isnull(A.CusCode,0)=" & Val(TxtCusCode.Text) & " Order By Name", TranCon, "", 1)
                    If CmbLedger.Items.Count > 0 Then
                        CmbLedger.SelectedIndex = 0
                        ' Selecting the first ledger before calling the combo's key handler with
                        ' E1 means that handler works on this entry.
                        CmbLedger_KeyDown(CmbLedger, E1)
                    Else
                        ' A customer can exist and still be rejected here when no matching ledger
                        ' head is found.
                        MsgBox("Invalid CustomerID")
                    End If
                Else
                    MsgBox("Invalid CustomerID")
                End If
            Else
                ' A blank ID moves on to the cell field, so the customer can be found by cell
                ' number instead.
                TxtCell.Focus()
            End If
        End If
    End Sub

    Private Sub TxtCell_Enter(ByVal Sender As Object, ByVal e As System.EventArgs) Handles TxtCell.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtCell_KeyDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCell.KeyDown
        Dim DR As SqlDataReader
        If e.KeyCode = Keys.Enter Then
            If Trim(TxtCell.Text) <> "" Then
                ' Same lookup as the ID search but keyed on Cell; a match also fills the ID box
                ' from oper_ShName.
                DR = SKDATA("Select * from customer A where Cell='" & Replace(Trim(TxtCell.Text), "'", "''") & "' and isnull(de,'')<>'Y' and (isnull(A.Category,'') like '%SMITH%' or isnull(A.Category,'') like '%VENDOR%' or isnull(A.Category,'') like '%DEALER%')", MainCon)
                If DR.Read Then
                    TxtCusID.Text = Trim(DR!oper_ShName & "")
                    TxtCusCode.Text = Val(DR!CusCode & "")
                    TxtCell.Text = Trim(DR!Cell & "")
                    CmbLedger = FillComboBoxSet1(CmbLedger, "select (select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) Name,CusCode code from AcHeadMaster a where isnull(de,'')<>'Y' and (isnull(A.Category,'') like '%SMITH%' or isnull(A.Category,'') like '%VENDOR%' or isnull(A.Category,'') like '%DEALER%') and isnull(A.CusCode,0)=" & Val(TxtCusCode.Text) & " Order By Name", TranCon, "", 1)
                    If CmbLedger.Items.Count > 0 Then
                        CmbLedger.SelectedIndex = 0
                        CmbLedger_KeyDown(CmbLedger, E1)
                    Else
                        MsgBox("Invalid CellNo")
                    End If
                Else
                    MsgBox("Invalid CellNo")
                End If
            Else
                ' A blank cell number skips the lookup and moves straight to the ledger combo.
                CmbLedger.Focus()
            End If
        End If
    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        ' Enter walks focus from the from-date to the to-date and then to the view button.
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then CmdView.Focus()
    End Sub

    Private Sub CboBranch_Enter(ByVal Sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBranch_KeyDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtCusID.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 fills the branch list; the first company codes listed see every active branch.
            If UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "NNNNN" Then
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "")
            ElseIf UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Then
                ' MULTYBRANCHCODE's text is used as a comma list inside IN, falling back to
                ' Val(DefaultBranch) when blank; a setting of "2,5" gives BranchCode in(2,5).
                CboBranch = FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "")
            ElseIf UCase(Trim(compcode)) = "SRR18" Then
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "")
            ElseIf UCase(Trim(compcode)) = "SRR88" Then
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "")
            ElseIf HeadOffice = False Then
                ' Outside head office the list is cut to the one branch whose compcode matches the
                ' current company code.
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "")
            Else
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "")
            End If
        ElseIf e.KeyCode = Keys.D1 And e.Modifiers = Keys.Alt Or e.KeyCode = Keys.NumPad1 And e.Modifiers = Keys.Alt Then
            ' This list leaves out SRR18, so that code falls through to the head-office check.
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Then
                ' Unlike F1, a non-blank setting also gets the default branch added: "2,5" with
                ' DefaultBranch 1 gives in(2,5,1).
                CboBranch = FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), (Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) & "," & Val(DefaultBranch))) & ") ", MainCon, "")
            ElseIf HeadOffice = False Then
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "")
            Else
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "")
            End If
        End If
    End Sub
End Class
