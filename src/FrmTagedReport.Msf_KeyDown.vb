' Handles keys pressed on the Msf report grid, turning each into one action: printing, Excel
' export, text search, marking a tag, leaving the view or copying a cell. Ctrl+P either prints the
' grid as a page report or writes a plain text report and sends it to the printer through a batch
' file. N repeats the search that Ctrl+F starts, using the shared SearchStr field. M checks the
' user's access, then looks the current row's tag up in Taged and NonTaged before updating both
' tables.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports C1.Win.C1FlexGrid
Partial Public Class FrmTagedReport
    Inherits System.Windows.Forms.Form

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        ' Modifiers must equal Control exactly, so Ctrl+Shift+P does not trigger printing.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            ' No is the default button, so pressing Enter goes to the text report rather than the
            ' grid print.
            If MsgBox("Do You Want Lazer Print", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "J.Smith") = MsgBoxResult.Yes Then
                Dim I As Integer
                Dim cBranch As String, CompName As String
                CompName = ""
                cBranch = ""
                With CboBranch
                    ' Builds a comma-joined list of checked branches, keeping the text before the
                    ' backtick in each item and adding nothing for the item that starts with ALL.
                    For I = 0 To .Items.Count - 1
                        If .Items(I).Checked Then
                            If Trim(cBranch) <> "" Then
                                cBranch = cBranch + ","
                            End If
                            If Trim(Mid(Trim(.Items(I).Text), 1, 10)) = "ALL" Then
                            Else
                                cBranch = cBranch + Trim(Mid(.Items(I).Text, 1, InStr(Trim(.Items(I).Text), "`") - 1))
                            End If
                        End If
                    Next
                End With

                ' With no named branch checked the heading says All Branch, giving a title such as
                ' "Stock Report[All Branch] " followed by the from and to dates.
                If Trim(cBranch) = "" Then cBranch = "All Branch"
                CompName = "Stock Report[" + cBranch + "] " + Format(DtpFrDate.Value, "dd/MMM/yyyy") + " -" + Format(DtpToDate.Value, "dd/MMM/yyyy")
                Dim Ds As Printing.PrintDocument
                ' Margins are set on the grid's own print document so PrintGrid below picks them
                ' up.
                Ds = Msf.PrintParameters.PrintDocument
                With Ds.DefaultPageSettings
                    .Landscape = False
                    .Margins.Left = 50
                    .Margins.Top = 100
                    .Margins.Bottom = 100
                    .Margins.Right = 10
                End With
                ' The setup and preview dialogs let the user adjust and check the page before
                ' anything prints; {0} and {1} are filled with the page number and page count.
                Msf.PrintGrid("STOCKREPORT", PrintGridFlags.ExtendLastCol Or PrintGridFlags.FitToPageWidth Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ShowPreviewDialog, CompName, "" + vbTab & vbTab + "Page {0} of {1}")
            Else
                Dim strPrn As String, strPrnCopy As String
                Dim cLine(5) As String
                Dim I As Integer, ctamtgrid As C1.Win.C1FlexGrid.C1FlexGrid

                strPrn = ""
                strPrnCopy = ""
                ' File number 1 is closed before it is reused for the batch file further down.
                FileOpen(1, SKCurDir + "\StkReport.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                strPrn = "STOCK REPORT "
                'Title
                PrintLine(1, Chr(27) + "!" & Chr(32) & Trim(strPrn) & Chr(27) + "!" + "" & Chr(1))
                strPrn = "Date: " & Format(DtpFrDate.Value, "dd/MM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MM/yyyy") & " : " & DateTime.Now.ToLongTimeString
                'Date Line header
                PrintLine(1, Chr(27) + "!" & Chr(14) & strPrn)
                ' Adjust line
                PrintLine(1, Chr(27) + "!" & Chr(0) & "")
                Dim GrsTran As Double = 0, GrsWt As Double = 0
                ctamtgrid = Msf
                ' Row 0 is the header row, so data rows start at 1.
                For I = 1 To ctamtgrid.Rows.Count - 1
                    ' Each line is fixed-width: tag 15 and sub-product 12 characters left-aligned
                    ' and cut to size, pieces 5 and weight 12 right-aligned.
                    cLine(0) = (LSet(Trim(ctamtgrid.Item(I, "TagId") & ""), 15)) & (LSet(Trim(ctamtgrid.Item(I, "SubProName") & ""), 12))
                    cLine(1) = (RSet(Format(Val(Trim(ctamtgrid.Item(I, "Pieces") & "")), "0.0"), 5))
                    cLine(2) = (RSet(Format(Val(Trim(ctamtgrid.Item(I, "GrsWeight") & "")), "0.000"), 12))
                    ' When gross weight formats to zero the RateID column value is printed in the
                    ' weight position instead.
                    If Val(cLine(2)) = 0 Then cLine(2) = (RSet(Format(Val(Trim(ctamtgrid.Item(I, "RateID") & "")), "0.000"), 12))
                    ' Totals add the formatted text back up, so rounding is already applied:
                    ' pieces 2.34 print as 2.3 and 2.3 is what gets added.
                    GrsTran = GrsTran + Val(cLine(1))
                    GrsWt = GrsWt + Val(cLine(2))
                    PrintLine(1, Chr(27) + "!" + Chr(14) + cLine(0) & cLine(1) & cLine(2))
                Next
                ' The TOTAL block, between dashed lines, is printed only when pieces or weight sum
                ' to something other than zero.
                If Not (Val(GrsTran) = 0 And Val(GrsWt) = 0) Then
                    cLine(0) = (LSet("TOTAL", 20))
                    cLine(1) = (RSet(Format(Val(GrsTran), "0.0"), 10))
                    cLine(2) = (RSet(Format(Val(GrsWt), "0.000"), 14))
                    strPrn = "----------------------------------------------"
                    PrintLine(1, strPrn)
                    PrintLine(1, Chr(27) + "!" + Chr(14) + cLine(0) & cLine(1) & cLine(2))
                    strPrn = "----------------------------------------------"
                    PrintLine(1, strPrn)
                    GrsTran = 0
                    GrsWt = 0
                End If
                strPrn = "----------------------------------------------"
                PrintLine(1, strPrn)
                ctamtgrid = Nothing
                PrintLine(1, " ")
                PrintLine(1, " ")
                PrintLine(1, Chr(27) + "i")
                FileClose(1)
                ' The batch file is written once and reused afterwards; it copies the text report
                ' to the Prn device and exits.
                If Dir(SKCurDir + "\StkReport40.Bat") = "" Then
                    FileOpen(1, SKCurDir + "\StkReport40.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                    PrintLine(1, "type """ & SKCurDir & "\StkReport.txt"">Prn")
                    PrintLine(1, "Exit")
                    FileClose(1)
                End If
                ' Shell returns without waiting for the batch, so Print Over appears as soon as
                ' the batch has been launched.
                Call Shell(("""" + SKCurDir + "\StkReport40.Bat"""), AppWinStyle.MinimizedFocus)
                MsgBox("Print Over")
            End If

        ElseIf (e.KeyCode = Keys.F4) Then
            Dim SaveDlg As New SaveFileDialog()
            Dim strXcelfilename As String = ""
            ' A cancelled dialog leaves the name empty, which is reported as InValid File.
            SaveDlg.Filter = "(*.xls)|*.xls"
            If SaveDlg.ShowDialog() = DialogResult.OK Then
                strXcelfilename = SaveDlg.FileName
            End If
            SaveDlg.Dispose()
            If Trim(strXcelfilename) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' Fixed cells are included, so the sheet keeps the grid's header row.
            Msf.SaveExcel(strXcelfilename, "ViewReport", FileFlags.IncludeFixedCells)
            Dim oExcel As Object
            'Start Excel.
            oExcel = StartExcel()
            ' A Nothing result from StartExcel is treated as Excel not being installed; the .xls
            ' file has already been saved by then.
            If oExcel Is Nothing Then
                MsgBox("It appears that Excel is not installed on this " & _
                   "machine. This operation requires MS Excel to be installed " & _
                   "on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            'Open the saved workbook.
            oExcel.Workbooks.Open(strXcelfilename)

            'Make sure Excel is visible.
            oExcel.Visible = True
        ElseIf (e.KeyCode = Keys.N) Then

            Dim I As Integer
            With Msf
                ' Searches down from the row after the current one in the current column only,
                ' matching a case-insensitive substring of SearchStr; nothing wraps to the top,
                ' and with no match the selection stays where it is.
                For I = .Row + 1 To .Rows.Count - 1
                    If (InStr(UCase((.Item(I, .Col) & "")), UCase(SearchStr)) > 0) Then
                        .Row = I
                        .Col = .Col
                        .Focus()
                        Exit Sub
                    End If
                Next
            End With
        ElseIf (e.KeyCode = Keys.F And e.Modifiers = Keys.Control) Then
            Dim I As Integer
            With Msf
                ' The entered text is kept in SearchStr so that N can continue from the row that
                ' was found.
                SearchStr = InputBox("ENTER THE DETAILS")
                For I = .Row + 1 To .Rows.Count - 1
                    If (InStr(UCase((.Item(I, .Col) & "")), UCase(SearchStr)) > 0) Then
                        .Row = I
                        .Col = .Col
                        .Focus()
                        Exit Sub
                    End If
                Next
            End With
        ElseIf (e.KeyCode = Keys.M) Then
            ' Marking needs access right SK24 for the user code shown on the main form.
            If Not SKAccess("SK24", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) Then
                MsgBox("You are not Authorised")
                Exit Sub
            End If
            Dim DNT As SqlClient.SqlDataReader
            If Trim(Msf.Item(Msf.Row, "TagID") & "") = "" Then
                MsgBox("Invalid TagNo", MsgBoxStyle.Critical, "J.Smith")
                Exit Sub
            End If
            With Msf
                ' A tag that is not yet issued passes straight to the update; apostrophes in TagID
                ' are doubled, and non-numeric codes turn into 0 through Val.
                DNT = SKDATA("Select * from Taged where TagId='" & Replace(Trim(.Item(.Row, "TagID")), "'", "''") & "' and Procode=" & Val(.Item(.Row, "ProCode")) & " and SubCode=" & Val(Trim(.Item(.Row, "SubCode"))) & " and Branch=" & Val(Trim(.Item(.Row, "Branch"))) & " and isnull(de,'')<>'Y' and isnull(IDate,'')='' ", TranCon)
                If DNT.Read Then
                Else
                    ' If there is no unissued row, a Taged row with an issue date means the tag
                    ' was already issued, and the user is told the date.
                    DNT = SKDATA("Select * from Taged where TagId='" & Replace(Trim(.Item(.Row, "TagID")), "'", "''") & "' and Procode=" & Val(.Item(.Row, "ProCode")) & " and SubCode=" & Val(Trim(.Item(.Row, "SubCode"))) & " and Branch=" & Val(Trim(.Item(.Row, "Branch"))) & " and isnull(de,'')<>'Y' order by IDate", TranCon)
                    If DNT.Read Then
                        If Trim(DNT!IDate & "") = "" Then
                        Else
                            MsgBox("This Tag Already Issued on " + Format(DNT!IDate, "dd/MMM/yyyy"))
                            Exit Sub
                        End If
                    Else
                        ' chkdate is read right after SKDate is called on the row's PlusDate, and
                        ' the NonTaged lookup matches receipts on that date.
                        SKDate(Trim(.Item(.Row, "PlusDate")))
                        DNT = SKDATA("Select * from NonTaged where TagId='" & Replace(Trim(.Item(.Row, "TagID")), "'", "''") & "' and Procode=" & Val(.Item(.Row, "ProCode")) & " and SubCode=" & Val(Trim(.Item(.Row, "SubCode"))) & " and Branch=" & Val(Trim(.Item(.Row, "Branch"))) & " and RecIss='R' and RDate='" & Format(chkdate, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' ", TranCon)
                        If DNT.Read Then
                        Else
                            MsgBox("No Record Found")
                            Exit Sub
                        End If
                    End If
                End If
                SKDate(Trim(.Item(.Row, "PlusDate")))
                ' The NonTaged update runs only after the Taged one succeeds; it uses the same
                ' chkdate and the same key columns, and the edit time is written unpadded, for
                ' example 9:5:3.
                If SKCREATE("Update Taged Set allowratedisc='Y',Edistaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',transfered='' where TagId='" & Replace(Trim(.Item(.Row, "TagID")), "'", "''") & "' and Procode=" & Val(.Item(.Row, "ProCode")) & " and SubCode=" & Val(Trim(.Item(.Row, "SubCode"))) & " and Branch=" & Val(Trim(.Item(.Row, "Branch"))) & " and isnull(IDate,'')='' ", TranCon) Then
                    If SKCREATE("Update NonTaged Set allowratedisc='Y',Edistaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',transfered='' where TagId='" & Replace(Trim(.Item(.Row, "TagID")), "'", "''") & "' and Procode=" & Val(.Item(.Row, "ProCode")) & " and SubCode=" & Val(Trim(.Item(.Row, "SubCode"))) & " and Branch=" & Val(Trim(.Item(.Row, "Branch"))) & " and RecIss='R' and RDate='" & Format(chkdate, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' ", TranCon) Then
                        MsgBox("Mark UpDate")
                    Else
                        MsgBox("Failed Kindly Retry")
                    End If
                Else
                    MsgBox("Failed Kindly Retry")
                End If
            End With
        ElseIf (e.KeyCode = Keys.Escape) Then
            ' Escape clears the lot list and switches from the result view back to the entry
            ' table, with focus on the from date.
            DataFind = False
            EntMode = 1
            CboLot.Items.Clear()
            CboLot.Text = ""
            Tbl1.Visible = True
            Tbl2.Visible = False
            FrameView.Visible = False
            DtpFrDate.Focus()
        ElseIf (e.KeyCode = Keys.F1) Then
            ' F1 copies the current cell only when it holds non-blank text.
            If Trim(Msf.Item(Msf.Row, Msf.Col) & "") = "" Then
            Else
                Clipboard.SetText(Msf.Item(Msf.Row, Msf.Col) & "")
                MsgBox("Copied")
            End If
        End If
    End Sub
End Class
