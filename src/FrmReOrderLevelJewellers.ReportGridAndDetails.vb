' Handles keys and mouse events on the reorder-level form's cascading filter lists, its main grids
' and a drill-down details grid. Checked stock groups and product groups become comma-separated
' code lists, and those lists become SQL IN clauses that FillListView uses to refill the product,
' sub-product and, for one company code, size lists. Delete on Msf soft-deletes a ReOrder row and
' then drops it from the grid. Double-clicking a report cell builds a WHERE filter that
' FillDetails runs, hiding FrameView and showing FrameDetails; Escape in the details grid swaps
' the frames back, Ctrl+P prints and F4 exports to Excel.
Imports System.Data.SqlClient
Partial Public Class FrmReOrderLevelJewellers
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter refreshes the sub-product list (and sizes) from the product selection, while F1
    ''' refreshes the product list itself from the stock and product group selections. Item 0 of
    ''' each list works as an "all" entry: when it is checked, that level adds no filter of its own.
    ''' </summary>
    Private Sub LstProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstProduct.KeyDown
        Dim SelProCode As String = ""
        Dim SelProGCode As String = ""
        Dim I As Integer = 0
        If e.KeyCode = Keys.Enter Then
            SelProCode = ""
            SelProGCode = ""

            ' With "all" checked SelProCode stays empty, so no stock-group filter is added further
            ' down.
            If LstStockGroup.Items(0).Checked = True Then
            Else
                For I = 1 To LstStockGroup.Items.Count - 1
                    If LstStockGroup.Items(I).Checked = True Then
                        If Trim(SelProCode) <> "" Then
                            SelProCode = SelProCode & ","
                        End If
                        ' The code is Val of the text after the first backtick, e.g. "Gold`12"
                        ' gives InStr 5, Mid from 6, "12", then 12. Each code is preceded by a
                        ' comma except the first, giving "12,15".
                        SelProCode = SelProCode & Val(Trim(Mid(LstStockGroup.Items(I).Text, InStr(Trim(LstStockGroup.Items(I).Text), "`") + 1)))
                    End If
                Next
                ' Exits when "all" is unchecked but no single group is checked, because an empty
                ' IN list would make invalid SQL.
                If Trim(SelProCode) = "" Then MsgBox("Please Select Any Stock Group") : Exit Sub
            End If

            If LstProductGroup.Items(0).Checked = True Then
            Else
                For I = 1 To LstProductGroup.Items.Count - 1
                    If LstProductGroup.Items(I).Checked = True Then
                        If Trim(SelProGCode) <> "" Then
                            SelProGCode = SelProGCode & ","
                        End If
                        SelProGCode = SelProGCode & Val(Trim(Mid(LstProductGroup.Items(I).Text, InStr(Trim(LstProductGroup.Items(I).Text), "`") + 1)))
                    End If
                Next
                If Trim(SelProGCode) = "" Then MsgBox("Please Select Any Product Group") : Exit Sub
            End If

            ' With all products checked, the narrower filter wins: a product-group clause if any
            ' groups were picked, otherwise a stock-group clause that reaches products through
            ' ProductGroup, otherwise no clause.
            If LstProduct.Items(0).Checked = True Then
                If Trim(SelProGCode) <> "" Then
                    SelProGCode = " and ProCode in(Select Procode From Product with (nolock) where ProductGroupCode in (" & SelProGCode & ") and isnull(active,'')<>'N') "
                Else
                    If Trim(SelProCode) <> "" Then
                        SelProCode = " and ProCode in(Select Procode From Product with (nolock) where ProductGroupCode in (Select ProductGroupCode from ProductGroup with (nolock) where isnull(active,'')<>'N'  and isnull(StockGroupCode,0) in (" & SelProCode & ")) and isnull(active,'')<>'N') "
                    End If
                End If
                ' The product-group clause replaces any stock-group code list, so the single
                ' variable SelProCode is what gets appended to the queries below.
                If Trim(SelProGCode) <> "" Then
                    SelProCode = SelProGCode
                End If

                ' The size list is refilled only when the company code is "ANNA1", compared after
                ' trimming and upper-casing.
                If UCase(Trim(compcode)) = "ANNA1" Then
                    LstSize = FillListView(LstSize, 550, "select SizeName Name,SizeCode Code from SizeMaster with (nolock) where isnull(active,'')<>'N' " & SelProCode & " order by Name", MainCon, "NO")
                End If
                LstSubProduct = FillListView(LstSubProduct, 550, "select SubProName Name,SubCode Code from SubProduct with (nolock) where isnull(active,'')<>'N' " & SelProCode & " order by SubProName", MainCon, "ALL")
            Else
                ' Specific products are picked, so the sub-product and size queries filter
                ' directly on those ProCodes rather than on groups.
                Dim PCode As String = ""
                For I = 1 To LstProduct.Items.Count - 1
                    If LstProduct.Items(I).Checked = True Then
                        If Trim(PCode) <> "" Then
                            PCode = PCode & ","
                        End If
                        PCode = PCode & Val(Trim(Mid(LstProduct.Items(I).Text, InStr(Trim(LstProduct.Items(I).Text), "`") + 1)))
                    End If
                Next
                If Trim(PCode) = "" Then MsgBox("Please Select Any Product") : Exit Sub
                If UCase(Trim(compcode)) = "ANNA1" Then
                    LstSize = FillListView(LstSize, 550, "select SizeName Name,SizeCode Code from SizeMaster with (nolock) where ProCode in(" & Trim(PCode) & ") and isnull(active,'')<>'N' order by Name", MainCon, "NO")
                End If
                LstSubProduct = FillListView(LstSubProduct, 550, "select SubProName Name,SubCode Code from SubProduct with (nolock) where ProCode in(" & Trim(PCode) & ") and isnull(active,'')<>'N' order by SubProName", MainCon, "ALL")
            End If
            ' Moves the user on to the next list in the cascade once it has been refilled.
            LstSubProduct.Focus()
        ElseIf e.KeyCode = Keys.F1 Then

            ' Only the stock-group list is rebuilt for F1; the product-group selection is read
            ' into PCode further down.
            SelProCode = ""
            If LstStockGroup.Items(0).Checked = True Then
            Else
                For I = 1 To LstStockGroup.Items.Count - 1
                    If LstStockGroup.Items(I).Checked = True Then
                        If Trim(SelProCode) <> "" Then
                            SelProCode = SelProCode & ","
                        End If
                        SelProCode = SelProCode & Val(Trim(Mid(LstStockGroup.Items(I).Text, InStr(Trim(LstStockGroup.Items(I).Text), "`") + 1)))
                    End If
                Next
                If Trim(SelProCode) = "" Then MsgBox("Please Select Any Stock Group") : Exit Sub
            End If

            ' When all product groups are checked, products are limited to groups under the chosen
            ' stock groups, or left unfiltered if those are also "all".
            If LstProductGroup.Items(0).Checked = True Then
                If Trim(SelProCode) <> "" Then
                    SelProCode = " and ProductGroupCode in (Select ProductGroupCode from ProductGroup with (nolock) where isnull(active,'')<>'N'  and isnull(StockGroupCode,0) in (" & SelProCode & ")) "
                End If
                LstProduct = FillListView(LstProduct, 550, "select ProName Name,ProCode Code from Product with (nolock) where isnull(active,'')<>'N' " & SelProCode & " order by Name", MainCon, "ALL")
            Else
                Dim PCode As String = ""
                For I = 1 To LstProductGroup.Items.Count - 1
                    If LstProductGroup.Items(I).Checked = True Then
                        If Trim(PCode) <> "" Then
                            PCode = PCode & ","
                        End If
                        PCode = PCode & Val(Trim(Mid(LstProductGroup.Items(I).Text, InStr(Trim(LstProductGroup.Items(I).Text), "`") + 1)))
                    End If
                Next
                If Trim(PCode) = "" Then MsgBox("Please Select Any Product") : Exit Sub
                ' Specific product groups are picked, so they filter Product directly and any
                ' stock-group selection is not used.
                LstProduct = FillListView(LstProduct, 550, "select ProName Name,ProCode Code from Product with (nolock) where ProductGroupCode in(" & Trim(PCode) & ") and isnull(Active,'')<>'N' order by Name", MainCon, "ALL")
            End If
        End If
    End Sub
    Private Sub LstProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProduct.Leave
        BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' Delete asks for confirmation, with the second button (No) as the default.
    ''' </summary>
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.Delete Then
            If MsgBox("Are You Confirm Delete", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "J.Smith") = MsgBoxResult.No Then Exit Sub
            With Msf
                ' Rows whose Rno is zero, blank or not numeric have no ReOrder record behind them
                ' and are left alone.
                If Val(Trim(.Item(.Row, "Rno") & "")) <= 0 Then Exit Sub
                ' Soft delete: the row is flagged de='Y' and stamped with the user code
                ' (apostrophes doubled for SQL), the date and an unpadded time such as 9:5:3. The
                ' grid row is removed only when SKCREATE returns True.
                If SKCREATE("Update ReOrder set de='Y',destaff='" & Replace(Trim(frmSKSUNMAIN.lblusercode.Text), "'", "''") & "',dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where rno=" & Val(Trim(.Item(.Row, "Rno") & "")), MainCon) = True Then
                    .Rows.Remove(.Row)
                Else : MsgBox("Fail Kindly Retry")
                End If
            End With
        End If
    End Sub

    Private Sub LstStockGroup_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstStockGroup.SelectedIndexChanged
    End Sub
    Private Sub MsfReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfReport.Click
    End Sub
    ''' <summary>
    ''' Double-click drills into the tags behind a report cell. Columns below index 5 are ignored.
    ''' </summary>
    Private Sub MsfReport_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MsfReport.MouseDoubleClick
        With MsfReport
            Dim FiltStr As String = ""
            If .Col < 5 Then Exit Sub
            ' SubCode comes from column 1 and the size code from column 6 of the clicked row, and
            ' the branch code from header row 0 at column Col-5. For example, a click in column 7
            ' reads the branch from row 0, column 2. A zero branch or size adds no condition for
            ' it.
            FiltStr = " Where SubCode=" & Val(.Item(.Row, 1) & "") & IIf(Val(.Item(0, .Col - 5) & "") = 0, "", " and Branch=" & Val(.Item(0, .Col - 5) & "")) & IIf(Val(.Item(.Row, 6) & "") = 0, "", " and isnull(SizeCode,0)=" & Val(.Item(.Row, 6) & ""))
            FillDetails(FiltStr)
        End With
    End Sub
    ''' <summary>
    ''' Swaps the summary frame for a details frame sized to nearly fill the form, then loads the
    ''' matching tag rows plus a total row into MsfDetails. FiltStr must be a full WHERE clause or
    ''' empty.
    ''' </summary>
    Private Sub FillDetails(ByVal FiltStr As String)
        With FrameView
            .Visible = False
        End With
        With FrameDetails
            .Visible = True
            .Width = Me.Width - 10
            .Height = Me.Height - 40
            .Top = 0
            .Left = 0
            .Refresh()
        End With

        ' Named cell styles are added to MsfDetails on each call; Cyanstyle is the one applied
        ' below.
        With MsfDetails
            Dim style4 As C1.Win.C1FlexGrid.CellStyle = Nothing
            style4 = .Styles.Add("SmallFont")
            style4.Font = Label4.Font
            style4.ForeColor = Label4.ForeColor

            Dim style1 As C1.Win.C1FlexGrid.CellStyle = Nothing
            style1 = .Styles.Add("bigFont")
            style1.Font = Label1.Font
            style1.ForeColor = Label1.ForeColor

            Dim Leftstyle As C1.Win.C1FlexGrid.CellStyle = Nothing
            Leftstyle = .Styles.Add("CLeft")
            Leftstyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter

            Dim CenterStyle As C1.Win.C1FlexGrid.CellStyle = Nothing
            CenterStyle = .Styles.Add("CCenter")
            CenterStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

            Dim RightStyle As C1.Win.C1FlexGrid.CellStyle = Nothing
            RightStyle = .Styles.Add("CRight")
            RightStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter

            Dim YelloWstyle As C1.Win.C1FlexGrid.CellStyle = Nothing
            YelloWstyle = .Styles.Add("Yellow")
            YelloWstyle.BackColor = Color.Yellow

            Dim Cyanstyle As C1.Win.C1FlexGrid.CellStyle = Nothing
            Cyanstyle = .Styles.Add("Cyan")
            Cyanstyle.BackColor = Color.Cyan

            Dim Whitestyle As C1.Win.C1FlexGrid.CellStyle = Nothing
            Whitestyle = .Styles.Add("White")
            Whitestyle.BackColor = Color.White

            Dim BlueStyle As C1.Win.C1FlexGrid.CellStyle = Nothing
            BlueStyle = .Styles.Add("Blue")
            BlueStyle.BackColor = Color.MediumPurple

            Dim GreenStyle As C1.Win.C1FlexGrid.CellStyle = Nothing
            GreenStyle = .Styles.Add("Green")
            GreenStyle.BackColor = Color.LawnGreen

            Dim RoseStyle As C1.Win.C1FlexGrid.CellStyle = Nothing
            RoseStyle = .Styles.Add("Rose")
            RoseStyle.BackColor = Color.Red
            RoseStyle.ForeColor = Color.White


            Dim GrayStyle As C1.Win.C1FlexGrid.CellStyle = Nothing
            GrayStyle = .Styles.Add("Gray")
            GrayStyle.BackColor = Color.LightGray


            Dim OrangeStyle As C1.Win.C1FlexGrid.CellStyle = Nothing
            OrangeStyle = .Styles.Add("Orange")
            OrangeStyle.BackColor = Color.Orange

            Dim LoadDs As DataSet
            Dim LoadSA As SqlDataAdapter
            Dim inti As Integer
            ' A separate connection opened from RepTranStr reads the per-node report table named
            ' with Node_ID.
            Dim RepCon As New SqlConnection
            RepCon.ConnectionString = RepTranStr
            RepCon.Open()
            '*********Reports
            Dim StrSql As String
            StrSql = "Select * from SKTAGCHPLUSS1" & Trim(Node_ID) & " " & FiltStr
            ' Detail rows carry Sno 0 and the total row carries Sno 999, so ordering by Sno puts
            ' the total last. SizeName is looked up in MAINDB's SizeMaster for each row.
            StrSql = "select 0 Sno,0 Rno,ProName,SubProName,TagId,Convert(Varchar,PlusDate,103) PlusDate,Convert(Varchar,StockDate,103) StockDate,Pieces,GrsWeight,(Select Top 1 SizeName from " & MAINDB & ".Dbo.SizeMaster with (nolock) where SizeCode=D.SizeCode) SizeName,SizeCode,'' Sele from SKTAGCHPLUSS1" & Trim(Node_ID) & " D with (nolock) " & FiltStr
            StrSql = StrSql & " union all "
            ' The same FiltStr limits the SUM, so the total matches the detail rows shown above
            ' it.
            StrSql = StrSql & " Select 999 Sno,999 Rno,'' ProName,'TOTAL' SubProName,'' TagId,Null PlusDate,Null StockDate,sum(Pieces) Pieces,sum(GrsWeight) GrsWeight,'' SizeName,0 SizeCode,'' Sele from SKTAGCHPLUSS1" & Trim(Node_ID) & "  with (nolock) " & FiltStr
            StrSql = StrSql & " order by Sno"
            LoadSA = New SqlDataAdapter(StrSql, RepCon)
            LoadDs = New DataSet
            LoadSA.Fill(LoadDs, "SKROLDetails" & Node_ID)
            RepCon.Close()
            ' Clearing the DataSource first drops the old binding before the new table is bound.
            .DataSource = Nothing
            .DataSource = LoadDs.Tables("SKROLDetails" & Node_ID)

            ' Columns 0, 1 and 10 are Sno, Rno and SizeCode, which hold values used for sorting or
            ' lookup rather than display.
            .Cols(0).Visible = False
            .Cols(1).Visible = False
            .Cols(10).Visible = False
            ' Because of the Sno ordering the last grid row is the total row, and it is painted
            ' cyan.
            For inti = 0 To .Cols.Count - 1
                .SetCellStyle(.Rows.Count - 1, inti, Cyanstyle)
            Next
            .Focus()
        End With
    End Sub

    Private Sub MsfDetails_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfDetails.KeyDown
        ' Ctrl+P prints the details grid in portrait, fitted to page width, with page setup, print
        ' and preview dialogs. The header carries today's date and the footer shows "Page x of y"
        ' after two tabs.
        If e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then

            Dim Hdstr As String = "", Ftstr As String = ""
            Hdstr = "REORDER AS ON " & Now.ToString("dd/MMM/yyyy")
            With MsfDetails
                Dim pd As System.Drawing.Printing.PrintDocument = .PrintParameters.PrintDocument
                With pd.DefaultPageSettings
                    .Landscape = False
                    .Margins.Left = 50
                    .Margins.Top = 100
                    .Margins.Bottom = 100
                    .Margins.Right = 10
                End With
                .PrintGrid("REORDER", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog, Hdstr, "" & vbTab & vbTab & "Page {0} of {1}")
            End With
            Exit Sub
        ElseIf e.KeyCode = Keys.F4 Then
            ' F4 asks for an .xls path. If the dialog is cancelled FileName stays empty and the
            ' export stops with a message.
            Dim SetExeCel As New SaveFileDialog
            Dim FileName As String = ""
            SetExeCel.Filter = "(*.xls)|*.xls"
            If SetExeCel.ShowDialog() = DialogResult.OK Then
                FileName = SetExeCel.FileName
            End If
            SetExeCel.Dispose()


            If Trim(FileName) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            With MsfDetails
                ' The file is written, fixed header cells included, before Excel is looked for, so
                ' it exists even when Excel cannot be started.
                .SaveExcel(FileName, "REORDER", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
                Dim ObjExcel As Object
                ObjExcel = StartExcel()
                If ObjExcel Is Nothing Then
                    MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                    Exit Sub
                End If
                ' ObjExcel is late-bound, so Workbooks.Open and Visible are resolved only at run
                ' time.
                ObjExcel.Workbooks.Open(FileName)
                ObjExcel.Visible = True
            End With
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape undoes FillDetails's frame swap and returns focus to the report grid.
            FrameView.Visible = True
            FrameDetails.Visible = False
            MsfReport.Focus()
        End If
    End Sub

End Class
