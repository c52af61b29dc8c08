' Handles keys pressed on the savings-closed grid MSF, with each key doing its own job on the grid
' or its current row. Ctrl+P prints the grid, either full or with detail columns hidden. F4 saves
' it as an Excel file and opens that file in Excel. Escape hides the grid. F1 loads the sales bill
' behind the row's AdjtBillNo into FrmSales. F3 fills in a missing adjustment by finding the
' matching Collection entry and writing its sales reference into SavMaster through both TranCon
' and BackCon.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmSavingsClosed
    Inherits System.Windows.Forms.Form

    Private Sub MSF_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MSF.KeyDown
        Dim Checkkey As Integer
        ' Because Modifiers is compared with Keys.Control for equality, Ctrl+Shift+P or Ctrl+Alt+P
        ' does not start printing. Only Ctrl on its own with P does.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Checkkey = 1
        Else
            Checkkey = 0
        End If
        If Checkkey = 1 Then
            Dim Head As String
            ' The report title carries the From and To picker dates as text, for example "SAVINGS
            ' CLOSED REPORT 01/Jan/2024 - 31/Jan/2024", and is passed to PrintGrid as the page
            ' header.
            Head = "SAVINGS CLOSED REPORT " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            ' The default button is No, so pressing Enter prints every visible column. Yes hides
            ' columns 6–9 and 15–25 for a shorter page.
            If MsgBox("Minimum Details", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "M.Arun") = vbYes Then
                With MSF
                    .Cols(6).Visible = False
                    .Cols(7).Visible = False
                    .Cols(8).Visible = False
                    .Cols(9).Visible = False
                    .Cols(15).Visible = False
                    .Cols(16).Visible = False
                    .Cols(17).Visible = False
                    .Cols(18).Visible = False
                    .Cols(19).Visible = False
                    .Cols(20).Visible = False
                    .Cols(21).Visible = False
                    .Cols(22).Visible = False
                    .Cols(23).Visible = False
                    .Cols(24).Visible = False
                    .Cols(25).Visible = False
                    ' FitToPageWidth scales the remaining columns onto one page width. The footer
                    ' "Page {0} of {1}" has its placeholders filled by the grid's printer with the
                    ' page number and page count.
                    .PrintGrid("SAVINGSCLOSEDREPORT", PrintGridFlags.FitToPageWidth Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPrintDialog, Head, " " & vbTab & "Page {0} of {1}")

                    ' After printing, columns 6–9 and 15–20 are shown again. Columns 21–26 are all
                    ' set hidden, including column 26, which was not touched before printing.
                    .Cols(6).Visible = True
                    .Cols(7).Visible = True
                    .Cols(8).Visible = True
                    .Cols(9).Visible = True
                    .Cols(15).Visible = True
                    .Cols(16).Visible = True
                    .Cols(17).Visible = True
                    .Cols(18).Visible = True
                    .Cols(19).Visible = True
                    .Cols(20).Visible = True
                    .Cols(21).Visible = False
                    .Cols(22).Visible = False
                    .Cols(23).Visible = False
                    .Cols(24).Visible = False
                    .Cols(25).Visible = False
                    .Cols(26).Visible = False
                End With
            Else
                MSF.PrintGrid("SAVINGSCLOSEDREPORT", PrintGridFlags.FitToPageWidth Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPrintDialog, Head, " " & vbTab & "Page {0} of {1}")

            End If
        End If
        ' F4 runs independently of the Ctrl+P branch above because the key checks are separate If
        ' blocks rather than ElseIf.
        If e.KeyCode = Keys.F4 Then
            Dim sfd As New SaveFileDialog
            Dim fname As String
            fname = ""

            sfd.Filter = "(*.xls)|*.xls"
            If sfd.ShowDialog = Windows.Forms.DialogResult.OK Then
                fname = sfd.FileName
            End If
            ' The dialog is disposed before the name is checked, so an empty name from Cancel and
            ' a blank typed name both end at the "InValid File" message with nothing saved.
            sfd.Dispose()
            If Trim(fname) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' IncludeFixedCells writes the fixed header row too, so the sheet keeps the column
            ' captions shown in the grid.
            MSF.SaveExcel(fname, "SAVINGSCLOSEDREPORT", FileFlags.IncludeFixedCells)
            Dim oExc As Object
            ' oExc is late-bound as Object, so Workbooks.Open and Visible are resolved at run
            ' time. A Nothing result means no Excel instance was obtained, and the saved file is
            ' left on disk unopened.
            oExc = StartExcel()

            If oExc Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine." & " This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)

                Exit Sub
            End If
            oExc.Workbooks.Open(fname)
            oExc.Visible = True
        End If
        ' Escape hides the grid and moves focus to the scheme combo, so the next keystrokes go to
        ' the selection controls rather than the hidden grid.
        If e.KeyCode = Keys.Escape Then

            MSF.Visible = False
            CboScheme.Focus()
        End If
        If e.KeyCode = Keys.F1 Then
            ' F1 and F3 both require a non-empty SavNo on the current row. Appending "" turns a
            ' DBNull or Nothing cell into an empty string before Trim.
            If Not Trim(MSF.Item(MSF.Row, "SavNo") & "") = "" Then
                With MSF

                    ' A row whose AdjtBillNo is zero or non-numeric has no linked sales bill. Val
                    ' returns 0 for both, so such rows get "Invalid AdjtBillNo".
                    If Not Val(Trim(.Item(.Row, "AdjtBillNo") & "")) = 0 Then
                        FrmSales.RadioShow.Checked = True
                        FrmSales.MsfView.DataSource = Nothing
                        FrmSales.MsfView.Refresh()

                        Dim cnview As New SqlConnection
                        cnview.ConnectionString = TranStr
                        Dim dsview As DataSet
                        Dim daview As SqlDataAdapter
                        Dim Str As String
                        Str = ""
                        ' ViewShowTF is cleared before the sales menu is clicked and set True only
                        ' after at least one bill row has loaded.
                        FrmSales.ViewShowTF = False
                        MainForm.MnuSales.PerformClick()
                        FrmSales.CboViewType.Text = "Sales"
                        ' ReturnSet4 is set to "SAVCLOSEDREP" before FrmSales is filled, marking
                        ' this grid as the caller.
                        ReturnSet4 = "SAVCLOSEDREP"
                        Dim TabSales As String
                        TabSales = " Sales"
                        ' The query gathers the bill from Sales and from SalesStone, joined with
                        ' UNION, which also drops duplicate rows. Both halves filter on the closed
                        ' date, bill number, OnRefNo, OnYearControl and OnBranch taken from the
                        ' current row. Each half adds staff short names from the Operator table in
                        ' MAINDB and the latest UpDated/UpTime as EntryTime.
                        Str = "select RecIssNo BillNo,CONVERT(VARCHAR(10), RDATE, 103) BillDate,Node_ID,BillNo BillNos,RefNo,YearControl,S.TCusCode,branch,CashCounterCode,Rdate,(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=(Select top 1 SalesMan from Sales where ISNULL(de,'')<>'Y' and RefNo=S.RefNo and YearControl=S.YearControl and Branch=S.Branch and BillNo=S.BillNo and ISNULL(SalesMan,0)<>0)) StaffName, "
                        Str = Str & "(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=S.CrSalesMan) CrStaffName,"
                        Str = Str & "(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=S.RefSalesMan) RefStaffName,"
                        ' Style 103 gives dd/mm/yyyy, and the Right(...,7) of style 100 keeps the
                        ' time part, so a row might show "15/01/2024   9:45AM".
                        Str = Str & "CONVERT(VARCHAR(10), max(UpDated), 103) + ' ' +  + '  ' + LTrim(Right(CONVERT(VARCHAR(20), max(UpTime), 100),7)) EntryTime"
                        Str = Str & " from " & TabSales & " S where isnull(de,'')<>'Y' "
                        Str = Str & " and S.RDate='" & Format(.Item(.Row, "ClosedDate"), "dd/MMM/yyyy") & "' and S.RecIssNo=" & Val(Trim(.Item(.Row, "AdjtBillNo") & "")) & " and S.RefNo=" & Val(.Item(.Row, "OnRefNo") & "") & " "
                        ' YearControl is quoted text with single quotes doubled, while branch and
                        ' reference numbers go through Val and are inserted as bare numbers.
                        Str = Str & " and S.YearControl='" & Replace(Trim(.Item(.Row, "OnYearControl") & ""), "'", "''") & "' and S.Branch=" & Val(.Item(.Row, "OnBranch") & "") & ""
                        Str = Str & " group by S.SalesMan,CashCounterCode,branch,RecIssNo,Rdate,Node_ID,TCusCode,BillNo,RefNo,YearControl,S.CrSalesMan,S.RefSalesMan"
                        Str = Str & " union select RecIssNo BillNo,CONVERT(VARCHAR(10), RDATE, 103) BillDate,Node_ID,BillNo BillNos,RefNo,YearControl,S.TCusCode,branch,CashCounterCode,Rdate,(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=(Select top 1 SalesMan from Sales where ISNULL(de,'')<>'Y' and RefNo=S.RefNo and YearControl=S.YearControl and Branch=S.Branch and BillNo=S.BillNo and ISNULL(SalesMan,0)<>0)) StaffName, "
                        Str = Str & "(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=S.CrSalesMan) CrStaffName,"
                        Str = Str & "(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=S.RefSalesMan) RefStaffName,"
                        Str = Str & "CONVERT(VARCHAR(10), max(UpDated), 103) + ' ' +  + '  ' + LTrim(Right(CONVERT(VARCHAR(20), max(UpTime), 100),7)) EntryTime"
                        Str = Str & " from SalesStone S where isnull(de,'')<>'Y' "
                        Str = Str & " and S.RDate='" & Format(.Item(.Row, "ClosedDate"), "dd/MMM/yyyy") & "' and S.RecIssNo=" & Val(Trim(.Item(.Row, "AdjtBillNo") & "")) & " and S.RefNo=" & Val(.Item(.Row, "OnRefNo") & "") & " "
                        Str = Str & " and S.YearControl='" & Replace(Trim(.Item(.Row, "OnYearControl") & ""), "'", "''") & "' and S.Branch=" & Val(.Item(.Row, "OnBranch") & "") & ""
                        ' The SalesStone half is limited to refnos with no live Sales row for the
                        ' same bill. A bill already found in Sales is therefore not repeated from
                        ' SalesStone.
                        Str = Str & " and refno not in(select distinct refno from Sales where  isnull(de,'')<>'Y'"
                        Str = Str & " and RDate='" & Format(.Item(.Row, "ClosedDate"), "dd/MMM/yyyy") & "' and RecIssNo=" & Val(Trim(.Item(.Row, "AdjtBillNo") & "")) & " and RefNo=" & Val(.Item(.Row, "OnRefNo") & "") & " "
                        Str = Str & " and YearControl='" & Replace(Trim(.Item(.Row, "OnYearControl") & ""), "'", "''") & "' and Branch=" & Val(.Item(.Row, "OnBranch") & "") & ""
                        Str = Str & ")"
                        Str = Str & " group by S.SalesMan,CashCounterCode,branch,RecIssNo,Rdate,Node_ID,TCusCode,BillNo,RefNo,YearControl,S.CrSalesMan,S.RefSalesMan"
                        Str = Str & " order by RDate Desc, RecIssNo Desc"
                        daview = New SqlDataAdapter(Str, cnview)
                        dsview = New DataSet
                        ' The table name includes Node_ID, and MsfView is bound to a table looked
                        ' up by that same name.
                        daview.Fill(dsview, "SKSalesView" & Node_ID)

                        With FrmSales.MsfView
                            .Visible = True
                            .DataSource = Nothing
                            .DataSource = dsview.Tables("SKSalesView" & Node_ID)
                            .Refresh()
                            .Cols(0).Width = 100
                            .Cols(0).TextAlign = TextAlignEnum.LeftCenter
                            .Cols(1).Width = 100
                            Dim I As Integer = 0
                            ' Only columns 0 and 1 (BillNo and BillDate) stay visible. The other
                            ' columns are still bound so FrmSales can read them.
                            For I = 2 To .Cols.Count - 1
                                .Cols(I).Visible = False
                            Next
                            ' Rows.Count above 1 means at least one data row under the header, so
                            ' row 1 is the first bill. With no results, ViewShowTF stays False.
                            If FrmSales.MsfView.Rows.Count > 1 Then
                                FrmSales.MsfView.Row = 1
                                FrmSales.MsfView.Col = 2
                                FrmSales.MsfView.Focus()
                                FrmSales.ViewShowTF = True
                                FrmSales.MsfView.Col = 0
                            End If
                            FrmSales.RadioShow.Checked = True
                            FrmSales.MsfView.Focus()
                        End With

                    Else
                        MsgBox("Invalid AdjtBillNo")
                    End If
                End With
            End If
        End If
        If e.KeyCode = Keys.F3 Then
            If Not Trim(MSF.Item(MSF.Row, "SavNo") & "") = "" Then
                With MSF
                    ' F3 acts only when the current column's header cell in row 0 reads
                    ' "AdjtBillNo" and the row's AdjtBillNo is still zero, that is, the closing
                    ' has no linked bill yet.
                    If .Item(0, .Col) = "AdjtBillNo" Then
                        If Val(Trim(.Item(.Row, "AdjtBillNo") & "")) = 0 Then
                            Dim SqlStr As String = ""
                            ' The lookup matches a non-deleted Collection entry flagged 'CH' with
                            ' the row's SavNo, SlipNo and CBranch. Only the first row returned is
                            ' read.
                            SqlStr = "Select * from Collection where isnull(de,'')<>'Y' and isnull(SavNo,'')='" & Replace(Trim(.Item(.Row, "SavNo") & ""), "'", "''") & "' and isnull(Flag,'')='CH' and isnull(SlipNo,0)=" & Val(.Item(.Row, "SlipNo") & "") & " and isnull(Branch,0)=" & Val(.Item(.Row, "CBranch") & "") & ""
                            Dim Rs As SqlDataReader
                            Rs = SKDATA(SqlStr, TranCon)
                            If Rs.Read Then
                                Dim Branch As Double = 0
                                Dim OnRefNo As Double = 0
                                Dim RecIssNo As Long = 0
                                Dim UpDated As String = ""
                                Dim YearControl As String = ""
                                Dim NodeId As String = ""
                                Branch = Val(Rs("Branch") & "")
                                RecIssNo = Val(Rs("RecIssNo") & "")
                                OnRefNo = Val(Rs("RefNo") & "")
                                ' UpDated is formatted as dd/MMM/yyyy so it can be put straight
                                ' into the SQL text as a quoted date.
                                UpDated = Format(Rs("UpDated"), "dd/MMM/yyyy")
                                YearControl = Trim(Rs("YearControl") & "")
                                NodeId = Trim(Rs("Node_ID") & "")
                                ' The update touches only closed, non-deleted SavMaster rows whose
                                ' OnRefNo is still 0, so a saving that already has a reference is
                                ' left as it is. The same statement runs on TranCon first and then
                                ' on BackCon. If the first call reports failure, the second is not
                                ' attempted. If the second reports failure, the first change is
                                ' not rolled back here.
                                If SKCREATE("UpDate SavMaster Set Transfered='',OnLineAdjt='Y',OnBranch=" & Val(Branch) & ",OnRecIssNo=" & Val(RecIssNo) & ",OnRefNo=" & Val(OnRefNo) & ",OnUpDated='" & Trim(UpDated) & "',OnYearControl='" & Replace(Trim(YearControl), "'", "''") & "',OnNode_Id='" & Replace(Trim(NodeId), "'", "''") & "' where isnull(de,'')<>'Y' and isnull(OnRefNo,0)=0 and isnull(SavNo,'')='" & Replace(Trim(.Item(.Row, "SavNo") & ""), "'", "''") & "'  and isnull(Closed,'')='Y'  and CBranch=" & Val(.Item(.Row, "CBranch") & "") & " and CRecIssNo=" & Val(.Item(.Row, "SlipNo") & "") & "", TranCon) = True Then
                                    If SKCREATE("UpDate SavMaster Set Transfered='',OnLineAdjt='Y',OnBranch=" & Val(Branch) & ",OnRecIssNo=" & Val(RecIssNo) & ",OnRefNo=" & Val(OnRefNo) & ",OnUpDated='" & Trim(UpDated) & "',OnYearControl='" & Replace(Trim(YearControl), "'", "''") & "',OnNode_Id='" & Replace(Trim(NodeId), "'", "''") & "' where isnull(de,'')<>'Y' and isnull(OnRefNo,0)=0 and isnull(SavNo,'')='" & Replace(Trim(.Item(.Row, "SavNo") & ""), "'", "''") & "'  and isnull(Closed,'')='Y'  and CBranch=" & Val(.Item(.Row, "CBranch") & "") & " and CRecIssNo=" & Val(.Item(.Row, "SlipNo") & "") & "", BackCon) = True Then
                                        ' The grid cell is set only after both SKCREATE calls
                                        ' return True, so the row now shows the RecIssNo of the
                                        ' matched collection, for example 0 becomes 1523.
                                        .Item(.Row, "AdjtBillNo") = Val(RecIssNo)
                                        MsgBox("UpDate Success.")
                                    Else
                                        MsgBox("Failed. Kindly ReTry")
                                    End If
                                Else
                                    MsgBox("Failed. Kindly ReTry")
                                End If

                            Else
                                ' Reached when Collection has no matching 'CH' entry, so nothing
                                ' is written to either connection.
                                MsgBox("No Record found of Adjusted Bill")
                            End If
                        Else
                            MsgBox("Invalid AdjtBillNo")
                        End If

                    End If
                End With
            End If
        End If
    End Sub


End Class
