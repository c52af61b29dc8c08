' Handles keyboard commands on the recipient list LstAll. Ctrl+A and Ctrl+R check or clear every
' row, Space toggles the selected row, and F3 adds a typed-in recipient. F1 loads customers from
' the database, Ctrl+P writes the addresses of checked rows to a text file and can send it to the
' printer, F2 shows the count, and F4 exports to an Excel file. F1 builds a work table for this
' node with one row per distinct cell number, then fills LstAll and the grid MsfAll side by side
' using the same column positions. Checked rows are painted yellow and unchecked rows white, and
' LblRecords is rewritten after each change so the selected count stays current.
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.IO
Imports C1.Win.C1FlexGrid
Partial Public Class FrmGeneralSms
    Inherits System.Windows.Forms.Form

    Private Sub LstAll_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstAll.KeyDown
        Dim I As Integer
        With LstAll
            '''''CTRL+A
            If e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
                For I = 0 To LstAll.Items.Count - 1
                    LstAll.Items.Item(I).Checked = True
                    LstAll.Items.Item(I).BackColor = Color.Yellow
                Next
                LblRecords.Text = "Total Records : " & LstAll.Items.Count & "  Selected Records : " & LstAll.CheckedItems.Count
            ElseIf e.KeyCode = Keys.Space Then
                ' With no selected row the key is swallowed and nothing changes. With several rows
                ' selected, only the first one is toggled.
                If LstAll.SelectedItems.Count = 0 Then e.Handled = True : Exit Sub
                I = LstAll.SelectedItems(0).Index
                If LstAll.Items(I).Checked = False Then
                    LstAll.Items(I).Checked = True
                    LstAll.Items(I).BackColor = Color.Yellow
                Else
                    LstAll.Items(I).Checked = False
                    LstAll.Items(I).BackColor = Color.White
                End If
                LblRecords.Text = "Total Records : " & LstAll.Items.Count & "  Selected Records : " & LstAll.CheckedItems.Count
                ' Marking the key handled keeps the ListView from also acting on Space after this
                ' toggle.
                e.Handled = True
            ElseIf e.KeyCode = Keys.R And e.Modifiers = Keys.Control Then
                For I = 0 To LstAll.Items.Count - 1
                    LstAll.Items.Item(I).Checked = False
                    LstAll.Items(I).BackColor = Color.White
                Next
                LblRecords.Text = "Total Records : " & LstAll.Items.Count & "  Selected Records : " & LstAll.CheckedItems.Count
            ElseIf e.KeyCode = Keys.F3 Then '''''NEW ENTRY
                ' Name and number are trimmed and upper-cased. A blank name, or a number shorter
                ' than 10 characters, cancels the entry. Only the length is tested, so '98765
                ' 4321' passes at 10 characters.
                Dim itmx As String = UCase(Trim(InputBox("Enter the Name")))
                If Trim(itmx) = "" Then MsgBox("Invalid Name") : Exit Sub
                Dim CELL As String = UCase(Trim(InputBox("Enter the CellNo")))
                If Len(Trim(CELL)) < 10 Then MsgBox("Invalid CellNo") : Exit Sub
                ' Columns are built only when the list is empty, using the same 14-column layout
                ' as F1, so a manual entry works before any load.
                If LstAll.Items.Count < 1 Then
                    LstAll.Clear() : LstAll.Items.Clear()
                    LstAll.Columns.Add("RNo", 20, HorizontalAlignment.Left) '0
                    LstAll.Columns.Add("Person Name", 300, HorizontalAlignment.Left) '1
                    LstAll.Columns.Add("Sof", 0, HorizontalAlignment.Left) '''2
                    LstAll.Columns.Add("cof", 0, HorizontalAlignment.Left) '''3
                    LstAll.Columns.Add("Address", 0, HorizontalAlignment.Left) '''4
                    LstAll.Columns.Add("Address", 0, HorizontalAlignment.Left) '''5
                    LstAll.Columns.Add("Address", 0, HorizontalAlignment.Left) '6
                    LstAll.Columns.Add("Birth Date", 0, HorizontalAlignment.Left) '7
                    LstAll.Columns.Add("Person", 0, HorizontalAlignment.Left)  '8
                    LstAll.Columns.Add("Mobile", 150, HorizontalAlignment.Left)  '9
                    LstAll.Columns.Add("Email", 0, HorizontalAlignment.Left)  '10
                    LstAll.Columns.Add("Category", 0, HorizontalAlignment.Left)  '11
                    LstAll.Columns.Add("Cuscode", 100, HorizontalAlignment.Left) '12
                    LstAll.Columns.Add("Phone", 0, HorizontalAlignment.Left) '13
                End If
                ' The item text (column 0, RNo) is a space. Each SubItems.Add(n) appends a
                ' sub-item whose text is then overwritten, so n is not the column: Add(0) lands in
                ' column 1 and Add(8) in column 9 (Mobile). Column 12 (Cuscode) gets a space, so
                ' Ctrl+P later looks this row up with Val(" ") = 0.
                LstAll.Items.Add(" ")
                ' R is reused here as the index of the row just added.
                R = LstAll.Items.Count - 1
                LstAll.Items(R).SubItems.Add(0).Text = Trim(itmx)
                LstAll.Items(R).SubItems.Add(1).Text = " "
                LstAll.Items(R).SubItems.Add(2).Text = " "
                LstAll.Items(R).SubItems.Add(3).Text = " "
                LstAll.Items(R).SubItems.Add(4).Text = " "
                LstAll.Items(R).SubItems.Add(5).Text = " "
                LstAll.Items(R).SubItems.Add(6).Text = " "
                LstAll.Items(R).SubItems.Add(7).Text = " "
                LstAll.Items(R).SubItems.Add(8).Text = Trim(CELL)   '''''CELL
                LstAll.Items(R).SubItems.Add(9).Text = " "
                LstAll.Items(R).SubItems.Add(10).Text = " "
                LstAll.Items(R).SubItems.Add(11).Text = " "
                LstAll.Items(R).SubItems.Add(12).Text = " "
                ' A manually added row starts checked and yellow.
                LstAll.Items(LstAll.Items.Count - 1).Checked = True
                LstAll.Items(LstAll.Items.Count - 1).BackColor = Color.Yellow
                LblRecords.Text = "Total Records : " & LstAll.Items.Count & "  Selected Records : " & LstAll.CheckedItems.Count
            ElseIf e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then '''''PRINT ADDRESS
                ' Output mode recreates Address.Txt on every run. File number 1 is freed by
                ' FileClose below and then reused for the batch file.
                FileOpen(1, SKCurDir & "\" & "Address.Txt", OpenMode.Output)
                PrintLine(1, Chr(14) & "Address Print " & Chr(15))
                For I = 0 To LstAll.Items.Count - 1
                    ' Unchecked rows jump to label N1 on the Next line and skip the query.
                    If LstAll.Items(I).Checked = False Then GoTo N1
                    ' Column 12 holds Cuscode for loaded rows. Val turns it into a number, so a
                    ' blank or non-numeric code becomes 0.
                    StrStr = "select *  from customer where cuscode=" & Val(LstAll.Items(I).SubItems(12).Text)
                    MainForm.StrSql = New SqlClient.SqlCommand(StrStr, MainCon)
                    ' A nonzero State means the shared connection is open. It is closed and
                    ' reopened so each query starts from the same state.
                    If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                    MainForm.StrSql.Connection.Open()
                    MainForm.StrSql.ExecuteNonQuery()
                    MainForm.RSS = MainForm.StrSql.ExecuteReader
                    R = 0
                    ' Each matching customer row becomes a block of lines. A field is written only
                    ' when its trimmed text is non-empty, and concatenating "" first turns DBNull
                    ' into an empty string.
                    While MainForm.RSS.Read <> False
                        If MainForm.RSS!cuscode Is DBNull.Value = False Then
                            PrintLine(1, MainForm.RSS!CusCode)
                        End If
                        If Trim(IIf(MainForm.RSS!CusName & "" = "", "", MainForm.RSS!CusName)) <> "" Then
                            PrintLine(1, IIf(MainForm.RSS!CusName & "" = "", "", MainForm.RSS!CusName))
                        End If
                        If Trim(IIf(MainForm.RSS!sof & "" = "", "", MainForm.RSS!sof)) <> "" Then
                            PrintLine(1, IIf(MainForm.RSS!sof & "" = "", "", MainForm.RSS!sof))
                        End If
                        If Trim(IIf(MainForm.RSS!cof & "" = "", "", MainForm.RSS!cof)) <> "" Then
                            PrintLine(1, IIf(MainForm.RSS!cof & "" = "", "", MainForm.RSS!cof))
                        End If
                        ' Door number and first address line share one line, so DoorNo '12' with
                        ' Add1 'Main Road' prints '12, Main Road'. A missing door number drops the
                        ' '12, ' prefix.
                        If Trim(IIf(MainForm.RSS!DoorNo & "" = "", "", MainForm.RSS!DoorNo & ", ") & IIf(MainForm.RSS!Add1 & "" = "", "", MainForm.RSS!Add1)) <> "" Then
                            PrintLine(1, IIf(MainForm.RSS!DoorNo & "" = "", "", MainForm.RSS!DoorNo & ", ") & IIf(MainForm.RSS!Add1 & "" = "", "", MainForm.RSS!Add1))
                        End If
                        If Trim(IIf(MainForm.RSS!add2 & "" = "", "", MainForm.RSS!add2)) <> "" Then
                            PrintLine(1, IIf(MainForm.RSS!add2 & "" = "", "", MainForm.RSS!add2))
                        End If
                        If Trim(IIf(MainForm.RSS!add3 & "" = "", "", MainForm.RSS!add3)) <> "" Then
                            PrintLine(1, IIf(MainForm.RSS!add3 & "" = "", "", MainForm.RSS!add3))
                        End If
                        If Trim(IIf(MainForm.RSS!area & "" = "", "", MainForm.RSS!area)) <> "" Then
                            PrintLine(1, IIf(MainForm.RSS!area & "" = "", "", MainForm.RSS!area))
                        End If
                        If Trim(IIf(MainForm.RSS!city & "" = "", "", MainForm.RSS!city)) <> "" Then
                            PrintLine(1, IIf(MainForm.RSS!city & "" = "", "", MainForm.RSS!city))
                        End If
                        ' Cell and phone share one line, separated by three spaces.
                        If Trim(IIf(MainForm.RSS!cell & "" = "", "", MainForm.RSS!cell & "   ") & IIf(MainForm.RSS!phone & "" = "", "", MainForm.RSS!phone)) <> "" Then
                            PrintLine(1, IIf(MainForm.RSS!cell & "" = "", "", MainForm.RSS!cell & "   ") & IIf(MainForm.RSS!phone & "" = "", "", MainForm.RSS!phone))
                        End If
                        If Trim(IIf(MainForm.RSS!email & "" = "", "", MainForm.RSS!email)) <> "" Then
                            PrintLine(1, IIf(MainForm.RSS!email & "" = "", "", MainForm.RSS!email))
                        End If
                        ' A blank line separates one customer's block from the next.
                        PrintLine(1, "")

                    End While
                    ' The reader and connection are closed for each item so the next checked item
                    ' can reopen them.
                    MainForm.RSS.Close()
                    MainForm.StrSql.Connection.Close()
N1:             Next
                ' Closing here flushes the text and frees file number 1 before the batch file
                ' step.
                FileClose(1)
                If MsgBox("File Store in " & SKCurDir & "\" & "Address.Txt" & "   Are You Print", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' The batch file is written only when it is missing. It types Address.txt to
                    ' the Prn device and exits. Shell runs it minimized and does not wait for it.
                    If Dir(SKCurDir & "\" & "SKAddress.Bat") = "" Then
                        FileOpen(1, SKCurDir & "\" & "SKAddress.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
                        PrintLine(1, "type """ & SKCurDir & "\" & "Address.txt"">Prn")
                        PrintLine(1, "Exit")
                        FileClose(1)
                    End If
                    Shell("""" & SKCurDir & "\" & "SKAddress.Bat""", AppWinStyle.MinimizedFocus)
                End If
            ElseIf e.KeyCode = Keys.F2 Then '''''RECORD COUNT
                MsgBox("No Of Records [ " & LstAll.Items.Count & " ]")
            ElseIf e.KeyCode = Keys.F1 Then '''''LOAD CUSTOMERS
                ' CusCon collects OR-joined flag conditions from the checked project entries. Item
                ' 0 acts as "all" and jumps to label 1 with no project filter.
                Dim CusCon As String = ""
                With CboProject
                    If .Items(0).Checked Then GoTo 1
                    For I = 1 To .Items.Count - 1
                        If .Items(I).Checked Then
                            ' The number after the backtick in the item text picks the flag
                            ' column: 1 Savings, 2 Loan, 3 Accounts, 4 Jewellers. For example,
                            ' text 'Loans `2' gives Val("2") = 2. Any other code adds nothing.
                            If Val(Trim(Mid(.Items(I).Text, InStr(Trim(.Items(I).Text), "`") + 1))) = 1 Then
                                If Trim(CusCon) <> "" Then CusCon = CusCon & " Or "
                                CusCon = CusCon & " isnull(Savings,'')='Y' "
                            ElseIf Val(Trim(Mid(.Items(I).Text, InStr(Trim(.Items(I).Text), "`") + 1))) = 2 Then
                                If Trim(CusCon) <> "" Then CusCon = CusCon & " Or "
                                CusCon = CusCon & " isnull(Loan,'')='Y' "
                            ElseIf Val(Trim(Mid(.Items(I).Text, InStr(Trim(.Items(I).Text), "`") + 1))) = 3 Then
                                If Trim(CusCon) <> "" Then CusCon = CusCon & " Or "
                                CusCon = CusCon & " isnull(Accounts,'')='Y' "
                            ElseIf Val(Trim(Mid(.Items(I).Text, InStr(Trim(.Items(I).Text), "`") + 1))) = 4 Then
                                If Trim(CusCon) <> "" Then CusCon = CusCon & " Or "
                                CusCon = CusCon & " isnull(Jewellers,'')='Y' "
                            End If
                        End If
                    Next
                End With
1:              If Trim(CusCon) <> "" Then CusCon = " and (" & CusCon & ") "
                ' Checked categories, apart from item 0 which means all, are quoted with their
                ' single quotes doubled, so Men's Wear becomes 'Men''s Wear'. They are joined by
                ' commas into an IN list that is appended to CusCon.
                Dim CatCon As String = ""
                With LstCategory
                    If .Items(0).Checked Then GoTo 29
                    For I = 1 To .Items.Count - 1
                        If .Items(I).Checked Then
                            If Trim(CatCon) <> "" Then CatCon = CatCon & ","
                            CatCon = CatCon & "'" & Replace(Trim(.Items(I).Text), "'", "''") & "'"
                        End If
                    Next
                End With
29:             If Trim(CatCon) <> "" Then CusCon = CusCon & " and isnull(Category,'') in (" & CatCon & ") "
                Dim RsCdm As SqlDataReader = Nothing
                cusflx.Clear()
                ' A non-empty message only raises a reminder; loading continues.
                If Trim(TxtSMSmsg.Text) <> "" Then MsgBox("Kindly Check the Message")
                ' The work table name carries Node_ID so each node uses its own table. It is
                ' passed to SKCLEAR before the SELECT ... INTO, which in SQL Server fails if the
                ' target table already exists.
                SKCLEAR("GENERALSMS" & Trim(Node_ID), MainCon)
                ' Grouping by Cell gives one row per distinct mobile number. Every other column
                ' comes from a TOP 1 subquery on that number across the whole customer table, so
                ' customers sharing a cell collapse into one recipient whose name and code come
                ' from any one matching row. Rows with de='Y' or without a name or cell are left
                ' out.
                StrStr = "select (select top 1 Rno from customer where cell=d.cell) Rno,(select top 1 cusname from customer where cell=d.cell) CusName,(select top 1 Cuscode from customer where cell=d.cell) Cuscode,(select top 1 Phone from customer where cell=d.cell) Phone,Cell,(select top 1 EMAIL from customer where cell=d.cell) EMAIL into GENERALSMS" & Trim(Node_ID) & _
                        " from customer d where isnull(de,'')<>'Y' and isnull(CusName,'')<>'' and isnull(Cell,'')<>''  " & CusCon & " group by Cell "
                ' A failed create stops here, before LstAll is cleared, so the list keeps its old
                ' contents.
                If SKCREATE(StrStr, MainCon) = False Then MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "J.Smith") : Exit Sub
                ' The count is read first so the progress label can show "Processing n Out Of
                ' Tot".
                StrStr = "select count(*) cnt from GENERALSMS" & Trim(Node_ID)
                Dim Tot As Long = 0
                RsCdm = SKDATA(StrStr, MainCon)
                If RsCdm.Read Then Tot = Val(RsCdm!Cnt & "")
                StrStr = "select Rno,CusName,Cuscode,Phone,Cell,EMAIL from GENERALSMS" & Trim(Node_ID) & " order by CusName"
                RsCdm = SKDATA(StrStr, MainCon)
                With LstAll
                    ' Clear removes columns as well as items, so the 14 columns are added again.
                    ' MsfAll is cut back to its fixed rows so both views start empty together.
                    .Clear() : .Items.Clear()
                    MsfAll.Rows.Count = MsfAll.Rows.Fixed
                    .Columns.Add("RNo", 20, HorizontalAlignment.Left) '0
                    .Columns.Add("Person Name", 300, HorizontalAlignment.Left) '1
                    .Columns.Add("Sof", 0, HorizontalAlignment.Left) '''2
                    .Columns.Add("cof", 0, HorizontalAlignment.Left) '''3
                    .Columns.Add("Address", 0, HorizontalAlignment.Left) '''4
                    .Columns.Add("Address", 0, HorizontalAlignment.Left) '''5
                    .Columns.Add("Address", 0, HorizontalAlignment.Left) '6
                    .Columns.Add("Birth Date", 0, HorizontalAlignment.Left) '7
                    .Columns.Add("Person", 0, HorizontalAlignment.Left)  '8
                    .Columns.Add("Mobile", 150, HorizontalAlignment.Left)  '9
                    .Columns.Add("Email", 0, HorizontalAlignment.Left)  '10
                    .Columns.Add("Category", 0, HorizontalAlignment.Left)  '11
                    .Columns.Add("Cuscode", 100, HorizontalAlignment.Left) '12
                    .Columns.Add("Phone", 0, HorizontalAlignment.Left) '13
                    R = 0
                    While RsCdm.Read
                        ' List and grid get the same record at matching positions. List column n
                        ' comes from SubItems.Add(n-1) while grid column n is written directly.
                        ' For example, Cell goes to list column 9 via Add(8) and to grid column 9;
                        ' Cuscode goes to column 12 and Phone to column 13 in both.
                        LstAll.Items.Add(IIf(RsCdm!RNo & "" = "", "", RsCdm!RNo))
                        LstAll.Items(R).SubItems.Add(0).Text = IIf(RsCdm!CusName & "" = "", "", RsCdm!CusName)
                        LstAll.Items(R).SubItems.Add(1).Text = ""
                        LstAll.Items(R).SubItems.Add(2).Text = ""
                        LstAll.Items(R).SubItems.Add(3).Text = ""
                        LstAll.Items(R).SubItems.Add(4).Text = ""
                        LstAll.Items(R).SubItems.Add(5).Text = ""
                        LstAll.Items(R).SubItems.Add(6).Text = ""
                        LstAll.Items(R).SubItems.Add(7).Text = ""
                        LstAll.Items(R).SubItems.Add(8).Text = IIf(RsCdm!CELL & "" = "", "", RsCdm!CELL)
                        LstAll.Items(R).SubItems.Add(9).Text = IIf(RsCdm!EMAIL & "" = "", "", RsCdm!EMAIL) '''''EMAIL
                        LstAll.Items(R).SubItems.Add(10).Text = ""
                        LstAll.Items(R).SubItems.Add(11).Text = IIf(RsCdm!CusCode & "" = "", "", RsCdm!CusCode)
                        LstAll.Items(R).SubItems.Add(12).Text = IIf(RsCdm!PHONE & "" = "", "", RsCdm!PHONE)  '''''PHONE'
                        ' The grid grows by one row per record, and Row points at the new row for
                        ' the writes below.
                        MsfAll.Rows.Count = MsfAll.Rows.Count + 1
                        MsfAll.Row = MsfAll.Rows.Count - 1
                        MsfAll(MsfAll.Row, 0) = IIf(RsCdm!RNo & "" = "", "", RsCdm!RNo)
                        MsfAll(MsfAll.Row, 1) = IIf(RsCdm!CusName & "" = "", "", RsCdm!CusName)
                        MsfAll(MsfAll.Row, 2) = ""
                        MsfAll(MsfAll.Row, 3) = ""
                        MsfAll(MsfAll.Row, 4) = ""
                        MsfAll(MsfAll.Row, 5) = ""
                        MsfAll(MsfAll.Row, 6) = ""
                        MsfAll(MsfAll.Row, 7) = ""
                        MsfAll(MsfAll.Row, 8) = ""
                        MsfAll(MsfAll.Row, 9) = IIf(RsCdm!CELL & "" = "", "", RsCdm!CELL)
                        MsfAll(MsfAll.Row, 10) = IIf(RsCdm!EMAIL & "" = "", "", RsCdm!EMAIL)
                        MsfAll(MsfAll.Row, 11) = ""
                        MsfAll(MsfAll.Row, 12) = IIf(RsCdm!CusCode & "" = "", "", RsCdm!CusCode)
                        MsfAll(MsfAll.Row, 13) = IIf(RsCdm!PHONE & "" = "", "", RsCdm!PHONE)  '''''PHONE'
                        R = R + 1
                        ' Labels update on every record; Refresh repaints LblHelp while the loop
                        ' is still running.
                        LblRecords.Text = "Total Records : " & R
                        LblHelp.Text = "Processing  " & R & " Out Of " & Tot
                        LblHelp.Refresh()
                    End While
                End With
            ElseIf e.KeyCode = Keys.F4 Then
                '''''EXPORT TO EXCEL
                Dim SaveDLG As New SaveFileDialog
                ' A cancelled dialog leaves BudFile empty, and the check below reports it.
                Dim BudFile As String = ""
                SaveDLG.Filter = "(*.xls)|*.xls"
                If SaveDLG.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    BudFile = SaveDLG.FileName
                End If
                SaveDLG.Dispose()
                If Trim(BudFile) = "" Then MsgBox("InValid File", MsgBoxStyle.Critical, "J.Smith") : Exit Sub
                ' The grid is saved with its fixed header cells, using GENERALSMS as the sheet
                ' name. Rows added with F3 exist only in LstAll, so they are not exported.
                MsfAll.SaveExcel(BudFile, "GENERALSMS", FileFlags.IncludeFixedCells)
                Dim ObjEXL As Object
                ' The file is written before Excel is looked for, so it stays on disk even when
                ' StartExcel returns Nothing.
                ObjEXL = StartExcel()
                If ObjEXL Is Nothing Then
                    MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical, "J.Smith")
                    Exit Sub
                End If
                ' The saved file is opened through late binding, and Excel is made visible so the
                ' user sees it.
                ObjEXL.Workbooks.Open(BudFile)
                ObjEXL.Visible = True
            End If
        End With
    End Sub
End Class
