' Handles keys pressed on the Msf grid of the stock inward report. Ctrl+P prints the grid either
' through the grid's own print dialogs or as a plain text file grouped by SubProName that a batch
' file copies to the printer. F4 saves the grid as a spreadsheet and opens it, Escape resets the
' screen to the from-date, and D writes the selected row's bill keys to a text file and calls
' RecPrint. F3, after a password check, finds the selected row's bill in DPurchase or InWardTrans.
' It then marks that bill's DPurchase rows deleted and rebuilds them from grouped InWardTrans and
' InWardTransstone totals inside one SQL transaction.
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.IO
Imports System.Data.SqlClient
Imports OBVITO.ClsMain.ModuleFunctions
Imports OBVITO.ClsMain.ModFunction
Imports OBVITO.ClsMain.ClsReports
Imports System.Drawing.Printing
Imports C1.Win.C1FlexGrid
Imports OBVITO.ClsMain
Imports OBVITO.BarcodePrint

Partial Public Class FrmStockInWardReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only the branches below react, and other keys do nothing. The focused grid row, Msf.Row,
    ''' supplies the bill keys for D and F3, so those keys act on whichever row is selected.
    ''' </summary>
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        ' Taken from the grid's PrintParameters, so the page settings set below apply to the
        ' grid's own print run.
        Dim PrintDocument As PrintDocument
        ' And acts here as a Boolean test, and Modifiers must equal Control exactly, so
        ' Ctrl+Shift+P does not print. A plain P matches none of the branches and is ignored.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            ' DefaultButton2 makes No the default, so pressing Enter on the prompt takes the
            ' text-file route.
            If MsgBox("Do You Want Lazer Print", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "S.Solsatro") = MsgBoxResult.Yes Then
                Dim StrHead As String = ""
                ' The heading joins both picker dates in dd/MMM/yyyy form with " -" between them,
                ' with no space after the dash.
                StrHead = "INWARD REPORT - " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " -" & Format(DtpToDate.Value, "dd/MMM/yyyy")
                PrintDocument = Msf.PrintParameters.PrintDocument
                ' Margins are in hundredths of an inch, so the left margin is half an inch and top
                ' and bottom one inch each. Portrait orientation is forced.
                With PrintDocument.DefaultPageSettings
                    .Landscape = False
                    .Margins.Left = 50
                    .Margins.Top = 100
                    .Margins.Bottom = 100
                    .Margins.Right = 10
                End With
                ' The flags fit the grid to the page width and show the page setup, preview and
                ' print dialogs. The footer puts "Page {0} of {1}" after two tabs, where {0} and
                ' {1} take the page number and page count.
                Msf.PrintGrid("INWARDREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, StrHead, vbTab & vbTab & "Page {0} of {1}")
            Else
                Dim PrnStr As String = ""
                ' Holds the current group's SubProName, trimmed and upper-cased, and starts empty.
                Dim PrnStrProCode As String = ""
                ' Holds the three padded columns of one printed line: 20 characters of tag or
                ' label, 10 of pieces and 14 of weight. Only indexes 0 to 2 are used.
                Dim StrGridValue(5) As String
                Dim i As Integer = 0
                ' Running totals for the current SubProName group, reset after each TOTAL line.
                Dim TotalPcs As Double, TotalWt As Double
                ' File number 1 is also used for the batch file and SupSalPrint.txt below, so each
                ' FileOpen is paired with a FileClose before the number is used again.
                ' OpenMode.Output replaces any earlier StkReport.txt.
                FileOpen(1, conset.SKCurDir & "\StkReport.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                PrnStr = "STOCK IN WARD REPORT"
                ' The title and the lines that follow carry escape-prefixed control strings,
                ' written as literal characters into the text file.
                PrintLine(1, Chr(27) & "!" & " " & Trim(PrnStr) & Chr(27) & "!" & Chr(1))
                ' The range uses dd/MM/yyyy, followed by the current time in long time format.
                PrnStr = "Date: " & Format(DtpFrDate.Value, "dd/MM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MM/yyyy") & " : " & DateTime.Now.ToLongTimeString
                PrintLine(1, Chr(27) & "!" & Chr(14) & PrnStr)
                PrintLine(1, "")
                TotalPcs = 0
                TotalWt = 0
                With Msf
                    ' Row 0 is skipped, and the loop stops one short of the last row, which is
                    ' printed on its own after the loop.
                    For i = 1 To .Rows.Count - 2
                        ' A new group starts whenever SubProName changes, compared trimmed and
                        ' upper-cased. The grid is not re-sorted here, so rows of one product
                        ' split by another product print as two groups. PrnStrProCode starts
                        ' empty, so row 1 opens a group unless its SubProName is blank.
                        If UCase(Trim(PrnStrProCode)) <> UCase(Trim(.Item(i, "SubProName") & "")) Then
                            ' The opening rule and blank line print once, before the first group,
                            ' and only when row 1 opens a group.
                            If i = 1 Then
                                PrnStr = "----------------------------------------------"
                                PrintLine(1, PrnStr)
                                PrintLine(1, "")
                            End If
                            ' The previous group's TOTAL prints only if its pieces or weight are
                            ' non-zero, so a group of all-zero rows gets no TOTAL line. Both
                            ' totals are then reset.
                            If Val(TotalPcs) <> 0 Or Val(TotalWt) <> 0 Then
                                ' The TOTAL label takes 20 characters, the pieces one decimal and
                                ' the weight three, e.g. 3 pieces and a weight of 12.5 print as
                                ' TOTAL, 3.0 and 12.500.
                                StrGridValue(0) = LSet("TOTAL", 20)
                                StrGridValue(1) = RSet(Format(Val(TotalPcs), "0.0"), 10)
                                StrGridValue(2) = RSet(Format(Val(TotalWt), "0.000"), 14)
                                PrnStr = "----------------------------------------------"
                                PrintLine(1, PrnStr)
                                PrintLine(1, Chr(27) & "!" & Chr(14) & StrGridValue(0) & StrGridValue(1) & StrGridValue(2))
                                PrnStr = "----------------------------------------------"
                                PrintLine(1, PrnStr)
                                TotalPcs = 0
                                TotalWt = 0
                                PrintLine(1, "")
                            End If

                            ' Stored upper-cased, so the group name on paper is upper case even
                            ' when the grid shows mixed case.
                            PrnStrProCode = UCase(Trim(.Item(i, "SubProName") & ""))

                            ' Each group prints its name, then a header of TAG_NO, PIECES and
                            ' WEIGHT/RATE padded to the same 20, 10 and 14 widths as the rows.
                            StrGridValue(0) = LSet("TAG_NO", 20)
                            StrGridValue(1) = RSet("PIECES", 10)
                            StrGridValue(2) = RSet("WEIGHT/RATE", 14)
                            PrintLine(1, Trim(PrnStrProCode))
                            PrnStr = "----------------------------------------------"
                            PrintLine(1, PrnStr)
                            PrintLine(1, Chr(27) & "!" & Chr(14) & StrGridValue(0) & StrGridValue(1) & StrGridValue(2))
                            PrnStr = "----------------------------------------------"
                            PrintLine(1, PrnStr)
                        End If
                        ' LSet pads or cuts to the width and RSet right-aligns, e.g. 2 pieces
                        ' prints as "2.0" preceded by seven spaces in a 10-character column.
                        StrGridValue(0) = LSet(Trim(.Item(i, "TagId") & ""), 20)
                        StrGridValue(1) = RSet(Format(Val(Trim(.Item(i, "Pieces") & "")), "0.0"), 10)
                        StrGridValue(2) = RSet(Format(Val(Trim(.Item(i, "GrsWeight") & "")), "0.000"), 14)
                        ' When gross weight formats to zero, the RateID value takes its place in
                        ' the third column and is then added into TotalWt like a weight. For
                        ' example, weights 5.000 and 0 with a RateID of 3 give a TOTAL of 8.000.
                        If Val(StrGridValue(2)) = 0 Then
                            StrGridValue(2) = RSet(Format(Val(Trim(.Item(i, "RateID") & "")), "0.000"), 14)
                        End If
                        ' Totals add the formatted values, so pieces are summed after rounding to
                        ' one place and weights after rounding to three.
                        TotalPcs = TotalPcs + Val(StrGridValue(1))
                        TotalWt = TotalWt + Val(StrGridValue(2))
                        ' Each detail line gets the same control prefix as the headers and totals.
                        PrintLine(1, Chr(27) & "!" & Chr(14) & StrGridValue(0) & StrGridValue(1) & StrGridValue(2))
                    Next
                    ' Closes the last group from the loop with its TOTAL, under the same non-zero
                    ' rule.
                    If Val(TotalPcs) <> 0 Or Val(TotalWt) <> 0 Then
                        StrGridValue(0) = LSet("TOTAL", 20)
                        StrGridValue(1) = RSet(Format(Val(TotalPcs), "0.0"), 10)
                        StrGridValue(2) = RSet(Format(Val(TotalWt), "0.000"), 14)
                        PrnStr = "----------------------------------------------"
                        PrintLine(1, PrnStr)
                        PrintLine(1, Chr(27) & "!" & Chr(14) & StrGridValue(0) & StrGridValue(1) & StrGridValue(2))
                        PrnStr = "----------------------------------------------"
                        PrintLine(1, PrnStr)
                        TotalPcs = 0
                        TotalWt = 0
                    End If
                    ' After the loop i equals Rows.Count - 1, so the grid's last row is printed
                    ' here, below the final TOTAL and outside every group total.
                    StrGridValue(0) = LSet(Trim(.Item(i, "TagId")), 20)
                    StrGridValue(1) = RSet(Format(Val(Trim(.Item(i, "Pieces") & "")), "0.0"), 10)
                    StrGridValue(2) = RSet(Format(Val(Trim(.Item(i, "GrsWeight") & "")), "0.000"), 14)
                    If Val(StrGridValue(2)) = 0 Then
                        StrGridValue(2) = RSet(Format(Val(Trim(.Item(i, "RateID") & "")), "0.000"), 14)
                    End If
                    PrintLine(1, Chr(27) & "!" & Chr(14) & StrGridValue(0) & StrGridValue(1) & StrGridValue(2))
                    PrnStr = "----------------------------------------------"
                    PrintLine(1, PrnStr)
                End With
                ' Two blank lines and a closing control string end the file before it is closed.
                PrintLine(1, " ")
                PrintLine(1, " ")
                PrintLine(1, Chr(27) & "i")
                FileClose(1)
                ' The batch file is written only when it does not already exist, so a
                ' StkReport.Bat left from an earlier run is reused as it stands. The batch file
                ' copies StkReport.txt to Prn with type and then exits.
                If Dir(conset.SKCurDir & "\StkReport.Bat", FileAttribute.Normal) = "" Then
                    FileOpen(1, conset.SKCurDir & "\StkReport.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                    ' The doubled quotes place quotation marks around the report path inside the
                    ' batch line, so a path with spaces still works.
                    PrintLine(1, "type """ & conset.SKCurDir & "\StkReport.txt"">Prn")
                    PrintLine(1, "Exit")
                    FileClose(1)
                End If
                ' Shell does not wait for the batch file, so "Print Over" can appear before the
                ' copy to the printer has finished. The quotes let SKCurDir contain spaces.
                Shell("""" & conset.SKCurDir & "\StkReport.Bat""", AppWinStyle.MinimizedFocus)
                MsgBox("Print Over")
            End If
        ElseIf e.KeyCode = Keys.F4 Then
            ''========Add on Export Excel
            Dim chooserDlg As New SaveFileDialog
            Dim myWorkSheet As String = ""
            ' Only the .xls pattern is offered. A cancelled dialog leaves myWorkSheet empty, which
            ' the check below reports as an invalid file.
            chooserDlg.Filter = "(*.xls)|*.xls"
            If chooserDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                myWorkSheet = chooserDlg.FileName
            End If
            ' The dialog is disposed before the file is written, since only its FileName is
            ' needed.
            chooserDlg.Dispose()
            If Trim(myWorkSheet) = "" Then
                MsgBox("InValid File")
                Exit Sub
            Else
                ' IncludeFixedCells writes the grid's fixed header rows and columns too, and the
                ' sheet is named StockInWardReport. The file is saved before Excel is looked for,
                ' so it exists even when Excel cannot be started.
                Msf.SaveExcel(myWorkSheet, "StockInWardReport", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
                Dim objExcel As Object
                ' A Nothing result from StartExcel is treated as Excel not being installed.
                ' Otherwise the late-bound object opens the saved file and is made visible.
                objExcel = StartExcel()
                If objExcel Is Nothing Then
                    MsgBox("It appears that Excel is not installed on this machine. This operation " & "requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                    Exit Sub
                Else
                    objExcel.Workbooks.Open(myWorkSheet)
                    objExcel.Visible = True
                End If
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape clears the search state and the lot list and returns the user to the
            ' from-date, ready for a new range. EntMode is set to 1.
            DataFind = False
            EntMode = 1
            CboLot.Items.Clear()
            CboLot.Text = ""
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.D Then
            ' Only KeyCode is tested, so D with or without Ctrl, Shift or Alt runs this branch.
            ' PrintProductSummary is set False both before and after RecPrint.
            PrintProductSummary = False
            With Msf
                ' Each label is padded to 12 characters so the colons line up, e.g. "RefNo" plus 7
                ' spaces and "YearControl" plus 1. BillType is always R, and BillDate comes from
                ' the row's LRDate in dd/MMM/yyyy form.
                FileOpen(1, conset.SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                ' RefNo and RecIssNo go through Val, so a blank cell writes 0.
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(.Item(.Row, "BRecdRefNo") & ""))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(.Item(.Row, "BRecdRecIssNo") & ""))
                PrintLine(1, "BillType" & Space(4) & ":R")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(.Item(.Row, "BRecdYearControl") & ""))
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(.Item(.Row, "LRDate"), "dd/MMM/yyyy"))
                FileClose(1)
                ' RecPrint runs after FileClose, so SupSalPrint.txt is complete when it starts.
                Call RecPrint()
                PrintProductSummary = False
            End With
        ElseIf e.KeyCode = Keys.F3 Then
            ' F3 rebuilds the branch receipt rows in DPurchase for the selected grid row's bill.
            Dim CusCode As Double, BillNo As String
            ' The shared message form is set up through conset fields and shown modally, with
            ' MsgShow passed as "3". PasswordChar is cleared afterwards so the form's next use
            ' shows plain text.
            conset.MsgMessage = "Enter the Password for Branch Receipts Generate"
            conset.MsgTitle = "S.Solsatro"
            FrmMsgBox.TxtInput.PasswordChar = "*"
            FrmMsgBox.TxtInput.Text = ""
            conset.MsgShow = "3"
            FrmMsgBox.ShowDialog()
            FrmMsgBox.TxtInput.PasswordChar = ""
            ' The typed value is trimmed and both sides are upper-cased, so the check ignores case
            ' and surrounding spaces in the input. The expected text comes from SKPARAMCONTROL
            ' with the BRANCHRECEIPTPASSWORD parameter.
            If UCase(Trim(conset.MsgReturn)) <> UCase(conset.SKPARAMCONTROL("BRANCHRECEIPTPASSWORD", "PARAMTEXT")) Then
                MsgBox("Invalid Password")
                Exit Sub
            End If
            Dim StrSql As String = ""
            CusCode = 0
            Dim BranchIssue As String = ""
            Dim TransCompCode As String = ""
            Dim DataRead As System.Data.SqlClient.SqlDataReader
            ' From here a run-time error jumps to ErrHand at the end of the method, which rolls
            ' MyTran back and asks for a retry.
            On Error GoTo ErrHand
            ' Looks for a live DPurchase row with Flag 'D' that matches the selected row's
            ' BRecdRefNo, BRecdRecIssNo, BRecdYearControl and LRDate. Dates are passed as
            ' dd/MMM/yyyy text.
            DataRead = conset.SKDATA("Select top 1 * from DPurchase where isnull(de,'')<>'Y' and Flag='D' and RefNo=" & Val(Msf.Item(Msf.Row, "BRecdRefNo") & "") & " and RecIssNo=" & Val(Msf.Item(Msf.Row, "BRecdRecIssNo") & "") & " and YearControl='" & Trim(Msf.Item(Msf.Row, "BRecdYearControl") & "") & "' and RDate='" & Format(Msf.Item(Msf.Row, "LRDate"), "dd/MMM/yyyy") & "'", conset.TranCon)
            Dim BilRefNo As Double
            Dim BilRecIssNo As Long
            Dim BilRDate As String
            Dim TransYearControl As String
            Dim IssBranch As Integer
            Dim Branch As Integer
            ' A DPurchase match supplies the bill keys, branches, counter, customer and company
            ' straight from its own columns.
            If DataRead.Read = True Then
                BillNo = Trim(DataRead.Item("BillNo") & "")
                BilRefNo = Trim(DataRead.Item("RefNo") & "")
                ' BilRDate keeps the found row's date as dd/MMM/yyyy text. It is compared with
                ' RDate in the update and in every select, and written to RDate, BillDate and
                ' InvDate.
                BilRDate = Format(DataRead.Item("RDate"), "dd/MMM/yyyy")
                BilRecIssNo = Val(Trim(DataRead.Item("RecIssNo") & ""))
                TransYearControl = Trim(DataRead.Item("YearControl") & "")
                IssBranch = Val(DataRead.Item("IssBranch") & "")
                Branch = Val(DataRead.Item("Branch") & "")
                ' BranchIssue holds the cash counter code. It filters the selects and is written
                ' back to CashCounterCode.
                BranchIssue = Trim(DataRead.Item("CashCounterCode") & "")
                CusCode = Val(Trim(DataRead.Item("CusCode") & ""))
                TransCompCode = Trim(DataRead.Item("TransCompCode") & "")
            Else
                ' When no flagged DPurchase row exists, the same keys are looked up in
                ' InWardTrans.
                DataRead = conset.SKDATA("Select top 1 * from InWardTrans where isnull(de,'')<>'Y' and RefNo=" & Val(Msf.Item(Msf.Row, "BRecdRefNo") & "") & " and RecIssNo=" & Val(Msf.Item(Msf.Row, "BRecdRecIssNo") & "") & " and YearControl='" & Trim(Msf.Item(Msf.Row, "BRecdYearControl") & "") & "' and RDate='" & Format(Msf.Item(Msf.Row, "LRDate"), "dd/MMM/yyyy") & "' ", conset.TranCon)
                If DataRead.Read = True Then
                    BillNo = Trim(DataRead.Item("BillNo") & "")
                    BilRefNo = Trim(DataRead.Item("RefNo") & "")
                    BilRDate = Format(DataRead.Item("RDate"), "dd/MMM/yyyy")
                    BilRecIssNo = Val(Trim(DataRead.Item("RecIssNo") & ""))
                    TransYearControl = Trim(DataRead.Item("YearControl") & "")
                    ' The column mapping differs from the DPurchase branch: IssBranch comes from
                    ' Branch, Branch from TransBranch, CusCode from TCusCode and TransCompCode
                    ' from CompCode.
                    IssBranch = Val(DataRead.Item("Branch") & "")
                    Branch = Val(DataRead.Item("TransBranch") & "")
                    BranchIssue = Trim(DataRead.Item("CashCounterCode") & "")
                    CusCode = Val(Trim(DataRead.Item("TCusCode") & ""))
                    TransCompCode = Trim(DataRead.Item("CompCode") & "")
                Else
                    ' When neither table matches, nothing is changed and the method ends.
                    MsgBox("Invalid Entry")
                    Exit Sub
                End If
            End If
            Dim TransCommcnt As Integer = 0
            Dim MyConnection As SqlClient.SqlConnection
            Dim MyCommand As SqlClient.SqlCommand
            Dim MyTran As SqlClient.SqlTransaction
            Dim MyReader As SqlClient.SqlDataReader
            ' A separate connection from conset.TranStr carries the transaction, while the lookups
            ' and the grouped select below read through conset.TranCon.
            MyConnection = New SqlClient.SqlConnection(conset.TranStr)
            MyConnection.Open()
            ' A connection holds only one open reader by default, so this reader is closed before
            ' BeginTransaction and before MyCommand is reused for the update and the inserts.
            MyCommand = New SqlClient.SqlCommand("select * from sysobjects", MyConnection)
            MyReader = MyCommand.ExecuteReader
            If MyReader.IsClosed = False Then MyReader.Close()
            MyTran = MyConnection.BeginTransaction()
            TransCommcnt = 1
            ' A command run on a connection with an open local transaction must carry that
            ' transaction, so MyCommand is bound to MyTran before its first statement.
            MyCommand.Transaction = MyTran
            ' Soft-deletes the bill's DPurchase rows for the found Branch by setting de to 'Y'
            ' with DelReason 'Auto Generate', so the inserts below replace those rows rather than
            ' add to them. Rows already marked 'Y' are left untouched. DeTime is built without
            ' zero padding, e.g. 9:05:03 is stored as "9:5:3".
            MyCommand.CommandText = "UpDate DPurchase Set Transfered='',DelReason='Auto Generate',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(frmSKSUNMAIN.lblusercode.Text) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(de,'')<>'Y' and refno=" & Val(BilRefNo) & " and RecIssNo=" & Val(BilRecIssNo) & " and YearControl='" & Trim(TransYearControl) & "' and RDate='" & BilRDate & "' and Branch=" & Val(Branch) & ""
            MyCommand.ExecuteNonQuery()
            Dim CRDR As String
            ' CRDR labels the amount rows of the select below. The tax rows carry 'T' instead, and
            ' that flag is what later picks the GST branch.
            CRDR = "CR"
            ' The first of six grouped selects over the same bill keys with RecIss 'I' covers the
            ' metal rows from InWardTrans. Its amount and tax leave out the stone and diamond
            ' parts, which the InWardTransstone selects supply separately. Metal codes C and D are
            ' reported as G. PurCODE is read from the category's InWardCode, and the CGST, SGST
            ' and IGST codes all come from the same InWardTaxCode column.
            StrSql = "select (Select top 1 InWardCode from " & conset.MAINDB & ".Dbo.Category with (nolock) where  categorycode=D.CategoryCode COLLATE Latin1_General_CI_AI) PurCODE,(Select top 1 InWardTaxCode from " & conset.MAINDB & ".Dbo.Category with (nolock) where  categorycode=D.CategoryCode COLLATE Latin1_General_CI_AI) CGSTCODE,(Select top 1 InWardTaxCode from " & conset.MAINDB & ".Dbo.Category  with (nolock) where  categorycode=D.CategoryCode COLLATE Latin1_General_CI_AI) SGSTCODE,(Select top 1 InWardTaxCode from " & conset.MAINDB & ".Dbo.Category  with (nolock) where  categorycode=D.CategoryCode COLLATE Latin1_General_CI_AI) IGSTCODE,Categorycode,'R' RecIss,'" & Trim(CRDR) & "' flag,BillType,isnull(sum(isnull(pieces,0)),0) Pcs,ISNULL(TCusCode,0) TCusCode,ISNULL(salesCode,0) Code,isnull(sum(isnull(amount,0)-isnull(Stoneamt,0)-isnull(Diamondamt,0)),0) Amount,ISNULL(sum(ISNULL(weight,0)),0) Wt,ISNULL(sum(ISNULL(lessweight,0)),0) LessWt,ISNULL(sum(ISNULL(netweight,0)),0) NetWt,ISNULL(sum(ISNULL(pureweight,0)),0) PureWt,(Case when isnull(D.Metal,'')='C' then 'G' when isnull(D.Metal,'')='D' then 'G' else isnull(D.Metal,'') end) Metal,AdjtRecIssNo,ProCode,SubCode,TaxType,Purity,Rate,sum(isnull(Tax,0)-(isnull(StoneTax,0)+ISNULL(DiamondTax,0))) Tax,TaxPer from InWardTrans D with (nolock) where isnull(de,'')<>'Y' and RDate='" & Trim(BilRDate) & "' and refno=" & BilRefNo & " and recissno=" & BilRecIssNo & " and RecIss='I' and yearcontrol=" & TransYearControl & " and branch=" & Val(IssBranch) & " and cashcountercode='" & Trim(BranchIssue) & "' group by salescode,Tcuscode,BillType,CategoryCode,Metal,AdjtRecIssNo,ProCode,SubCode,TaxType,Purity,Rate,TaxPer"
            StrSql = StrSql & " union all "
            ' Tax rows for the same InWardTrans groups carry flag 'T' and no pieces or weights.
            ' The ledger code comes from STaxCode, and Amount holds the tax net of stone and
            ' diamond tax.
            StrSql = StrSql & "select (Select top 1 InWardCode from " & conset.MAINDB & ".Dbo.Category with (nolock) where  categorycode=D.CategoryCode COLLATE Latin1_General_CI_AI) PurCODE,(Select top 1 InWardTaxCode from " & conset.MAINDB & ".Dbo.Category with (nolock) where  categorycode=D.CategoryCode COLLATE Latin1_General_CI_AI) CGSTCODE,(Select top 1 InWardTaxCode from " & conset.MAINDB & ".Dbo.Category  with (nolock) where  categorycode=D.CategoryCode COLLATE Latin1_General_CI_AI) SGSTCODE,(Select top 1 InWardTaxCode from " & conset.MAINDB & ".Dbo.Category  with (nolock) where  categorycode=D.CategoryCode COLLATE Latin1_General_CI_AI) IGSTCODE,Categorycode,'R' RecIss,'T' flag,BillType,0 Pcs,ISNULL(TCusCode,0) TCusCode,isnull(STaxCode,0) Code,isnull(sum(isnull(Tax,0)-isnull(StoneTax,0)-isnull(DiamondTax,0)),0) Amount,0 Wt,0 LessWt,0 NetWt,0 PureWt,(Case when isnull(D.Metal,'')='C' then 'G' when isnull(D.Metal,'')='D' then 'G' else isnull(D.Metal,'') end) Metal,AdjtRecIssNo,ProCode,SubCode,TaxType,Purity,Rate,sum(isnull(Tax,0)-(isnull(StoneTax,0)+ISNULL(DiamondTax,0))) Tax,TaxPer from INWardTrans D with (nolock)  where isnull(de,'')<>'Y' and RDate='" & Trim(BilRDate) & "' and refno=" & BilRefNo & " and recissno=" & BilRecIssNo & " and RecIss='I' and yearcontrol=" & TransYearControl & " and branch=" & Val(IssBranch) & " and cashcountercode='" & Trim(BranchIssue) & "' group by staxcode,TCuscode,BillType,CategoryCode,Metal,AdjtRecIssNo,ProCode,SubCode,TaxType,Purity,Rate,TaxPer"
            StrSql = StrSql & " union all "
            ' Stone rows with DiaStone 'D' take gross, net and pure weight from DiaStnWtCt.
            ' DiaStone is used as Metal, and the product codes come from StoneProCode and
            ' StoneSubCode.
            StrSql = StrSql & " select (Select top 1 InWardCode from " & conset.MAINDB & ".Dbo.Category with (nolock) where  categorycode=D.CategoryCode COLLATE Latin1_General_CI_AI) PurCODE,(Select top 1 InWardTaxCode from " & conset.MAINDB & ".Dbo.Category with (nolock) where  categorycode=D.CategoryCode COLLATE Latin1_General_CI_AI) CGSTCODE,(Select top 1 InWardTaxCode from " & conset.MAINDB & ".Dbo.Category  with (nolock) where  categorycode=D.CategoryCode COLLATE Latin1_General_CI_AI) SGSTCODE,(Select top 1 InWardTaxCode from " & conset.MAINDB & ".Dbo.Category  with (nolock) where  categorycode=D.CategoryCode COLLATE Latin1_General_CI_AI) IGSTCODE,Categorycode,'R' RecIss,'" & Trim(CRDR) & "' flag,BillType,isnull(sum(isnull(pieces,0)),0) Pcs,ISNULL(TCusCode,0) TCusCode,ISNULL(salesCode,0) Code,isnull(sum(isnull(amount,0)),0) Amount,ISNULL(sum(ISNULL(DiaStnWtCt,0)),0) Wt,0 LessWt,ISNULL(sum(ISNULL(DiaStnWtCt,0)),0) NetWt,ISNULL(sum(ISNULL(DiaStnWtCt,0)),0) PureWt,DiaStone Metal,AdjtRecIssNo,StoneProCode,StoneSubCode,TaxType,Purity,Rate,sum(isnull(Tax,0)) Tax,TaxPer from InWardTransstone D with (nolock) where isnull(de,'')<>'Y' and RDate='" & Trim(BilRDate) & "' and refno=" & BilRefNo & " and recissno=" & BilRecIssNo & " and RecIss='I' and yearcontrol=" & TransYearControl & " and branch=" & Val(IssBranch) & " and cashcountercode='" & Trim(BranchIssue) & "' " & " and isnull(DiaStone,'') in('D') group by salescode,Tcuscode,BillType,CategoryCode,DiaStone,AdjtRecIssNo,StoneProCode,StoneSubCode,TaxType,Purity,Rate,TaxPer"
            StrSql = StrSql & " union all "
            ' Matching tax rows for DiaStone 'D' stones carry the full Tax as Amount.
            StrSql = StrSql & "select (Select top 1 InWardCode from " & conset.MAINDB & ".Dbo.Category with (nolock) where  categorycode=D.CategoryCode COLLATE Latin1_General_CI_AI) PurCODE,(Select top 1 InWardTaxCode from " & conset.MAINDB & ".Dbo.Category with (nolock) where  categorycode=D.CategoryCode COLLATE Latin1_General_CI_AI) CGSTCODE,(Select top 1 InWardTaxCode from " & conset.MAINDB & ".Dbo.Category  with (nolock) where  categorycode=D.CategoryCode COLLATE Latin1_General_CI_AI) SGSTCODE,(Select top 1 InWardTaxCode from " & conset.MAINDB & ".Dbo.Category  with (nolock) where  categorycode=D.CategoryCode COLLATE Latin1_General_CI_AI) IGSTCODE,Categorycode,'R' RecIss,'T' flag,BillType,0 Pcs,ISNULL(TCusCode,0) TCusCode,isnull(STaxCode,0) Code,isnull(sum(isnull(Tax,0)),0) Amount,0 Wt,0 LessWt,0 NetWt,0 PureWt,DiaStone Metal,AdjtRecIssNo,StoneProCode,StoneSubCode,TaxType,Purity,Rate,sum(isnull(Tax,0)) Tax,TaxPer from INWardTransstone D with (nolock)  where isnull(de,'')<>'Y' and RDate='" & Trim(BilRDate) & "' and refno=" & BilRefNo & " and recissno=" & BilRecIssNo & " and RecIss='I' and yearcontrol=" & TransYearControl & " and branch=" & Val(IssBranch) & " and cashcountercode='" & Trim(BranchIssue) & "' " & " and isnull(DiaStone,'') in('D') group by staxcode,TCuscode,BillType,CategoryCode,DiaStone,AdjtRecIssNo,StoneProCode,StoneSubCode,TaxType,Purity,Rate,TaxPer"
            StrSql = StrSql & " union all "
            ' Stones other than 'D', including a null DiaStone read as empty, use DiaStnWt instead
            ' of DiaStnWtCt.
            StrSql = StrSql & " select (Select top 1 InWardCode from " & conset.MAINDB & ".Dbo.Category with (nolock) where  categorycode=D.CategoryCode COLLATE Latin1_General_CI_AI) PurCODE,(Select top 1 InWardTaxCode from " & conset.MAINDB & ".Dbo.Category with (nolock) where  categorycode=D.CategoryCode COLLATE Latin1_General_CI_AI) CGSTCODE,(Select top 1 InWardTaxCode from " & conset.MAINDB & ".Dbo.Category  with (nolock) where  categorycode=D.CategoryCode COLLATE Latin1_General_CI_AI) SGSTCODE,(Select top 1 InWardTaxCode from " & conset.MAINDB & ".Dbo.Category  with (nolock) where  categorycode=D.CategoryCode COLLATE Latin1_General_CI_AI) IGSTCODE,Categorycode,'R' RecIss,'" & Trim(CRDR) & "' flag,BillType,isnull(sum(isnull(pieces,0)),0) Pcs,ISNULL(TCusCode,0) TCusCode,ISNULL(salesCode,0) Code,isnull(sum(isnull(amount,0)),0) Amount,ISNULL(sum(ISNULL(DiaStnWt,0)),0) Wt,0 LessWt,ISNULL(sum(ISNULL(DiaStnWt,0)),0) NetWt,ISNULL(sum(ISNULL(DiaStnWt,0)),0) PureWt,DiaStone Metal,AdjtRecIssNo,StoneProCode,StoneSubCode,TaxType,Purity,Rate,sum(isnull(Tax,0)) Tax,TaxPer from InWardTransstone D with (nolock) where isnull(de,'')<>'Y' and RDate='" & Trim(BilRDate) & "' and refno=" & BilRefNo & " and recissno=" & BilRecIssNo & " and RecIss='I' and yearcontrol=" & TransYearControl & " and branch=" & Val(IssBranch) & " and cashcountercode='" & Trim(BranchIssue) & "'" & "and isnull(DiaStone,'') not in('D') group by salescode,Tcuscode,BillType,CategoryCode,DiaStone,AdjtRecIssNo,StoneProCode,StoneSubCode,TaxType,Purity,Rate,TaxPer"
            StrSql = StrSql & " union all "
            ' Tax rows for the stones other than 'D' close the union. Every part has the same
            ' column list, so union all can stack them.
            StrSql = StrSql & "select (Select top 1 InWardCode from " & conset.MAINDB & ".Dbo.Category with (nolock) where  categorycode=D.CategoryCode COLLATE Latin1_General_CI_AI) PurCODE,(Select top 1 InWardTaxCode from " & conset.MAINDB & ".Dbo.Category with (nolock) where  categorycode=D.CategoryCode COLLATE Latin1_General_CI_AI) CGSTCODE,(Select top 1 InWardTaxCode from " & conset.MAINDB & ".Dbo.Category  with (nolock) where  categorycode=D.CategoryCode COLLATE Latin1_General_CI_AI) SGSTCODE,(Select top 1 InWardTaxCode from " & conset.MAINDB & ".Dbo.Category  with (nolock) where  categorycode=D.CategoryCode COLLATE Latin1_General_CI_AI) IGSTCODE,Categorycode,'R' RecIss,'T' flag,BillType,0 Pcs,ISNULL(TCusCode,0) TCusCode,isnull(STaxCode,0) Code,isnull(sum(isnull(Tax,0)),0) Amount,0 Wt,0 LessWt,0 NetWt,0 PureWt,DiaStone Metal,AdjtRecIssNo,StoneProCode,StoneSubCode,TaxType,Purity,Rate,sum(isnull(Tax,0)) Tax,TaxPer from INWardTransstone D with (nolock)  where isnull(de,'')<>'Y' and RDate='" & Trim(BilRDate) & "' and refno=" & BilRefNo & " and recissno=" & BilRecIssNo & " and RecIss='I' and yearcontrol=" & TransYearControl & " and branch=" & Val(IssBranch) & " and cashcountercode='" & Trim(BranchIssue) & "'" & " and isnull(DiaStone,'') not in('D') group by staxcode,TCuscode,BillType,CategoryCode,DiaStone,AdjtRecIssNo,StoneProCode,StoneSubCode,TaxType,Purity,Rate,TaxPer"
            Dim DataWrite As System.Data.SqlClient.SqlDataReader
            ' The inserts go to DPurchase while this reader reads the InWardTrans tables, so rows
            ' are written as they are read.
            DataWrite = conset.SKDATA(StrSql, conset.TranCon)
            Dim bTransType As String
            bTransType = "BR"
            Dim Trancnt As Integer = 0
            Dim LineCount As Integer
            ' Each grouped row is handled once. A T row gives one or two tax rows in DPurchase,
            ' and every other row gives a 'D' row and a 'P' row.
            Do While DataWrite.Read = True
                ' LineCount starts at 0 and rises once per source row, so every DPurchase row made
                ' from the same source row shares one IntLineSet. For example, the CGST and SGST
                ' rows made from the third source row both get 3.
                LineCount = LineCount + 1
                ' These values are declared with initialisers inside the loop, so each source row
                ' starts from 0 and empty.
                Dim Weight As Double = 0
                Dim povid As Double = 0
                Dim tpoid As Double = 0
                Dim Pcs As Integer = 0
                Dim Wt As Double = 0
                Dim LessWt As Double = 0, NetWt As Double = 0, pureWt As Double = 0
                Dim Flag As String = ""
                bTransType = ""
                ' A null column leaves its default of 0 or empty. Weight holds the row's TCusCode,
                ' later written to AgainstCusCode, and povid holds the row's Amount.
                If Not DataWrite.Item("tcuscode") Is DBNull.Value Then Weight = DataWrite.Item("tcuscode")
                If Not DataWrite.Item("code") Is DBNull.Value Then tpoid = DataWrite.Item("code")
                If Not DataWrite.Item("amount") Is DBNull.Value Then povid = DataWrite.Item("amount")
                If Not DataWrite.Item("wt") Is DBNull.Value Then Wt = DataWrite.Item("wt")
                If Not DataWrite.Item("lesswt") Is DBNull.Value Then LessWt = DataWrite.Item("lesswt")
                If Not DataWrite.Item("netwt") Is DBNull.Value Then NetWt = DataWrite.Item("netwt")
                If Not DataWrite.Item("purewt") Is DBNull.Value Then pureWt = DataWrite.Item("purewt")
                ' Pcs is an Integer, so a fractional piece sum is rounded to a whole number with
                ' halves going to the even number, e.g. 2.5 becomes 2. It is later written as
                ' "2.000".
                If Not DataWrite.Item("pcs") Is DBNull.Value Then Pcs = DataWrite.Item("pcs")
                If Not DataWrite.Item("flag") Is DBNull.Value Then Flag = DataWrite.Item("flag")
                If Not DataWrite.Item("BillType") Is DBNull.Value Then bTransType = DataWrite.Item("BillType")
                ' Tax rows are split by TaxType. OTHERSTATE gets one IGST row with the whole
                ' amount, and any other value gets a CGST row and an SGST row with half each.
                If UCase(Trim(Flag)) = "T" Then
                    ' TaxType is compared trimmed and upper-cased, so "OtherState" also picks
                    ' IGST.
                    If UCase(Trim(DataWrite.Item("TaxType") & "")) = "OTHERSTATE" Then
                        StrColumn = "CusCode,"
                        ' StrInsert starts as the number alone. Its separating comma comes from
                        ' the ",'" that opens the RDate value on the next line, unlike the non-tax
                        ' branch, where the comma follows CusCode directly.
                        StrInsert = Val(DataWrite.Item("IGSTCode") & "")
                        StrColumn = StrColumn & "RDate,"
                        StrInsert = StrInsert & ",'" & Trim(BilRDate) & "',"
                        StrColumn = StrColumn & "AgainstCusCode,"
                        StrInsert = StrInsert & Val(Weight) & ","
                        StrColumn = StrColumn & "BillDate,"
                        StrInsert = StrInsert & "'" & Trim(BilRDate) & "',"
                        StrColumn = StrColumn & "InvDate,"
                        StrInsert = StrInsert & "'" & Trim(BilRDate) & "',"
                        StrColumn = StrColumn & "BillNo,"
                        StrInsert = StrInsert & "'" & BillNo & "',"
                        StrColumn = StrColumn & "BType,"
                        StrInsert = StrInsert & "'BR',"
                        StrColumn = StrColumn & "InvoiceNo,"
                        ' InvoiceNo takes AdjtRecIssNo as text.
                        StrInsert = StrInsert & "'" & Trim(DataWrite.Item("AdjtRecIssNo") & "") & "',"
                        StrColumn = StrColumn & "ProCode,"
                        StrInsert = StrInsert & Val(DataWrite.Item("ProCode") & "") & ","
                        StrColumn = StrColumn & "SubCode,"
                        StrInsert = StrInsert & Val(DataWrite.Item("SubCode") & "") & ","
                        StrColumn = StrColumn & "TaxType,"
                        StrInsert = StrInsert & "'" & Trim(DataWrite.Item("TaxType") & "") & "',"
                        StrColumn = StrColumn & "Purity,"
                        ' Purity and Rate are written with two places and Pieces with three, e.g.
                        ' 2 pieces as 2.000.
                        StrInsert = StrInsert & Format(Val(DataWrite.Item("Purity") & ""), "0.00") & ","
                        StrColumn = StrColumn & "Pieces,"
                        StrInsert = StrInsert & Format(Val(Pcs), "0.000") & ","
                        StrColumn = StrColumn & "FreePieces,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "WOFreePieces,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "Weight,"
                        ' Tax rows carry no weights, MakCharge, discounts or Tax value, because
                        ' the tax itself sits in Amount, WDiscAmt and TotalAmt.
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "LessWeight,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "NetWeight,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "PureWeight,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "Rate,"
                        StrInsert = StrInsert & Format(Val(DataWrite.Item("Rate") & ""), "0.00") & ","
                        StrColumn = StrColumn & "MakCharge,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "Others,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "Amount,"
                        ' For OTHERSTATE the whole tax goes into one row, e.g. 36.00 of tax gives
                        ' an Amount, WDiscAmt and TotalAmt of 36.00.
                        StrInsert = StrInsert & Format(Val(povid), "0.00") & ","
                        StrColumn = StrColumn & "DiscPer,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "Discount,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "WDiscAmt,"
                        StrInsert = StrInsert & Format(Val(povid), "0.00") & ","
                        StrColumn = StrColumn & "TotalAmt,"
                        StrInsert = StrInsert & Format(Val(povid), "0.00") & ","
                        StrColumn = StrColumn & "PurRate,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "MRP,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "SalRate,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "WholeSaleRate1,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "WholeSaleRate2,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "WholeSaleRate3,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "WholeSaleRate4,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "WholeSaleRate5,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "IntLineSet,"
                        StrInsert = StrInsert & Val(LineCount) & ","
                        StrColumn = StrColumn & "LotNo,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "Wastage,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "Categorycode,"
                        StrInsert = StrInsert & "'" & Trim(DataWrite.Item("CategoryCode") & "") & "',"
                        StrColumn = StrColumn & "PurchaseCode,"
                        ' PurchaseCode is the category's InWardCode, on tax rows as well.
                        StrInsert = StrInsert & Val(DataWrite.Item("PurCode") & "") & ","
                        StrColumn = StrColumn & "Tax,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "TaxPer,"
                        StrInsert = StrInsert & Val(Trim(DataWrite.Item("TaxPer") & "")) & ","
                        StrColumn = StrColumn & "flag,"
                        StrInsert = StrInsert & "'" & UCase(Trim(Flag)) & "',"
                        StrColumn = StrColumn & "TaxID,"
                        ' TaxID tells the tax rows apart: IGST here, CGST and SGST in the split
                        ' branch.
                        StrInsert = StrInsert & "'IGST',"
                        StrColumn = StrColumn & "Metal,"
                        StrInsert = StrInsert & "'" & Trim(DataWrite.Item("Metal") & "") & "',"
                        StrColumn = StrColumn & "ConvertString,"
                        StrInsert = StrInsert & "'',"
                        StrColumn = StrColumn & "RefNo,"
                        StrInsert = StrInsert & BilRefNo & ","
                        StrColumn = StrColumn & "RecIssNo,"
                        StrInsert = StrInsert & BilRecIssNo & ","
                        StrColumn = StrColumn & "YearControl,"
                        StrInsert = StrInsert & "'" & TransYearControl & "',"
                        StrColumn = StrColumn & "Branch,"
                        StrInsert = StrInsert & Val(Branch) & ","
                        StrColumn = StrColumn & "IssBranch,"
                        StrInsert = StrInsert & Val(IssBranch) & ","
                        StrColumn = StrColumn & "CashCounterCode,"
                        StrInsert = StrInsert & "'" & Trim(BranchIssue) & "',"
                        StrColumn = StrColumn & "Node_Id,"
                        ' Node_Id and upstaff record conset.Node_ID and the user code shown in
                        ' frmSKSUNMAIN.lblusercode.
                        StrInsert = StrInsert & "'" & conset.Node_ID & "',"
                        StrColumn = StrColumn & "upstaff,"
                        StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                        StrColumn = StrColumn & "updated,"
                        StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn & "uptime,"
                        ' updated and uptime come from the clock at insert time, in the same
                        ' unpadded time format as DeTime.
                        StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                        StrColumn = StrColumn & "edi,"
                        StrInsert = StrInsert & "'N',"
                        StrColumn = StrColumn & "de,"
                        StrInsert = StrInsert & "'N',"
                        StrColumn = StrColumn & "Projectcode,"
                        ' The fixed values Projectcode 4, BillType 'CR', CreditDays 30, EntryPoint
                        ' 'STOCK INWARD' and RecIss 'I' are the same on both tax branches.
                        StrInsert = StrInsert & "4,"
                        StrColumn = StrColumn & "BillType,"
                        StrInsert = StrInsert & "'CR',"
                        StrColumn = StrColumn & "CreditDays,"
                        StrInsert = StrInsert & "30,"
                        StrColumn = StrColumn & "BarcodePcs,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "EntryPoint,"
                        StrInsert = StrInsert & "'STOCK INWARD',"
                        StrColumn = StrColumn & "Release,"
                        ' Release records conset.TimeCaption, and TransBranch repeats IssBranch.
                        StrInsert = StrInsert & "'" & Trim(conset.TimeCaption) & "',"
                        StrColumn = StrColumn & "TransBranch,"
                        StrInsert = StrInsert & Val(IssBranch) & ","
                        StrColumn = StrColumn & "TransCompCode,"
                        StrInsert = StrInsert & "'" & Trim(TransCompCode) & "',"
                        StrColumn = StrColumn & "RecIss"
                        StrInsert = StrInsert & "'I'"
                        MyCommand.CommandText = "insert into DPurchase(" & StrColumn & ") values (" & StrInsert & ")"
                        MyCommand.ExecuteNonQuery()
                    Else
                        StrColumn = "CusCode,"
                        ' The CGST row posts to the category's tax code, which the select reads
                        ' from the same column as the SGST code.
                        StrInsert = Val(DataWrite.Item("CGSTCode") & "")
                        StrColumn = StrColumn & "RDate,"
                        StrInsert = StrInsert & ",'" & Trim(BilRDate) & "',"
                        StrColumn = StrColumn & "AgainstCusCode,"
                        StrInsert = StrInsert & Val(Weight) & ","
                        StrColumn = StrColumn & "BillDate,"
                        StrInsert = StrInsert & "'" & Trim(BilRDate) & "',"
                        StrColumn = StrColumn & "InvDate,"
                        StrInsert = StrInsert & "'" & Trim(BilRDate) & "',"
                        StrColumn = StrColumn & "BillNo,"
                        StrInsert = StrInsert & "'" & BillNo & "',"
                        StrColumn = StrColumn & "BType,"
                        StrInsert = StrInsert & "'BR',"
                        StrColumn = StrColumn & "InvoiceNo,"
                        StrInsert = StrInsert & "'" & Trim(DataWrite.Item("AdjtRecIssNo") & "") & "',"
                        StrColumn = StrColumn & "ProCode,"
                        StrInsert = StrInsert & Val(DataWrite.Item("ProCode") & "") & ","
                        StrColumn = StrColumn & "SubCode,"
                        StrInsert = StrInsert & Val(DataWrite.Item("SubCode") & "") & ","
                        StrColumn = StrColumn & "TaxType,"
                        StrInsert = StrInsert & "'" & Trim(DataWrite.Item("TaxType") & "") & "',"
                        StrColumn = StrColumn & "Purity,"
                        StrInsert = StrInsert & Format(Val(DataWrite.Item("Purity") & ""), "0.00") & ","
                        StrColumn = StrColumn & "Pieces,"
                        StrInsert = StrInsert & Format(Val(Pcs), "0.000") & ","
                        StrColumn = StrColumn & "FreePieces,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "WOFreePieces,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "Weight,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "LessWeight,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "NetWeight,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "PureWeight,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "Rate,"
                        StrInsert = StrInsert & Format(Val(DataWrite.Item("Rate") & ""), "0.00") & ","
                        StrColumn = StrColumn & "MakCharge,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "Others,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "Amount,"
                        ' Half the tax goes to each of the CGST and SGST rows, e.g. 36.00 gives
                        ' 18.00 on each row.
                        StrInsert = StrInsert & Format(Val(povid & "") / 2, "0.00") & ","
                        StrColumn = StrColumn & "DiscPer,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "Discount,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "WDiscAmt,"
                        StrInsert = StrInsert & Format(Val(povid & "") / 2, "0.00") & ","
                        StrColumn = StrColumn & "TotalAmt,"
                        StrInsert = StrInsert & Format(Val(povid & "") / 2, "0.00") & ","
                        StrColumn = StrColumn & "PurRate,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "MRP,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "SalRate,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "WholeSaleRate1,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "WholeSaleRate2,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "WholeSaleRate3,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "WholeSaleRate4,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "WholeSaleRate5,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "IntLineSet,"
                        StrInsert = StrInsert & Val(LineCount) & ","
                        StrColumn = StrColumn & "LotNo,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "Wastage,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "Categorycode,"
                        StrInsert = StrInsert & "'" & Trim(DataWrite.Item("CategoryCode") & "") & "',"
                        StrColumn = StrColumn & "PurchaseCode,"
                        StrInsert = StrInsert & Val(DataWrite.Item("PurCode") & "") & ","
                        StrColumn = StrColumn & "Tax,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "TaxPer,"
                        StrInsert = StrInsert & Val(Trim(DataWrite.Item("TaxPer") & "")) & ","
                        StrColumn = StrColumn & "flag,"
                        StrInsert = StrInsert & "'" & UCase(Trim(Flag)) & "',"
                        StrColumn = StrColumn & "TaxID,"
                        StrInsert = StrInsert & "'CGST',"
                        StrColumn = StrColumn & "Metal,"
                        StrInsert = StrInsert & "'" & Trim(DataWrite.Item("Metal") & "") & "',"
                        StrColumn = StrColumn & "ConvertString,"
                        StrInsert = StrInsert & "'',"
                        StrColumn = StrColumn & "RefNo,"
                        StrInsert = StrInsert & BilRefNo & ","
                        StrColumn = StrColumn & "RecIssNo,"
                        StrInsert = StrInsert & BilRecIssNo & ","
                        StrColumn = StrColumn & "YearControl,"
                        StrInsert = StrInsert & "'" & TransYearControl & "',"
                        StrColumn = StrColumn & "Branch,"
                        StrInsert = StrInsert & Val(Branch) & ","
                        StrColumn = StrColumn & "IssBranch,"
                        StrInsert = StrInsert & Val(IssBranch) & ","
                        StrColumn = StrColumn & "CashCounterCode,"
                        StrInsert = StrInsert & "'" & Trim(BranchIssue) & "',"
                        StrColumn = StrColumn & "Node_Id,"
                        StrInsert = StrInsert & "'" & conset.Node_ID & "',"
                        StrColumn = StrColumn & "upstaff,"
                        StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                        StrColumn = StrColumn & "updated,"
                        StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn & "uptime,"
                        StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                        StrColumn = StrColumn & "edi,"
                        StrInsert = StrInsert & "'N',"
                        StrColumn = StrColumn & "de,"
                        StrInsert = StrInsert & "'N',"
                        StrColumn = StrColumn & "Projectcode,"
                        StrInsert = StrInsert & "4,"
                        StrColumn = StrColumn & "BillType,"
                        StrInsert = StrInsert & "'CR',"
                        StrColumn = StrColumn & "CreditDays,"
                        StrInsert = StrInsert & "30,"
                        StrColumn = StrColumn & "BarcodePcs,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "EntryPoint,"
                        StrInsert = StrInsert & "'STOCK INWARD',"
                        StrColumn = StrColumn & "Release,"
                        StrInsert = StrInsert & "'" & Trim(conset.TimeCaption) & "',"
                        StrColumn = StrColumn & "TransBranch,"
                        StrInsert = StrInsert & Val(IssBranch) & ","
                        StrColumn = StrColumn & "TransCompCode,"
                        StrInsert = StrInsert & "'" & Trim(TransCompCode) & "',"
                        StrColumn = StrColumn & "RecIss"
                        StrInsert = StrInsert & "'I'"
                        ' The CGST insert runs before the SGST row is built. Both run on MyCommand
                        ' under MyTran, so a failure on either goes to ErrHand and rolls back the
                        ' whole rebuild.
                        MyCommand.CommandText = "insert into DPurchase(" & StrColumn & ") values (" & StrInsert & ")"
                        MyCommand.ExecuteNonQuery()

                        StrColumn = "CusCode,"
                        ' The same row is built again with the SGST code, half the amount and
                        ' TaxID 'SGST'.
                        StrInsert = Val(DataWrite.Item("SGSTCode") & "")
                        StrColumn = StrColumn & "RDate,"
                        StrInsert = StrInsert & ",'" & Trim(BilRDate) & "',"
                        StrColumn = StrColumn & "AgainstCusCode,"
                        StrInsert = StrInsert & Val(Weight) & ","
                        StrColumn = StrColumn & "BillDate,"
                        StrInsert = StrInsert & "'" & Trim(BilRDate) & "',"
                        StrColumn = StrColumn & "InvDate,"
                        StrInsert = StrInsert & "'" & Trim(BilRDate) & "',"
                        StrColumn = StrColumn & "BillNo,"
                        StrInsert = StrInsert & "'" & BillNo & "',"
                        StrColumn = StrColumn & "BType,"
                        StrInsert = StrInsert & "'BR',"
                        StrColumn = StrColumn & "InvoiceNo,"
                        StrInsert = StrInsert & "'" & Trim(DataWrite.Item("AdjtRecIssNo") & "") & "',"
                        StrColumn = StrColumn & "ProCode,"
                        StrInsert = StrInsert & Val(DataWrite.Item("ProCode") & "") & ","
                        StrColumn = StrColumn & "SubCode,"
                        StrInsert = StrInsert & Val(DataWrite.Item("SubCode") & "") & ","
                        StrColumn = StrColumn & "TaxType,"
                        StrInsert = StrInsert & "'" & Trim(DataWrite.Item("TaxType") & "") & "',"
                        StrColumn = StrColumn & "Purity,"
                        StrInsert = StrInsert & Format(Val(DataWrite.Item("Purity") & ""), "0.00") & ","
                        StrColumn = StrColumn & "Pieces,"
                        StrInsert = StrInsert & Format(Val(Pcs), "0.000") & ","
                        StrColumn = StrColumn & "FreePieces,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "WOFreePieces,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "Weight,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "LessWeight,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "NetWeight,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "PureWeight,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "Rate,"
                        StrInsert = StrInsert & Format(Val(DataWrite.Item("Rate") & ""), "0.00") & ","
                        StrColumn = StrColumn & "MakCharge,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "Others,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "Amount,"
                        StrInsert = StrInsert & Format(Val(povid & "") / 2, "0.00") & ","
                        StrColumn = StrColumn & "DiscPer,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "Discount,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "WDiscAmt,"
                        StrInsert = StrInsert & Format(Val(povid & "") / 2, "0.00") & ","
                        StrColumn = StrColumn & "TotalAmt,"
                        StrInsert = StrInsert & Format(Val(povid & "") / 2, "0.00") & ","
                        StrColumn = StrColumn & "PurRate,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "MRP,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "SalRate,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "WholeSaleRate1,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "WholeSaleRate2,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "WholeSaleRate3,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "WholeSaleRate4,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "WholeSaleRate5,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "IntLineSet,"
                        StrInsert = StrInsert & Val(LineCount) & ","
                        StrColumn = StrColumn & "LotNo,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "Wastage,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "Categorycode,"
                        StrInsert = StrInsert & "'" & Trim(DataWrite.Item("CategoryCode") & "") & "',"
                        StrColumn = StrColumn & "PurchaseCode,"
                        StrInsert = StrInsert & Val(DataWrite.Item("PurCode") & "") & ","
                        StrColumn = StrColumn & "Tax,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "TaxPer,"
                        StrInsert = StrInsert & Val(Trim(DataWrite.Item("TaxPer") & "")) & ","
                        StrColumn = StrColumn & "flag,"
                        StrInsert = StrInsert & "'" & UCase(Trim(Flag)) & "',"
                        StrColumn = StrColumn & "TaxID,"
                        StrInsert = StrInsert & "'SGST',"
                        StrColumn = StrColumn & "Metal,"
                        StrInsert = StrInsert & "'" & Trim(DataWrite.Item("Metal") & "") & "',"
                        StrColumn = StrColumn & "ConvertString,"
                        StrInsert = StrInsert & "'',"
                        StrColumn = StrColumn & "RefNo,"
                        StrInsert = StrInsert & BilRefNo & ","
                        StrColumn = StrColumn & "RecIssNo,"
                        StrInsert = StrInsert & BilRecIssNo & ","
                        StrColumn = StrColumn & "YearControl,"
                        StrInsert = StrInsert & "'" & TransYearControl & "',"
                        StrColumn = StrColumn & "Branch,"
                        StrInsert = StrInsert & Val(Branch) & ","
                        StrColumn = StrColumn & "IssBranch,"
                        StrInsert = StrInsert & Val(IssBranch) & ","
                        StrColumn = StrColumn & "CashCounterCode,"
                        StrInsert = StrInsert & "'" & Trim(BranchIssue) & "',"
                        StrColumn = StrColumn & "Node_Id,"
                        StrInsert = StrInsert & "'" & conset.Node_ID & "',"
                        StrColumn = StrColumn & "upstaff,"
                        StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                        StrColumn = StrColumn & "updated,"
                        StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn & "uptime,"
                        StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                        StrColumn = StrColumn & "edi,"
                        StrInsert = StrInsert & "'N',"
                        StrColumn = StrColumn & "de,"
                        StrInsert = StrInsert & "'N',"
                        StrColumn = StrColumn & "Projectcode,"
                        StrInsert = StrInsert & "4,"
                        StrColumn = StrColumn & "BillType,"
                        StrInsert = StrInsert & "'CR',"
                        StrColumn = StrColumn & "CreditDays,"
                        StrInsert = StrInsert & "30,"
                        StrColumn = StrColumn & "BarcodePcs,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "EntryPoint,"
                        StrInsert = StrInsert & "'STOCK INWARD',"
                        StrColumn = StrColumn & "Release,"
                        StrInsert = StrInsert & "'" & Trim(conset.TimeCaption) & "',"
                        StrColumn = StrColumn & "TransBranch,"
                        StrInsert = StrInsert & Val(IssBranch) & ","
                        StrColumn = StrColumn & "TransCompCode,"
                        StrInsert = StrInsert & "'" & Trim(TransCompCode) & "',"
                        StrColumn = StrColumn & "RecIss"
                        StrInsert = StrInsert & "'I'"
                        MyCommand.CommandText = "insert into DPurchase(" & StrColumn & ") values (" & StrInsert & ")"
                        MyCommand.ExecuteNonQuery()
                    End If
                Else
                    ' A non-tax row first posts a 'D' row to the bill's customer, with RecIss 'R'.
                    StrColumn = "CusCode,"
                    ' Here the comma follows the CusCode value itself.
                    StrInsert = Val(CusCode) & ","
                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & "'" & Trim(BilRDate) & "',"
                    StrColumn = StrColumn & "AgainstCusCode,"
                    ' AgainstCusCode takes the row's TCusCode, which is held in Weight.
                    StrInsert = StrInsert & Val(Weight) & ","
                    StrColumn = StrColumn & "BillDate,"
                    StrInsert = StrInsert & "'" & Trim(BilRDate) & "',"
                    StrColumn = StrColumn & "InvDate,"
                    StrInsert = StrInsert & "'" & Trim(BilRDate) & "',"
                    StrColumn = StrColumn & "BillNo,"
                    StrInsert = StrInsert & "'" & BillNo & "',"
                    StrColumn = StrColumn & "BType,"
                    StrInsert = StrInsert & "'BR',"
                    StrColumn = StrColumn & "InvoiceNo,"
                    StrInsert = StrInsert & "'" & Trim(DataWrite.Item("AdjtRecIssNo") & "") & "',"
                    StrColumn = StrColumn & "ProCode,"
                    StrInsert = StrInsert & Val(DataWrite.Item("ProCode") & "") & ","
                    StrColumn = StrColumn & "SubCode,"
                    StrInsert = StrInsert & Val(DataWrite.Item("SubCode") & "") & ","
                    StrColumn = StrColumn & "TaxType,"
                    StrInsert = StrInsert & "'" & Trim(DataWrite.Item("TaxType") & "") & "',"
                    StrColumn = StrColumn & "Purity,"
                    StrInsert = StrInsert & Format(Val(DataWrite.Item("Purity") & ""), "0.00") & ","
                    StrColumn = StrColumn & "Pieces,"
                    StrInsert = StrInsert & Format(Val(Pcs), "0.000") & ","
                    StrColumn = StrColumn & "FreePieces,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "WOFreePieces,"
                    ' WOFreePieces repeats Pieces, with FreePieces left at 0.
                    StrInsert = StrInsert & Format(Val(Pcs), "0.000") & ","
                    StrColumn = StrColumn & "Weight,"
                    ' Weights are written with three places, e.g. 12.5 as 12.500.
                    StrInsert = StrInsert & Format(Val(Wt), "0.000") & ","
                    StrColumn = StrColumn & "LessWeight,"
                    StrInsert = StrInsert & Format(Val(LessWt), "0.000") & ","
                    StrColumn = StrColumn & "NetWeight,"
                    StrInsert = StrInsert & Format(Val(NetWt), "0.000") & ","
                    StrColumn = StrColumn & "PureWeight,"
                    StrInsert = StrInsert & Format(Val(pureWt), "0.000") & ","
                    StrColumn = StrColumn & "Rate,"
                    StrInsert = StrInsert & Format(Val(DataWrite.Item("Rate") & ""), "0.00") & ","
                    StrColumn = StrColumn & "MakCharge,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "Others,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "Amount,"
                    ' The customer row carries amount plus tax, e.g. an amount of 1000 with tax 30
                    ' gives 1030.00 in Amount, WDiscAmt and TotalAmt, while Tax keeps 30.
                    StrInsert = StrInsert & Format(Val(DataWrite.Item("Amount") & "") + Val(DataWrite.Item("Tax") & ""), "0.00") & ","
                    StrColumn = StrColumn & "DiscPer,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "Discount,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "WDiscAmt,"
                    StrInsert = StrInsert & Format(Val(DataWrite.Item("Amount") & "") + Val(DataWrite.Item("Tax") & ""), "0.00") & ","
                    StrColumn = StrColumn & "TotalAmt,"
                    StrInsert = StrInsert & Format(Val(DataWrite.Item("Amount") & "") + Val(DataWrite.Item("Tax") & ""), "0.00") & ","
                    StrColumn = StrColumn & "PurRate,"
                    ' PurRate repeats the row's Rate, formatted to two places.
                    StrInsert = StrInsert & Format(Val(DataWrite.Item("Rate") & ""), "0.00") & ","
                    StrColumn = StrColumn & "MRP,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "SalRate,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "WholeSaleRate1,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "WholeSaleRate2,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "WholeSaleRate3,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "WholeSaleRate4,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "WholeSaleRate5,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "IntLineSet,"
                    StrInsert = StrInsert & Val(LineCount) & ","
                    StrColumn = StrColumn & "LotNo,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "Wastage,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "Categorycode,"
                    StrInsert = StrInsert & "'" & Trim(DataWrite.Item("CategoryCode") & "") & "',"
                    StrColumn = StrColumn & "PurchaseCode,"
                    StrInsert = StrInsert & Val(DataWrite.Item("PurCode") & "") & ","
                    StrColumn = StrColumn & "Tax,"
                    ' For metal groups the tax is net of stone and diamond tax, as summed in the
                    ' select.
                    StrInsert = StrInsert & Val(Trim(DataWrite.Item("Tax") & "")) & ","
                    StrColumn = StrColumn & "TaxPer,"
                    StrInsert = StrInsert & Val(Trim(DataWrite.Item("TaxPer") & "")) & ","
                    StrColumn = StrColumn & "Flag,"
                    ' The F3 lookup searches for Flag 'D', so on a later F3 for the same bill
                    ' these are the rows it finds first.
                    StrInsert = StrInsert & "'D',"
                    StrColumn = StrColumn & "Metal,"
                    StrInsert = StrInsert & "'" & Trim(DataWrite.Item("Metal") & "") & "',"
                    StrColumn = StrColumn & "ConvertString,"
                    StrInsert = StrInsert & "'',"
                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & BilRefNo & ","
                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & BilRecIssNo & ","
                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & TransYearControl & "',"
                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & Val(Branch) & ","
                    StrColumn = StrColumn & "IssBranch,"
                    StrInsert = StrInsert & Val(IssBranch) & ","
                    StrColumn = StrColumn & "CashCounterCode,"
                    StrInsert = StrInsert & "'" & Trim(BranchIssue) & "',"
                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & "'" & conset.Node_ID & "',"
                    StrColumn = StrColumn & "upstaff,"
                    StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "Projectcode,"
                    StrInsert = StrInsert & "4,"
                    StrColumn = StrColumn & "BillType,"
                    StrInsert = StrInsert & "'CR',"
                    StrColumn = StrColumn & "CreditDays,"
                    StrInsert = StrInsert & "30,"
                    StrColumn = StrColumn & "BarcodePcs,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "EntryPoint,"
                    StrInsert = StrInsert & "'STOCK INWARD',"
                    StrColumn = StrColumn & "Release,"
                    StrInsert = StrInsert & "'" & Trim(conset.TimeCaption) & "',"
                    StrColumn = StrColumn & "TransBranch,"
                    StrInsert = StrInsert & Val(IssBranch) & ","
                    StrColumn = StrColumn & "TransCompCode,"
                    StrInsert = StrInsert & "'" & Trim(TransCompCode) & "',"
                    StrColumn = StrColumn & "RecIss"
                    ' RecIss 'R' marks the customer row, and the purchase row below uses 'I'.
                    StrInsert = StrInsert & "'R'"
                    MyCommand.CommandText = "insert into DPurchase(" & StrColumn & ") values (" & StrInsert & ")"
                    MyCommand.ExecuteNonQuery()

                    StrColumn = "CusCode,"
                    ' The second row posts to the category's purchase code, puts the bill's
                    ' customer in both AgainstCusCode and CrDrCode, and uses Flag 'P'.
                    StrInsert = Val(Trim(DataWrite.Item("PurCode") & "")) & ","
                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & "'" & Trim(BilRDate) & "',"
                    StrColumn = StrColumn & "AgainstCusCode,"
                    StrInsert = StrInsert & Val(CusCode) & ","
                    StrColumn = StrColumn & "CrDrCode,"
                    StrInsert = StrInsert & Val(CusCode) & ","
                    StrColumn = StrColumn & "BillDate,"
                    StrInsert = StrInsert & "'" & Trim(BilRDate) & "',"
                    StrColumn = StrColumn & "InvDate,"
                    StrInsert = StrInsert & "'" & Trim(BilRDate) & "',"
                    StrColumn = StrColumn & "BillNo,"
                    StrInsert = StrInsert & "'" & Trim(BillNo) & "',"
                    StrColumn = StrColumn & "InvoiceNo,"
                    StrInsert = StrInsert & "'" & Trim(DataWrite.Item("AdjtRecIssNo") & "") & "',"
                    StrColumn = StrColumn & "ProCode,"
                    StrInsert = StrInsert & Val(DataWrite.Item("ProCode") & "") & ","
                    StrColumn = StrColumn & "SubCode,"
                    StrInsert = StrInsert & Val(DataWrite.Item("SubCode") & "") & ","
                    StrColumn = StrColumn & "TaxType,"
                    StrInsert = StrInsert & "'" & Trim(DataWrite.Item("TaxType") & "") & "',"
                    StrColumn = StrColumn & "Purity,"
                    StrInsert = StrInsert & Format(Val(DataWrite.Item("Purity") & ""), "0.00") & ","
                    StrColumn = StrColumn & "Pieces,"
                    StrInsert = StrInsert & Format(Val(Pcs), "0.000") & ","
                    StrColumn = StrColumn & "FreePieces,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "WOFreePieces,"
                    StrInsert = StrInsert & Format(Val(Pcs), "0.000") & ","
                    StrColumn = StrColumn & "Weight,"
                    StrInsert = StrInsert & Format(Val(Wt), "0.000") & ","
                    StrColumn = StrColumn & "LessWeight,"
                    StrInsert = StrInsert & Format(Val(LessWt), "0.000") & ","
                    StrColumn = StrColumn & "NetWeight,"
                    StrInsert = StrInsert & Format(Val(NetWt), "0.000") & ","
                    StrColumn = StrColumn & "PureWeight,"
                    StrInsert = StrInsert & Format(Val(pureWt), "0.000") & ","
                    StrColumn = StrColumn & "Rate,"
                    StrInsert = StrInsert & Format(Val(DataWrite.Item("Rate") & ""), "0.00") & ","
                    StrColumn = StrColumn & "MakCharge,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "Others,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "Amount,"
                    ' The purchase row carries the amount without tax, e.g. 1000.00 in the example
                    ' above, with the tax of 30 in its own column.
                    StrInsert = StrInsert & Format(Val(povid), "0.00") & ","
                    StrColumn = StrColumn & "DiscPer,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "Discount,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "WDiscAmt,"
                    StrInsert = StrInsert & Format(Val(povid), "0.00") & ","
                    StrColumn = StrColumn & "TotalAmt,"
                    StrInsert = StrInsert & Format(Val(povid), "0.00") & ","
                    StrColumn = StrColumn & "PurRate,"
                    StrInsert = StrInsert & Format(Val(DataWrite.Item("Rate") & ""), "0.00") & ","
                    StrColumn = StrColumn & "MRP,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "SalRate,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "WholeSaleRate1,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "WholeSaleRate2,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "WholeSaleRate3,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "WholeSaleRate4,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "WholeSaleRate5,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "IntLineSet,"
                    StrInsert = StrInsert & Val(LineCount) & ","
                    StrColumn = StrColumn & "LotNo,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "Wastage,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "Categorycode,"
                    StrInsert = StrInsert & "'" & Trim(DataWrite.Item("CategoryCode") & "") & "',"
                    StrColumn = StrColumn & "PurchaseCode,"
                    StrInsert = StrInsert & Val(Trim(DataWrite.Item("PurCode") & "")) & ","
                    ' PTaxCode 0 and AdjFlag 'R' appear only on this purchase row.
                    StrColumn = StrColumn & "PTaxCode,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "Tax,"
                    StrInsert = StrInsert & Val(Trim(DataWrite.Item("Tax") & "")) & ","
                    StrColumn = StrColumn & "TaxPer,"
                    StrInsert = StrInsert & Val(Trim(DataWrite.Item("TaxPer") & "")) & ","
                    StrColumn = StrColumn & "Flag,"
                    StrInsert = StrInsert & "'P',"
                    StrColumn = StrColumn & "Metal,"
                    StrInsert = StrInsert & "'" & Trim(DataWrite.Item("Metal") & "") & "',"
                    StrColumn = StrColumn & "ConvertString,"
                    StrInsert = StrInsert & "'',"
                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & BilRefNo & ","
                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & BilRecIssNo & ","
                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & TransYearControl & "',"
                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & Val(Branch) & ","
                    StrColumn = StrColumn & "IssBranch,"
                    StrInsert = StrInsert & Val(IssBranch) & ","
                    StrColumn = StrColumn & "CashCounterCode,"
                    StrInsert = StrInsert & "'" & Trim(BranchIssue) & "',"
                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & "'" & conset.Node_ID & "',"
                    StrColumn = StrColumn & "upstaff,"
                    StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "Projectcode,"
                    StrInsert = StrInsert & "4,"
                    StrColumn = StrColumn & "AdjFlag,"
                    StrInsert = StrInsert & "'R',"
                    StrColumn = StrColumn & "BillType,"
                    StrInsert = StrInsert & "'CR',"
                    StrColumn = StrColumn & "CreditDays,"
                    StrInsert = StrInsert & "30,"
                    StrColumn = StrColumn & "BarcodePcs,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "EntryPoint,"
                    StrInsert = StrInsert & "'STOCK INWARD',"
                    StrColumn = StrColumn & "Release,"
                    StrInsert = StrInsert & "'" & Trim(conset.TimeCaption) & "',"
                    StrColumn = StrColumn & "TransBranch,"
                    StrInsert = StrInsert & Val(IssBranch) & ","
                    StrColumn = StrColumn & "TransCompCode,"
                    StrInsert = StrInsert & "'" & Trim(TransCompCode) & "',"
                    StrColumn = StrColumn & "RecIss"
                    StrInsert = StrInsert & "'I'"
                    MyCommand.CommandText = "insert into DPurchase(" & StrColumn & ") values (" & StrInsert & ")"
                    ' Both non-tax inserts run for every row that is not T. For example, three
                    ' amount groups and three local tax groups add six rows plus six rows, twelve
                    ' in all.
                    MyCommand.ExecuteNonQuery()
                End If
                Trancnt = Trancnt + 1
            Loop
            ' The commit happens only after every source row is read, so the soft-delete and all
            ' the inserts take effect together. Exit Sub keeps the flow from falling into ErrHand.
            MyTran.Commit()
            MsgBox("Update Over")
            Exit Sub
' Reached only through On Error GoTo. The rollback runs when Err carries a description and undoes
' the soft-delete and any inserts made so far.
ErrHand:
            If Trim(Err.Description) <> "" Then
                MyTran.Rollback()
                MsgBox("Failed. Kindly ReTry")
            End If
        End If
    End Sub
End Class
