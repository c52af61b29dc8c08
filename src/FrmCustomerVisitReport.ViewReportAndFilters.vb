' Loads a per-node customer visit table into a C1FlexGrid, hides bookkeeping columns, and colours
' summary rows according to their Sno and Rno codes. Key presses on the grid print it, open the
' sticker panel, export it to Excel or hide it. The metal, stock type and cell filter controls
' refill themselves from the database through FillComboBoxNormal, FillArea and FillCell, and
' BackColorSk highlights whichever one has focus. The view query runs only after FillData returns
' True.
Imports System.Data.OleDb
Partial Public Class FrmCustomerVisitReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' FillData must return True before anything is queried; then the SKCustVisit table for this
    ''' node is read, bound to Msf and styled row by row.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Panel3.Visible = False
        If FillData() = False Then Exit Sub
        Dim MainCon As SqlClient.SqlConnection
        Dim Cmd As String
        Dim AllLedName As String
        MainCon = New SqlClient.SqlConnection
        AllLedName = ""

        MainCon.ConnectionString = RepTranStr
        MainCon.Open()
        ' The table name is built by appending the trimmed Node_ID, so each node reads its own
        ' copy of the table.
        Cmd = "Select * from SKCustVisit" & Trim(Node_ID)
        ' With the city box checked, City, Area and SalManName come before RDate, so rows in the
        ' same Sno/Metal/Rno group are grouped by location and salesman before date; otherwise
        ' they are grouped by date.
        If ChkCity.Checked = True Then
            Cmd = Cmd & " order by Sno,Metal,Rno,City,Area,SalManName,RDate,RecIssNo,Rno1"
        Else
            Cmd = Cmd & " order by Sno,Metal,Rno,RDate,RecIssNo,Rno1"
        End If
        With Msf
            .Width = 1220 + 0
            .Height = 600
            Dim tDa As New SqlClient.SqlDataAdapter(Cmd, MainCon)
            Dim tDs As New DataSet()
            ' The DataSet table is named SKDailyVisRep plus Node_ID, and the binding below must
            ' use the same name or DataSource receives Nothing.
            tDa.Fill(tDs, "SKDailyVisRep" & Node_ID)
            ' The connection is closed right after Fill because the grid binds to the disconnected
            ' DataSet.
            MainCon.Dispose()
            ' Clearing DataSource first drops the previous binding, so repeated clicks rebuild the
            ' columns from the new table.
            .DataSource = Nothing
            .DataSource = tDs.Tables("SKDailyVisRep" & Node_ID)
            .Refresh()
            ' These are positional indexes into the columns returned by "select *", so they depend
            ' on the table's column order; index 0 is the grid's fixed column, which the loop
            ' below fills with row numbers.
            .Cols(1).Visible = False : .Cols(2).Visible = False
            .Cols(9).Visible = False : .Cols(10).Visible = False
            .Cols(11).Visible = False : .Cols(12).Visible = False
            .Cols(20).Visible = False : .Cols(21).Visible = False
            .Cols(22).Visible = False : .Cols(23).Visible = False
            .Cols(24).Visible = False : .Cols(25).Visible = False
            .Cols(26).Visible = False : .Cols(28).Visible = False
            .Visible = True


            Dim CsmallFont As C1.Win.C1FlexGrid.CellStyle = Nothing
            CsmallFont = .Styles.Add("SmallFont")
            ' Detail rows borrow the font and colour of ChkDetails so that they match that
            ' checkbox.
            CsmallFont.Font = ChkDetails.Font
            CsmallFont.ForeColor = ChkDetails.ForeColor

            Dim CbigFont As C1.Win.C1FlexGrid.CellStyle = Nothing
            CbigFont = .Styles.Add("bigFont")
            CbigFont.Font = Label1.Font
            CbigFont.ForeColor = Label1.ForeColor

            Dim CellStyleBox As C1.Win.C1FlexGrid.CellStyle = Nothing
            CellStyleBox = .Styles.Add("box")
            CellStyleBox.Border.Width = 1
            CellStyleBox.Border.Color = Color.Black
            CellStyleBox.Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.Double

            Dim CellStyleLeft As C1.Win.C1FlexGrid.CellStyle = Nothing
            CellStyleLeft = .Styles.Add("CLeft")
            CellStyleLeft.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter

            Dim CellStyleCenter As C1.Win.C1FlexGrid.CellStyle = Nothing
            CellStyleCenter = .Styles.Add("CCenter")
            CellStyleCenter.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

            Dim CellStyleRight As C1.Win.C1FlexGrid.CellStyle = Nothing
            CellStyleRight = .Styles.Add("CRight")
            CellStyleRight.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter

            Dim CellStyleYellow As C1.Win.C1FlexGrid.CellStyle = Nothing
            CellStyleYellow = .Styles.Add("Yellow")
            CellStyleYellow.BackColor = Color.Yellow

            Dim CellStyleCyan As C1.Win.C1FlexGrid.CellStyle = Nothing
            CellStyleCyan = .Styles.Add("Cyan")
            CellStyleCyan.BackColor = Color.Cyan

            Dim CellStyleWhite As C1.Win.C1FlexGrid.CellStyle = Nothing
            CellStyleWhite = .Styles.Add("White")
            CellStyleWhite.BackColor = Color.White

            Dim CellStyleBlue As C1.Win.C1FlexGrid.CellStyle = Nothing
            CellStyleBlue = .Styles.Add("Blue")
            CellStyleBlue.BackColor = Color.MediumPurple

            Dim CellStyleGreen As C1.Win.C1FlexGrid.CellStyle = Nothing
            CellStyleGreen = .Styles.Add("Green")
            CellStyleGreen.BackColor = Color.LimeGreen

            Dim CellStyleRose As C1.Win.C1FlexGrid.CellStyle = Nothing
            CellStyleRose = .Styles.Add("Rose")
            CellStyleRose.BackColor = Color.LightPink

            Dim CellStyleGray As C1.Win.C1FlexGrid.CellStyle = Nothing
            CellStyleGray = .Styles.Add("Gray")
            CellStyleGray.BackColor = Color.LightGray

            Dim CellStyleOrange As C1.Win.C1FlexGrid.CellStyle = Nothing
            CellStyleOrange = .Styles.Add("Orange")
            CellStyleOrange.BackColor = Color.Red

            ' Row 0 is the header, so styling starts at 1. SetCellStyle holds one style per cell,
            ' so on a row that also matches a colour branch below, the colour set later is the one
            ' each cell keeps.
            For I = 1 To .Rows.Count - 1
                .SetCellStyle(I, 15, CellStyleBox)
                ' Concatenating with "" turns a DBNull into "", and Val("") is 0, so null codes
                ' match no branch; for example an Rno1 of "1" gives 1 and the row gets the small
                ' font.
                If Val(.Item(I, "Rno1") & "") = 1 Then
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, CsmallFont)
                    Next
                End If
                ' The branches are tested in order and the first match wins: Sno 901, the listed
                ' codes from 100 to 560, and 201 all colour the whole row green.
                If Val(.Item(I, "Sno") & "") = 901 Then
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, CellStyleGreen)
                    Next
                ElseIf Val(.Item(I, "Sno") & "") = 100 Or _
                       Val(.Item(I, "Sno") & "") = 300 Or _
                       Val(.Item(I, "Sno") & "") = 400 Or _
                       Val(.Item(I, "Sno") & "") = 500 Or _
                       Val(.Item(I, "Sno") & "") = 510 Or _
                       Val(.Item(I, "Sno") & "") = 520 Or _
                       Val(.Item(I, "Sno") & "") = 530 Or _
                       Val(.Item(I, "Sno") & "") = 540 Or _
                       Val(.Item(I, "Sno") & "") = 550 Or _
                       Val(.Item(I, "Sno") & "") = 560 Then
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, CellStyleGreen)
                    Next
                ElseIf Val(.Item(I, "Sno") & "") = 201 Then
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, CellStyleGreen)
                    Next
                ElseIf Val(.Item(I, "Rno") & "") = 189 And Val(.Item(I, "Sno") & "") = 190 Then
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, CellStyleRose)
                    Next
                ElseIf Val(.Item(I, "Rno") & "") = 289 And Val(.Item(I, "Sno") & "") = 290 Then
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, CellStyleRose)
                    Next
                ElseIf Val(.Item(I, "Rno") & "") = 191 And Val(.Item(I, "Sno") & "") = 190 Then
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, CellStyleCyan)
                    Next
                ElseIf Val(.Item(I, "Rno") & "") = 291 And Val(.Item(I, "Sno") & "") = 290 Then
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, CellStyleCyan)
                    Next
                ElseIf Val(.Item(I, "Rno") & "") = 399 And Val(.Item(I, "Sno") & "") = 399 Then
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, CellStyleCyan)
                    Next
                ElseIf Val(.Item(I, "Rno") & "") = 499 And Val(.Item(I, "Sno") & "") = 499 Then
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, CellStyleCyan)
                    Next
                End If
                ' Writes the running index into the fixed column, so serial numbers follow the
                ' display order produced by the ORDER BY.
                .Item(I, 0) = I
            Next
            .Refresh()
            .Focus()
        End With
    End Sub
    ''' <summary>
    ''' Each shortcut compares Modifiers for equality, so Ctrl+P works but Ctrl+Shift+P does
    ''' nothing.
    ''' </summary>
    Private Sub Msf_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Dim SimpleVar As String = "" : Dim HeadDesc As String = ""
            ' The print title carries the selected date range; "dd/MMM/yyyy" gives a two-digit
            ' day, an abbreviated month name and a four-digit year.
            SimpleVar = "CUSTOMER VISIT REPORT" & " From " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " To " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            ' In the footer, the tabs move the page text across, and {0} and {1} are filled with
            ' the page number and the page count.
            Msf.PrintGrid("CUSTOMERVISITREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, SimpleVar, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.S And e.Modifiers = Keys.Control Then
            Greetings = False
            With PanelStickerPrint
                .Visible = True
            End With
        ElseIf e.KeyCode = Keys.F4 Then
            ' F4 exports to Excel; cancelling the dialog leaves FileName empty, which the check
            ' below reports as an invalid file.
            Dim SFD As New SaveFileDialog
            Dim FileName As String = ""
            SFD.Filter = "(*.xls)|*.xls"
            If SFD.ShowDialog = Windows.Forms.DialogResult.OK Then
                FileName = SFD.FileName
            End If
            SFD.Dispose()
            If Trim(FileName) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' IncludeFixedCells writes the header row and the numbering column along with the
            ' data.
            Msf.SaveExcel(FileName, "CUSTOMERVISITREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim appObject As Object
            ' StartExcel returns Nothing when Excel cannot be started; otherwise the late-bound
            ' object opens the saved file and shows it.
            appObject = StartExcel()
            ' Check whether the object is nothing or not.
            If appObject Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            appObject.Workbooks.Open(FileName)
            appObject.Visible = True
        ElseIf e.KeyCode = Keys.Escape Then
            Msf.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Enter moves from the from-date to the to-date and then to View, so the report can be run
    ''' from the keyboard alone.
    ''' </summary>
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Str is late bound, so any control with a BackColor can be passed; Pattern 1 paints it aqua
    ''' and any other value restores white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then '--- Enter
            Str.backcolor = Color.Aqua
        Else '--- Leave
            Str.backcolor = Color.White
        End If
    End Sub
    Private Sub CboMetal_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboMetal.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter rejects a blank metal, reloads the stock types for the chosen metal and moves on; F1
    ''' reloads the metal list, where a null Active counts as '' and so still appears.
    ''' </summary>
    Private Sub CboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMetal.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboMetal.Text) = "" Then
                MsgBox("Invalid Metal") : Exit Sub
            End If
            ' Single quotes are doubled so that a metal name containing an apostrophe still forms
            ' a valid SQL literal.
            CboStockType = FillComboBoxNormal(CboStockType, "Select StockType Name from StockType where Metal_Code=(select top 1 Metal_Code from MEtal where MetalName='" & Trim(CboMetal.Text).Replace("'", "''") & "') Order by Name", MainCon, "ALL")
            If Trim(CboMetal.Text) = "GOLD" Then
            ElseIf Trim(CboMetal.Text) = "SILVER" Then
            ElseIf Trim(CboMetal.Text) = "OTHERS" Then
            End If
            CboStockType.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboMetal = FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal where isnull(Active,'')<>'N' Order by Name", MainCon, "")
        End If
    End Sub
    Private Sub CboMetal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.Leave
        BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' Selecting a metal with the mouse runs the same stock type refill as Enter, but skips it
    ''' while the text is blank.
    ''' </summary>
    Private Sub CboMetal_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.SelectedIndexChanged
        If Trim(CboMetal.Text) <> "" Then
            CboStockType = FillComboBoxNormal(CboStockType, "Select StockType Name from StockType where Metal_Code=(select top 1 Metal_Code from MEtal where MetalName='" & Trim(CboMetal.Text).Replace("'", "''") & "') Order by Name", MainCon, "ALL")
            If Trim(CboMetal.Text) = "GOLD" Then
            ElseIf Trim(CboMetal.Text) = "SILVER" Then
            ElseIf Trim(CboMetal.Text) = "OTHERS" Then
            End If
        End If
    End Sub
    Private Sub CboStockType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStockType.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboStockType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStockType.KeyDown
        If e.KeyCode = Keys.Enter Then
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the stock types using the metal currently typed in CboMetal.
            CboStockType = FillComboBoxNormal(CboStockType, "Select StockType Name from StockType where Metal_Code=(select top 1 Metal_Code from MEtal where MetalName='" & Trim(CboMetal.Text).Replace("'", "''") & "') Order by Name", MainCon, "ALL")
        End If
    End Sub
    Private Sub CboStockType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStockType.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub LstCell_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstCell.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter loads the areas through FillArea before moving focus to LstArea; F1 reloads the cell
    ''' list through FillCell.
    ''' </summary>
    Private Sub LstCell_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstCell.KeyDown
        If e.KeyCode = Keys.Enter Then
            Call FillArea()
            LstArea.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            Call FillCell()
        End If
    End Sub
End Class
