' Handles key presses on the Msf grid and picks an action by key. Ctrl+P prints the grid, either
' through the grid's own preview and print dialogs or as a text file of escape-prefixed lines that
' a batch file copies to the printer device. F4 saves the grid as an Excel workbook and opens it.
' Escape resets entry state. D writes the selected row's receipt keys to a text file for RecPrint.
' F3 posts the selected row's branch purchase lines as a new receipt in one SQL transaction: it
' takes a new reference number from BControl and a new receipt number from CashCounter, copies
' each matching source DPurchase row into an insert, and stamps the source rows with the new
' numbers before committing. The form shares state with the rest of the program through SKCurDir,
' EntMode, Node_ID, the connection objects and file number 1.
Imports System.Data.SqlClient
Imports ADODB
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports C1.Win.C1FlexGrid

Partial Public Class FrmWornOutInWard
    Inherits System.Windows.Forms.Form

#Region "Grid KeyDown Event"
    ''' <summary>
    ''' Branch order matters: Ctrl+P is tested first, then F4, then Escape, D and F3 inside the
    ''' final Else. Any other key does nothing. Because Modifiers must equal Control exactly,
    ''' Ctrl+Shift+P does not match.
    ''' </summary>
    Private Sub Msf_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If (e.KeyCode = Keys.P) And (e.Modifiers = Keys.Control) Then
            ' The second button is the default, so pressing Enter at this prompt takes the No
            ' branch, the text-file printout.
            If MsgBox("Do You Want Lazer Print", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "A.Kannan") = MsgBoxResult.Yes Then
                Dim StrHead As String = ""
                ' The heading joins the from and to dates in dd/MMM/yyyy form. It is passed to
                ' PrintGrid as the page header text.
                StrHead = "INWARD REPORT - " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " -" & Format(DtpToDate.Value, "dd/MMM/yyyy")
                With Msf.PrintParameters.PrintDocument
                    ' Portrait page. PageSettings margins are in hundredths of an inch, so the
                    ' left margin is half an inch, the top and bottom margins are one inch, and
                    ' the right margin is a tenth of an inch.
                    With .DefaultPageSettings
                        .Landscape = False
                        .Margins.Left = 50
                        .Margins.Top = 100
                        .Margins.Bottom = 100
                        .Margins.Right = 10
                    End With
                End With
                ' Scales the grid to the page width and shows the page-setup, print and preview
                ' dialogs. The footer's two tab characters move "Page {0} of {1}" into the grid's
                ' right-hand footer section, and the grid fills in the current page and the page
                ' count.
                Msf.PrintGrid("INWARDREPORT", PrintGridFlags.FitToPageWidth Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ShowPrintDialog, StrHead, "" & vbTab & vbTab & "Page {0} of {1}")

            Else
                Dim StrProName As String = ""
                Dim sttr As String = ""
                ' Only slots 0 to 2 are filled. They hold the three columns at fixed widths of 20,
                ' 10 and 14 characters, so each data line is 44 characters wide after the escape
                ' prefix.
                Dim TotalCal(5) As String
                Dim I As Integer = 0
                Dim TotWt, TotNet As Double
                ' Output mode recreates StkReport.txt on every print. File number 1 must be free
                ' here, and it is released at FileClose further down.
                FileOpen(1, SKCurDir & "\StkReport.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                StrProName = "STOCK IN WARD REPORT"
                ' Each printed line begins with an escape sequence that sets the printer's print
                ' mode before the text. The title line ends with another mode sequence.
                PrintLine(1, Chr(27) + "!" + " " + Trim(StrProName) + Chr(27) + "!" + Chr(1))
                ' This line uses the dd/MM/yyyy date format and appends the client clock's time.
                StrProName = "Date: " & Format(DtpFrDate.Value, "dd/MM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MM/yyyy") & " : " & Date.Now.ToLongTimeString
                PrintLine(1, Chr(27) + "!" + Chr(14) + StrProName)
                PrintLine(1, "")
                TotWt = 0
                TotNet = 0
                With Msf
                    For I = 1 To .Rows.Count - 2
                        ' A new group starts whenever the trimmed, upper-cased SubProName differs
                        ' from the previous row's. Because sttr starts empty, the first row opens
                        ' a group unless its SubProName is blank.
                        If UCase(Trim(sttr)) <> UCase(Trim(.Item(I, "SubProName") & "")) Then
                            ' Only the top of the report gets this extra separator line and blank
                            ' line.
                            If I = 1 Then
                                StrProName = "----------------------------------------------" : PrintLine(1, StrProName)
                                PrintLine(1, "")
                            End If
                            ' Before a new group's header is printed, the previous group's
                            ' subtotal is printed and then reset. A group whose sums are both zero
                            ' gets no total block.
                            If Val(TotWt) <> 0 Or Val(TotNet) <> 0 Then
                                TotalCal(0) = LSet("TOTAL", 20)
                                TotalCal(1) = RSet(Format(Val(TotWt), "0.0"), 10)
                                TotalCal(2) = RSet(Format(Val(TotNet), "0.000"), 14)
                                StrProName = "----------------------------------------------" : PrintLine(1, StrProName)
                                PrintLine(1, Chr(27) + "!" + Chr(14) + TotalCal(0) + TotalCal(1) + TotalCal(2))
                                StrProName = "----------------------------------------------" : PrintLine(1, StrProName)
                                TotWt = 0
                                TotNet = 0
                                PrintLine(1, "")
                            End If
                            ' The group name is stored in upper case, so the group header prints
                            ' in upper case.
                            sttr = UCase(Trim(.Item(I, "SubProName") & ""))
                            TotalCal(0) = LSet("TAG_NO", 20)
                            TotalCal(1) = RSet("PIECES", 10)
                            TotalCal(2) = RSet("WEIGHT/RATE", 14)

                            PrintLine(1, Trim(sttr))
                            StrProName = "----------------------------------------------" : PrintLine(1, StrProName)

                            PrintLine(1, Chr(27) + "!" + Chr(14) + TotalCal(0) + TotalCal(1) + TotalCal(2))

                            StrProName = "----------------------------------------------" : PrintLine(1, StrProName)

                        End If

                        ' The tag is left-aligned in 20 characters. Pieces and weight are
                        ' right-aligned in 10 and 14 characters.
                        TotalCal(0) = LSet(Trim(.Item(I, "TagId") & ""), 20)
                        TotalCal(1) = RSet(Format(Val(Trim(.Item(I, "Pieces") & "")), "0.0"), 10)
                        TotalCal(2) = RSet(Format(Val(Trim(.Item(I, "GrsWeight") & "")), "0.000"), 14)
                        ' Val skips the leading pad spaces. When the gross weight formats to
                        ' 0.000, the same column shows RateID instead. For example, a blank
                        ' GrsWeight with RateID 12.5 prints as "12.500" right-aligned in 14
                        ' characters.
                        If Val(TotalCal(2)) = 0 Then
                            TotalCal(2) = RSet(Format(Val(Trim(.Item(I, "RateID") & "")), "0.000"), 14)
                        End If
                        ' The sums add the rounded, formatted text rather than the raw cells.
                        ' TotWt accumulates the one-decimal pieces column and TotNet the
                        ' three-decimal weight-or-rate column.
                        TotWt = TotWt + Val(TotalCal(1))
                        TotNet = TotNet + Val(TotalCal(2))
                        PrintLine(1, Chr(27) + "!" + Chr(14) + TotalCal(0) + TotalCal(1) + TotalCal(2))
                    Next
                    ' Prints the subtotal of the last group, which the loop never reaches because
                    ' it only prints a total when the next group begins.
                    If Val(TotWt) <> 0 Or Val(TotNet) <> 0 Then
                        TotalCal(0) = LSet("TOTAL", 20)
                        TotalCal(1) = RSet(Format(Val(TotWt), "0.0"), 10)
                        TotalCal(2) = RSet(Format(Val(TotNet), "0.000"), 14)
                        StrProName = "----------------------------------------------" : PrintLine(1, StrProName)
                        PrintLine(1, Chr(27) + "!" + Chr(14) + TotalCal(0) + TotalCal(1) + TotalCal(2))
                        StrProName = "----------------------------------------------" : PrintLine(1, StrProName)
                        TotWt = 0
                        TotNet = 0
                    End If
                    '*************
                    If I < .Rows.Count Then
                    TotalCal(0) = LSet(Trim(.Item(I, "TagId")), 20)
                    TotalCal(1) = RSet(Format(Val(Trim(.Item(I, "Pieces") & "")), "0.0"), 10)
                    TotalCal(2) = RSet(Format(Val(Trim(.Item(I, "GrsWeight") & "")), "0.000"), 14)
                    If Val(TotalCal(2)) = 0 Then
                        TotalCal(2) = RSet(Format(Val(Trim(.Item(I, "RateID") & "")), "0.000"), 14)
                    End If
                    PrintLine(1, Chr(27) + "!" + Chr(14) + TotalCal(0) + TotalCal(1) + TotalCal(2))
                    StrProName = "----------------------------------------------" : PrintLine(1, StrProName)
                    End If
                End With

                ' Two blank lines are followed by a closing escape sequence to the printer.
                PrintLine(1, " ") : PrintLine(1, " ") : PrintLine(1, Chr(27) & Chr(105))
                FileClose(1)
                ' The batch file is written only when it does not exist yet, so an existing
                ' StkReport.Bat is reused as it stands. Its type command copies the report text to
                ' the PRN device.
                If Dir(SKCurDir & "\StkReport.Bat", FileAttribute.Normal) = "" Then
                    FileOpen(1, SKCurDir & "\StkReport.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
                    PrintLine(1, "type """ & SKCurDir & "\StkReport.txt""" + ">Prn")
                    PrintLine(1, "Exit")
                    FileClose(1)
                End If
                ' Shell is called with Wait False, so it returns at once. The "Print Over" message
                ' can therefore appear before the batch file has finished sending the text.
                Shell("""" & SKCurDir & "\StkReport.Bat""", AppWinStyle.MinimizedFocus, False)
                MsgBox("Print Over")
            End If
        ElseIf e.KeyCode = Keys.F4 Then
            ' F4 export. If the dialog is cancelled, filename stays empty and the "InValid File"
            ' check below ends the handler.
            Dim sav As New SaveFileDialog
            Dim filename As String = ""
            sav.Filter = "(*.xls)|*.xls"

            If sav.ShowDialog() = Windows.Forms.DialogResult.OK Then
                filename = sav.FileName
            End If
            sav.Dispose()
            If Trim(filename) = "" Then
                MsgBox("InValid File") : Exit Sub
            End If
            ' IncludeFixedCells writes the header row to the sheet as well.
            Msf.SaveExcel(filename, "StockInWardReport", FileFlags.IncludeFixedCells)
            ' StartExcel returns Nothing when Excel cannot be started. Otherwise the late-bound
            ' application object opens the saved workbook and makes Excel visible.
            Dim app = StartExcel()
            If app Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            app.Workbooks.Open(filename)
            app.Visible = True

        Else
            If e.KeyCode = Keys.Escape Then
                ' Escape clears the found-data flag and sets EntMode to 1. EntMode later decides
                ' the edi value of posted rows. Escape also empties the lot combo and moves focus
                ' back to the from-date picker.
                DataFind = False : EntMode = 1
                CboLot.Items.Clear() : CboLot.Text = ""
                DtpFrDate.Focus()
            ElseIf e.KeyCode = Keys.D Then
                ' D writes the selected row's BRecd fields to SupSalPrint.txt and then calls
                ' RecPrint. These are the receipt keys that F3 stamps on a posted source row.
                ' PrintProductSummary is cleared both before and after the call.
                PrintProductSummary = False
                With Msf
                    FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                    ' The labels are padded so that each colon lands at the 13th character. For
                    ' example, "RefNo" is 5 characters plus 7 spaces, and "YearControl" is 11
                    ' characters plus 1 space.
                    PrintLine(1, "RefNo" & Space(7) & ":" & Val(.Item(.Row, "BRecdRefNo") & ""))
                    PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(.Item(.Row, "BRecdRecIssNo") & ""))
                    PrintLine(1, "BillType" & Space(4) + ":" + "R")
                    PrintLine(1, "YearControl" & Space(1) + ":" + Trim(.Item(.Row, "BRecdYearControl") & ""))
                    PrintLine(1, "BillDate" & Space(4) + ":" + Format(.Item(.Row, "LRDate"), "dd/MMM/yyyy"))
                    FileClose(1)
                    RecPrint()
                    PrintProductSummary = False
                End With
            ElseIf e.KeyCode = Keys.F3 Then
                Dim RsTemp As SqlDataReader
                ' F3 posting begins by listing the active cash counters for this Node_ID. Exactly
                ' one counter must exist: zero counters also fall into the Else branch and abort.
                CboCashCounterEntry = FillComboBox(CboCashCounterEntry, "select CashCounter Name,CashcounterCode Code from cashcounter with (nolock) where isnull(Active,'')<>'N' and node_id='" & Trim(Node_ID) & "'", MainCon, "")
                If CboCashCounterEntry.Items.Count = 1 Then
                    CboCashCounterEntry.Text = CboCashCounterEntry.Items(0)
                Else
                    MsgBox("Multy Cash Counter Exitst") : Exit Sub
                End If

                ' FrmMsgBox is driven by the shared MsgMessage, MsgTitle and MsgShow values, and
                ' its reply comes back in MsgReturn. The input box masks typing during the prompt
                ' and is reset to plain text after it, so later prompts are not masked.
                MsgMessage = "Enter the Password for Branch Receipts Generate" : MsgTitle = "A.Kannan"
                FrmMsgBox.TxtInput.PasswordChar = "*"
                FrmMsgBox.TxtInput.Text = ""
                MsgShow = "3"
                FrmMsgBox.ShowDialog()
                FrmMsgBox.TxtInput.PasswordChar = Chr(0)
                ' The reply is trimmed and upper-cased before it is compared with its setting.
                If Not UCase(Trim(MsgReturn)) = UCase(SKPARAMCONTROL("BRANCHRECEIPTPASSWORD", "PARAMTEXT")) Then
                    MsgBox("Invalid Password") : Exit Sub
                End If
                ' Takes the latest session date for project code 4. If no row is returned or the
                ' date is blank, posting stops.
                RsTemp = SKDATA("Select Max(CurDate) Dates from DateSession where projectcode=4", TranCon)
                If RsTemp.Read Then
                    If Trim(RsTemp.Item("Dates") & "") <> "" Then
                        DateSessionDate = Format(RsTemp.Item("Dates"), "dd/MMM/yyyy")
                    Else
                        MsgBox("Date Session Failed") : Exit Sub
                    End If
                Else
                    MsgBox("Date Session Failed") : Exit Sub
                End If
                ' The transaction date may equal the session date but may not be later than it.
                If DtpTranDate.Value.Date > DateSessionDate Then
                    MsgBox("Not Accept Future Date ")
                    DtpTranDate.Focus() : Exit Sub
                End If
                Dim StrSql As String = ""
                Dim refsid As Double = 0
                Dim mobno As String = ""
                Dim PostComp As String = ""
                Dim TranServer As String = "", TranDbName As String = ""
                Dim RecBillDate As String = ""
                Dim RecBillNo As String = ""
                Dim DealerSeal As Double = 0
                Dim billNo As String
                Dim refNo As String
                Dim Branch As Integer
                ' Looks up the row's branch to get its company code and server. TranDbName is the
                ' company code followed by the last four characters of TRANDB: for a 10-character
                ' TRANDB, Mid starts at character 7. If no branch row is found, Branch, PostComp
                ' and the server name keep their empty defaults.
                If Not Val(Msf.Item(Msf.Row, "Branch") & "") = 0 Then
                    RsTemp = SKDATA("Select * from .dbo.Branch with (nolock) where isnull(BranchCode,0)=" & Val(Msf.Item(Msf.Row, "Branch") & "") & " ", MainCon)
                    If RsTemp.Read Then
                        Branch = Val(RsTemp.Item("BranchCode") & "")
                        PostComp = Trim(RsTemp.Item("CompCode") & "")
                        TranServer = "[" & Trim(RsTemp.Item("ServerName") & "") & "]"
                        TranDbName = PostComp & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3)
                    End If
                Else
                    MsgBox("Invalid Branch") : Exit Sub
                End If
                ' The row's DealerSeal text is matched against customer short names, with quotes
                ' doubled. The customer code found becomes the receiving account, and it must be
                ' positive to continue.
                If Not Trim(Msf.Item(Msf.Row, "DealerSeal") & "") = "" Then
                    RsTemp = SKDATA("Select * from Customer where isnull(Oper_Shname,'')='" & Replace(Trim(Msf.Item(Msf.Row, "DealerSeal") & ""), "'", "''") & "' ", MainCon)
                    If RsTemp.Read Then
                        DealerSeal = Val(RsTemp.Item("CusCode") & "")
                    End If
                End If
                If Val(DealerSeal) <= 0 Then
                    MsgBox("Invalid Receiver Account") : Exit Sub
                End If
                ' From here on, any runtime error jumps to ERR1. The success path also falls
                ' through to ERR1, where an empty Err.Description marks success.
                On Error GoTo ERR1
                ' Pre-check on the branch server. There must be at least one source row for the
                ' grid row's RefNo, RecIssNo, YearControl and RDate that is not yet received
                ' (BRecdRefno 0), not deleted, flagged D, and entered from purchase details.
                RsTemp = SKDATA("Select * from " & TranServer & "." & TranDbName & ".Dbo.DPurchase where isnull(BRecdRefno,0)=0 and isnull(de,'')<>'Y' and Flag='D' and RefNo=" & Val(Msf.Item(Msf.Row, "RefNo") & "") & " and RecIssNo=" & Val(Msf.Item(Msf.Row, "RecIssNo") & "") & " and YearControl='" & Replace(Trim(Msf.Item(Msf.Row, "YearControl") & ""), "'", "''") & "' and RDate='" & Format(Msf.Item(Msf.Row, "RDate"), "dd/MMM/yyyy") & "' and isnull(Entrypoint,'')='PURCHASE DETAILS'", TranCon)
                If RsTemp.Read Then
                    RecBillDate = Format(RsTemp.Item("RDate"), "dd/MMM/yyyy")
                Else
                    MsgBox("No Record Found") : Exit Sub
                End If
                Dim contr As Integer = 0
                Dim TranConn As SqlConnection
                Dim TranCmd As SqlCommand
                Dim rsgen As SqlDataReader
                ' A separate connection from TranStr carries the transaction. The same TranCmd
                ' object is reused for every statement by changing its CommandText.
                TranConn = New SqlConnection(TranStr)
                TranConn.Open()
                TranCmd = New SqlCommand("select * from sysobjects", TranConn)
                rsgen = TranCmd.ExecuteReader
                If rsgen.IsClosed = False Then rsgen.Close()
                Dim Trans As SqlTransaction
                Dim RecIssID As Long
                Dim YearControl As String
                Dim newRefno As Double
                Dim serverTime As String
                Trans = TranConn.BeginTransaction
                contr = 1
                TranCmd.Transaction = Trans
                ' Setting Lok first holds the BControl row lock until Commit, so concurrent posts
                ' read and take their numbers one at a time.
                TranCmd.CommandText = "Update Bcontrol set Lok='Y'"
                TranCmd.ExecuteNonQuery()

                contr = 1
                ' BControl is read through MainForm's shared command on MainCon with nolock, so
                ' the read is outside the transaction. Any connection the shared command left open
                ' is closed first, and the server's current time is read with the row.
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql = New SqlCommand("Select GetDate() ServerDates,* from " & TRANDB & ".Dbo.BControl with (nolock)", MainCon)
                MainForm.StrSql.Connection.Open() : MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader()
                ' Defaults apply when BControl has no row or a null RefNo. Otherwise the new
                ' reference number is the stored RefNo plus one, for example 41 becomes 42, and
                ' that value is written back at the next update.
                RecIssID = 1 : newRefno = 1 : YearControl = ""
                serverTime = ""
                If MainForm.RSS.Read Then
                    serverTime = Format(MainForm.RSS.Item("ServerDates"), "HHmmss")
                    If Not MainForm.RSS.Item("RefNo") Is DBNull.Value Then newRefno = CDbl(MainForm.RSS.Item("RefNo") + 1)
                    YearControl = IIf(MainForm.RSS.Item("YearControl") & "" = "", "", MainForm.RSS.Item("YearControl"))
                End If
                TranCmd.CommandText = "Update Bcontrol set Lok='Y',RefNo=" & newRefno
                TranCmd.ExecuteNonQuery()
                Dim ADOREC1 As New ADODB.Recordset
                ' The receipt number is one more than the largest DPurRecNo over all CashCounter
                ' rows, for example 17 becomes 18. This read goes through ADO on ADOMainCon.
                ADOREC1 = SKDATAADODB("Select max(DPurRecNo) DPurRecNo from " & MAINDB & ".DBo.CashCounter ", ADOMainCon)
                If Not ADOREC1.BOF Then
                    If Not ADOREC1.Fields("DPurRecNo").Value Is DBNull.Value Then
                        RecIssID = ADOREC1.Fields("DPurRecNo").Value + 1
                    End If
                End If
                If Not ADOREC1.State Then ADOREC1.Close()
                ' The update has no WHERE clause, so every CashCounter row gets the new DPurRecNo
                ' inside the transaction.
                TranCmd.CommandText = "update " & MAINDB & ".DBo.Cashcounter set DPurRecNo=" & RecIssID & " "
                TranCmd.ExecuteNonQuery()
                ' The bill number is built as "BR" + the combo text after its backquote + the
                ' receipt number + "-" + YearControl + DefaultBranch. For example, "MAIN`3", 18,
                ' "A" and 2 give "BR318-A2". If there is no backquote, InStr returns 0 and the
                ' whole text is used.
                billNo = "BR" & Trim(Mid(CboCashCounterEntry.Text, InStr(Trim(CboCashCounterEntry.Text), "`") + 1)) & Val(RecIssID) & "-" & YearControl & Val(DefaultBranch)
                refNo = "CR"
                ' This query repeats the pre-check filter without Flag='D', so source rows of
                ' every flag are copied.
                StrSql = "Select * from " & TranServer & "." & TranDbName & ".Dbo.DPurchase where isnull(BRecdRefno,0)=0 and isnull(de,'')<>'Y' and RefNo=" & Val(Msf.Item(Msf.Row, "RefNo") & "") & " and RecIssNo=" & Val(Msf.Item(Msf.Row, "RecIssNo") & "") & " and YearControl='" & Replace(Trim(Msf.Item(Msf.Row, "YearControl") & ""), "'", "''") & "' and RDate='" & Format(Msf.Item(Msf.Row, "RDate"), "dd/MMM/yyyy") & "' and isnull(Entrypoint,'')='PURCHASE DETAILS'"
                RsTemp = SKDATA(StrSql, TranCon)
                Dim tbleNam As String = "BR"
                ' r counts the rows inserted in this post.
                r = 0
                Do While RsTemp.Read
                    ' The column list and the value list are built in step. Each column name is
                    ' appended together with its value at the same position, and the last column,
                    ' RecIss, has no trailing comma. Any edit must add or remove both halves
                    ' together.
                    StrColumn = "CusCode,"
                    ' For D rows, CusCode is the receiving account and AgainstCusCode comes from
                    ' the source row. For other flags the two are swapped.
                    If UCase(Trim(RsTemp.Item("Flag") & "")) = "D" Then
                        StrInsert = Val(DealerSeal) & ","
                    Else
                        StrInsert = Val(RsTemp.Item("CusCode")) & ","
                    End If
                    StrColumn = StrColumn & "RDate,"
                    ' RDate, BillDate and InvDate all take the transaction date picker's value,
                    ' not the source row's dates.
                    StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "AgainstCusCode,"
                    If UCase(Trim(RsTemp.Item("Flag") & "")) = "D" Then
                        StrInsert = StrInsert & Val(RsTemp.Item("AgainstCusCode") & "") & ","
                    Else
                        StrInsert = StrInsert & Val(DealerSeal) & ","
                    End If
                    StrColumn = StrColumn & "BillDate,"
                    StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillNo,"
                    StrInsert = StrInsert & "'" & Trim(billNo) & "',"
                    StrColumn = StrColumn & "InvDate,"
                    StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "InvoiceNo,"
                    StrInsert = StrInsert & "'" & Replace(Trim(RsTemp.Item("InvoiceNo") & ""), "'", "''") & "',"
                    StrColumn = StrColumn & "TaxType,"
                    StrInsert = StrInsert & "'" & Replace(Trim(RsTemp.Item("TaxType") & ""), "'", "''") & "',"
                    StrColumn = StrColumn & "Bullion,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "ProCode,"
                    StrInsert = StrInsert & Val(RsTemp.Item("ProCode") & "") & ","

                    StrColumn = StrColumn & "SubCode,"
                    StrInsert = StrInsert & Val(RsTemp.Item("SubCode") & "") & ","
                    StrColumn = StrColumn & "Purity,"
                    ' Purity is fixed at 100. Rate, making charge and most charge and tax columns
                    ' are inserted as 0.
                    StrInsert = StrInsert & "100,"
                    StrColumn = StrColumn & "Pieces,"
                    ' Pieces are formatted to one decimal, weights to three and amounts to two
                    ' before they go into the SQL text.
                    StrInsert = StrInsert & "" & Format(Val(RsTemp.Item("Pieces") & ""), "0.0") & ","
                    StrColumn = StrColumn & "Weight,"
                    StrInsert = StrInsert & "" & Format(Val(RsTemp.Item("Weight") & ""), "0.000") & ","
                    StrColumn = StrColumn & "PureWeight,"
                    StrInsert = StrInsert & "" & Format(Val(RsTemp.Item("PureWeight") & ""), "0.000") & ","
                    StrColumn = StrColumn & "Rate,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "MakCharge,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "Others,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "Amount,"
                    StrInsert = StrInsert & "" & Format(Val(RsTemp.Item("Amount") & ""), "0.00") & ","
                    StrColumn = StrColumn & "TotalAmt,"
                    StrInsert = StrInsert & "" & Format(Val(RsTemp.Item("TotalAmt") & ""), "0.00") & ","
                    StrColumn = StrColumn & "Wastage,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "Alloy,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "DealerTagID,"
                    StrInsert = StrInsert & "'',"
                    StrColumn = StrColumn & "LessWeight,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "NetWeight,"
                    StrInsert = StrInsert & "" & Format(Val(RsTemp.Item("NetWeight") & ""), "0.000") & ","
                    StrColumn = StrColumn & "Hallmark,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "IntLineSet,"
                    StrInsert = StrInsert & Val(RsTemp.Item("IntlineSet") & "") & ","
                    StrColumn = StrColumn & "TranType,"
                    StrInsert = StrInsert & "'BR',"
                    StrColumn = StrColumn & "McFix,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "McGm,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "McPcs,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "McPer,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "HmFix,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "HmGm,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "HmPcs,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "HmPer,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "WasFix,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "WasGm,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "WasPcs,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "WasPer,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "StoneAmt,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "DiamondAmt,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "TaxPer,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "TcsPer,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "TdsPer,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "Metal,"
                    StrInsert = StrInsert & "'" & Replace(Trim(RsTemp.Item("Metal") & ""), "'", "''") & "',"
                    StrColumn = StrColumn & "StoneTax,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "DiamondTax,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "DiaWt,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "DiaWtCt,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "DiaWtGm,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "StnWt,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "StnWtCt,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "StnWtGm,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "OthRemarks,"
                    StrInsert = StrInsert & "'',"
                    StrColumn = StrColumn & "Remarks,"
                    StrInsert = StrInsert & "'" & Replace(Trim(RsTemp.Item("Remarks") & ""), "'", "''") & "',"
                    StrColumn = StrColumn & "ThreadWeight,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "StonePcs,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "DiamondPcs,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "ProductPurity,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "MetalType,"
                    StrInsert = StrInsert & "'" & Replace(Trim(RsTemp.Item("MetalType") & ""), "'", "''") & "',"
                    StrColumn = StrColumn & "Categorycode,"
                    StrInsert = StrInsert & "'" & Replace(Trim(RsTemp.Item("CategoryCode") & ""), "'", "''") & "',"
                    StrColumn = StrColumn & "PurchaseCode,"
                    StrInsert = StrInsert & Val(RsTemp.Item("PurchaseCode") & "") & ","
                    StrColumn = StrColumn & "PTaxCode,"
                    StrInsert = StrInsert & Val(RsTemp.Item("PTaxCode") & "") & ","
                    StrColumn = StrColumn & "Tax,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "Tcs,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "Tds,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "Flag,"
                    StrInsert = StrInsert & "'" & UCase(Trim(RsTemp.Item("Flag") & "")) & "',"
                    StrColumn = StrColumn & "AdjFlag,"
                    StrInsert = StrInsert & "'" & UCase(Trim(RsTemp.Item("AdjFlag") & "")) & "',"
                    StrColumn = StrColumn & "ConvertString,"
                    StrInsert = StrInsert & "'WC',"
                    StrColumn = StrColumn & "pcg,"
                    StrInsert = StrInsert & "'',"
                    StrColumn = StrColumn & "SizeCode,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "Node_ID,"
                    StrInsert = StrInsert & "'" & Trim(Node_ID) & "',"
                    StrColumn = StrColumn & "CashCounterCode,"
                    StrInsert = StrInsert & "'" & Trim(Mid(CboCashCounterEntry.Text, InStr(Trim(CboCashCounterEntry.Text), "`") + 1)) & "',"
                    ' RefNo, RecIssNo and YearControl carry the new numbers, which tie every
                    ' inserted line to this receipt. Branch is DefaultBranch, while TransBranch
                    ' and IssBranch are the source branch.
                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & "" & newRefno & ","
                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & "" & RecIssID & ","
                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & YearControl & "',"
                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & "" & Val(DefaultBranch) & ","
                    StrColumn = StrColumn & "TransBranch,"
                    StrInsert = StrInsert & "" & Val(Branch) & ","
                    StrColumn = StrColumn & "TransCompCode,"
                    StrInsert = StrInsert & "'" & Trim(PostComp) & "',"
                    StrColumn = StrColumn & "IssBranch,"
                    StrInsert = StrInsert & "" & Val(Branch) & ","
                    StrColumn = StrColumn & "upstaff,"
                    StrInsert = StrInsert & "" & Val(frmSKSUNMAIN.lblusercode.Text) & ","
                    StrColumn = StrColumn & "updated,"
                    ' The update date and time come from the client clock. The time parts are not
                    ' zero-padded, so 9:05:07 is written as "9:5:7".
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi,"
                    ' edi is 'Y' only while EntMode is 2.
                    If EntMode = 2 Then
                        StrInsert = StrInsert & "'Y',"
                    Else
                        StrInsert = StrInsert & "'N',"
                    End If
                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "Projectcode,"
                    StrInsert = StrInsert & "4,"
                    StrColumn = StrColumn & "Gri7,"
                    StrInsert = StrInsert & "'" & Replace(Trim(RsTemp.Item("Gri7") & ""), "'", "''") & "',"
                    StrColumn = StrColumn & "Gri13,"
                    StrInsert = StrInsert & "'0',"
                    StrColumn = StrColumn & "Gri18,"
                    StrInsert = StrInsert & "'0',"
                    StrColumn = StrColumn & "Gri34,"
                    StrInsert = StrInsert & "'0',"
                    StrColumn = StrColumn & "Gri35,"
                    StrInsert = StrInsert & "'0',"
                    StrColumn = StrColumn & "Gri42,"
                    StrInsert = StrInsert & "'BR',"
                    StrColumn = StrColumn & "Gri43,"
                    StrInsert = StrInsert & "'R',"
                    StrColumn = StrColumn & "Gri59,"
                    StrInsert = StrInsert & "'0',"
                    StrColumn = StrColumn & "EntryPoint,"
                    StrInsert = StrInsert & "'WORNOUT INWARD',"


                    StrColumn = StrColumn & "LotNo,"
                    StrInsert = StrInsert & "" & Val(RsTemp.Item("LotNo") & "") & ","

                    StrColumn = StrColumn & "CreditDays,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "RecIss"
                    ' The receive/issue direction is reversed: a source 'R' is inserted as 'I',
                    ' and any other value as 'R'.
                    If UCase(Trim(RsTemp.Item("RecIss") & "")) = "R" Then
                        StrInsert = StrInsert & "'I'"
                    Else
                        StrInsert = StrInsert & "'R'"
                    End If

                    ' The table name is unqualified, so the row goes into the database of the
                    ' transaction connection.
                    TranCmd.CommandText = "insert into DPurchase(" & StrColumn & ") values (" & StrInsert & ")"
                    TranCmd.ExecuteNonQuery()
                    r = r + 1
                Loop
                ' Stamps the source rows with the new reference number, receipt number, year,
                ' date, branch and bill number. Once BRecdRefno is no longer 0, the pre-check no
                ' longer selects these rows, so the same grid row cannot be posted again.
                TranCmd.CommandText = "UpDate " & TranServer & "." & TranDbName & ".Dbo.DPurchase Set Transfered='',BRecdRefno=" & Val(newRefno) & ",BRecdRecIssNo=" & Val(RecIssID) & ",BRecdYearControl='" & Trim(YearControl) & "',BRecdDate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',BRecdBranch=" & Val(DefaultBranch) & ",BRecdBillno='" & billNo & "' where isnull(de,'')<>'Y' and RefNo=" & Val(Msf.Item(Msf.Row, "RefNo") & "") & " and RecIssNo=" & Val(Msf.Item(Msf.Row, "RecIssNo") & "") & " and YearControl='" & Replace(Trim(Msf.Item(Msf.Row, "YearControl") & ""), "'", "''") & "' and RDate='" & Format(Msf.Item(Msf.Row, "RDate"), "dd/MMM/yyyy") & "' and isnull(Entrypoint,'')='PURCHASE DETAILS'"
                TranCmd.ExecuteNonQuery()
                ' The commit comes last, so either every insert, both counter updates and the
                ' source stamping take effect, or none do.
                Trans.Commit()
                TranConn.Close()
ERR1:
                ' On failure, the transaction is rolled back and the connection closed before the
                ' error text is shown.
                If Not Trim(Err.Description) = "" Then
                    If Not Trans Is Nothing Then Trans.Rollback()
                    If Not TranConn Is Nothing Then TranConn.Close()
                    MsgBox(Err.Description & vbCrLf & "Failed. Kindly ReTry")
                Else
                    ' On success, the receipt number is shown and Print.txt is written in the same
                    ' label layout as the D key. RecPrint1 runs only if the user confirms
                    ' printing.
                    MsgBox("Receipt No : " & RecIssID, MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.Information, "A.Kannan")
                    FileOpen(1, SKCurDir & "\Print.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                    PrintLine(1, "RefNo" & Space(7) & ":" & Val(newRefno))
                    PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(RecIssID))
                    PrintLine(1, "BillType" & Space(4) + ":" + "R")
                    PrintLine(1, "YearControl" & Space(1) + ":" + Trim(YearControl))
                    PrintLine(1, "BillDate" & Space(4) + ":" + Format(DtpTranDate.Value, "dd/MMM/yyyy"))
                    FileClose(1)
                    Msf.Focus()
                    If MsgBox("Do You Want Print", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        RecPrint1()
                    End If
                End If
            End If
        End If
    End Sub
#End Region

End Class
