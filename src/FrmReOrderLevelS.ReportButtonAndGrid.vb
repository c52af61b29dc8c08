Imports System.Math

Partial Public Class FrmReOrderLevelS
    Inherits System.Windows.Forms.Form

    Private Sub CmdReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdReport.Click
        Dim fornts As C1.Win.C1FlexGrid.CellStyle
        Dim str As String
        Dim StrCriteria As String
        Dim StrCriteria1 As String
        Dim Cb As C1.Win.C1FlexGrid.CellStyle
        Dim al, k, i As Integer
        Dim sty5 As C1.Win.C1FlexGrid.CellStyle
        Dim LRs As SqlClient.SqlDataReader
        Dim SubPro As String
        Dim Cb2 As C1.Win.C1FlexGrid.CellStyle
        Dim thisMSF As C1.Win.C1FlexGrid.C1FlexGrid = MsfReport
        thisMSF.Width = 1237
        thisMSF.Height = 574
        thisMSF.Visible = True
        thisMSF.Refresh()
        thisMSF.Clear()

        Dim sty3 As C1.Win.C1FlexGrid.CellStyle = Nothing

        sty3 = thisMSF.Styles.Add("SmallFont")
        sty3.Font = Label4.Font
        sty3.ForeColor = Label4.ForeColor
        fornts = thisMSF.Styles.Add("bigFont")
        fornts.Font = Label1.Font
        fornts.ForeColor = Label1.ForeColor

        Dim sty As C1.Win.C1FlexGrid.CellStyle = Nothing
        Dim sty1 As C1.Win.C1FlexGrid.CellStyle = Nothing
        sty = thisMSF.Styles.Add("CLeft")
        sty.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
        sty1 = thisMSF.Styles.Add("CCenter")
        sty1.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        Dim sty2 As C1.Win.C1FlexGrid.CellStyle = Nothing
        sty2 = thisMSF.Styles.Add("CRight")
        sty2.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter

        sty5 = thisMSF.Styles.Add("Yellow")
        sty5.BackColor = Color.Yellow

        Dim styCyan As C1.Win.C1FlexGrid.CellStyle = Nothing
        styCyan = thisMSF.Styles.Add("Cyan")
        styCyan.BackColor = Color.Cyan

        Dim StyWhite As C1.Win.C1FlexGrid.CellStyle = Nothing
        StyWhite = thisMSF.Styles.Add("White")
        StyWhite.BackColor = Color.White

        Cb = thisMSF.Styles.Add("Blue")
        Cb.BackColor = Color.MediumPurple

        Dim tyGreen As C1.Win.C1FlexGrid.CellStyle

        tyGreen = thisMSF.Styles.Add("Green")
        tyGreen.BackColor = Color.LawnGreen


        Dim sty4 As C1.Win.C1FlexGrid.CellStyle = Nothing

        sty4 = thisMSF.Styles.Add("Rose")
        sty4.BackColor = Color.Red
        sty4.ForeColor = Color.White

        Dim sty6 As C1.Win.C1FlexGrid.CellStyle = Nothing

        sty6 = thisMSF.Styles.Add("Gray")
        sty6.BackColor = Color.LightGray

        Cb2 = thisMSF.Styles.Add("Orange")
        Cb2.BackColor = Color.Red

        str = ""
        StrCriteria1 = ""
        StrCriteria = ""
        i = 0
        ' Item 0 of each list acts as "all": when it is checked, or nothing is checked, no product
        ' group filter is added.
        If LstProductGroup.Items(0).Checked = True Then
        ElseIf LstProductGroup.CheckedItems.Count <= 0 Then
        Else
            SubPro = ""
            For i = 1 To LstProductGroup.Items.Count - 1
                If LstProductGroup.Items(i).Checked = True Then
                    If Trim(SubPro) <> "" Then SubPro = SubPro & ","
                    ' The numeric code follows the backtick in the item text, e.g. "Rings`12"
                    ' gives 12. Val turns any non-numeric tail into 0.
                    SubPro = SubPro & Val(Trim(Mid(LstProductGroup.Items(i).Text, InStr(Trim(LstProductGroup.Items(i).Text), "`") + 1)))
                End If
            Next
            If Trim(SubPro) = "" Then MsgBox("Please Select Any Product") : Exit Sub

            StrCriteria1 = StrCriteria1 & " and SubCode in(Select SubCode from SubProduct where ProCode in(Select ProCode from Product where ProductGroupCode in(" & Trim(SubPro) & ") and isnull(Active,'')<>'N') and isnull(active,'')<>'N') "
        End If
        SubPro = ""
        ' This list checks the empty case before item 0, but the outcome is the same: no
        ' subproduct filter.
        If LstSubProduct.CheckedItems.Count <= 0 Then
        ElseIf LstSubProduct.Items(0).Checked = True Then
        Else
            SubPro = ""
            For i = 1 To LstSubProduct.Items.Count - 1
                If LstSubProduct.Items(i).Checked = True Then
                    If Trim(SubPro) <> "" Then SubPro = SubPro & ","
                    SubPro = SubPro & Val(Trim(Mid(LstSubProduct.Items(i).Text, InStr(Trim(LstSubProduct.Items(i).Text), "`") + 1)))
                End If
            Next
            If Trim(SubPro) = "" Then MsgBox("Please Select Any Product") : Exit Sub
            StrCriteria1 = StrCriteria1 & " and SubCode in(" & Trim(SubPro) & ") "

        End If

        SubPro = ""
        If LstBranch.Items(0).Checked = True Then
        ElseIf LstBranch.CheckedItems.Count <= 0 Then
        Else
            SubPro = ""
            For i = 1 To LstBranch.Items.Count - 1
                If LstBranch.Items(i).Checked = True Then
                    If Trim(SubPro) <> "" Then SubPro = SubPro & ","
                    SubPro = SubPro & Val(Trim(Mid(LstBranch.Items(i).Text, InStr(Trim(LstBranch.Items(i).Text), "`") + 1)))
                End If
            Next
            If Trim(SubPro) = "" Then MsgBox("Please Select Any Product") : Exit Sub
            ' The alias D is the only table this filter refers to. It runs against the reorder
            ' table in the list query and against Taged in the piece query.
            StrCriteria = StrCriteria & " and isnull(D.Branch,0) in(" & Trim(SubPro) & ") "
        End If


        ' The nested Top 1 lookups walk from SubProduct to Product to ProductGroup. This gives
        ' each reorder row its group name and code for sorting and grouping.
        str = "Select Distinct 0 SNo,(Select Top 1 ProductGroup from ProductGroup where ProductGroupCode=(Select Top 1 ProductGroupCode from Product where ProCode=(Select Top 1 Procode from SubProduct where SubCode=D.SubCode)))"

        str = str & "ProductGroup,"

        str = str & "(Select Top 1 ProductGroupCode from Product where ProCode=(Select Top 1 Procode from SubProduct where SubCode=D.SubCode))"

        str = str & "ProductGroupCode,"

        str = str & "(Select Top 1 SubProName from SubProduct where SubCode=D.SubCode) SubProductName,SubCode "
        str = str & " from reorder D where ISNULL(de,'')<>'Y' "
        str = str & StrCriteria1
        str = str & StrCriteria
        str = str & " order by ProductGroup,ProductGroupCode,SubProductName,SubCode "
        LRs = SKDATA(str, MainCon)
        ' These start values match no real code, so the first record always opens a new group row
        ' and a new subproduct row.
        Dim ProCode As Integer = 999999999
        Dim SubCode As Integer = 999999999

        ' Column 0 holds "*" on group header rows, column 1 holds the name, and hidden column 2
        ' holds the group code or subproduct code.
        thisMSF.Rows.Count = 0

        thisMSF.Cols.Count = 3
        thisMSF.Cols(0).Visible = False
        thisMSF.Cols(1).Width = 300
        thisMSF.Cols(2).Visible = False


        al = 0

        Do While LRs.Read
            ' The query is ordered by group, so a change of group code means a new header row.
            ' Subproduct rows follow until the next change.
            If Val(ProCode) <> Val(LRs("ProductGroupCode") & "") Then
                thisMSF.Rows.Count = thisMSF.Rows.Count + 1
                thisMSF.Row = thisMSF.Rows.Count - 1
                thisMSF(thisMSF.Row, 0) = "*"
                thisMSF(thisMSF.Row, 1) = Trim(LRs("ProductGroup") & "")
                thisMSF(thisMSF.Row, 2) = Val(LRs("ProductGroupCode") & "")
                ProCode = Val(LRs("ProductGroupCode") & "")
            End If

            If Val(SubCode) <> Val(LRs("SubCode") & "") Then
                thisMSF.Rows.Count = thisMSF.Rows.Count + 1
                thisMSF.Row = thisMSF.Rows.Count - 1
                thisMSF(thisMSF.Row, 1) = Trim(LRs("SubProductName") & "")
                thisMSF(thisMSF.Row, 2) = Val(LRs("SubCode") & "")
                SubCode = Val(LRs("SubCode") & "")
            End If
        Loop
        ' The reader must be closed before MainCon runs the range query below, because a
        ' connection cannot run a second command while a reader is still open on it.
        LRs.Close()

        For i = 0 To thisMSF.Rows.Count - 1
            If Val(thisMSF(i, 2) & "") > 0 And Trim(thisMSF(i, 0) & "") = "*" Then
                ' Range columns start at 3 for every group. Each range takes three columns:
                ' visible pieces, then hidden minimum and hidden maximum.
                al = 3
                str = "Select Distinct Ranges from reorder D where ISNULL(de,'')<>'Y' and SubCode in(Select SubCode from SubProduct where ProCode in(Select Procode from Product where ProductGroupCode=" & Val(thisMSF(i, 2) & "") & ")) "
                str = str & StrCriteria1
                str = str & " Group by Ranges order by Ranges "


                rsd = New DataTable
                ada1 = New SqlClient.SqlDataAdapter(str, MainCon)
                cmd1 = New SqlClient.SqlCommandBuilder(ada1)
                ada1.Fill(rsd)


                For r = 0 To rsd.Rows.Count - 1
                    ' Columns are only added when this group has more ranges than any earlier
                    ' group. Groups share the same column sets.
                    If al >= thisMSF.Cols.Count Then
                        thisMSF.Cols.Count = thisMSF.Cols.Count + 3
                        thisMSF.Cols(thisMSF.Cols.Count - 3).Width = 50
                        thisMSF.Cols(thisMSF.Cols.Count - 2).Visible = False
                        thisMSF.Cols(thisMSF.Cols.Count - 1).Visible = False
                    End If
                    ' The range value is written into the header row, and the row loop below reads
                    ' it back from this cell.
                    thisMSF(i, al) = Val(rsd.Rows(r).Item("Ranges") & "")


                    ' Every subproduct row from this header to the next header row is filled for
                    ' this range.
                    For k = i To thisMSF.Rows.Count - 1
                        If k > i AndAlso Trim(thisMSF(k, 0) & "") = "*" Then Exit For
                        If Val(thisMSF(k, 2) & "") > 0 And Trim(thisMSF(k, 0) & "") <> "*" Then

                            ' The left join keeps the reorder row even when no tag falls inside
                            ' the weight range. The sum is then null, and Val shows it as 0. Only
                            ' tags with an empty IDate are counted, each against the level of its
                            ' own branch.
                            str = "Select sum(Pieces) Pieces,min(R.MinPcs) MinPcs,max(R.MaxPcs) MaxPcs from " & MAINDB & ".Dbo.ReOrder R Left Outer Join Taged D on D.SubCode=R.SubCode and isnull(D.Branch,0)=isnull(R.Branch,0) and D.GrsWeight Between R.FromWeight and R.ToWeight where isnull(R.De,'')<>'Y' and isnull(D.De,'')<>'Y' and isnull(D.IDate,'')='' and R.SubCode=" & Val(thisMSF(k, 2) & "") & " and isnull(R.Ranges,0)=" & Val(thisMSF(i, al) & "")
                            str = str & StrCriteria

                            LRs = SKDATA(str, TranCon)
                            If LRs.Read Then
                                thisMSF(k, al) = Val(LRs("Pieces") & "")
                                thisMSF(k, al + 1) = Val(LRs("MinPcs") & "")
                                thisMSF(k, al + 2) = Val(LRs("MaxPcs") & "")
                                ' Red when stock is under the minimum, otherwise yellow when under
                                ' the maximum. For example, with min 5 and max 10: 3 pieces is
                                ' red, 7 is yellow, 10 is unstyled.
                                If Val(LRs("MinPcs") & "") > Val(thisMSF(k, al) & "") Then
                                    thisMSF.SetCellStyle(k, al, sty4)
                                ElseIf Val(LRs("MaxPcs") & "") > Val(thisMSF(k, al) & "") Then
                                    thisMSF.SetCellStyle(k, al, sty5)

                                End If
                            End If
                            LRs.Close()
                        End If
                    Next k

                    al = al + 3
                Next

            End If
        Next i

        ' Header rows are styled last, so the green covers every column of the group row.
        For i = 0 To thisMSF.Rows.Count - 1
            If Trim(thisMSF(i, 0) & "") = "*" Then
                For al = 0 To thisMSF.Cols.Count - 1
                    thisMSF.SetCellStyle(i, al, tyGreen)
                Next
            End If
        Next
        thisMSF = Nothing
    End Sub

    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        Dim Print As Integer
        ' Ctrl+P prints the grid. Any other key follows the branches below.
        If e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Print = 1
        Else
            Print = 0
        End If
        If Print Then
            Dim NewPd As System.Drawing.Printing.PrintDocument
            Dim strHeader As String
            Dim StrFooter As String
            strHeader = ""
            StrFooter = ""
            strHeader = "REORDER AS ON " & Now.ToString("dd/MMM/yyyy")
            NewPd = MsfReport.PrintParameters.PrintDocument
            With NewPd.DefaultPageSettings
                .Landscape = False
                .Margins.Left = 50
                .Margins.Top = 100
                .Margins.Bottom = 100
                .Margins.Right = 10
            End With

            ' The tabs move the "Page {0} of {1}" text into a later footer section. The grid fills
            ' the placeholders with the page number and page count.
            MsfReport.PrintGrid("REORDER", C1.Win.C1FlexGrid.PrintGridFlags.ExtendLastCol Or C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog, strHeader, "" & vbTab & vbTab & "Page {0} of {1}")

        ElseIf e.KeyCode = Keys.F4 Then
            Dim sfd As New SaveFileDialog()
            Dim sSpredName As String = ""
            sfd.Filter = "(*.xls)|*.xls"
            If sfd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

                sSpredName = sfd.FileName
            End If
            sfd.Dispose()

            ' The name stays empty when the dialog is cancelled, so nothing is saved.
            If Trim(sSpredName) = "" Then MsgBox("InValid File") : Exit Sub
            MsfReport.SaveExcel(sSpredName, "REORDER", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)


            Dim xlApp As Object
            ' Excel is started by late binding, so the project needs no Excel reference at compile
            ' time.
            xlApp = StartExcel()
            If xlApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Return
            End If
            xlApp.Workbooks.Open(sSpredName)
            xlApp.Visible = True
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape only hides the grid. Running the report makes it visible again.
            MsfReport.Visible = False
        End If
    End Sub

    Private Sub MsfReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfReport.Click

    End Sub
End Class
