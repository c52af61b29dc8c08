' Builds a section-wise sales report in the Msf grid when CmdView is clicked. It first checks the
' login code and, for a range spanning more than one day, a multi-date permission. It then builds
' one SELECT INTO statement that groups issue sales rows by date, bill, sub-product, branch and
' size into the work table SKSalSecSum<Node_ID>, adding a UNION ALL over a second sales table when
' both estimate parameters are set. It reads that table back sorted by branch, metal, section and
' stock group, and writes three fixed header rows. A control-break loop over the reader writes a
' heading whenever a level changes and total rows for the levels it closes, feeding five sets of
' running sums from each detail row. Total rows appear only when the SALESREPTOTAL permission
' check passes, and every row gets a numeric kind code in hidden column 6.
Imports ADODB
Imports System.Data.SqlClient
Partial Public Class FrmSalesSectionWise
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole report in one pass: validation, building and running the work-table query,
    ''' styling the grid, then filling it row by row from the reader. Leaving early through Exit Sub
    ''' on a failed check happens before the grid is touched, so any earlier report stays on screen.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' Database prefix for the second sales source. It stays empty unless both estimate
        ' parameters are non-blank, and while it is empty only the unprefixed sales table is
        ' queried.
        Dim EstDb As String = ""
        Dim sql As String
        Dim Dr As SqlDataReader
        ' mval, minms and mting hold the branch-level gross weight, net weight and quantity, as
        ' the Branch Total row prints them in columns 4, 5 and 3.
        Dim mval As Double
        Dim minms As Double
        Dim mting As Double

        ' The l-prefixed sums are the grand totals: nothing in the loop clears them, and they feed
        ' only the final Grand Total row.
        Dim lqty As Double
        Dim lgwt As Double
        Dim lnwt As Double

        ' The ms sums cover the current section and are cleared whenever the branch, metal or
        ' section changes.
        Dim msqty As Double
        Dim msgwt As Double
        Dim msnwt As Double

        ' The mb sums cover the current stock group. They print as Group Total and are cleared at
        ' a break of any level.
        Dim mbqty As Double
        Dim mbgwt As Double
        Dim mbnwt As Double

        ' The mt sums cover the current metal and are cleared on a branch or metal change.
        Dim mtqty As Double
        Dim mtgwt As Double
        Dim mtnwt As Double

        ' Style handles filled inside the With block. Several are reassigned to newly added styles
        ' later, so each name holds whichever style was assigned last.
        Dim ChkStyle As C1.Win.C1FlexGrid.CellStyle
        Dim CellStyle As C1.Win.C1FlexGrid.CellStyle
        Dim CellCRightStyle As C1.Win.C1FlexGrid.CellStyle
        Dim CellLeftStyle As C1.Win.C1FlexGrid.CellStyle
        Dim CellRightStyle As C1.Win.C1FlexGrid.CellStyle
        Dim MyStyle As C1.Win.C1FlexGrid.CellStyle
        Dim MyStyle1 As C1.Win.C1FlexGrid.CellStyle
        Dim MyStyle2 As C1.Win.C1FlexGrid.CellStyle
        Dim MyStyle3 As C1.Win.C1FlexGrid.CellStyle
        Dim MyStyle5 As C1.Win.C1FlexGrid.CellStyle
        Dim MyStyle6 As C1.Win.C1FlexGrid.CellStyle
        Dim MyStyle7 As C1.Win.C1FlexGrid.CellStyle
        Dim MyStyle8 As C1.Win.C1FlexGrid.CellStyle
        Dim ReadOnlyCellStyle As C1.Win.C1FlexGrid.CellStyle
        Dim EditingCellStyle As C1.Win.C1FlexGrid.CellStyle
        Dim ChkCellStyle As C1.Win.C1FlexGrid.CellStyle

        LblHelp.Text = ""
        EstDb = ""
        ' The estimate prefix is built only when ESTIMATESERVER is non-blank and ESTIMATECODE is
        ' also non-blank. Otherwise EstDb stays empty, and the source loop below runs once.
        If Trim(CONSET.SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            EstDb = conset.SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(EstDb) <> "" Then
                EstDb = CONSET.SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "." & EstDb
                ' Appends the last four characters of the trimmed TRANDB name, because Mid starts
                ' at Len minus 3. For the nine-character name "TRANX0001" it starts at position 6
                ' and yields "0001", so server "S1" and code "EST" give "S1.EST0001.Dbo.". A
                ' trimmed TRANDB shorter than four characters puts the start below 1, which Mid
                ' rejects with an exception.
                EstDb = EstDb & Mid(Trim(CONSET.TRANDB), Len(Trim(CONSET.TRANDB)) - 3) & ".Dbo."
            End If
        End If

        ' Val returns 0 for blank or non-numeric text, so the report stops here unless the label
        ' begins with a non-zero number.
        If Val(frmSKSUNMAIN.lblusercode.Text) = 0 Then
            MsgBox("Invalid Login Kindly Re_Login")
            Exit Sub
        End If

        ' The dates are compared as formatted day strings, so the time of day is ignored. Only a
        ' range covering more than one calendar day needs the MnuSalesSectionWise permission.
        If Format(DtpFrDate.Value, "dd/MMM/yyyy") <> Format(DtpToDate.Value, "dd/MMM/yyyy") Then
            If conset.SKAccess("MnuSalesSectionWise", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = False Then
                MsgBox("You are not Authorised for Multy Date Report")
                Exit Sub
            End If
        End If

        ' Acc decides whether any total row is drawn. The sums are still built up and reset when
        ' it is False, so headings and detail rows come out the same either way.
        Dim Acc As Boolean = False
        If conset.SKAccess("SALESREPTOTAL", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = True Then
            Acc = True
        End If

        Sql = ""

        Dim Vuj As Integer

        ' Only indexes 0 through AlaxDb are written. Index 0 stays empty, so the first SELECT
        ' names the sales table with no database prefix and it resolves on the connection the
        ' statement runs on.
        Dim mTranDb(100) As String

        Dim AlaxDb As Integer

        ' AlaxDb is the upper bound of the source loop: 0 for the transaction sales table alone, 1
        ' when the estimate prefix exists as well.
        AlaxDb = 0
        If Trim(EstDb) <> "" Then
            AlaxDb += 1
        End If

        Sql = ""

        ' Each pass appends one SELECT over one sales source. From the second pass on, the SELECT
        ' is joined with UNION ALL, so rows from both sources are kept even when identical.
        For Vuj = 0 To AlaxDb
            mTranDb(Vuj) = ""
            If Vuj = 1 Then
                mTranDb(Vuj) = EstDb
            End If

            If Trim(Sql) <> "" Then
                Sql = Sql & " union all "
            End If

            ' StockGroupCode is found by walking SubProduct to Product to ProductGroup through TOP
            ' 1 lookups keyed on the row's SubCode. A missing match at any step yields NULL, and
            ' TOP 1 without ORDER BY takes whichever match the server returns first.
            Sql = Sql & " select RDate,RecIssNo,Branch,(select top 1 StockGroupCode from " & CONSET.MAINDB & ".Dbo.ProductGroup where ProductGroupCode="
            Sql = Sql & "(select top 1 ProductGroupCode from " & CONSET.MAINDB & ".Dbo.Product where Procode="
            Sql = Sql & "(select top 1 Procode from " & CONSET.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode))) StockGroupCode,"
            Sql = Sql & "(select top 1 SubShName from " & CONSET.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProductName,"
            ' Qty, GrossWt and NetWt are sums over each group. SizeName is looked up with a NULL
            ' SizeCode treated as 0.
            Sql = Sql & "SubCode,sum(Pieces) Qty,sum(Weight) GrossWt,sum(NetWeight) NetWt,D.SizeCode,(Select top 1 SizeName from " & CONSET.MAINDB & ".Dbo.SizeMaster where SizeCode=isnull(D.SizeCode,0)) SizeName "
            ' Only the first SELECT carries the INTO clause. In SQL Server, an INTO on the first
            ' branch of a UNION ALL creates the table from the combined result, so rows from both
            ' sources land in SKSalSecSum<Node_ID> inside RepTranDB.
            Sql = Sql & IIf(Vuj = 0, " into  " & conset.RepTranDB & ".Dbo.SKSalSecSum" & Trim(conset.Node_ID) & " ", "") & " from " & mTranDb(Vuj) & "sales D "
            ' Keeps issue rows (RecIss 'I') whose BillType is not 'BI' and whose de flag is not
            ' 'Y'; a NULL in either column is read as blank and passes. The date bounds are sent
            ' as dd/MMM/yyyy text, and BETWEEN includes both end days.
            Sql = Sql & " where isnull(BillType,'')<>'BI' and RecIss='I' and isnull(de,'')<>'Y' and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ' The section name is the combo text after the first backtick. InStr gives 0 when
            ' there is no backtick, so Mid then starts at 1 and uses the whole text; for "12`GOLD"
            ' InStr is 3 and Mid from 4 gives "GOLD". Single quotes are doubled so the name fits
            ' inside the SQL literal. The filter walks SectionMaster to SectionDetail to
            ' ProductGroup to Product and keeps rows whose Procode is in that set.
            If Trim(CboSectionName.Text) <> "" Then
                Sql = Sql & " and D.Procode in(select Procode from " & conset.MAINDB & ".Dbo.Product where ProductGroupCode in(select ProductGroupCode from " & conset.MAINDB & ".Dbo.ProductGroup where StockGroupCode in(select StockGroupCode from " & CONSET.MAINDB & ".Dbo.SectionDetail where SectionCode=(select top 1 SectionCode from " & CONSET.MAINDB & ".Dbo.SectionMaster where SectionName='" & Replace(Trim(Mid(CboSectionName.Text, InStr(Trim(CboSectionName.Text), "`") + 1)), "'", "''") & "'))))"

            End If
            ' The branch uses the same backtick split, and the part after the backtick goes
            ' through Val. A non-numeric or zero code adds no filter, so all branches are kept.
            ' "MAIN`3" keeps only branch 3, with a NULL Branch compared as 0.
            If Trim(CboBranch.Text) <> "" Then
                If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                    Sql = Sql & " and isnull(D.Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                End If
            End If

            ' Produces one row per date, bill number, sub-product, branch and size. A bill holding
            ' several sub-products or sizes therefore yields several rows.
            Sql = Sql & " group by RDate,RecIssNo,SubCode,Branch,D.SizeCode "

        Next


        'CreateTable
        conset.SKCLEAR("SKSalSecSum" & Trim(conset.Node_ID), conset.RepTranCon)

        ' SKCLEAR receives the work-table name before this statement runs. SELECT INTO raises an
        ' error when its target table already exists, so that step has to come first. The table
        ' name carries Node_ID, so each Node_ID value works in its own table.
        conset.SKCREATE(Sql, conset.TranCon)

        ' With the branch break-up box unchecked, every row gets Branch 0. The read-back then sees
        ' a single branch value, so the report has one branch heading and at most one Branch
        ' Total.
        If ChkBranchBreakUp.Checked = False Then
            Sql = "Update SKSalSecSum" & Trim(conset.Node_ID) & " set Branch=0"
            conset.SKCREATE(Sql, conset.RepTranCon)
        End If




        ' Everything below draws into the Msf grid. Styles are added before any row is written so
        ' that heading and total rows can reference them.
        With Msf
            Dim mGrFont As New Font("Times New Roman", 12, FontStyle.Regular)
            Dim BNFont As New Font("Times New Roman", 12, FontStyle.Bold)
            Dim mHead2 As New Font("Times New Roman", 14, FontStyle.Bold)

            MyStyle5 = Nothing
            ' MyStyle5, bold and black, is the style applied to columns 0 to 5 of every total row.
            MyStyle5 = .Styles.Add("Font1")
            MyStyle5.Font = BNFont
            MyStyle5.ForeColor = Color.Black

            CellCRightStyle = Nothing
            ' The date row uses CellLeftStyle on its From block and this bold right-aligned style
            ' on its To Date block.
            CellCRightStyle = .Styles.Add("CRight1")
            CellCRightStyle.Font = BNFont
            CellCRightStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter

            CellLeftStyle = Nothing
            CellLeftStyle = .Styles.Add("CLeft1")
            CellLeftStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            CellLeftStyle.Font = BNFont
            MyStyle5.ForeColor = Color.Black

            MyStyle2 = Nothing
            ' MyStyle2 is bold in Label4's colour and is used for metal, section and stock group
            ' headings. MyStyle3 below uses the 14-point bold font and Label4's colour for branch
            ' headings.
            MyStyle2 = .Styles.Add("Font2")
            MyStyle2.Font = BNFont
            MyStyle2.ForeColor = Label4.ForeColor

            MyStyle3 = Nothing
            MyStyle3 = .Styles.Add("Font3")
            MyStyle3.Font = mHead2
            MyStyle3.ForeColor = Label4.ForeColor

            MyStyle8 = Nothing
            MyStyle8 = .Styles.Add("SmallFont")
            MyStyle8.Font = Label4.Font
            MyStyle8.ForeColor = Label4.ForeColor

            CellStyle = Nothing
            ' CellStyle takes Label29's font and Label1's colour and is applied to the title row.
            CellStyle = .Styles.Add("bigFont")
            CellStyle.Font = Label29.Font
            CellStyle.ForeColor = Label1.ForeColor

            CellRightStyle = Nothing
            CellRightStyle = .Styles.Add("CLeft")
            CellRightStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter

            ReadOnlyCellStyle = Nothing
            ReadOnlyCellStyle = .Styles.Add("CCenter")
            ReadOnlyCellStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

            EditingCellStyle = Nothing
            EditingCellStyle = .Styles.Add("CRight")
            EditingCellStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter

            ChkStyle = Nothing
            ChkStyle = .Styles.Add("Yellow")
            ChkStyle.BackColor = Color.Yellow

            MyStyle6 = Nothing
            MyStyle6 = .Styles.Add("Cyan")
            MyStyle6.BackColor = Color.Cyan

            ChkCellStyle = Nothing
            ChkCellStyle = .Styles.Add("White")
            ChkCellStyle.BackColor = Color.White

            MyStyle = Nothing
            MyStyle = .Styles.Add("Blue")
            MyStyle.BackColor = Color.MediumPurple

            MyStyle1 = Nothing
            MyStyle1 = .Styles.Add("Green")
            MyStyle1.BackColor = Color.LimeGreen

            MyStyle7 = Nothing
            MyStyle7 = .Styles.Add("Rose")
            MyStyle7.BackColor = Color.LightPink

            MyStyle6 = Nothing
            MyStyle6 = .Styles.Add("Gray")
            MyStyle6.BackColor = Color.LightGray

            MyStyle = Nothing
            MyStyle = .Styles.Add("Orange")
            MyStyle.BackColor = Color.Red


            Sql = ""
            ' For each work-table row, the read-back query looks up SectionName through
            ' SectionDetail by StockGroupCode, BranchName from Branch, and Metal through
            ' StockGroup, StockType and Metal, plus the StockGroup name. The ORDER BY puts branch,
            ' metal, section and stock group first. The control-break loop relies on this: a
            ' level's rows must be adjacent for its heading and total to appear once.
            Sql = "select RDate,RecIssNo,"
            Sql = Sql & " (select top 1 SectionName from " & CONSET.MAINDB & ".dbo.SectionMaster where Sectioncode="
            Sql = Sql & " (select top 1 SectionCode from " & CONSET.MAINDB & ".dbo.SectionDetail where StockGroupCode=D.StockGroupCode)) SectionName,(select top 1 Branch from " & CONSET.MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,Branch,(select top 1 MetalName from " & CONSET.MAINDB & ".Dbo.Metal where Metal_code="
            Sql = Sql & " (select top 1 Metal_code from " & CONSET.MAINDB & ".Dbo.StockType where StockTypeCode="
            Sql = Sql & " (select top 1 StockTypeCode from " & CONSET.MAINDB & ".Dbo.StockGroup where StockGroupCode=D.StockGroupCode)))"
            Sql = Sql & " Metal,(select top 1 StockGroup from " & CONSET.MAINDB & ".Dbo.StockGroup where StockGroupCode=D.StockGroupCode) StockGroup,"
            Sql = Sql & " SubProductName,Qty,GrossWt,NetWt,SizeName,StockGroupCode,SubCode,SizeCode from  " & conset.RepTranDB & ".Dbo.SKSalSecSum" & Trim(conset.Node_ID) & " d  Order by BranchName,Metal,SectionName,StockGroup,RDate,RecIssNo,SubProductName"

            ' Dr is the reader consumed by the loop below. It comes from SKDATA on TranCon, while
            ' the table it reads sits in RepTranDB and is reached through the three-part name.
            Dr = conset.SKDATA(Sql, conset.TranCon)

            ' Setting the row count to 1 drops every row from an earlier run and leaves one row to
            ' reuse as the title. The eight columns hold date, bill, product, qty, gross, net, the
            ' hidden code and size.
            .Rows.Count = 1
            .Cols.Count = 8

            ' .Row serves as the write cursor. Each new row is made by raising Rows.Count by one
            ' and pointing .Row at the new last index.
            .Row = .Rows.Count - 1

            ' The same title text in columns 0 to 5 lets free merging join them into one banner
            ' cell. Column 6 gets the row-kind code "0".
            .Item(.Row, 0) = "Section Wise Sales "
            .Item(.Row, 1) = "Section Wise Sales "
            .Item(.Row, 2) = "Section Wise Sales "
            .Item(.Row, 3) = "Section Wise Sales "
            .Item(.Row, 4) = "Section Wise Sales "
            .Item(.Row, 5) = "Section Wise Sales "
            .Item(.Row, 6) = "0"


            .SetCellStyle(.Row, 0, CellStyle)
            .SetCellStyle(.Row, 1, CellStyle)
            .SetCellStyle(.Row, 2, CellStyle)
            .SetCellStyle(.Row, 3, CellStyle)
            .SetCellStyle(.Row, 4, CellStyle)
            .SetCellStyle(.Row, 5, CellStyle)

            .Cols(1).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            ' Free merging joins adjacent cells with equal content, but only in rows whose
            ' AllowMerging is set. Detail and total rows never set it, so their cells stay
            ' separate.
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True

            .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            .Rows(.Row).HeightDisplay = 30

            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1

            ' "From" fills columns 0 to 2 and "To Date" fills columns 3 to 5, so merging yields
            ' two blocks on the date row.
            .Item(.Row, 0) = "From : " & Format(DtpFrDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 1) = "From : " & Format(DtpFrDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 2) = "From : " & Format(DtpFrDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 3) = "To Date : " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 4) = "To Date : " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 5) = "To Date : " & Format(DtpToDate.Value, "dd/MMM/yyyy")

            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True


            .Item(.Row, 6) = "1"
            .Rows(.Row).HeightDisplay = 30

            .SetCellStyle(.Row, 0, CellLeftStyle)
            .SetCellStyle(.Row, 3, CellCRightStyle)


            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1

            ' Column header row. The widths set here apply to the whole column, including every
            ' later detail row.
            .Item(.Row, 0) = "Date"
            .Cols(0).Width = 80

            .Item(.Row, 1) = "BillNo"
            .Cols(1).Width = 100

            .Item(.Row, 2) = "Product"
            .Cols(2).Width = 200

            .Item(.Row, 3) = "Qty"
            .Cols(3).Width = 100

            .Item(.Row, 4) = "Gross Wt"
            .Cols(4).Width = 125

            .Item(.Row, 5) = "NetWt"
            .Cols(5).Width = 125

            ' Column 6 is hidden, but every row writes a code into it: 0 title, 1 date range, 3
            ' column header, 4 group total, 5 section total, 6 metal total, 7 branch heading and
            ' branch total, 8 metal heading, 9 section heading, 10 stock group heading, 11 detail,
            ' 13 grand total.
            .Cols(6).Visible = False
            .Item(.Row, 6) = "3"

            .Item(.Row, 7) = "Size"
            .Cols(7).Width = 125
            .Cols(7).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter

            ' Makes the title, date and column header rows the grid's three fixed rows.
            .Rows.Fixed = 3

            Dim chechstyle As C1.Win.C1FlexGrid.CellStyle

            ' chechstyle keeps only the second style added. It draws black one-pixel vertical
            ' fillet borders and becomes the row style of each total row.
            chechstyle = Me.Msf.Styles.Add("test")
            chechstyle = Me.Msf.Styles.Add("b")
            chechstyle.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Vertical
            chechstyle.Border.Color = Color.Black
            chechstyle.Border.Width = 1
            chechstyle.Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.Fillet


            ChkStyle = Nothing
            ChkStyle = .Styles.Add("Yellow")
            ChkStyle.BackColor = Color.Yellow

            MyStyle1 = Nothing
            MyStyle1 = .Styles.Add("Green")
            MyStyle1.BackColor = Color.LightGreen

            MyStyle6 = Nothing
            MyStyle6 = .Styles.Add("cyan")
            MyStyle6.BackColor = Color.Cyan

            MyStyle8 = Nothing
            MyStyle8 = .Styles.Add("pink")
            MyStyle8.BackColor = Color.Pink

            ' The last-seen keys start at fixed placeholder text, so a first row whose names
            ' differ from it opens with branch, metal, section and stock group headings. LStk uses
            ' a different placeholder from the other three.
            Dim LBranch As String = "XXXXXX"
            Dim LSec As String = "XXXXXX"
            Dim LMet As String = "XXXXXX"
            Dim LStk As String = "..xxxx..df"

            ' All five levels of sums start at zero for this run.
            lqty = 0
            lgwt = 0
            lnwt = 0

            mbqty = 0
            mbgwt = 0
            mbnwt = 0

            msqty = 0
            msgwt = 0
            msnwt = 0

            mtqty = 0
            mtgwt = 0
            mtnwt = 0

            mting = 0
            mval = 0
            minms = 0


            ' Control-break loop over the sorted reader. Each row is checked from the top level
            ' down: branch, then metal, section and stock group. At a change, the totals of that
            ' level and every level below it are printed and cleared, innermost first, and then
            ' the heading is written. After the checks the detail row is written and its values
            ' are added to all five sums.
            Do While Dr.Read
                'FOR Branch
                If UCase(Trim(LBranch)) <> UCase(Trim("" & Dr!BranchName & "")) Then
                    ' On a branch change the totals are flushed in the order group, section,
                    ' metal, branch. Each is printed only when Acc is True and at least one of its
                    ' three sums is non-zero.
                    If Val(mbgwt) <> 0 Or Val(mbnwt) <> 0 Or Val(mbqty) <> 0 Then
                        If Acc = True Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            .Item(.Row, 2) = "Group Total"
                            ' Qty is shown as a plain number, while the weights use three
                            ' decimals. A zero sum shows as an empty cell.
                            .Item(.Row, 3) = IIf(Val("" & mbqty & "") <> 0, Val("" & mbqty & ""), "")
                            .Item(.Row, 4) = IIf(Val("" & mbgwt & "") <> 0, Format(Val("" & mbgwt & ""), "0.000"), "")
                            .Item(.Row, 5) = IIf(Val("" & mbnwt & "") <> 0, Format(Val("" & mbnwt & ""), "0.000"), "")

                            .SetCellStyle(.Row, 0, MyStyle5)
                            .SetCellStyle(.Row, 1, MyStyle5)
                            .SetCellStyle(.Row, 2, MyStyle5)
                            .SetCellStyle(.Row, 3, MyStyle5)
                            .SetCellStyle(.Row, 4, MyStyle5)
                            .SetCellStyle(.Row, 5, MyStyle5)
                            .Rows(.Row).Style = chechstyle
                            .Rows(.Row).HeightDisplay = 30
                            .Item(.Row, 6) = "4"
                        End If
                    End If

                    ' The clearing sits outside the Acc check, so sums never carry across a break
                    ' even when total rows are hidden.
                    mbgwt = 0 : mbnwt = 0 : mbqty = 0

                    If Val(msgwt) <> 0 Or Val(msnwt) <> 0 Or Val(msqty) <> 0 Then
                        If Acc = True Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            .Item(.Row, 2) = "Section Total"
                            .Item(.Row, 3) = IIf(Val("" & msqty & "") <> 0, Val("" & msqty & ""), "")
                            .Item(.Row, 4) = IIf(Val("" & msgwt & "") <> 0, Format(Val("" & msgwt & ""), "0.000"), "")
                            .Item(.Row, 5) = IIf(Val("" & msnwt & "") <> 0, Format(Val("" & msnwt & ""), "0.000"), "")

                            .SetCellStyle(.Row, 0, MyStyle5)
                            .SetCellStyle(.Row, 1, MyStyle5)
                            .SetCellStyle(.Row, 2, MyStyle5)
                            .SetCellStyle(.Row, 3, MyStyle5)
                            .SetCellStyle(.Row, 4, MyStyle5)
                            .SetCellStyle(.Row, 5, MyStyle5)
                            .Rows(.Row).Style = chechstyle
                            .Rows(.Row).HeightDisplay = 30
                            .Item(.Row, 6) = "5"
                        End If
                    End If

                    msgwt = 0 : msnwt = 0 : msqty = 0


                    If Val(mtgwt) <> 0 Or Val(mtnwt) <> 0 Or Val(mtqty) <> 0 Then

                        If Acc = True Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            .Item(.Row, 2) = "Metal Total"
                            .Item(.Row, 3) = IIf(Val("" & mtqty & "") <> 0, Val("" & mtqty & ""), "")
                            .Item(.Row, 4) = IIf(Val("" & mtgwt & "") <> 0, Format(Val("" & mtgwt & ""), "0.000"), "")
                            .Item(.Row, 5) = IIf(Val("" & mtnwt & "") <> 0, Format(Val("" & mtnwt & ""), "0.000"), "")

                            .SetCellStyle(.Row, 0, MyStyle5)
                            .SetCellStyle(.Row, 1, MyStyle5)
                            .SetCellStyle(.Row, 2, MyStyle5)
                            .SetCellStyle(.Row, 3, MyStyle5)
                            .SetCellStyle(.Row, 4, MyStyle5)
                            .SetCellStyle(.Row, 5, MyStyle5)
                            .Rows(.Row).Style = chechstyle
                            .Rows(.Row).HeightDisplay = 30
                            .Item(.Row, 6) = "6"
                        End If
                    End If

                    mtqty = 0 : mtgwt = 0 : mtnwt = 0


                    If Val(mval) <> 0 Or Val(minms) <> 0 Or Val(mting) <> 0 Then
                        If Acc = True Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            .Item(.Row, 2) = "Branch Total"
                            ' Branch Total prints mting as quantity, mval as gross weight and
                            ' minms as net weight.
                            .Item(.Row, 3) = IIf(Val("" & mting & "") <> 0, Val("" & mting & ""), "")
                            .Item(.Row, 4) = IIf(Val("" & mval & "") <> 0, Format(Val("" & mval & ""), "0.000"), "")
                            .Item(.Row, 5) = IIf(Val("" & minms & "") <> 0, Format(Val("" & minms & ""), "0.000"), "")

                            .SetCellStyle(.Row, 0, MyStyle5)
                            .SetCellStyle(.Row, 1, MyStyle5)
                            .SetCellStyle(.Row, 2, MyStyle5)
                            .SetCellStyle(.Row, 3, MyStyle5)
                            .SetCellStyle(.Row, 4, MyStyle5)
                            .SetCellStyle(.Row, 5, MyStyle5)
                            .Rows(.Row).Style = chechstyle
                            .Rows(.Row).HeightDisplay = 30
                            .Item(.Row, 6) = "7"
                        End If
                    End If

                    mting = 0 : mval = 0 : minms = 0

                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    ' The branch name is upper-cased, trimmed and repeated across columns 0 to 5,
                    ' so it merges into one centred heading row.
                    .Item(.Row, 0) = UCase(Trim("" & Dr!BranchName & ""))
                    .Item(.Row, 1) = UCase(Trim("" & Dr!BranchName & ""))
                    .Item(.Row, 2) = UCase(Trim("" & Dr!BranchName & ""))
                    .Item(.Row, 3) = UCase(Trim("" & Dr!BranchName & ""))
                    .Item(.Row, 4) = UCase(Trim("" & Dr!BranchName & ""))
                    .Item(.Row, 5) = UCase(Trim("" & Dr!BranchName & ""))

                    .SetCellStyle(.Row, 0, MyStyle3)
                    .SetCellStyle(.Row, 1, MyStyle3)
                    .SetCellStyle(.Row, 2, MyStyle3)
                    .SetCellStyle(.Row, 3, MyStyle3)
                    .SetCellStyle(.Row, 4, MyStyle3)
                    .SetCellStyle(.Row, 5, MyStyle3)

                    LBranch = UCase(Trim("" & Dr!BranchName & ""))
                    ' A new branch resets the metal, section and stock group keys to their
                    ' placeholders. The first row of each branch therefore writes all lower
                    ' headings again, even when the names match the previous branch.
                    LMet = "XXXXXX" : LSec = "XXXXXX" : LStk = "..xxxx..df"
                    .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    .Rows(.Row).HeightDisplay = 30

                    .Item(.Row, 6) = "7"
                End If

                'FOR Metal
                If UCase(Trim(LMet)) <> UCase(Trim("" & Dr!Metal & "")) Then

                    If Val(mbgwt) <> 0 Or Val(mbnwt) <> 0 Or Val(mbqty) <> 0 Then
                        If Acc = True Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            .Item(.Row, 2) = "Group Total"
                            .Item(.Row, 3) = IIf(Val("" & mbqty & "") <> 0, Val("" & mbqty & ""), "")
                            .Item(.Row, 4) = IIf(Val("" & mbgwt & "") <> 0, Format(Val("" & mbgwt & ""), "0.000"), "")
                            .Item(.Row, 5) = IIf(Val("" & mbnwt & "") <> 0, Format(Val("" & mbnwt & ""), "0.000"), "")

                            .SetCellStyle(.Row, 0, MyStyle5)
                            .SetCellStyle(.Row, 1, MyStyle5)
                            .SetCellStyle(.Row, 2, MyStyle5)
                            .SetCellStyle(.Row, 3, MyStyle5)
                            .SetCellStyle(.Row, 4, MyStyle5)
                            .SetCellStyle(.Row, 5, MyStyle5)
                            .Rows(.Row).Style = chechstyle
                            .Rows(.Row).HeightDisplay = 30
                            .Item(.Row, 6) = "4"
                        End If
                    End If

                    mbgwt = 0 : mbnwt = 0 : mbqty = 0

                    If Val(msgwt) <> 0 Or Val(msnwt) <> 0 Or Val(msqty) <> 0 Then
                        If Acc = True Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            .Item(.Row, 2) = "Section Total"
                            .Item(.Row, 3) = IIf(Val("" & msqty & "") <> 0, Val("" & msqty & ""), "")
                            .Item(.Row, 4) = IIf(Val("" & msgwt & "") <> 0, Format(Val("" & msgwt & ""), "0.000"), "")
                            .Item(.Row, 5) = IIf(Val("" & msnwt & "") <> 0, Format(Val("" & msnwt & ""), "0.000"), "")

                            .SetCellStyle(.Row, 0, MyStyle5)
                            .SetCellStyle(.Row, 1, MyStyle5)
                            .SetCellStyle(.Row, 2, MyStyle5)
                            .SetCellStyle(.Row, 3, MyStyle5)
                            .SetCellStyle(.Row, 4, MyStyle5)
                            .SetCellStyle(.Row, 5, MyStyle5)
                            .Rows(.Row).Style = chechstyle
                            .Rows(.Row).HeightDisplay = 30
                            .Item(.Row, 6) = "5"
                        End If
                    End If

                    msgwt = 0 : msnwt = 0 : msqty = 0

                    If Val(mtgwt) <> 0 Or Val(mtnwt) <> 0 Or Val(mtqty) <> 0 Then
                        If Acc = True Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            .Item(.Row, 2) = "Metal Total"
                            .Item(.Row, 3) = IIf(Val("" & mtqty & "") <> 0, Val("" & mtqty & ""), "")
                            .Item(.Row, 4) = IIf(Val("" & mtgwt & "") <> 0, Format(Val("" & mtgwt & ""), "0.000"), "")
                            .Item(.Row, 5) = IIf(Val("" & mtnwt & "") <> 0, Format(Val("" & mtnwt & ""), "0.000"), "")

                            .SetCellStyle(.Row, 0, MyStyle5)
                            .SetCellStyle(.Row, 1, MyStyle5)
                            .SetCellStyle(.Row, 2, MyStyle5)
                            .SetCellStyle(.Row, 3, MyStyle5)
                            .SetCellStyle(.Row, 4, MyStyle5)
                            .SetCellStyle(.Row, 5, MyStyle5)
                            .Rows(.Row).Style = chechstyle
                            .Rows(.Row).HeightDisplay = 30
                            .Item(.Row, 6) = "6"
                        End If
                    End If


                    mtnwt = 0 : mtgwt = 0 : mtqty = 0

                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = UCase(Trim("" & Dr!Metal & ""))
                    .Item(.Row, 1) = UCase(Trim("" & Dr!Metal & ""))
                    .Item(.Row, 2) = UCase(Trim("" & Dr!Metal & ""))
                    .Item(.Row, 3) = UCase(Trim("" & Dr!Metal & ""))
                    .Item(.Row, 4) = UCase(Trim("" & Dr!Metal & ""))
                    .Item(.Row, 5) = UCase(Trim("" & Dr!Metal & ""))

                    .SetCellStyle(.Row, 0, MyStyle2)
                    .SetCellStyle(.Row, 1, MyStyle2)
                    .SetCellStyle(.Row, 2, MyStyle2)
                    .SetCellStyle(.Row, 3, MyStyle2)
                    .SetCellStyle(.Row, 4, MyStyle2)
                    .SetCellStyle(.Row, 5, MyStyle2)

                    ' LMet holds the upper-cased trimmed name, and each comparison upper-cases and
                    ' trims both sides. Names differing only in case or outer spaces therefore
                    ' count as the same metal.
                    LMet = UCase(Trim("" & Dr!Metal & ""))
                    .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    .Rows(.Row).HeightDisplay = 30

                    .Item(.Row, 6) = "8"
                End If

                'FOR Sec

                If UCase(Trim(LSec)) <> UCase(Trim("" & Dr!SectionName & "")) Then

                    If Val(mbgwt) <> 0 Or Val(mbnwt) <> 0 Or Val(mbqty) <> 0 Then
                        If Acc = True Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            .Item(.Row, 2) = "Group Total"
                            .Item(.Row, 3) = IIf(Val("" & mbqty & "") <> 0, Val("" & mbqty & ""), "")
                            .Item(.Row, 4) = IIf(Val("" & mbgwt & "") <> 0, Format(Val("" & mbgwt & ""), "0.000"), "")
                            .Item(.Row, 5) = IIf(Val("" & mbnwt & "") <> 0, Format(Val("" & mbnwt & ""), "0.000"), "")

                            .SetCellStyle(.Row, 0, MyStyle5)
                            .SetCellStyle(.Row, 1, MyStyle5)
                            .SetCellStyle(.Row, 2, MyStyle5)
                            .SetCellStyle(.Row, 3, MyStyle5)
                            .SetCellStyle(.Row, 4, MyStyle5)
                            .SetCellStyle(.Row, 5, MyStyle5)
                            .Rows(.Row).Style = chechstyle
                            .Rows(.Row).HeightDisplay = 30
                            .Item(.Row, 6) = "4"
                        End If
                    End If

                    mbgwt = 0 : mbnwt = 0 : mbqty = 0


                    If Val(msgwt) <> 0 Or Val(msnwt) <> 0 Or Val(msqty) <> 0 Then

                        If Acc = True Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            .Item(.Row, 2) = "Section Total"
                            .Item(.Row, 3) = IIf(Val("" & msqty & "") <> 0, Val("" & msqty & ""), "")
                            .Item(.Row, 4) = IIf(Val("" & msgwt & "") <> 0, Format(Val("" & msgwt & ""), "0.000"), "")
                            .Item(.Row, 5) = IIf(Val("" & msnwt & "") <> 0, Format(Val("" & msnwt & ""), "0.000"), "")

                            .SetCellStyle(.Row, 0, MyStyle5)
                            .SetCellStyle(.Row, 1, MyStyle5)
                            .SetCellStyle(.Row, 2, MyStyle5)
                            .SetCellStyle(.Row, 3, MyStyle5)
                            .SetCellStyle(.Row, 4, MyStyle5)
                            .SetCellStyle(.Row, 5, MyStyle5)
                            .Rows(.Row).Style = chechstyle
                            .Rows(.Row).HeightDisplay = 30
                            .Item(.Row, 6) = "5"
                        End If

                    End If

                    msgwt = 0 : msnwt = 0 : msqty = 0

                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = UCase(Trim("" & Dr!SectionName & ""))
                    .Item(.Row, 1) = UCase(Trim("" & Dr!SectionName & ""))
                    .Item(.Row, 2) = UCase(Trim("" & Dr!SectionName & ""))
                    .Item(.Row, 3) = UCase(Trim("" & Dr!SectionName & ""))
                    .Item(.Row, 4) = UCase(Trim("" & Dr!SectionName & ""))
                    .Item(.Row, 5) = UCase(Trim("" & Dr!SectionName & ""))

                    .SetCellStyle(.Row, 0, MyStyle2)
                    .SetCellStyle(.Row, 1, MyStyle2)
                    .SetCellStyle(.Row, 2, MyStyle2)
                    .SetCellStyle(.Row, 3, MyStyle2)
                    .SetCellStyle(.Row, 4, MyStyle2)
                    .SetCellStyle(.Row, 5, MyStyle2)

                    LSec = UCase(Trim("" & Dr!SectionName & ""))
                    .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    .Rows(.Row).HeightDisplay = 30

                    .Item(.Row, 6) = "9"
                End If

                'FOR STOCK GROUP
                If UCase(Trim(LStk)) <> UCase(Trim("" & Dr!StockGroup & "")) Then

                    If Val(mbgwt) <> 0 Or Val(mbnwt) <> 0 Or Val(mbqty) <> 0 Then
                        If Acc = True Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            .Item(.Row, 2) = "Group Total"
                            .Item(.Row, 3) = IIf(Val("" & mbqty & "") <> 0, Val("" & mbqty & ""), "")
                            .Item(.Row, 4) = IIf(Val("" & mbgwt & "") <> 0, Format(Val("" & mbgwt & ""), "0.000"), "")
                            .Item(.Row, 5) = IIf(Val("" & mbnwt & "") <> 0, Format(Val("" & mbnwt & ""), "0.000"), "")

                            .SetCellStyle(.Row, 0, MyStyle5)
                            .SetCellStyle(.Row, 1, MyStyle5)
                            .SetCellStyle(.Row, 2, MyStyle5)
                            .SetCellStyle(.Row, 3, MyStyle5)
                            .SetCellStyle(.Row, 4, MyStyle5)
                            .SetCellStyle(.Row, 5, MyStyle5)
                            .Rows(.Row).Style = chechstyle
                            .Rows(.Row).HeightDisplay = 30
                            .Item(.Row, 6) = "4"
                        End If
                    End If
                    mbgwt = 0 : mbnwt = 0 : mbqty = 0

                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = UCase(Trim("" & Dr!StockGroup & ""))
                    .Item(.Row, 1) = UCase(Trim("" & Dr!StockGroup & ""))
                    .Item(.Row, 2) = UCase(Trim("" & Dr!StockGroup & ""))
                    .Item(.Row, 3) = UCase(Trim("" & Dr!StockGroup & ""))
                    .Item(.Row, 4) = UCase(Trim("" & Dr!StockGroup & ""))
                    .Item(.Row, 5) = UCase(Trim("" & Dr!StockGroup & ""))

                    .SetCellStyle(.Row, 0, MyStyle2)
                    .SetCellStyle(.Row, 1, MyStyle2)
                    .SetCellStyle(.Row, 2, MyStyle2)
                    .SetCellStyle(.Row, 3, MyStyle2)
                    .SetCellStyle(.Row, 4, MyStyle2)
                    .SetCellStyle(.Row, 5, MyStyle2)

                    LStk = UCase(Trim("" & Dr!StockGroup & ""))
                    .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                    .Rows(.Row).HeightDisplay = 30

                    .Item(.Row, 6) = "10"

                End If


                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1

                ' The detail row prints dates as dd/MMM/yyyy and leaves zero quantity or weight
                ' cells blank. Column 6 gets its code "11" after the sums are updated.
                .Item(.Row, 0) = Format(Dr!RDate, "dd/MMM/yyyy")
                .Item(.Row, 1) = Trim("" & Dr!RecIssNo & "")
                .Item(.Row, 2) = Trim("" & Dr!SubProductName & "")
                .Item(.Row, 3) = IIf(Val("" & Dr!Qty & "") <> 0, Val("" & Dr!Qty & ""), "")
                .Item(.Row, 4) = IIf(Val("" & Dr!GrossWt & "") <> 0, Format(Val("" & Dr!GrossWt & ""), "0.000"), "")
                .Item(.Row, 5) = IIf(Val("" & Dr!NetWt & "") <> 0, Format(Val("" & Dr!NetWt & ""), "0.000"), "")
                .Item(.Row, 7) = Trim("" & Dr!SizeName & "")

                ' Sums are read back from the cells just written rather than from the reader, so
                ' they add the rounded three-decimal text. A GrossWt of 2.3456 shows as "2.346"
                ' and adds 2.346, and a blank cell adds 0 through Val.
                lqty = Val(lqty) + Val(.Item(.Row, 3) & "")
                lgwt = Val(lgwt) + Val(.Item(.Row, 4) & "")
                lnwt = Val(lnwt) + Val(.Item(.Row, 5) & "")

                ' Every detail row feeds all five levels at once. What separates the levels is
                ' only the point at which each set of sums is cleared.
                mbqty = Val(mbqty) + Val(.Item(.Row, 3) & "")
                mbgwt = Val(mbgwt) + Val(.Item(.Row, 4) & "")
                mbnwt = Val(mbnwt) + Val(.Item(.Row, 5) & "")

                msqty = Val(msqty) + Val(.Item(.Row, 3) & "")
                msgwt = Val(msgwt) + Val(.Item(.Row, 4) & "")
                msnwt = Val(msnwt) + Val(.Item(.Row, 5) & "")

                mtqty = Val(mtqty) + Val(.Item(.Row, 3) & "")
                mtgwt = Val(mtgwt) + Val(.Item(.Row, 4) & "")
                mtnwt = Val(mtnwt) + Val(.Item(.Row, 5) & "")


                mting = Val(mting) + Val(.Item(.Row, 3) & "")
                mval = Val(mval) + Val(.Item(.Row, 4) & "")
                minms = Val(minms) + Val(.Item(.Row, 5) & "")

                .Item(.Row, 6) = "11"

            Loop

            ' After the last row no break fires, so the open group, section, metal and branch
            ' totals are flushed here in the same innermost-first order.
            If Val(mbgwt) <> 0 Or Val(mbnwt) <> 0 Or Val(mbqty) <> 0 Then
                If Acc = True Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 2) = "Group Total"
                    .Item(.Row, 3) = IIf(Val("" & mbqty & "") <> 0, Val("" & mbqty & ""), "")
                    .Item(.Row, 4) = IIf(Val("" & mbgwt & "") <> 0, Format(Val("" & mbgwt & ""), "0.000"), "")
                    .Item(.Row, 5) = IIf(Val("" & mbnwt & "") <> 0, Format(Val("" & mbnwt & ""), "0.000"), "")

                    .SetCellStyle(.Row, 0, MyStyle5)
                    .SetCellStyle(.Row, 1, MyStyle5)
                    .SetCellStyle(.Row, 2, MyStyle5)
                    .SetCellStyle(.Row, 3, MyStyle5)
                    .SetCellStyle(.Row, 4, MyStyle5)
                    .SetCellStyle(.Row, 5, MyStyle5)
                    .Item(.Row, 6) = "4"
                    .Rows(.Row).Style = chechstyle
                    .Rows(.Row).HeightDisplay = 30
                End If
            End If
            mbgwt = 0 : mbnwt = 0 : mbqty = 0


            If Val(msgwt) <> 0 Or Val(msnwt) <> 0 Or Val(msqty) <> 0 Then
                If Acc = True Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 2) = "Section Total"
                    .Item(.Row, 3) = IIf(Val("" & msqty & "") <> 0, Val("" & msqty & ""), "")
                    .Item(.Row, 4) = IIf(Val("" & msgwt & "") <> 0, Format(Val("" & msgwt & ""), "0.000"), "")
                    .Item(.Row, 5) = IIf(Val("" & msnwt & "") <> 0, Format(Val("" & msnwt & ""), "0.000"), "")
                    .SetCellStyle(.Row, 0, MyStyle5)
                    .SetCellStyle(.Row, 1, MyStyle5)
                    .SetCellStyle(.Row, 2, MyStyle5)
                    .SetCellStyle(.Row, 3, MyStyle5)
                    .SetCellStyle(.Row, 4, MyStyle5)
                    .SetCellStyle(.Row, 5, MyStyle5)
                    .Item(.Row, 6) = "5"
                    .Rows(.Row).Style = chechstyle
                    .Rows(.Row).HeightDisplay = 30
                End If
            End If
            msgwt = 0 : msnwt = 0 : msqty = 0

            If Val(mtgwt) <> 0 Or Val(mtnwt) <> 0 Or Val(mtqty) <> 0 Then
                If Acc = True Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 2) = "Metal Total"
                    .Item(.Row, 3) = IIf(Val("" & mtqty & "") <> 0, Val("" & mtqty & ""), "")
                    .Item(.Row, 4) = IIf(Val("" & mtgwt & "") <> 0, Format(Val("" & mtgwt & ""), "0.000"), "")
                    .Item(.Row, 5) = IIf(Val("" & mtnwt & "") <> 0, Format(Val("" & mtnwt & ""), "0.000"), "")
                    .SetCellStyle(.Row, 0, MyStyle5)
                    .SetCellStyle(.Row, 1, MyStyle5)
                    .SetCellStyle(.Row, 2, MyStyle5)
                    .SetCellStyle(.Row, 3, MyStyle5)
                    .SetCellStyle(.Row, 4, MyStyle5)
                    .SetCellStyle(.Row, 5, MyStyle5)
                    .Item(.Row, 6) = "6"
                    .Rows(.Row).Style = chechstyle
                    .Rows(.Row).HeightDisplay = 30
                End If
            End If
            mtqty = 0 : mtgwt = 0 : mtnwt = 0

            If Val(mval) <> 0 Or Val(minms) <> 0 Or Val(mting) <> 0 Then
                If Acc = True Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 2) = "Branch Total"
                    .Item(.Row, 3) = IIf(Val("" & mting & "") <> 0, Val("" & mting & ""), "")
                    .Item(.Row, 4) = IIf(Val("" & mval & "") <> 0, Format(Val("" & mval & ""), "0.000"), "")
                    .Item(.Row, 5) = IIf(Val("" & minms & "") <> 0, Format(Val("" & minms & ""), "0.000"), "")
                    .SetCellStyle(.Row, 0, MyStyle5)
                    .SetCellStyle(.Row, 1, MyStyle5)
                    .SetCellStyle(.Row, 2, MyStyle5)
                    .SetCellStyle(.Row, 3, MyStyle5)
                    .SetCellStyle(.Row, 4, MyStyle5)
                    .SetCellStyle(.Row, 5, MyStyle5)
                    .Item(.Row, 6) = "7"
                    .Rows(.Row).Style = chechstyle
                    .Rows(.Row).HeightDisplay = 30
                End If
            End If
            mting = 0 : mval = 0 : minms = 0

            ' The Grand Total row appears only when Acc is True and some grand sum is non-zero. An
            ' empty reader leaves just the three header rows.
            If Val(lgwt) <> 0 Or Val(lnwt) <> 0 Or Val(lqty) <> 0 Then
                If Acc = True Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 2) = "Grand Total"
                    .Item(.Row, 3) = IIf(Val("" & lqty & "") <> 0, Val("" & lqty & ""), "")
                    .Item(.Row, 4) = IIf(Val("" & lgwt & "") <> 0, Format(Val("" & lgwt & ""), "0.000"), "")
                    .Item(.Row, 5) = IIf(Val("" & lnwt & "") <> 0, Format(Val("" & lnwt & ""), "0.000"), "")
                    .SetCellStyle(.Row, 0, MyStyle5)
                    .SetCellStyle(.Row, 1, MyStyle5)
                    .SetCellStyle(.Row, 2, MyStyle5)
                    .SetCellStyle(.Row, 3, MyStyle5)
                    .SetCellStyle(.Row, 4, MyStyle5)
                    .SetCellStyle(.Row, 5, MyStyle5)
                    .Item(.Row, 6) = "13"
                    .Rows(.Row).Style = chechstyle
                    .Rows(.Row).HeightDisplay = 30
                End If
            End If
            ' Repaints the grid and gives it focus once all rows are written.
            .Refresh()
            .Focus()

        End With
    End Sub

End Class
