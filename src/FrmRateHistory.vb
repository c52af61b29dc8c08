''' <summary>
''' Lists market rate entries between two dates in the Msf grid, with optional metal, stock type and
''' branch filters, and lets the user print the grid or export it to Excel. Load fills the three
''' filter combos. The Enter key moves focus from metal to stock type, then branch, from date and to
''' date, and finally runs cmdView_Click, which builds the query and rebinds the grid. Choosing a
''' metal refills the stock type list with that metal's stock types, so the metal should be picked
''' first. Ctrl+P and F4 on the grid print or export whatever cmdView_Click last loaded.
''' </summary>
Public Class FrmRateHistory
    Dim SkCon As String, StrInsert As String, StrColumn As String, PStrInsert As String, PStrColumn As String, EntMode As Integer, b As String
    Dim TRANS As SqlClient.SqlTransaction, MAINS As SqlClient.SqlTransaction
    Dim opercode As Double
    Dim upstaff As String
    Dim R As Long

    Private Sub FrmRateHistory_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Closing the form shows the main form's picture again and calls its ViewSet.
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub
    Private Sub FrmRateHistory_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' "ALL" is passed as the last argument here, and cmdView_Click treats a combo text of
        ' "ALL" or blank as no filter.
        CboMetalV = conset.FillComboBoxNormal(CboMetalV, "Select MetalName Name from Metal where isnull(Active,'')<>'N' Order by Name", conset.MainCon, "ALL")
        CboStockTypeV = conset.FillComboBoxNormal(CboStockTypeV, "Select StockType Name from StockType where isnull(Active,'')<>'N' Order by Name", conset.MainCon, "ALL")
        ' If DEFAULTBRANCHCODE is zero or not numeric, Val gives 0 and branches are listed by
        ' name. Otherwise the union tags the default branch with Rno 1 and the rest with Rno 2, so
        ' with a parameter of 3, branch 3 sorts first.
        CboBranch = conset.FillComboBox(CboBranch, IIf(Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), conset.MainCon, "ALL")
    End Sub

    Private Sub cmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdView.Click
        Dim StrSql As String = "", ikrow As Integer = 0
        ' Times keeps the last 7 characters of style 100, the time of day such as "10:05AM", and
        ' Dates uses style 103 (dd/mm/yyyy). The three subqueries add readable names, * appends
        ' every MarketRate column after them, and rows flagged de='Y' are excluded.
        StrSql = "Select  LTrim(Right(CONVERT(VARCHAR(20), UpTime, 100),7)) Times,convert(varchar,IDate,103) Dates, (Select top 1 Branch from .dbo.Branch with (nolock) where BranchCode=D.Branch) BranchName,(Select top 1 MetalName from Metal where metal_Code=D.Metal_Code) Metal,(Select top 1 StockType from StockType where StockTypeCode=D.StockTypeCode) StockType,* From MarketRate D where isnull(de,'')<>'Y'  and Idate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
        If Trim(CboMetalV.Text) <> "" And Trim(CboMetalV.Text) <> "ALL" Then
            ' The metal is matched by name through @MetalName. If two metals share a name, top 1
            ' picks a single code.
            StrSql += " and isnull(Metal_Code,0)=(select top 1 Metal_Code from Metal where MetalName=@MetalName) "
        End If
        If Trim(CboStockTypeV.Text) <> "" And Trim(CboStockTypeV.Text) <> "ALL" Then
            StrSql += " and isnull(StockTypeCode,0)=(select top 1 StockTypeCode from StockType where StockType=@StockType) "
        End If
        If Trim(CboBranch.Text) <> "" And Trim(CboBranch.Text) <> "ALL" Then
            ' The branch code is the number after the backtick, so "Main`12" gives 12. Without a
            ' backtick InStr returns 0, Mid reads the whole text, and a name starting with a
            ' letter gives Val 0.
            StrSql += " and isnull(Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) & " "
        End If
        ' Rows come newest date first, and within a date by RateGroup descending.
        StrSql += " order by IDate Desc, RateGroup Desc"
        With Msf
            Dim dasupp As SqlClient.SqlDataAdapter
            Dim dssupp As DataSet
            Dim connsupp As SqlClient.SqlConnection
            connsupp = New SqlClient.SqlConnection
            connsupp.ConnectionString = conset.MainStr
            connsupp.Open()
            dasupp = New SqlClient.SqlDataAdapter(StrSql, connsupp)
            ' Both parameters are added on every call, whether the query text uses neither, one or
            ' both of them.
            dasupp.SelectCommand.Parameters.AddWithValue("@MetalName", Trim(CboMetalV.Text))
            dasupp.SelectCommand.Parameters.AddWithValue("@StockType", Trim(CboStockTypeV.Text))
            dssupp = New DataSet
            ' The table name includes Node_ID, and the same name is used below to fetch the table
            ' back out of the DataSet.
            dasupp.Fill(dssupp, "SKBullion" & conset.Node_ID)
            connsupp.Close()
            .Visible = True
            ' Clearing the source first makes the grid drop the previous result before it binds
            ' the new table.
            .DataSource = Nothing
            .DataSource = dssupp.Tables("SKBullion" & conset.Node_ID)
            ' Columns 0 to 4 are the five computed columns named in the trailing labels. From 5
            ' onward the grid shows MarketRate's own columns in table order, so a change to that
            ' table's column order changes which fields columns 12 to 16 show.
            .Cols(0).Width = 80 'Times
            .Cols(1).Width = 90 'Dates
            .Cols(2).Width = 200 'BranchName
            .Cols(3).Width = 125 'Metal
            .Cols(4).Width = 275 'StockType
            .Cols(5).Visible = False
            .Cols(6).Visible = False
            .Cols(7).Visible = False
            .Cols(8).Visible = False
            .Cols(9).Visible = False
            .Cols(10).Visible = False
            .Cols(11).Visible = False
            .Cols(12).Width = 85
            .Cols(13).Width = 85
            .Cols(14).Width = 85
            .Cols(15).Width = 85
            .Cols(16).Width = 85
            ' Every column after index 16 is hidden, however many columns MarketRate has.
            For K As Integer = 17 To .Cols.Count - 1
                .Cols(K).Visible = False
            Next
            .Refresh()
        End With
    End Sub
    Private Sub CboMetalV_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetalV.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboMetalV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMetalV.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Pressing Enter on the metal combo narrows the stock type list to stock types of the
            ' chosen metal, or keeps all active ones for blank or "ALL". The name is inlined with
            ' its quotes doubled.
            Dim StrSqlM As String = "Select StockType Name from StockType where isnull(Active,'')<>'N'"
            If Trim(CboMetalV.Text) <> "" And Trim(CboMetalV.Text) <> "ALL" Then
                StrSqlM = StrSqlM + " and isnull(Metal_Code,0)=(select top 1 Metal_Code from Metal where MetalName='" & Replace(Trim(CboMetalV.Text), "'", "''") & "') "
            End If
            StrSqlM += "  Order by Name"
            CboStockTypeV = conset.FillComboBoxNormal(CboStockTypeV, StrSqlM, conset.MainCon, "ALL")
            CboStockTypeV.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the metal list, then sends F4 so the dropdown opens.
            CboMetalV = conset.FillComboBoxNormal(CboMetalV, "Select MetalName Name from Metal where isnull(Active,'')<>'N' Order by Name", conset.MainCon, "ALL")
            SendKeys.Send("{F4}")
        End If
    End Sub
    ''' <summary>
    ''' The control is late bound, so any control with a BackColor property works. Pattern 1 paints
    ''' it aqua and any other value paints it white. The Enter and Leave handlers use this to
    ''' highlight the focused combo.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub
    Private Sub CboMetalV_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetalV.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' This reload passes "" as the last argument, where Load passes "ALL" for the same
            ' list.
            CboBranch = conset.FillComboBox(CboBranch, IIf(Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), conset.MainCon, "")
        End If
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub

    Private Sub DtpFrDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpFrDate.ValueChanged

    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            cmdView.Focus()
            ' The view handler is called directly, with conset.SKClick as its event arguments.
            cmdView_Click(cmdView, conset.SKClick)
        End If
    End Sub

    Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click

    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If (e.KeyCode = Keys.P) And e.Modifiers = Keys.Control Then
            Dim prtstr As String = ""
            Dim BranCheck As String = ""
            ' The branch shown is the text before the backtick. A blank entry, or one with no
            ' backtick, becomes "ALL BRANCH".
            If Trim(CboBranch.Text) <> "" And InStr(Trim(CboBranch.Text), "`") > 0 Then
                BranCheck = Trim(Mid(CboBranch.Text, 1, InStr(Trim(CboBranch.Text), "`") - 1))
            Else
                BranCheck = "ALL BRANCH"
            End If
            prtstr = "RATE HISTORY Date " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            ' The grid is fitted to page width, and the page setup, preview and print dialogs are
            ' shown in turn. The two tabs push the "Page {0} of {1}" footer to the right.
            Msf.PrintGrid("RATEHISTORY", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or _
                                          C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, _
                                          prtstr, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            ' F4 exports the grid. If the save dialog is cancelled, filename stays empty, so the
            ' check below shows a message and stops.
            Dim saveFileDialog1 As New System.Windows.Forms.SaveFileDialog
            Dim filename As String = ""
            saveFileDialog1.Filter = "(*.xls)|*.xls"
            If saveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                filename = saveFileDialog1.FileName
            End If
            saveFileDialog1.Dispose()
            If Trim(filename) = "" Then MsgBox("InValid File") : Exit Sub
            ' IncludeFixedCells writes the grid's fixed cells into the sheet along with the data.
            Msf.SaveExcel(filename, "RATEHISTORY", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim xlApp As Object
            ' If StartExcel returns Nothing, the file has already been saved, and only opening it
            ' is skipped.
            xlApp = StartExcel()
            If xlApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            xlApp.Workbooks.Open(filename)
            xlApp.Visible = True
        End If
    End Sub

    Private Sub CboStockTypeV_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStockTypeV.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboStockTypeV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStockTypeV.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter continues the focus chain to the branch combo.
            CboBranch.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 rebuilds the same metal-filtered list that Enter on the metal combo builds, but
            ' leaves focus where it is.
            Dim StrSqlM As String = "Select StockType Name from StockType where isnull(Active,'')<>'N'"
            If Trim(CboMetalV.Text) <> "" And Trim(CboMetalV.Text) <> "ALL" Then
                StrSqlM = StrSqlM + " and isnull(Metal_Code,0)=(select top 1 Metal_Code from Metal where MetalName='" & Replace(Trim(CboMetalV.Text), "'", "''") & "') "
            End If
            StrSqlM += "  Order by Name"
            CboStockTypeV = conset.FillComboBoxNormal(CboStockTypeV, StrSqlM, conset.MainCon, "ALL")
        End If
    End Sub

    Private Sub CboStockTypeV_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStockTypeV.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
