' Builds a sales summary report into the Msf grid from the sales and salesStone tables when the
' view button is clicked. The handler first checks the branch selection, the login and the access
' rights. It then assembles one UNION ALL statement, run once more through an estimate prefix when
' one is configured, whose first SELECT carries INTO and creates a per-node table. It then reads
' that table twice: once for sales, and again for returns when ChkSR is checked. Each read is
' grouped and ordered by branch and metal. Rows are written with branch and metal headers and
' Metal, Branch and Grand Total footers, driven by three sets of running sums. The table must be
' cleared and rebuilt before either read, and the footer logic depends on the read queries'
' ordering.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmSalesReports
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Every early Exit Sub before the grid section leaves Msf showing the previous run's report.
    ''' Rows are only discarded after the new table has been created successfully.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' With no branch checked the IN list would be empty, so the report stops here.
        If CboBranch.CheckedItems.Count = 0 Then
            MsgBox("Invalid Branch Selection", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "K.Ramesh")
            Exit Sub
        End If
        ' esData stays empty unless both parameters below are set, and the pass count later
        ' depends only on whether it is blank.
        Dim esData As String = ""
        ' TempStr holds the text of the read query for each section; it is rebuilt for the return
        ' section.
        Dim TempStr As String
        Dim i As Integer
        ' The Tot* sums cover a whole section (sales or returns). They are zeroed before each
        ' section's read loop and written out as the Grand Total.
        Dim Totqty As Double
        Dim Totgwt As Double
        Dim Totnwt As Double
        Dim Totdiapcs As Double
        Dim Totstnpcs As Double
        Dim Totamt As Double
        ' The LastTot* sums cover the branch currently open in the loop. They are written as a
        ' Branch Total and zeroed at each branch change and after the loop.
        Dim LastTotqty As Double
        Dim LastTotgwt As Double
        Dim LastTotnwt As Double
        Dim LastTotdiapcs As Double
        Dim LastTotstnpcs As Double
        Dim LastTotamt As Double
        ' The Last* sums cover the metal group currently open. They are zeroed at every branch or
        ' metal change so that each Metal Total counts only its own rows.
        Dim Lastqty As Double
        Dim Lastgwt As Double
        Dim Lastnwt As Double
        Dim Lastdiapcs As Double
        Dim Laststnpcs As Double
        Dim Lastamt As Double
        ' The estimate prefix is built only when both ESTIMATESERVER and ESTIMATECODE are
        ' non-blank. Otherwise esData stays empty and only one pass runs.
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            ' ESTIMATECODE is read only after ESTIMATESERVER has proved non-blank, so a blank
            ' server setting skips the code lookup entirely.
            esData = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(esData) <> "" Then
                ' The server and code are joined with a dot. For example, server text SRV and code
                ' text EST give SRV.EST, and a TRANDB ending in WXYZ then makes the full prefix
                ' SRV.ESTWXYZ.Dbo.
                esData = SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "." & esData
                ' The prefix is server.code, then the last four characters of the trimmed TRANDB,
                ' then ".Dbo.", giving four-part table names. Example: a 10-character TRANDB gives
                ' Mid from position 7, that is characters 7 to 10. A TRANDB shorter than four
                ' characters makes the start below 1, which Mid rejects.
                esData = esData & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            End If
        End If
        ' A user code that Val reads as 0 means no valid login, so nothing is queried.
        If Val(frmSKSUNMAIN.lblusercode.Text) = 0 Then
            ' This message uses the default style and title, unlike the branch and create errors,
            ' which use a critical icon.
            MsgBox("Invalid Login Kindly Re_Login")
            Exit Sub
        End If
        Dim IsRes As Boolean
        Dim TotalFoter As Boolean

        ' Dates are compared as formatted days, so the time part of the pickers does not matter. A
        ' range covering more than one day needs the MnuSalesSummary right.
        If Format(DtpFrDate.Value, "dd/MMM/yyyy") <> Format(DtpToDate.Value, "dd/MMM/yyyy") Then
            ' The trimmed user code is passed as a number to SKAccess. Only a False result stops a
            ' range covering more than one day; a single-day range never reaches this check.
            IsRes = SKAccess("MnuSalesSummary", Val(Trim(frmSKSUNMAIN.lblusercode.Text)))
            If IsRes = False Then
                MsgBox("You are not Authorised for Multy Date Report")
                Exit Sub
            End If
        End If
        ' TotalFoter starts False, so without the SALESREPTOTAL right no Metal, Branch or Grand
        ' Total row is ever added, although the sums are still kept.
        TotalFoter = False
        ' SALESREPTOTAL decides whether Metal, Branch and Grand Total rows are drawn; detail rows
        ' show either way.
        IsRes = SKAccess("SALESREPTOTAL", Val(Trim(frmSKSUNMAIN.lblusercode.Text)))
        ' Only an explicit True from SKAccess turns footers on.
        If IsRes = True Then
            TotalFoter = True
        End If
        ' Str first gathers the comma-separated branch codes and is then replaced by the finished
        ' SQL filter appended to every SELECT below.
        Dim Str As String = ""
        Dim selectstate As String = ""
        '*************************************************************************
        With CboBranch
            ' Every item is visited, but only checked ones contribute a code, in list order.
            For i = 0 To .Items.Count - 1
                If .Items(i).Checked = True Then
                    ' The branch code follows a backtick in the item text, and Val reads the
                    ' leading number after it. Example: "Main`12" gives InStr 5, Mid from 6, code
                    ' 12. Without a backtick InStr returns 0, so Val parses the whole text from
                    ' its start.
                    Str = Str & Val(Trim(Mid(.Items(i).Text, InStr(Trim(.Items(i).Text), "`") + 1))) & ","
                End If
            Next
        End With
        ' Every checked item adds "code,", so a non-empty list always ends in a comma. The comma
        ' is dropped and the list becomes an IN filter, with a NULL branch compared as 0. The
        ' check at the top guarantees at least one item.
        If Trim(Str) = "" Then
        ElseIf Trim(Str) = "0" Then
        ElseIf Mid(Trim(Str), Len(Trim(Str)), 1) = "," Then
            ' The trailing comma is cut off by taking all but the last character. For example,
            ' "12,7," becomes "12,7" and yields in(12,7).
            Str = Mid(RTrim(Str), 1, Len(RTrim(Str)) - 1)
            selectstate = " and isnull(branch,0) in(" & Str & ") "
            ' The filter uses the D alias that every FROM clause below gives to sales or
            ' salesStone. Str keeps its leading " and " so it can follow any other condition.
            Str = " and isnull(D.branch,0) in(" & Str & ") "
        Else
        End If
        '*************************************************************************
        Dim SrNoDb As Integer
        ' SrNoDb is the upper bound of the pass loop: 0 means one pass over local tables, 1 adds a
        ' pass through the estimate prefix.
        SrNoDb = 0


        Dim dbstr() As String
        ' Only indexes 0 and 1 are ever filled by the pass loop.
        ReDim dbstr(100)


        ' This reset repeats the one above, so the value depends only on the esData test that
        ' follows.
        SrNoDb = 0
        ' A blank or whitespace-only prefix keeps the report to the single local pass.
        If Trim(esData) <> "" Then
            SrNoDb = 1
        End If
        ' unionstr grows across both passes and all blocks into one statement, which is handed to
        ' SKCREATE in a single call.
        Dim unionstr As String = ""
        Dim Sumstr As String = ""
        ' Pass 0 reads the tables with an empty prefix, so they resolve in the connection's
        ' database. A second pass runs only when an estimate prefix was built; it reads the same
        ' tables through that prefix and is joined with UNION ALL.
        For DbNo As Integer = 0 To SrNoDb
            ' Pass 0 leaves the prefix empty, so "sales D" is resolved by the connection that runs
            ' the statement.
            dbstr(DbNo) = ""
            If DbNo = 1 Then
                ' On pass 1 the table references become the prefix followed by sales or
                ' salesStone, for example SRV.ESTWXYZ.Dbo.sales.
                dbstr(DbNo) = esData
            End If
            ' On pass 0 unionstr is still empty, so no joining keyword is added. On pass 1 this
            ' places union all between the last block of pass 0 and the first block of pass 1.
            If Trim(unionstr) <> "" Then
                unionstr = unionstr & " union all "
            End If
            ' Sumstr is cleared so that it holds only the column list of the block being built.
            Sumstr = ""
            ' Metal lines from sales have the diamond and stone parts taken out of Amount, Tax and
            ' Total, because those parts come in as their own rows from salesStone. A NULL part
            ' counts as zero.
            Sumstr = Sumstr & " select " _
                & "isnull(BillType,'') BillType,'' DiaStn,RecIss,RDate,RecIssNo,RefNo,BillNo,YearControl," _
                & "(Select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProName," _
                & "TagID,DealerTagId HUID,Pieces,Weight,LessWeight,NetWeight,Rate,isnull(Amount,0)-(isnull(DiamondAmt,0)+isnull(StoneAmt,0)) Amount,isnull(Tax,0)-(isnull(DiamondTax,0)+isnull(StoneTax,0)) Tax,isnull(Total,0)-(isnull(DiamondAmt,0)+isnull(StoneAmt,0)+isnull(DiamondTax,0)+isnull(StoneTax,0)) Total,0 DiaPcs,0 DiaWtCt,"
            ' The stock type is resolved SubProduct to Product to ProductGroup to StockGroup,
            ' taking TOP 1 at each step. A missing link gives NULL, and the metal label built from
            ' it in the report query is then NULL as well.
            Sumstr = Sumstr & "0 StnPcs,0 StnWt,Metal,(select top 1 StockTypeCode from " & MAINDB & ".Dbo.StockGroup where StockGroupCode=(select top 1 StockGroupCode from " & MAINDB & ".Dbo.ProductGroup where ProductGroupCode="
            ' This is the middle link of the chain: the product group code of the sub-product's
            ' product.
            Sumstr = Sumstr & "(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode="
            ' The innermost lookup uses the sub-product's own Procode, not the line's Procode
            ' column, and the four closing brackets end the chain that yields StockTypeCode.
            Sumstr = Sumstr & "(select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)))) StockTypeCode,"
            ' A branch code with no Branch row gives a NULL BranchName. The read loop turns that
            ' into an empty text, which then forms its own branch group.
            Sumstr = Sumstr & "(Select Top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,"
            ' Every customer field is looked up by TCusCode, so a line whose code matches no
            ' Customer row gets NULL for all of them.
            Sumstr = Sumstr & "(Select Top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) CusName,"
            ' Each address part is cast to varchar(100), and a NULL part becomes empty, so gaps
            ' remain as spaces. For example, only Add1 set to X gives " X   ", which the grid
            ' later trims to "X".
            Sumstr = Sumstr & "(Select Top 1 cast(isnull(DoorNo,'') as varchar(100)) + ' ' + cast(isnull(Add1,'') as varchar(100))  + ' ' + cast(isnull(Add2,'') as varchar(100)) + ' ' + cast(isnull(Add3,'') as varchar(100)) + ' ' + cast(isnull(Area,'') as varchar(100)) from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) Address,"
            ' ISNULL makes a blank field empty text, but only when the customer row exists; a
            ' missing customer still yields NULL here.
            Sumstr = Sumstr & "(Select Top 1 ISNULL(City,'') from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) City,"
            Sumstr = Sumstr & "(Select Top 1 ISNULL(PinCode,'') from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) PinCode,"
            Sumstr = Sumstr & "(Select Top 1 ISNULL(State,'') from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) State,"
            Sumstr = Sumstr & "(Select Top 1 ISNULL(Cell,'') from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) Cell,"
            Sumstr = Sumstr & "(Select Top 1 ISNULL(PanNo,'') from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) PanNo,"
            ' The GSTNos field is exposed as GstNo, the name the read query and the grid code
            ' expect.
            Sumstr = Sumstr & "(Select Top 1 ISNULL(GSTNos,'') from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) GstNo,"
            ' The column list ends without a trailing comma so that the INTO or FROM clause can
            ' follow directly. The same four raw columns close every block, keeping the union
            ' aligned.
            Sumstr = Sumstr & "TCusCode,Branch,SubCode,Procode"
            ' Only the first SELECT of the first pass carries INTO, so SQL Server builds the
            ' report table from that query's column list and types. Every later branch of the
            ' UNION ALL must keep the same column count and order. The table name ends with
            ' Node_ID, so each workstation writes its own table.
            unionstr = unionstr & Sumstr & " " & IIf(DbNo = 0, " into  " & RepTranDB & ".Dbo.SKHUIDRep" & Trim(Node_ID) & " ", "") & " from " & dbstr(DbNo) & "sales D "
            ' Only issue lines (RecIss='I') are read, skipping BillType BI and rows marked de='Y'.
            ' Between includes both end dates.
            unionstr = unionstr & " where isnull(BillType,'')<>'BI' and RecIss='I' and isnull(de,'')<>'Y' and RDate Between " & "'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ' HUID rows have a DealerTagID that is neither blank nor equal to TagID, and the WO
            ' HUID filter is the exact complement. With neither option checked, no HUID condition
            ' is added.
            If RadioHUID.Checked = True Then
                ' Both conditions compare against empty text after ISNULL, so a NULL DealerTagID
                ' counts as blank and is excluded from the HUID view.
                unionstr = unionstr & " and isnull(D.DealerTagID,'')<>'' and isnull(D.DealerTagID,'')<>isnull(D.TagID,'')"
            ElseIf RadioWOHUID.Checked = True Then
                ' The brackets keep the OR inside one condition, so it cannot weaken the AND
                ' conditions before it.
                unionstr = unionstr & " and (isnull(D.DealerTagID,'')='' or isnull(D.DealerTagID,'')=isnull(D.TagID,''))"
            End If
            ' Str is either empty or starts with " and ", so it can follow the date condition
            ' directly.
            unionstr = unionstr & Str

            ' After the sales block unionstr is never empty, so this always appends union all
            ' before the stone block.
            If Trim(unionstr) <> "" Then
                ' This joins the sales block to the salesStone block of the same pass.
                unionstr = unionstr & " union all "
            End If

            ' The stone block's column list must match the sales block's column count and order
            ' exactly, because the table's columns come from the first SELECT.
            Sumstr = ""
            ' On stone rows, diamond ('D') lines take their weight from DiaStnWtCt and count as
            ' DiaPcs/DiaWtCt. Any other stone code uses GrsWeight and counts as StnPcs/StnWt.
            ' LessWeight is 0, so NetWeight equals Weight.
            Sumstr = Sumstr & " select " _
                & "isnull(BillType,'') BillType,isnull(DiaStone,'') DiaStn,RecIss,RDate,RecIssNo,RefNo,BillNo,YearControl," _
                & "(Select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProName," _
                & "TagID,DealerTagId HUID,Pieces,(Case when isnull(DiaStone,'')='D' then DiaStnWtCt else GrsWeight end) Weight," _
                & "0 LessWeight,(Case when isnull(DiaStone,'')='D' then DiaStnWtCt else GrsWeight end) NetWeight,Rate,Amount,Tax,Total,(Case when isnull(DiaStone,'')='D' then Pieces else 0 end) DiaPcs,(Case when isnull(DiaStone,'')='D' then DiaStnWtCt else 0 end) DiaWtCt,"
            ' Metal carries the DiaStone code when one is set, and the line's Metal otherwise.
            ' This keeps stone rows in their own group in the report.
            Sumstr = Sumstr & "(Case when isnull(DiaStone,'')<>'D' then Pieces else 0 end) StnPcs,(Case when isnull(DiaStone,'')<>'D' then GrsWeight else 0 end) StnWt,(Case when isnull(DiaStone,'')='' then Metal else isnull(DiaStone,'') end) Metal,(select top 1 StockTypeCode from " & MAINDB & ".Dbo.StockGroup where StockGroupCode=(select top 1 StockGroupCode from " & MAINDB & ".Dbo.ProductGroup where ProductGroupCode="
            ' This is the same lookup chain as the sales block, but it starts from the stone's own
            ' sub-product when StoneSubCode is set.
            Sumstr = Sumstr & "(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode="
            ' The stock type follows StoneSubCode when it is non-zero, and the line's SubCode
            ' otherwise.
            Sumstr = Sumstr & "(select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=(case when isnull(D.StoneSubCode,0)=0 then Subcode else isnull(D.StoneSubCode,0) end))))) StockTypeCode,"
            ' Stone rows get the same branch and customer lookups as metal rows, so they group
            ' under the same branch header.
            Sumstr = Sumstr & "(Select Top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,"
            ' CusName for stone rows comes from the stone line's own TCusCode.
            Sumstr = Sumstr & "(Select Top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) CusName,"
            ' The address is built exactly as in the sales block so the grouped read query can
            ' merge identical text.
            Sumstr = Sumstr & "(Select Top 1 cast(isnull(DoorNo,'') as varchar(100)) + ' ' + cast(isnull(Add1,'') as varchar(100))  + ' ' + cast(isnull(Add2,'') as varchar(100)) + ' ' + cast(isnull(Add3,'') as varchar(100)) + ' ' + cast(isnull(Area,'') as varchar(100)) from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) Address,"
            ' City, PinCode, State, Cell, PanNo and GstNo repeat the sales block's ISNULL lookups
            ' column for column.
            Sumstr = Sumstr & "(Select Top 1 ISNULL(City,'') from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) City,"
            Sumstr = Sumstr & "(Select Top 1 ISNULL(PinCode,'') from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) PinCode,"
            Sumstr = Sumstr & "(Select Top 1 ISNULL(State,'') from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) State,"
            Sumstr = Sumstr & "(Select Top 1 ISNULL(Cell,'') from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) Cell,"
            Sumstr = Sumstr & "(Select Top 1 ISNULL(PanNo,'') from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) PanNo,"
            Sumstr = Sumstr & "(Select Top 1 ISNULL(GSTNos,'') from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) GstNo,"
            ' The salesStone table gets the same alias D so that the shared filters and the branch
            ' list apply unchanged.
            Sumstr = Sumstr & "TCusCode,Branch,SubCode,Procode  from " & dbstr(DbNo) & "salesStone D "
            ' The stone block carries no INTO, since only the first block of pass 0 creates the
            ' table.
            unionstr = unionstr & Sumstr
            ' The stone lines are filtered with the same bill-type, issue, delete-flag and date
            ' rules, so they match the metal lines read above.
            unionstr = unionstr & " where isnull(BillType,'')<>'BI' and RecIss='I' and isnull(de,'')<>'Y' and RDate Between " & "'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ' The HUID choice is tested on the stone line's own DealerTagID and TagID, so a stone
            ' row is kept or dropped independently of its metal line.
            If RadioHUID.Checked = True Then
                ' This is the same HUID condition as the sales block, applied to salesStone
                ' columns.
                unionstr = unionstr & " and isnull(D.DealerTagID,'')<>'' and isnull(D.DealerTagID,'')<>isnull(D.TagID,'')"
            ElseIf RadioWOHUID.Checked = True Then
                ' This is the complement for stone rows, again bracketed so that the OR stays
                ' local.
                unionstr = unionstr & " and (isnull(D.DealerTagID,'')='' or isnull(D.DealerTagID,'')=isnull(D.TagID,''))"
            End If
            ' The branch list is also applied to stone lines, so a stone is kept only if its own
            ' branch is selected.
            unionstr = unionstr & Str
            ' Returns go into the same table as sales; the report queries split the two on
            ' BillType SR.
            If ChkSR.Checked = True Then
                ' At this point unionstr always holds at least the stone block, so union all is
                ' always added.
                If Trim(unionstr) <> "" Then
                    unionstr = unionstr & " union all "
                End If
                ' The return blocks reuse the sales column definitions, so returned metal lines
                ' also have their diamond and stone parts removed from Amount, Tax and Total.
                Sumstr = ""
                ' The column order must match the first SELECT, because UNION ALL matches columns
                ' by position, not by name.
                Sumstr = Sumstr & " select " _
                    & "isnull(BillType,'') BillType,'' DiaStn,RecIss,RDate,RecIssNo,RefNo,BillNo,YearControl," _
                    & "(Select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProName," _
                    & "TagID,DealerTagId HUID,Pieces,Weight,LessWeight,NetWeight,Rate,isnull(Amount,0)-(isnull(DiamondAmt,0)+isnull(StoneAmt,0)) Amount,isnull(Tax,0)-(isnull(DiamondTax,0)+isnull(StoneTax,0)) Tax,isnull(Total,0)-(isnull(DiamondAmt,0)+isnull(StoneAmt,0)+isnull(DiamondTax,0)+isnull(StoneTax,0)) Total,0 DiaPcs,0 DiaWtCt,"
                ' Returned lines use the same stock type chain through D.SubCode as issued metal
                ' lines.
                Sumstr = Sumstr & "0 StnPcs,0 StnWt,Metal,(select top 1 StockTypeCode from " & MAINDB & ".Dbo.StockGroup where StockGroupCode=(select top 1 StockGroupCode from " & MAINDB & ".Dbo.ProductGroup where ProductGroupCode="
                Sumstr = Sumstr & "(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode="
                Sumstr = Sumstr & "(select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)))) StockTypeCode,"
                Sumstr = Sumstr & "(Select Top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,"
                Sumstr = Sumstr & "(Select Top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) CusName,"
                Sumstr = Sumstr & "(Select Top 1 cast(isnull(DoorNo,'') as varchar(100)) + ' ' + cast(isnull(Add1,'') as varchar(100))  + ' ' + cast(isnull(Add2,'') as varchar(100)) + ' ' + cast(isnull(Add3,'') as varchar(100)) + ' ' + cast(isnull(Area,'') as varchar(100)) from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) Address,"
                Sumstr = Sumstr & "(Select Top 1 ISNULL(City,'') from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) City,"
                Sumstr = Sumstr & "(Select Top 1 ISNULL(PinCode,'') from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) PinCode,"
                Sumstr = Sumstr & "(Select Top 1 ISNULL(State,'') from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) State,"
                Sumstr = Sumstr & "(Select Top 1 ISNULL(Cell,'') from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) Cell,"
                Sumstr = Sumstr & "(Select Top 1 ISNULL(PanNo,'') from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) PanNo,"
                Sumstr = Sumstr & "(Select Top 1 ISNULL(GSTNos,'') from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) GstNo,"
                ' The column list ends here, so the FROM clause on the next line can be appended.
                Sumstr = Sumstr & "TCusCode,Branch,SubCode,Procode"
                ' No INTO here, so the return rows go into the table created by the first SELECT.
                unionstr = unionstr & Sumstr & " from " & dbstr(DbNo) & "sales D "
                ' Returns are received lines (RecIss='R') of BillType SR, and no HUID filter is
                ' applied to them.
                unionstr = unionstr & " where isnull(BillType,'') in('SR') and RecIss='R' and isnull(de,'')<>'Y' and RDate Between " & "'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                ' Returns are limited to the same checked branches as sales.
                unionstr = unionstr & Str
                ' This joins the returned metal lines to the returned stone lines.
                If Trim(unionstr) <> "" Then
                    unionstr = unionstr & " union all "
                End If
                ' Sumstr is cleared for the stone return block.
                Sumstr = ""
                ' The stone columns for returns match the salesStone issue block, so diamond and
                ' stone weights split the same way.
                Sumstr = Sumstr & " select " _
                    & "isnull(BillType,'') BillType,isnull(DiaStone,'') DiaStn,RecIss,RDate,RecIssNo,RefNo,BillNo,YearControl," _
                    & "(Select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProName," _
                    & "TagID,DealerTagId HUID,Pieces,(Case when isnull(DiaStone,'')='D' then DiaStnWtCt else GrsWeight end) Weight," _
                    & "0 LessWeight,(Case when isnull(DiaStone,'')='D' then DiaStnWtCt else GrsWeight end) NetWeight,Rate,Amount,Tax,Total,(Case when isnull(DiaStone,'')='D' then Pieces else 0 end) DiaPcs,(Case when isnull(DiaStone,'')='D' then DiaStnWtCt else 0 end) DiaWtCt,"
                Sumstr = Sumstr & "(Case when isnull(DiaStone,'')<>'D' then Pieces else 0 end) StnPcs,(Case when isnull(DiaStone,'')<>'D' then GrsWeight else 0 end) StnWt,(Case when isnull(DiaStone,'')='' then Metal else isnull(DiaStone,'') end) Metal,(select top 1 StockTypeCode from " & MAINDB & ".Dbo.StockGroup where StockGroupCode=(select top 1 StockGroupCode from " & MAINDB & ".Dbo.ProductGroup where ProductGroupCode="
                Sumstr = Sumstr & "(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode="
                ' StoneSubCode overrides the line's SubCode for the stock type chain, as it does
                ' for issued stones.
                Sumstr = Sumstr & "(select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=(case when isnull(D.StoneSubCode,0)=0 then Subcode else isnull(D.StoneSubCode,0) end))))) StockTypeCode,"
                Sumstr = Sumstr & "(Select Top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,"
                Sumstr = Sumstr & "(Select Top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) CusName,"
                Sumstr = Sumstr & "(Select Top 1 cast(isnull(DoorNo,'') as varchar(100)) + ' ' + cast(isnull(Add1,'') as varchar(100))  + ' ' + cast(isnull(Add2,'') as varchar(100)) + ' ' + cast(isnull(Add3,'') as varchar(100)) + ' ' + cast(isnull(Area,'') as varchar(100)) from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) Address,"
                Sumstr = Sumstr & "(Select Top 1 ISNULL(City,'') from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) City,"
                Sumstr = Sumstr & "(Select Top 1 ISNULL(PinCode,'') from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) PinCode,"
                Sumstr = Sumstr & "(Select Top 1 ISNULL(State,'') from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) State,"
                Sumstr = Sumstr & "(Select Top 1 ISNULL(Cell,'') from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) Cell,"
                Sumstr = Sumstr & "(Select Top 1 ISNULL(PanNo,'') from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) PanNo,"
                Sumstr = Sumstr & "(Select Top 1 ISNULL(GSTNos,'') from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) GstNo,"
                ' The stone returns come from salesStone with the same prefix as the rest of this
                ' pass.
                Sumstr = Sumstr & "TCusCode,Branch,SubCode,Procode  from " & dbstr(DbNo) & "salesStone D "
                unionstr = unionstr & Sumstr
                ' Like the metal returns, stone returns take only received SR lines and get no
                ' HUID filter.
                unionstr = unionstr & " where isnull(BillType,'') in('SR') and RecIss='R' and isnull(de,'')<>'Y' and RDate Between " & "'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                ' This is the last block of the pass; the next pass, if any, starts with union all
                ' added at the top of the loop.
                unionstr = unionstr & Str
            End If
        Next

        ' SELECT INTO cannot create a table that already exists, so the node's table is passed to
        ' SKCLEAR before the build. SKCREATE runs on TranCon, but the target is named in full with
        ' RepTranDB. The later reads use RepTranCon with the bare table name, so RepTranCon has to
        ' point at that database.
        SKCLEAR("SKHUIDRep" & Trim(Node_ID), RepTranCon)
        ' The whole statement runs in one call on TranCon. A False result stops the handler before
        ' Msf is touched.
        If SKCREATE(unionstr, TranCon) = False Then
            ' After this error the node's table stays in whatever state SKCLEAR and the failed
            ' create left it.
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "K.Ramesh")
            Exit Sub
        End If
        ' All grid work, from styles to sizing, runs inside this block against Msf.
        With Msf
            ' The fonts are built fresh on each run and used only to define the named styles
            ' below.
            Dim CellFontbold As Font = New Font("Times New Roman", 10, FontStyle.Bold)
            ' The 12-point bold font is shared by the footer style and the metal header style; the
            ' 14-point font is used for branch headers.
            Dim FONT1Bold As Font = New Font("Times New Roman", 12, FontStyle.Bold)
            Dim FONT2Bold As Font = New Font("Times New Roman", 14, FontStyle.Bold)
            Dim SBStyle As CellStyle = Nothing

            ' The style named Font1, held in SBStyle, is the black bold style painted on every
            ' cell of a footer row.
            SBStyle = .Styles.Add("Font1")
            SBStyle.Font = FONT1Bold
            SBStyle.ForeColor = Color.Black


            Dim SBStyle2 As CellStyle = Nothing

            ' The style named Font2, held in SBStyle2, styles metal header rows and takes its
            ' colour from Label4.
            SBStyle2 = .Styles.Add("Font2")
            SBStyle2.Font = FONT1Bold
            SBStyle2.ForeColor = Label4.ForeColor

            Dim SBStyle7 As CellStyle = Nothing

            ' The style named Font3, held in SBStyle7, is the larger style for branch header rows.
            SBStyle7 = .Styles.Add("Font3")
            SBStyle7.Font = FONT2Bold
            SBStyle7.ForeColor = Label4.ForeColor

            Dim SSStyle1 As CellStyle = Nothing
            SSStyle1 = .Styles.Add("SmallFont")
            SSStyle1.Font = Label4.Font
            SSStyle1.ForeColor = Label4.ForeColor

            Dim FSStyle5 As CellStyle = Nothing
            ' The style named bigFont styles the title, date range and Sales Return rows. It takes
            ' Label29's font and Label1's colour, so those labels control how the report heading
            ' looks.
            FSStyle5 = .Styles.Add("bigFont")
            FSStyle5.Font = Label29.Font
            FSStyle5.ForeColor = Label1.ForeColor
            Dim CLStyle5 As CellStyle = Nothing
            CLStyle5 = .Styles.Add("CLeft")
            CLStyle5.TextAlign = TextAlignEnum.LeftCenter
            Dim CCStyle5 As CellStyle = Nothing
            CCStyle5 = .Styles.Add("CCenter")
            CCStyle5.TextAlign = TextAlignEnum.CenterCenter
            Dim CRStyle5 As CellStyle = Nothing
            CRStyle5 = .Styles.Add("CRight")
            CRStyle5.TextAlign = TextAlignEnum.RightCenter

            Dim Style3 As CellStyle = Nothing
            Style3 = .Styles.Add("Yellow")
            Style3.BackColor = Color.Yellow
            Dim Style8 As CellStyle = Nothing
            Style8 = .Styles.Add("Cyan")
            Style8.BackColor = Color.Cyan
            Dim Style1 As CellStyle = Nothing
            Style1 = .Styles.Add("White")
            Style1.BackColor = Color.White
            Dim Style4 As CellStyle = Nothing
            Style4 = .Styles.Add("Blue")
            Style4.BackColor = Color.MediumPurple
            Dim Style7 As CellStyle = Nothing
            Style7 = .Styles.Add("Green")
            Style7.BackColor = Color.LimeGreen
            Dim Style2 As CellStyle = Nothing
            Style2 = .Styles.Add("Rose")
            Style2.BackColor = Color.LightPink
            Dim Style5 As CellStyle = Nothing
            Style5 = .Styles.Add("Gray")
            Style5.BackColor = Color.LightGray
            Dim Style6 As CellStyle = Nothing
            Style6 = .Styles.Add("Orange")
            Style6.BackColor = Color.Red
            ' TempStr is cleared before the sales read query is built.
            TempStr = ""
            ' Sales lines sharing the whole group key (bill, item, tag, customer, stock type,
            ' stone code) are summed into one line. Rate is returned as NULL because a summed line
            ' can mix rates. The Metal label is the metal name, with "-" and the stone code added
            ' for stone rows, e.g. "<metal name>-D". BillType SR rows are left for the return
            ' section.
            TempStr = "select convert(varchar,RDate,103) BillDate,RecIssNo BillNo,SubProName,TagID,HUID," _
                & "SUM(Pieces) Pieces,SUM(Weight) Weight,SUM(LessWeight) LessWeight,SUM(NetWeight) NetWeight,"
            ' The Metal label comes from the StockType's Metal_code looked up in Metal and cast to
            ' varchar(100). A missing StockType or Metal makes the whole label NULL, even for
            ' stone rows.
            TempStr = TempStr & "Null Rate,SUM(Amount) Amount,SUM(Tax) Tax,SUM(Total) Total,sum(DiaPcs) DiaPcs,sum(DiaWtCt) DiaWtCt,Sum(StnPcs) StnPcs,SUM(StnWt) StnWt,cast((select top 1 MetalName from " & MAINDB & ".Dbo.Metal where Metal_code=(select top 1 Metal_code from " & MAINDB & ".Dbo.StockType where StockTypeCode=D.StockTypeCode)) as varchar(100)) + (case when ISNULL(DiaStn,'')='' then '' else '-' + ISNULL(DiaStn,'') end) Metal,BranchName,CusName,Address,City,PinCode,State,Cell,PanNo,GstNo,"
            ' The table is read by its bare name through RepTranCon, and every row whose BillType
            ' is not SR belongs to this section.
            TempStr = TempStr & "TCusCode,SubCode,ProCode,RDate,RefNo,YearControl,Branch,RecIssNo from SKHUIDRep" & Trim(Node_ID) & " D where isnull(BillType,'') not in('SR') "
            ' The raw Metal column and the stone suffix are both in the grouping, so a metal line
            ' and a stone line of the same item are never summed together.
            TempStr = TempStr & " group by D.StockTypeCode,Metal,(case when ISNULL(DiaStn,'')='' then '' else '-' + ISNULL(DiaStn,'') end),TCusCode,RDate,RefNo,YearControl,Branch,RecIssNo,SubProName,TagID,HUID,BranchName,CusName,Address,City,Pincode,State,Cell,PanNo,GstNo,SubCode,Procode "
            ' The break loop below relies on this ordering; the Metal here is the built label, not
            ' the raw column.
            TempStr = TempStr & " Order by BranchName,Metal,RDate,RecIssNo,SubProName"
            ' The same reader variable is reused for the return section.
            Dim Str1 As SqlDataReader
            ' SKDATA runs the read query on RepTranCon, and the loop below reads Str1 forward
            ' once.
            Str1 = SKDATA(TempStr, RepTranCon)
            ' Setting one row discards every row of an earlier run before the title is written.
            .Rows.Count = 1
            ' The 38 columns are matched by index to the fields written for each detail row. The
            ' hidden ones keep codes and keys for later use.
            .Cols.Count = 38

            ' The title goes into every cell, so row merging turns it into one centred heading.
            .Row = .Rows.Count - 1
            ' The loop covers all 38 columns so that the merged title spans the full grid width.
            For i = 0 To .Cols.Count - 1
                ' The title names the HUID filter that was applied when the table was built.
                If RadioHUID.Checked = True Then
                    .Item(.Row, i) = "Sales Summary(HUID)"
                ElseIf RadioWOHUID.Checked = True Then
                    .Item(.Row, i) = "Sales Summary(WO HUID)"
                Else
                    ' With neither option checked, the query had no HUID condition, so the title
                    ' says ALL.
                    .Item(.Row, i) = "Sales Summary(ALL)"
                End If
                ' Every title cell gets the same style so that the merged cell looks uniform.
                .SetCellStyle(.Row, i, FSStyle5)
            Next
            ' Free merging on the grid, combined with AllowMerging on chosen rows only, limits
            ' merging to the title and header rows.
            .AllowMerging = AllowMergingEnum.Free
            ' Only rows flagged here can merge, so detail rows with repeated values never join.
            .Rows(.Row).AllowMerging = True
            ' Centring puts the merged title in the middle of the grid.
            .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
            ' Title, header and footer rows all use a height of 30.
            .Rows(.Row).HeightDisplay = 30

            ' The second row holds the date range, written the same way as in the query's Between
            ' clause.
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            For i = 0 To .Cols.Count - 1
                ' The same text in every cell lets the row merge into one centred line.
                .Item(.Row, i) = "From " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " To " & Format(DtpToDate.Value, "dd/MMM/yyyy")
                .SetCellStyle(.Row, i, FSStyle5)
            Next
            .AllowMerging = AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
            .Rows(.Row).HeightDisplay = 30
            ' The third row holds the column captions; its index numbers fix where each detail
            ' field is written.
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            ' The hidden columns 0 and 1 get empty captions.
            .Item(.Row, 0) = ""
            ' Columns 0 and 1 stay hidden but receive the branch or metal name in header rows.
            ' This lets the merged label span from the left edge.
            .Cols(0).Visible = False

            ' Column 1 is hidden like column 0, and both serve only the merged header labels.
            .Item(.Row, 1) = ""
            ' Hiding does not stop merging, so the header labels still read from the left edge.
            .Cols(1).Visible = False

            ' Captions 2 to 37 must stay in step with the detail writes in both read loops.
            .Item(.Row, 2) = "BillDate"
            .Item(.Row, 3) = "BillNo"
            ' The Details column shows SubProName on detail rows and carries the footer labels.
            .Item(.Row, 4) = "Details"
            .Item(.Row, 5) = "TagID"
            .Item(.Row, 6) = "HUID"
            .Item(.Row, 7) = "Pieces"
            .Item(.Row, 8) = "Weight"
            ' LessWeight is hidden; stone rows always put 0 here, which shows as blank.
            .Item(.Row, 9) = "LessWeight"
            ' Hidden columns still hold values and can be read back by index.
            .Cols(9).Visible = False
            .Item(.Row, 10) = "NetWeight"
            ' Rate stays hidden, and the read query returns NULL for it anyway.
            .Item(.Row, 11) = "Rate"
            ' The hidden Rate column keeps its place so the later indexes do not shift.
            .Cols(11).Visible = False
            .Item(.Row, 12) = "Amount"
            .Item(.Row, 13) = "Tax"
            ' Column 14, Total, is the last visible figure column, and all footers write their
            ' sums into columns 7 to 14.
            .Item(.Row, 14) = "Total"
            ' The diamond and stone columns 15 to 18 are filled for every detail row but kept
            ' hidden and never summed.
            .Item(.Row, 15) = "DiaPcs"
            .Cols(15).Visible = False
            .Item(.Row, 16) = "DiaWtCt"
            .Cols(16).Visible = False
            .Item(.Row, 17) = "StnPcs"
            .Cols(17).Visible = False
            .Item(.Row, 18) = "StnWt"
            .Cols(18).Visible = False
            ' Metal is hidden because each metal group already gets its own header row.
            .Item(.Row, 19) = "Metal"
            ' Column 19 still receives the Metal label on each detail row.
            .Cols(19).Visible = False
            ' BranchName stays visible on detail rows even though branch headers also show it.
            .Item(.Row, 20) = "BranchName"
            .Item(.Row, 21) = "CusName"
            .Item(.Row, 22) = "Address"
            ' The Area caption sits over a column that is always written empty.
            .Item(.Row, 23) = "Area"
            .Item(.Row, 24) = "City"
            .Item(.Row, 25) = "PinCode"
            .Item(.Row, 26) = "State"
            .Item(.Row, 27) = "Cell"
            .Item(.Row, 28) = "PanNo"
            .Item(.Row, 29) = "GstNo"
            ' Columns 30 to 37 are hidden keys written with Val or raw text on each detail row.
            .Item(.Row, 30) = "TCusCode"
            .Cols(30).Visible = False
            .Item(.Row, 31) = "SubCode"
            .Cols(31).Visible = False
            .Item(.Row, 32) = "ProCode"
            .Cols(32).Visible = False
            ' RDate holds the raw date text, next to the formatted BillDate in column 2.
            .Item(.Row, 33) = "RDate"
            .Cols(33).Visible = False
            .Item(.Row, 34) = "RefNo"
            .Cols(34).Visible = False
            ' YearControl is stored as text, not through Val.
            .Item(.Row, 35) = "YearControl"
            .Cols(35).Visible = False
            .Item(.Row, 36) = "Branch"
            .Cols(36).Visible = False
            .Item(.Row, 37) = "RecIssNo"
            .Cols(37).Visible = False
            ' The three fixed rows are the title, the date range and the column captions.
            .Rows.Fixed = 3
            ' Styleb is given to footer rows as their row style.
            Dim Styleb As CellStyle
            Styleb = Msf.Styles.Add("test")
            Styleb = Msf.Styles.Add("b")
            ' Footer rows get vertical black borders, one unit wide, drawn in the Fillet style.
            Styleb.Border.Direction = BorderDirEnum.Vertical
            Styleb.Border.Color = Color.Black
            Styleb.Border.Width = 1
            Styleb.Border.Style = BorderStyleEnum.Fillet


            Style3 = Nothing
            Style3 = .Styles.Add("Yellow")
            Style3.BackColor = Color.Yellow
            Style7 = Nothing
            Style7 = .Styles.Add("Green")
            Style7.BackColor = Color.LightGreen
            Style8 = Nothing
            Style8 = .Styles.Add("cyan")
            Style8.BackColor = Color.Cyan

            Dim PinkRemark As CellStyle = Nothing
            PinkRemark = .Styles.Add("pink")
            PinkRemark.BackColor = Color.Pink

            ' These start values force a branch and a metal header for the first row. They must
            ' differ from every real branch and metal name.
            Dim LstBr As String = "XXXXXX"
            ' Since both start values are XXXXXX, the first detail row triggers both a branch
            ' header and a metal header.
            Dim LstMetal As String = "XXXXXX"
            ' The section sums start at zero so the sales Grand Total covers only this read.
            Totqty = 0
            Totgwt = 0
            Totdiapcs = 0
            Totnwt = 0
            Totamt = 0
            Totstnpcs = 0

            ' The metal group sums start at zero, so the first branch change writes no Metal
            ' Total.
            Lastqty = 0
            Lastgwt = 0
            Lastnwt = 0
            Lastdiapcs = 0
            Lastamt = 0
            Laststnpcs = 0

            ' The branch sums start at zero, so no Branch Total comes before the first branch
            ' header.
            LastTotqty = 0
            LastTotgwt = 0
            LastTotnwt = 0
            LastTotdiapcs = 0
            LastTotamt = 0
            LastTotstnpcs = 0
            ' With no rows the loop never runs, all sums stay zero, and the grid shows only the
            ' three fixed rows.
            Do While Str1.Read
                ' Group breaks compare each row with the one before, so they depend on the query's
                ' Order by BranchName, Metal. The comparison ignores case and surrounding spaces.
                ' On a branch change the pending Metal Total is written first, then the Branch
                ' Total, then the new branch header.
                If UCase(Trim(LstBr)) <> UCase(Trim("" & Str1("BranchName") & "")) Then
                    ' A footer row appears only when at least one of its sums is non-zero and the
                    ' user holds SALESREPTOTAL. The sums are reset either way, so the next group
                    ' starts from zero.
                    If Val(Lastgwt) <> 0 Or Val(Lastnwt) <> 0 Or Val(Lastqty) <> 0 Or Val(Lastdiapcs) <> 0 Or Val(Lastamt) <> 0 Or Val(Laststnpcs) <> 0 Then
                        ' With footers turned off, the check above still passes but nothing is
                        ' written, and the resets after it still run.
                        If TotalFoter = True Then

                            ' Each footer is appended as a new last row and made current before it
                            ' is filled.
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1


                            ' The label goes in column 4 so that it lines up under the Details
                            ' caption.
                            .Item(.Row, 4) = "Metal Total"
                            ' Pieces are written without formatting, so 3 pieces show as 3.
                            .Item(.Row, 7) = IIf(Val("" & Lastqty & "") <> 0, Val("" & Lastqty & ""), "")
                            ' The weight sum is shown with three decimals, matching the detail
                            ' rows.
                            .Item(.Row, 8) = IIf(Val("" & Lastgwt & "") <> 0, Format(Val("" & Lastgwt & ""), "0.000"), "")
                            ' Column 10 gets Lastnwt, which was summed from column 10 (NetWeight),
                            ' so it returns to its own column.
                            .Item(.Row, 10) = IIf(Val("" & Lastnwt & "") <> 0, Format(Val("" & Lastnwt & ""), "0.000"), "")
                            ' Lastdiapcs holds the Amount sums from column 12. For example, 100.00
                            ' and 50.50 give 150.5, shown here as 150.50.
                            .Item(.Row, 12) = IIf(Val("" & Lastdiapcs & "") <> 0, Format(Val("" & Lastdiapcs & ""), "0.00"), "")
                            .Item(.Row, 13) = IIf(Val("" & Lastamt & "") <> 0, Format(Val("" & Lastamt & ""), "0.00"), "")
                            .Item(.Row, 14) = IIf(Val("" & Laststnpcs & "") <> 0, Format(Val("" & Laststnpcs & ""), "0.00"), "")

                            ' The bold footer style is applied to every column before the border
                            ' style is set for the row.
                            For i = 0 To .Cols.Count - 1
                                .SetCellStyle(.Row, i, SBStyle)
                            Next
                            ' Footer rows take the bordered style on top of the bold font.
                            .Rows(.Row).Style = Styleb
                            ' Footer rows are given a display height of 30, like the header rows.
                            .Rows(.Row).HeightDisplay = 30
                        End If
                    End If
                    ' The metal sums are cleared even when no footer was drawn, so the new branch
                    ' starts its first metal from zero.
                    Lastqty = 0
                    Lastgwt = 0
                    Lastnwt = 0
                    Lastdiapcs = 0
                    Lastamt = 0
                    Laststnpcs = 0
                    ' The Branch Total is tested only after the Metal Total, so it always comes
                    ' below that branch's last metal footer.
                    If Val(LastTotgwt) <> 0 Or Val(LastTotnwt) <> 0 Or Val(LastTotqty) <> 0 Or Val(LastTotdiapcs) <> 0 Or Val(LastTotamt) <> 0 Or Val(LastTotstnpcs) <> 0 Then
                        If TotalFoter = True Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1


                            ' The Branch Total uses the same columns and formats as the Metal
                            ' Total, drawn from the branch sums.
                            .Item(.Row, 4) = "Branch Total"
                            .Item(.Row, 7) = IIf(Val("" & LastTotqty & "") <> 0, Val("" & LastTotqty & ""), "")
                            .Item(.Row, 8) = IIf(Val("" & LastTotgwt & "") <> 0, Format(Val("" & LastTotgwt & ""), "0.000"), "")
                            .Item(.Row, 10) = IIf(Val("" & LastTotnwt & "") <> 0, Format(Val("" & LastTotnwt & ""), "0.000"), "")
                            .Item(.Row, 12) = IIf(Val("" & LastTotdiapcs & "") <> 0, Format(Val("" & LastTotdiapcs & ""), "0.00"), "")
                            .Item(.Row, 13) = IIf(Val("" & LastTotamt & "") <> 0, Format(Val("" & LastTotamt & ""), "0.00"), "")
                            .Item(.Row, 14) = IIf(Val("" & LastTotstnpcs & "") <> 0, Format(Val("" & LastTotstnpcs & ""), "0.00"), "")
                            For i = 0 To .Cols.Count - 1
                                .SetCellStyle(.Row, i, SBStyle)
                            Next
                            .Rows(.Row).Style = Styleb
                            .Rows(.Row).HeightDisplay = 30
                        End If
                    End If

                    ' The branch sums are cleared so the new branch counts only its own rows.
                    LastTotqty = 0
                    LastTotgwt = 0
                    LastTotnwt = 0
                    LastTotdiapcs = 0
                    LastTotamt = 0
                    LastTotstnpcs = 0


                    ' The branch header is added after any footers, so it always sits above the
                    ' new branch's rows.
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    ' The same text in columns 0 to 4 lets the row merge into one wide branch
                    ' label.
                    .Item(.Row, 0) = UCase(Trim("" & Str1("BranchName") & ""))
                    ' The hidden columns 0 and 1 carry the label too, so the merged header starts
                    ' at the grid's left edge.
                    .Item(.Row, 1) = UCase(Trim("" & Str1("BranchName") & ""))
                    .Item(.Row, 2) = UCase(Trim("" & Str1("BranchName") & ""))
                    .Item(.Row, 3) = UCase(Trim("" & Str1("BranchName") & ""))
                    .Item(.Row, 4) = UCase(Trim("" & Str1("BranchName") & ""))

                    ' The 14-point branch style is set on all 38 cells of the header row.
                    For i = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, i, SBStyle7)
                    Next
                    ' The stored value is upper-cased and trimmed, the same form used in the
                    ' comparison.
                    LstBr = UCase(Trim("" & Str1("BranchName") & ""))
                    ' Resetting LstMetal forces a metal header even when the new branch begins
                    ' with the last branch's metal. For example, a branch ending in GOLD followed
                    ' by one starting with GOLD still gets a GOLD header.
                    LstMetal = "XXXXXX"
                    ' AllowMerging is set again to the same Free value used for the title rows.
                    .AllowMerging = AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                    .Rows(.Row).HeightDisplay = 30
                End If
                ' Right after a branch header, LstMetal is XXXXXX, so this test always passes for
                ' the first row of a branch.
                If UCase(Trim(LstMetal)) <> UCase(Trim("" & Str1("Metal") & "")) Then
                    ' After a branch change the metal sums were just zeroed, so no second Metal
                    ' Total is written here.
                    If Val(Lastgwt) <> 0 Or Val(Lastnwt) <> 0 Or Val(Lastqty) <> 0 Or Val(Lastdiapcs) <> 0 Or Val(Lastamt) <> 0 Or Val(Laststnpcs) <> 0 Then
                        If TotalFoter = True Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1


                            ' This Metal Total closes a metal group inside the same branch.
                            .Item(.Row, 4) = "Metal Total"
                            .Item(.Row, 7) = IIf(Val("" & Lastqty & "") <> 0, Val("" & Lastqty & ""), "")
                            .Item(.Row, 8) = IIf(Val("" & Lastgwt & "") <> 0, Format(Val("" & Lastgwt & ""), "0.000"), "")
                            .Item(.Row, 10) = IIf(Val("" & Lastnwt & "") <> 0, Format(Val("" & Lastnwt & ""), "0.000"), "")
                            .Item(.Row, 12) = IIf(Val("" & Lastdiapcs & "") <> 0, Format(Val("" & Lastdiapcs & ""), "0.00"), "")
                            .Item(.Row, 13) = IIf(Val("" & Lastamt & "") <> 0, Format(Val("" & Lastamt & ""), "0.00"), "")
                            .Item(.Row, 14) = IIf(Val("" & Laststnpcs & "") <> 0, Format(Val("" & Laststnpcs & ""), "0.00"), "")
                            For i = 0 To .Cols.Count - 1
                                .SetCellStyle(.Row, i, SBStyle)
                            Next
                            .Rows(.Row).Style = Styleb
                            .Rows(.Row).HeightDisplay = 30
                        End If
                    End If
                    ' The metal sums are cleared before the new metal's first detail row is added.
                    Lastqty = 0
                    Lastgwt = 0
                    Lastnwt = 0
                    Lastdiapcs = 0
                    Lastamt = 0
                    Laststnpcs = 0

                    ' The metal header goes above the first detail row of the group.
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    ' Columns 0 to 4 repeat the metal name for the same merge.
                    .Item(.Row, 0) = UCase(Trim("" & Str1("Metal") & ""))
                    ' As with branch headers, the hidden columns hold the label so the merge
                    ' covers the left side.
                    .Item(.Row, 1) = UCase(Trim("" & Str1("Metal") & ""))
                    .Item(.Row, 2) = UCase(Trim("" & Str1("Metal") & ""))
                    .Item(.Row, 3) = UCase(Trim("" & Str1("Metal") & ""))
                    .Item(.Row, 4) = UCase(Trim("" & Str1("Metal") & ""))
                    ' Metal headers use the 12-point style coloured from Label4.
                    For i = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, i, SBStyle2)
                    Next
                    ' The stored label is upper-cased, and the comparison upper-cases both sides,
                    ' so metal names differing only in case fall in one group.
                    LstMetal = UCase(Trim("" & Str1("Metal") & ""))
                    .AllowMerging = AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                    .Rows(.Row).HeightDisplay = 30
                End If
                ' Each grouped row from the reader gets exactly one detail row.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                ' BillDate arrives already formatted as day/month/year by SQL Server's convert
                ' style 103.
                .Item(.Row, 2) = Trim("" & Str1("BillDate") & "")
                ' The BillNo column holds RecIssNo, aliased in the query.
                .Item(.Row, 3) = Trim("" & Str1("BillNo") & "")
                ' A NULL SubProName shows as a blank Details cell, because it is joined with empty
                ' text.
                .Item(.Row, 4) = Trim("" & Str1("SubProName") & "")
                ' TagID and HUID are shown trimmed; the HUID column comes from DealerTagId.
                .Item(.Row, 5) = Trim("" & Str1("TagID") & "")
                .Item(.Row, 6) = Trim("" & Str1("HUID") & "")
                ' A zero value shows as a blank cell, and that blank adds nothing to the sums
                ' below.
                .Item(.Row, 7) = IIf(Val(Str1("Pieces") & "") <> 0, Val(Str1("Pieces") & ""), "")
                ' The weight is rounded to three decimals for display. For example, 12.3456 shows
                ' as 12.346.
                .Item(.Row, 8) = IIf(Val(Str1("Weight") & "") <> 0, Format(Val(Str1("Weight") & ""), "0.000"), "")
                ' LessWeight is written into the hidden column 9; it is not summed.
                .Item(.Row, 9) = IIf(Val(Str1("LessWeight") & "") <> 0, Format(Val(Str1("LessWeight") & ""), "0.000"), "")
                ' NetWeight in column 10 is the value the Last*nwt sums read back.
                .Item(.Row, 10) = IIf(Val(Str1("NetWeight") & "") <> 0, Format(Val(Str1("NetWeight") & ""), "0.000"), "")
                ' Rate is always NULL from the query, so this cell stays blank.
                .Item(.Row, 11) = IIf(Val(Str1("Rate") & "") <> 0, Format(Val(Str1("Rate") & ""), "0.00"), "")
                ' Amount, Tax and Total use two decimals, and those rounded texts are what the
                ' footers add up.
                .Item(.Row, 12) = IIf(Val(Str1("Amount") & "") <> 0, Format(Val(Str1("Amount") & ""), "0.00"), "")
                .Item(.Row, 13) = IIf(Val(Str1("Tax") & "") <> 0, Format(Val(Str1("Tax") & ""), "0.00"), "")
                .Item(.Row, 14) = IIf(Val(Str1("Total") & "") <> 0, Format(Val(Str1("Total") & ""), "0.00"), "")
                ' The diamond and stone counts are written unformatted, while their weights use
                ' three decimals.
                .Item(.Row, 15) = IIf(Val(Str1("DiaPcs") & "") <> 0, Val(Str1("DiaPcs") & ""), "")
                ' DiaWtCt goes into hidden column 16.
                .Item(.Row, 16) = IIf(Val(Str1("DiaWtCt") & "") <> 0, Format(Val(Str1("DiaWtCt") & ""), "0.000"), "")
                ' StnPcs and StnWt fill hidden columns 17 and 18.
                .Item(.Row, 17) = IIf(Val(Str1("StnPcs") & "") <> 0, Val(Str1("StnPcs") & ""), "")
                .Item(.Row, 18) = IIf(Val(Str1("StnWt") & "") <> 0, Format(Val(Str1("StnWt") & ""), "0.000"), "")
                ' The Metal label is stored as read, without the upper-casing applied to headers.
                .Item(.Row, 19) = Trim("" & Str1("Metal") & "")
                ' BranchName is repeated on each detail row in visible column 20.
                .Item(.Row, 20) = Trim("" & Str1("BranchName") & "")
                .Item(.Row, 21) = Trim("" & Str1("CusName") & "")
                ' The trim removes the spaces left by blank address parts.
                .Item(.Row, 22) = Trim("" & Str1("Address") & "")
                ' The Area caption has no field of its own; the area is already part of Address.
                .Item(.Row, 23) = ""
                ' City to GstNo are copied as trimmed text into columns 24 to 29.
                .Item(.Row, 24) = Trim("" & Str1("City") & "")
                .Item(.Row, 25) = Trim("" & Str1("PinCode") & "")
                .Item(.Row, 26) = Trim("" & Str1("State") & "")
                .Item(.Row, 27) = Trim("" & Str1("Cell") & "")
                .Item(.Row, 28) = Trim("" & Str1("PanNo") & "")
                .Item(.Row, 29) = Trim("" & Str1("GstNo") & "")
                ' The codes pass through Val, so a NULL or non-numeric value is stored as 0.
                .Item(.Row, 30) = Val(Trim("" & Str1("TCusCode") & ""))
                .Item(.Row, 31) = Val(Trim("" & Str1("SubCode") & ""))
                .Item(.Row, 32) = Val(Trim("" & Str1("ProCode") & ""))
                ' RDate is the reader's date value turned into text by concatenation, not the
                ' formatted BillDate.
                .Item(.Row, 33) = Trim("" & Str1("RDate") & "")
                .Item(.Row, 34) = Val(Trim("" & Str1("RefNo") & ""))
                ' YearControl keeps its text form, unlike the numeric keys around it.
                .Item(.Row, 35) = Trim("" & Str1("YearControl") & "")
                .Item(.Row, 36) = Val(Trim("" & Str1("Branch") & ""))
                ' RecIssNo is stored again as a number in the last hidden column.
                .Item(.Row, 37) = Val(Trim("" & Str1("RecIssNo") & ""))

                ' These sums read back the formatted cell text, not the reader values, so totals
                ' add rounded figures and blank cells add nothing. Example: two weights of 1.2344
                ' each show as 1.234 and total 2.468, where the raw sum 2.4688 would show 2.469.
                Totqty = Val(Totqty) + Val("" & .Item(.Row, 7) & "")
                ' Totgwt reads the Weight text in column 8.
                Totgwt = Val(Totgwt) + Val("" & .Item(.Row, 8) & "")
                ' Totdiapcs reads column 10 (NetWeight), so the Grand Total writes it back to
                ' column 10.
                Totdiapcs = Val(Totdiapcs) + Val("" & .Item(.Row, 10) & "")
                ' Totnwt reads column 12 (Amount), so its Grand Total goes back to column 12.
                Totnwt = Val(Totnwt) + Val("" & .Item(.Row, 12) & "")
                Totamt = Val(Totamt) + Val("" & .Item(.Row, 13) & "")
                Totstnpcs = Val(Totstnpcs) + Val("" & .Item(.Row, 14) & "")

                ' Whatever their names, each accumulator set takes columns 7, 8, 10, 12, 13 and 14
                ' (Pieces, Weight, NetWeight, Amount, Tax, Total), and every footer writes each
                ' sum back to the column it came from. Last* hold the open metal group, LastTot*
                ' the open branch and Tot* the whole section.
                Lastqty = Val(Lastqty) + Val("" & .Item(.Row, 7) & "")
                ' The metal sums take the same columns, so each Metal Total is a subset of its
                ' Branch Total.
                Lastgwt = Val(Lastgwt) + Val("" & .Item(.Row, 8) & "")
                ' Lastnwt sums the NetWeight text from column 10.
                Lastnwt = Val(Lastnwt) + Val("" & .Item(.Row, 10) & "")
                ' Lastdiapcs sums the Amount text from column 12.
                Lastdiapcs = Val(Lastdiapcs) + Val("" & .Item(.Row, 12) & "")
                Lastamt = Val(Lastamt) + Val("" & .Item(.Row, 13) & "")
                Laststnpcs = Val(Laststnpcs) + Val("" & .Item(.Row, 14) & "")

                ' Every detail row adds to all three levels at once, so the Grand Total equals the
                ' sum of its Branch Totals over the same rounded figures.
                LastTotqty = Val(LastTotqty) + Val("" & .Item(.Row, 7) & "")
                LastTotgwt = Val(LastTotgwt) + Val("" & .Item(.Row, 8) & "")
                LastTotnwt = Val(LastTotnwt) + Val("" & .Item(.Row, 10) & "")
                ' LastTotdiapcs sums Amount from column 12 for the Branch Total.
                LastTotdiapcs = Val(LastTotdiapcs) + Val("" & .Item(.Row, 12) & "")
                LastTotamt = Val(LastTotamt) + Val("" & .Item(.Row, 13) & "")
                LastTotstnpcs = Val(LastTotstnpcs) + Val("" & .Item(.Row, 14) & "")
            Loop
            ' After the last row, the still-open metal group, branch group and grand total are
            ' closed with the same rules as inside the loop.
            If Val(Lastgwt) <> 0 Or Val(Lastnwt) <> 0 Or Val(Lastqty) <> 0 Or Val(Lastdiapcs) <> 0 Or Val(Lastamt) <> 0 Or Val(Laststnpcs) <> 0 Then
                ' After the loop, this closes the last metal group, which no later break row would
                ' otherwise close.
                If TotalFoter = True Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1


                    ' This final Metal Total comes before the last Branch Total, just as in the
                    ' loop.
                    .Item(.Row, 4) = "Metal Total"
                    .Item(.Row, 7) = IIf(Val("" & Lastqty & "") <> 0, Val("" & Lastqty & ""), "")
                    .Item(.Row, 8) = IIf(Val("" & Lastgwt & "") <> 0, Format(Val("" & Lastgwt & ""), "0.000"), "")
                    .Item(.Row, 10) = IIf(Val("" & Lastnwt & "") <> 0, Format(Val("" & Lastnwt & ""), "0.000"), "")
                    .Item(.Row, 12) = IIf(Val("" & Lastdiapcs & "") <> 0, Format(Val("" & Lastdiapcs & ""), "0.00"), "")
                    .Item(.Row, 13) = IIf(Val("" & Lastamt & "") <> 0, Format(Val("" & Lastamt & ""), "0.00"), "")
                    .Item(.Row, 14) = IIf(Val("" & Laststnpcs & "") <> 0, Format(Val("" & Laststnpcs & ""), "0.00"), "")
                    For i = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, i, SBStyle)
                    Next
                    .Rows(.Row).Style = Styleb
                    .Rows(.Row).HeightDisplay = 30
                End If
            End If
            ' The metal sums are cleared after the final metal footer.
            Lastqty = 0
            Lastgwt = 0
            Lastnwt = 0
            Lastdiapcs = 0
            Lastamt = 0
            Laststnpcs = 0
            ' The last branch's total is written only if one of its sums is non-zero.
            If Val(LastTotgwt) <> 0 Or Val(LastTotnwt) <> 0 Or Val(LastTotqty) <> 0 Or Val(LastTotdiapcs) <> 0 Or Val(LastTotamt) <> 0 Or Val(LastTotstnpcs) <> 0 Then
                If TotalFoter = True Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1


                    ' This Branch Total closes the section's last branch.
                    .Item(.Row, 4) = "Branch Total"
                    .Item(.Row, 7) = IIf(Val("" & LastTotqty & "") <> 0, Val("" & LastTotqty & ""), "")
                    .Item(.Row, 8) = IIf(Val("" & LastTotgwt & "") <> 0, Format(Val("" & LastTotgwt & ""), "0.000"), "")
                    .Item(.Row, 10) = IIf(Val("" & LastTotnwt & "") <> 0, Format(Val("" & LastTotnwt & ""), "0.000"), "")
                    .Item(.Row, 12) = IIf(Val("" & LastTotdiapcs & "") <> 0, Format(Val("" & LastTotdiapcs & ""), "0.00"), "")
                    .Item(.Row, 13) = IIf(Val("" & LastTotamt & "") <> 0, Format(Val("" & LastTotamt & ""), "0.00"), "")
                    .Item(.Row, 14) = IIf(Val("" & LastTotstnpcs & "") <> 0, Format(Val("" & LastTotstnpcs & ""), "0.00"), "")
                    For i = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, i, SBStyle)
                    Next
                    .Rows(.Row).Style = Styleb
                    .Rows(.Row).HeightDisplay = 30
                End If
            End If
            ' The branch sums are cleared after the last branch footer.
            LastTotqty = 0
            LastTotgwt = 0
            LastTotnwt = 0
            LastTotdiapcs = 0
            LastTotamt = 0
            LastTotstnpcs = 0
            ' The grand total covers only this section and appears only when a sum is non-zero and
            ' footers are allowed.
            If Val(Totgwt) <> 0 Or Val(Totdiapcs) <> 0 Or Val(Totqty) <> 0 Or Val(Totnwt) <> 0 Or Val(Totamt) <> 0 Or Val(Totstnpcs) <> 0 Then
                ' Like the other footers, the Grand Total needs the SALESREPTOTAL right.
                If TotalFoter = True Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1


                    ' The Grand Total label goes in column 4, like the other footer labels.
                    .Item(.Row, 4) = "Grand Total"

                    ' Grand Total pieces are written unformatted, as in the other footers.
                    .Item(.Row, 7) = IIf(Val("" & Totqty & "") <> 0, Val("" & Totqty & ""), "")
                    ' Totgwt came from column 8 and is written back with three decimals.
                    .Item(.Row, 8) = IIf(Val("" & Totgwt & "") <> 0, Format(Val("" & Totgwt & ""), "0.000"), "")
                    ' Totdiapcs holds the NetWeight sum, so three decimals are used here, as for
                    ' column 10 on detail rows.
                    .Item(.Row, 10) = IIf(Val("" & Totdiapcs & "") <> 0, Format(Val("" & Totdiapcs & ""), "0.000"), "")
                    ' Totnwt holds the Amount sum, so it is shown with two decimals in column 12.
                    .Item(.Row, 12) = IIf(Val("" & Totnwt & "") <> 0, Format(Val("" & Totnwt & ""), "0.00"), "")
                    .Item(.Row, 13) = IIf(Val("" & Totamt & "") <> 0, Format(Val("" & Totamt & ""), "0.00"), "")
                    .Item(.Row, 14) = IIf(Val("" & Totstnpcs & "") <> 0, Format(Val("" & Totstnpcs & ""), "0.00"), "")
                    For i = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, i, SBStyle)
                    Next
                    .Rows(.Row).Style = Styleb
                    .Rows(.Row).HeightDisplay = 30
                End If
            End If
            ' The return section uses the same table and layout, but only BillType SR rows.
            If ChkSR.Checked = True Then
                ' TempStr is cleared before the return query is built.
                TempStr = ""
                ' The return read uses the same column list and grouping as the sales read, so the
                ' grid code below can be shared index for index.
                TempStr = "select convert(varchar,RDate,103) BillDate,RecIssNo BillNo,SubProName,TagID,HUID," _
                    & "SUM(Pieces) Pieces,SUM(Weight) Weight,SUM(LessWeight) LessWeight,SUM(NetWeight) NetWeight,"
                ' Return rows get the same Metal label built from the stock type, with the stone
                ' suffix.
                TempStr = TempStr & "Null Rate,SUM(Amount) Amount,SUM(Tax) Tax,SUM(Total) Total,sum(DiaPcs) DiaPcs,sum(DiaWtCt) DiaWtCt,Sum(StnPcs) StnPcs,SUM(StnWt) StnWt,cast((select top 1 MetalName from " & MAINDB & ".Dbo.Metal where Metal_code=(select top 1 Metal_code from " & MAINDB & ".Dbo.StockType where StockTypeCode=D.StockTypeCode)) as varchar(100)) + (case when ISNULL(DiaStn,'')='' then '' else '-' + ISNULL(DiaStn,'') end) Metal,BranchName,CusName,Address,City,PinCode,State,Cell,PanNo,GstNo,"
                ' Rows are split by BillType alone, so any SR line in the table lands in this
                ' section, whatever RecIss it had.
                TempStr = TempStr & "TCusCode,SubCode,ProCode,RDate,RefNo,YearControl,Branch,RecIssNo from SKHUIDRep" & Trim(Node_ID) & " D where isnull(BillType,'') in('SR') "
                ' The grouping matches the sales read exactly.
                TempStr = TempStr & " group by D.StockTypeCode,Metal,(case when ISNULL(DiaStn,'')='' then '' else '-' + ISNULL(DiaStn,'') end),TCusCode,RDate,RefNo,YearControl,Branch,RecIssNo,SubProName,TagID,HUID,BranchName,CusName,Address,City,Pincode,State,Cell,PanNo,GstNo,SubCode,Procode "
                ' The same ordering is required, because the return loop uses the same break
                ' tests.
                TempStr = TempStr & " Order by BranchName,Metal,RDate,RecIssNo,SubProName"
                ' Str1 now points to a new reader over the return rows.
                Str1 = SKDATA(TempStr, RepTranCon)
                ' Adding two rows leaves one empty row between the sales section and the "Sales
                ' Return" title.
                .Rows.Count = .Rows.Count + 2


                ' The Sales Return title sits on the last of the two rows just added.
                .Row = .Rows.Count - 1
                For i = 0 To .Cols.Count - 1
                    ' The title text goes into every cell so that it merges across the grid like
                    ' the main title.
                    .Item(.Row, i) = "Sales Return"
                    .SetCellStyle(.Row, i, FSStyle5)
                Next
                ' The title row is allowed to merge and is centred like the other heading rows.
                .AllowMerging = AllowMergingEnum.Free
                .Rows(.Row).AllowMerging = True
                .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                .Rows(.Row).HeightDisplay = 30
                ' The start values are restored so the first return row gets a branch and a metal
                ' header again.
                LstBr = "XXXXXX"
                ' Both markers are reset, so a return branch with the same name as the last sales
                ' branch still gets a header.
                LstMetal = "XXXXXX"
                ' All sums start from zero here, so return totals never include sales.
                Totqty = 0
                ' Zeroing the section sums makes the second Grand Total cover returns only.
                Totgwt = 0
                Totdiapcs = 0
                Totnwt = 0
                Totamt = 0
                Totstnpcs = 0

                ' The metal sums are zeroed, so no Metal Total appears before the first return
                ' branch header.
                Lastqty = 0
                Lastgwt = 0
                Lastnwt = 0
                Lastdiapcs = 0
                Lastamt = 0
                Laststnpcs = 0

                ' The branch sums are zeroed so that returns start with clean branch totals.
                LastTotqty = 0
                LastTotgwt = 0
                LastTotnwt = 0
                LastTotdiapcs = 0
                LastTotamt = 0
                LastTotstnpcs = 0
                ' With no return rows only the Sales Return title is added, and no footers follow.
                Do While Str1.Read
                    ' The return loop repeats the sales loop's rules; any change to one loop has
                    ' to be made in the other to keep the two sections consistent.
                    If UCase(Trim(LstBr)) <> UCase(Trim("" & Str1("BranchName") & "")) Then
                        ' On the first return row the metal sums are zero, so this branch change
                        ' writes no footer.
                        If Val(Lastgwt) <> 0 Or Val(Lastnwt) <> 0 Or Val(Lastqty) <> 0 Or Val(Lastdiapcs) <> 0 Or Val(Lastamt) <> 0 Or Val(Laststnpcs) <> 0 Then
                            If TotalFoter = True Then
                                .Rows.Count = .Rows.Count + 1
                                .Row = .Rows.Count - 1


                                .Item(.Row, 4) = "Metal Total"
                                .Item(.Row, 7) = IIf(Val("" & Lastqty & "") <> 0, Val("" & Lastqty & ""), "")
                                .Item(.Row, 8) = IIf(Val("" & Lastgwt & "") <> 0, Format(Val("" & Lastgwt & ""), "0.000"), "")
                                .Item(.Row, 10) = IIf(Val("" & Lastnwt & "") <> 0, Format(Val("" & Lastnwt & ""), "0.000"), "")
                                .Item(.Row, 12) = IIf(Val("" & Lastdiapcs & "") <> 0, Format(Val("" & Lastdiapcs & ""), "0.00"), "")
                                .Item(.Row, 13) = IIf(Val("" & Lastamt & "") <> 0, Format(Val("" & Lastamt & ""), "0.00"), "")
                                .Item(.Row, 14) = IIf(Val("" & Laststnpcs & "") <> 0, Format(Val("" & Laststnpcs & ""), "0.00"), "")
                                For i = 0 To .Cols.Count - 1
                                    .SetCellStyle(.Row, i, SBStyle)
                                Next
                                .Rows(.Row).Style = Styleb
                                .Rows(.Row).HeightDisplay = 30
                            End If
                        End If
                        ' The metal sums are cleared on each return branch change.
                        Lastqty = 0
                        Lastgwt = 0
                        Lastnwt = 0
                        Lastdiapcs = 0
                        Lastamt = 0
                        Laststnpcs = 0
                        ' A Branch Total for returns is written only when a sum is non-zero.
                        If Val(LastTotgwt) <> 0 Or Val(LastTotnwt) <> 0 Or Val(LastTotqty) <> 0 Or Val(LastTotdiapcs) <> 0 Or Val(LastTotamt) <> 0 Or Val(LastTotstnpcs) <> 0 Then
                            If TotalFoter = True Then
                                .Rows.Count = .Rows.Count + 1
                                .Row = .Rows.Count - 1


                                .Item(.Row, 4) = "Branch Total"
                                .Item(.Row, 7) = IIf(Val("" & LastTotqty & "") <> 0, Val("" & LastTotqty & ""), "")
                                .Item(.Row, 8) = IIf(Val("" & LastTotgwt & "") <> 0, Format(Val("" & LastTotgwt & ""), "0.000"), "")
                                .Item(.Row, 10) = IIf(Val("" & LastTotnwt & "") <> 0, Format(Val("" & LastTotnwt & ""), "0.000"), "")
                                .Item(.Row, 12) = IIf(Val("" & LastTotdiapcs & "") <> 0, Format(Val("" & LastTotdiapcs & ""), "0.00"), "")
                                .Item(.Row, 13) = IIf(Val("" & LastTotamt & "") <> 0, Format(Val("" & LastTotamt & ""), "0.00"), "")
                                .Item(.Row, 14) = IIf(Val("" & LastTotstnpcs & "") <> 0, Format(Val("" & LastTotstnpcs & ""), "0.00"), "")
                                For i = 0 To .Cols.Count - 1
                                    .SetCellStyle(.Row, i, SBStyle)
                                Next
                                .Rows(.Row).Style = Styleb
                                .Rows(.Row).HeightDisplay = 30
                            End If
                        End If

                        ' The branch sums are cleared before the next return branch header.
                        LastTotqty = 0
                        LastTotgwt = 0
                        LastTotnwt = 0
                        LastTotdiapcs = 0
                        LastTotamt = 0
                        LastTotstnpcs = 0


                        ' The return branch header uses the same merge layout as in the sales
                        ' section.
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = UCase(Trim("" & Str1("BranchName") & ""))
                        .Item(.Row, 1) = UCase(Trim("" & Str1("BranchName") & ""))
                        .Item(.Row, 2) = UCase(Trim("" & Str1("BranchName") & ""))
                        .Item(.Row, 3) = UCase(Trim("" & Str1("BranchName") & ""))
                        .Item(.Row, 4) = UCase(Trim("" & Str1("BranchName") & ""))

                        For i = 0 To .Cols.Count - 1
                            .SetCellStyle(.Row, i, SBStyle7)
                        Next
                        ' LstBr is stored in the form the next comparison expects.
                        LstBr = UCase(Trim("" & Str1("BranchName") & ""))
                        ' The metal marker is reset so that each return branch opens with a metal
                        ' header.
                        LstMetal = "XXXXXX"
                        .AllowMerging = AllowMergingEnum.Free
                        .Rows(.Row).AllowMerging = True
                        .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    ' The metal break test for returns ignores case and surrounding spaces.
                    If UCase(Trim(LstMetal)) <> UCase(Trim("" & Str1("Metal") & "")) Then
                        ' Within one branch this closes the previous return metal group.
                        If Val(Lastgwt) <> 0 Or Val(Lastnwt) <> 0 Or Val(Lastqty) <> 0 Or Val(Lastdiapcs) <> 0 Or Val(Lastamt) <> 0 Or Val(Laststnpcs) <> 0 Then
                            If TotalFoter = True Then
                                .Rows.Count = .Rows.Count + 1
                                .Row = .Rows.Count - 1


                                .Item(.Row, 4) = "Metal Total"
                                .Item(.Row, 7) = IIf(Val("" & Lastqty & "") <> 0, Val("" & Lastqty & ""), "")
                                .Item(.Row, 8) = IIf(Val("" & Lastgwt & "") <> 0, Format(Val("" & Lastgwt & ""), "0.000"), "")
                                .Item(.Row, 10) = IIf(Val("" & Lastnwt & "") <> 0, Format(Val("" & Lastnwt & ""), "0.000"), "")
                                .Item(.Row, 12) = IIf(Val("" & Lastdiapcs & "") <> 0, Format(Val("" & Lastdiapcs & ""), "0.00"), "")
                                .Item(.Row, 13) = IIf(Val("" & Lastamt & "") <> 0, Format(Val("" & Lastamt & ""), "0.00"), "")
                                .Item(.Row, 14) = IIf(Val("" & Laststnpcs & "") <> 0, Format(Val("" & Laststnpcs & ""), "0.00"), "")
                                For i = 0 To .Cols.Count - 1
                                    .SetCellStyle(.Row, i, SBStyle)
                                Next
                                .Rows(.Row).Style = Styleb
                                .Rows(.Row).HeightDisplay = 30
                            End If
                        End If
                        ' The metal sums are cleared before the next return metal header.
                        Lastqty = 0
                        Lastgwt = 0
                        Lastnwt = 0
                        Lastdiapcs = 0
                        Lastamt = 0
                        Laststnpcs = 0

                        ' The return metal header repeats the label across columns 0 to 4.
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = UCase(Trim("" & Str1("Metal") & ""))
                        .Item(.Row, 1) = UCase(Trim("" & Str1("Metal") & ""))
                        .Item(.Row, 2) = UCase(Trim("" & Str1("Metal") & ""))
                        .Item(.Row, 3) = UCase(Trim("" & Str1("Metal") & ""))
                        .Item(.Row, 4) = UCase(Trim("" & Str1("Metal") & ""))
                        For i = 0 To .Cols.Count - 1
                            .SetCellStyle(.Row, i, SBStyle2)
                        Next
                        ' The stored label is compared with the next row's Metal.
                        LstMetal = UCase(Trim("" & Str1("Metal") & ""))
                        .AllowMerging = AllowMergingEnum.Free
                        .Rows(.Row).AllowMerging = True
                        .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    ' Return detail rows fill the same 38 columns as sales rows.
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 2) = Trim("" & Str1("BillDate") & "")
                    .Item(.Row, 3) = Trim("" & Str1("BillNo") & "")
                    .Item(.Row, 4) = Trim("" & Str1("SubProName") & "")
                    .Item(.Row, 5) = Trim("" & Str1("TagID") & "")
                    .Item(.Row, 6) = Trim("" & Str1("HUID") & "")
                    .Item(.Row, 7) = IIf(Val(Str1("Pieces") & "") <> 0, Val(Str1("Pieces") & ""), "")
                    .Item(.Row, 8) = IIf(Val(Str1("Weight") & "") <> 0, Format(Val(Str1("Weight") & ""), "0.000"), "")
                    .Item(.Row, 9) = IIf(Val(Str1("LessWeight") & "") <> 0, Format(Val(Str1("LessWeight") & ""), "0.000"), "")
                    .Item(.Row, 10) = IIf(Val(Str1("NetWeight") & "") <> 0, Format(Val(Str1("NetWeight") & ""), "0.000"), "")
                    ' Rate is NULL in the return query too, so this cell is always blank.
                    .Item(.Row, 11) = IIf(Val(Str1("Rate") & "") <> 0, Format(Val(Str1("Rate") & ""), "0.00"), "")
                    .Item(.Row, 12) = IIf(Val(Str1("Amount") & "") <> 0, Format(Val(Str1("Amount") & ""), "0.00"), "")
                    .Item(.Row, 13) = IIf(Val(Str1("Tax") & "") <> 0, Format(Val(Str1("Tax") & ""), "0.00"), "")
                    .Item(.Row, 14) = IIf(Val(Str1("Total") & "") <> 0, Format(Val(Str1("Total") & ""), "0.00"), "")
                    .Item(.Row, 15) = IIf(Val(Str1("DiaPcs") & "") <> 0, Val(Str1("DiaPcs") & ""), "")
                    .Item(.Row, 16) = IIf(Val(Str1("DiaWtCt") & "") <> 0, Format(Val(Str1("DiaWtCt") & ""), "0.000"), "")
                    .Item(.Row, 17) = IIf(Val(Str1("StnPcs") & "") <> 0, Val(Str1("StnPcs") & ""), "")
                    .Item(.Row, 18) = IIf(Val(Str1("StnWt") & "") <> 0, Format(Val(Str1("StnWt") & ""), "0.000"), "")
                    ' The Metal label goes into hidden column 19, as for sales.
                    .Item(.Row, 19) = Trim("" & Str1("Metal") & "")
                    .Item(.Row, 20) = Trim("" & Str1("BranchName") & "")
                    .Item(.Row, 21) = Trim("" & Str1("CusName") & "")
                    .Item(.Row, 22) = Trim("" & Str1("Address") & "")
                    ' The Area column stays empty for return rows too.
                    .Item(.Row, 23) = ""
                    .Item(.Row, 24) = Trim("" & Str1("City") & "")
                    .Item(.Row, 25) = Trim("" & Str1("PinCode") & "")
                    .Item(.Row, 26) = Trim("" & Str1("State") & "")
                    .Item(.Row, 27) = Trim("" & Str1("Cell") & "")
                    .Item(.Row, 28) = Trim("" & Str1("PanNo") & "")
                    .Item(.Row, 29) = Trim("" & Str1("GstNo") & "")
                    .Item(.Row, 30) = Val(Trim("" & Str1("TCusCode") & ""))
                    .Item(.Row, 31) = Val(Trim("" & Str1("SubCode") & ""))
                    .Item(.Row, 32) = Val(Trim("" & Str1("ProCode") & ""))
                    .Item(.Row, 33) = Trim("" & Str1("RDate") & "")
                    .Item(.Row, 34) = Val(Trim("" & Str1("RefNo") & ""))
                    .Item(.Row, 35) = Trim("" & Str1("YearControl") & "")
                    .Item(.Row, 36) = Val(Trim("" & Str1("Branch") & ""))
                    .Item(.Row, 37) = Val(Trim("" & Str1("RecIssNo") & ""))

                    ' The return section sums read back the displayed cells, like the sales
                    ' section.
                    Totqty = Val(Totqty) + Val("" & .Item(.Row, 7) & "")
                    Totgwt = Val(Totgwt) + Val("" & .Item(.Row, 8) & "")
                    ' Totdiapcs again takes column 10, matching where the Grand Total writes it.
                    Totdiapcs = Val(Totdiapcs) + Val("" & .Item(.Row, 10) & "")
                    ' Totnwt again takes Amount from column 12.
                    Totnwt = Val(Totnwt) + Val("" & .Item(.Row, 12) & "")
                    Totamt = Val(Totamt) + Val("" & .Item(.Row, 13) & "")
                    Totstnpcs = Val(Totstnpcs) + Val("" & .Item(.Row, 14) & "")

                    ' The metal sums for returns take the same six columns.
                    Lastqty = Val(Lastqty) + Val("" & .Item(.Row, 7) & "")
                    Lastgwt = Val(Lastgwt) + Val("" & .Item(.Row, 8) & "")
                    Lastnwt = Val(Lastnwt) + Val("" & .Item(.Row, 10) & "")
                    Lastdiapcs = Val(Lastdiapcs) + Val("" & .Item(.Row, 12) & "")
                    Lastamt = Val(Lastamt) + Val("" & .Item(.Row, 13) & "")
                    Laststnpcs = Val(Laststnpcs) + Val("" & .Item(.Row, 14) & "")

                    ' The branch sums for returns take the same six columns.
                    LastTotqty = Val(LastTotqty) + Val("" & .Item(.Row, 7) & "")
                    LastTotgwt = Val(LastTotgwt) + Val("" & .Item(.Row, 8) & "")
                    LastTotnwt = Val(LastTotnwt) + Val("" & .Item(.Row, 10) & "")
                    LastTotdiapcs = Val(LastTotdiapcs) + Val("" & .Item(.Row, 12) & "")
                    LastTotamt = Val(LastTotamt) + Val("" & .Item(.Row, 13) & "")
                    LastTotstnpcs = Val(LastTotstnpcs) + Val("" & .Item(.Row, 14) & "")
                Loop
                ' This closes the last return metal group after the loop.
                If Val(Lastgwt) <> 0 Or Val(Lastnwt) <> 0 Or Val(Lastqty) <> 0 Or Val(Lastdiapcs) <> 0 Or Val(Lastamt) <> 0 Or Val(Laststnpcs) <> 0 Then
                    If TotalFoter = True Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1

                        ' This is the final Metal Total for returns.
                        .Item(.Row, 4) = "Metal Total"
                        .Item(.Row, 7) = IIf(Val("" & Lastqty & "") <> 0, Val("" & Lastqty & ""), "")
                        .Item(.Row, 8) = IIf(Val("" & Lastgwt & "") <> 0, Format(Val("" & Lastgwt & ""), "0.000"), "")
                        .Item(.Row, 10) = IIf(Val("" & Lastnwt & "") <> 0, Format(Val("" & Lastnwt & ""), "0.000"), "")
                        .Item(.Row, 12) = IIf(Val("" & Lastdiapcs & "") <> 0, Format(Val("" & Lastdiapcs & ""), "0.00"), "")
                        .Item(.Row, 13) = IIf(Val("" & Lastamt & "") <> 0, Format(Val("" & Lastamt & ""), "0.00"), "")
                        .Item(.Row, 14) = IIf(Val("" & Laststnpcs & "") <> 0, Format(Val("" & Laststnpcs & ""), "0.00"), "")
                        For i = 0 To .Cols.Count - 1
                            .SetCellStyle(.Row, i, SBStyle)
                        Next
                        .Rows(.Row).Style = Styleb
                        .Rows(.Row).HeightDisplay = 30
                    End If
                End If
                ' The metal sums are cleared after the final return metal footer.
                Lastqty = 0
                Lastgwt = 0
                Lastnwt = 0
                Lastdiapcs = 0
                Lastamt = 0
                Laststnpcs = 0
                ' This closes the last return branch, under the same non-zero and right checks.
                If Val(LastTotgwt) <> 0 Or Val(LastTotnwt) <> 0 Or Val(LastTotqty) <> 0 Or Val(LastTotdiapcs) <> 0 Or Val(LastTotamt) <> 0 Or Val(LastTotstnpcs) <> 0 Then
                    If TotalFoter = True Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1


                        .Item(.Row, 4) = "Branch Total"
                        .Item(.Row, 7) = IIf(Val("" & LastTotqty & "") <> 0, Val("" & LastTotqty & ""), "")
                        .Item(.Row, 8) = IIf(Val("" & LastTotgwt & "") <> 0, Format(Val("" & LastTotgwt & ""), "0.000"), "")
                        .Item(.Row, 10) = IIf(Val("" & LastTotnwt & "") <> 0, Format(Val("" & LastTotnwt & ""), "0.000"), "")
                        .Item(.Row, 12) = IIf(Val("" & LastTotdiapcs & "") <> 0, Format(Val("" & LastTotdiapcs & ""), "0.00"), "")
                        .Item(.Row, 13) = IIf(Val("" & LastTotamt & "") <> 0, Format(Val("" & LastTotamt & ""), "0.00"), "")
                        .Item(.Row, 14) = IIf(Val("" & LastTotstnpcs & "") <> 0, Format(Val("" & LastTotstnpcs & ""), "0.00"), "")
                        For i = 0 To .Cols.Count - 1
                            .SetCellStyle(.Row, i, SBStyle)
                        Next
                        .Rows(.Row).Style = Styleb
                        .Rows(.Row).HeightDisplay = 30
                    End If
                End If
                ' The branch sums are cleared before the return Grand Total.
                LastTotqty = 0
                LastTotgwt = 0
                LastTotnwt = 0
                LastTotdiapcs = 0
                LastTotamt = 0
                LastTotstnpcs = 0
                ' The return Grand Total appears only when returns have a non-zero sum.
                If Val(Totgwt) <> 0 Or Val(Totdiapcs) <> 0 Or Val(Totqty) <> 0 Or Val(Totnwt) <> 0 Or Val(Totamt) <> 0 Or Val(Totstnpcs) <> 0 Then
                    If TotalFoter = True Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1


                        .Item(.Row, 4) = "Grand Total"

                        ' The return Grand Total uses the same column mapping as the sales Grand
                        ' Total.
                        .Item(.Row, 7) = IIf(Val("" & Totqty & "") <> 0, Val("" & Totqty & ""), "")
                        .Item(.Row, 8) = IIf(Val("" & Totgwt & "") <> 0, Format(Val("" & Totgwt & ""), "0.000"), "")
                        ' Column 10 shows the NetWeight sum held in Totdiapcs.
                        .Item(.Row, 10) = IIf(Val("" & Totdiapcs & "") <> 0, Format(Val("" & Totdiapcs & ""), "0.000"), "")
                        ' Column 12 shows the Amount sum held in Totnwt.
                        .Item(.Row, 12) = IIf(Val("" & Totnwt & "") <> 0, Format(Val("" & Totnwt & ""), "0.00"), "")
                        .Item(.Row, 13) = IIf(Val("" & Totamt & "") <> 0, Format(Val("" & Totamt & ""), "0.00"), "")
                        .Item(.Row, 14) = IIf(Val("" & Totstnpcs & "") <> 0, Format(Val("" & Totstnpcs & ""), "0.00"), "")
                        For i = 0 To .Cols.Count - 1
                            .SetCellStyle(.Row, i, SBStyle)
                        Next
                        .Rows(.Row).Style = Styleb
                        .Rows(.Row).HeightDisplay = 30
                    End If
                End If
            End If
            ' Sizing runs once, after every row exists, so widths cover titles, details and
            ' footers.
            .AutoSizeCols()
            ' The row heights are adjusted after the columns are sized, so wrapped text fits the
            ' final widths.
            .AutoSizeRows()
            ' Refresh repaints the grid with all the new rows and styles.
            .Refresh()
            ' Focus moves to the grid so the user can scroll the report at once.
            .Focus()
        End With
    End Sub
End Class
