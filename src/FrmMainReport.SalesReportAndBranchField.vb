' Builds a sales summary for the chosen date range, shows it in the RepBranchIssueReport form, and
' handles keys and focus for the branch picker. Button1_Click first clears the node's work tables,
' stamps the run with server time plus Node_ID, and stores that stamp in SKSalPDates. It then sums
' matching rows from the local sales table into a per-node table through TranCon. When an estimate
' server is configured, it also adds rows from a second sales table on that server with UNION ALL.
' A second pass on RepTranCon merges those rows across branches into a shared table; then the
' report labels are set and CmdReport_Click is invoked directly. Both radio paths follow this
' order and differ only in grouping and in what fills ProductGroup.
Imports System.Data.SqlClient
Partial Public Class FrmMainReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A failing step shows the same message and exits without undoing earlier steps; leftover
    ''' tables are cleared by the SKCLEAR calls at the start of the next run.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' The per-node and shared work tables are cleared before being rebuilt, because CREATE
        ' TABLE and SELECT ... INTO below fail on SQL Server when the target table already exists.
        SKCLEAR("SKSalesPrints" & Trim(Node_ID), RepTranCon)
        SKCLEAR("SKSalesPrints", RepTranCon)
        SKCLEAR("SKSalesPrints1" & Trim(Node_ID), RepTranCon)
        SKCLEAR("SKSalesPrints1", RepTranCon)
        SKCLEAR("SKSalPDates" & Trim(Node_ID), RepTranCon)

        Dim I As Integer
        Dim J As String = ""
        Dim mrd As SqlDataReader
        ' GetDate is selected from Code only to read the server clock, so one row comes back per
        ' Code row; if Code is empty, Read returns False and the run stops.
        mrd = SKDATA("Select GetDate() Dates from Code", MainCon)
        If mrd.Read Then
            ' J becomes PrintDates on every result row: server time to the second followed by the
            ' trimmed Node_ID, so two nodes running in the same second still get different keys.
            J = Format(mrd("Dates"), "ddMMMyyyyHHmmss") & Trim(Node_ID)
        Else
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Anand")
            Exit Sub
        End If
        ' Only PrintDates is filled below; the other columns are left null by this handler.
        If SKCREATE("Create table SKSalPDates" & Trim(Node_ID) & " (PrintDates varchar(100),ReportName1 Varchar(100),ReportName2 Varchar(100),Sno int,Rep3 Varchar(100),Rep4 Varchar(100),Rep5 Varchar(100),Rep6 Varchar(100),Rep7 Varchar(100),Rep8 Varchar(100),Rep9 Varchar(100),Rep10 Varchar(100),Rep11 Varchar(100),Rep12 Varchar(100),Rep13 Varchar(100),Rep14 Varchar(100),Rep15 Varchar(100),Rep16 Varchar(100),Rep17 Varchar(100),Rep18 Varchar(100),Rep19 Varchar(100),Rep20 Varchar(100))", RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Anand")
            Exit Sub
        End If
        If SKCREATE("Insert into SKSalPDates" & Trim(Node_ID) & " (PrintDates) values ('" & (Trim(J)) & "')", RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Anand")
            Exit Sub
        End If
        Dim Br As Integer
        Dim str As String
        Dim StrSales() As String
        Dim StrAmount As String = ""
        ' StrEstimate stays empty unless both the ESTIMATESERVER and ESTIMATECODE parameters are
        ' non-blank, and an empty value turns off the second union branch below.
        StrEstimate = ""
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            StrEstimate = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(StrEstimate) <> "" Then
                ' For company SRRE0 the configured estimate code is replaced by SRRB4 before the
                ' prefix is built.
                If UCase(Trim(compcode)) = "SRRE0" Then
                    StrEstimate = "SRRB4"
                End If
                StrEstimate = "[" & SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "]." & StrEstimate
                ' Mid from position Len-3 keeps the last four characters of TRANDB, so a name like
                ' ABCD1234 gives 1234 and the prefix becomes [server].<code>1234.Dbo., a four-part
                ' name ready to have sales appended.
                StrEstimate = StrEstimate & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            End If
        End If
        I = 0
        ' Only indexes 0 and 1 of StrSales are set; index 0 stays empty so the first branch reads
        ' the plain sales table in TranCon's current database.
        ReDim StrSales(100)
        I = 0
        ' Designer mode groups by SubCode, Branch and Maker and puts the maker's customer name in
        ' the ProductGroup column; the other mode groups by SubCode and Branch and uses the real
        ' product group name.
        If RadioDesigner.Checked = True Then
            If Trim(StrEstimate) <> "" Then I = 1
            str = ""
            For Br = 0 To I
                StrSales(Br) = ""
                If Br = 1 Then StrSales(Br) = StrEstimate
                If Trim(str) <> "" Then
                    str = str & " union all "
                End If
                str = str & " select '" & (Trim(J)) & "' PrintDates,Max(RDate) RDate,Max(RecIssNo) RecIssNo,Branch,Null TagID,"
                str = str & "(select top 1 StockGroup from " & MAINDB & ".Dbo.StockGroup where StockGroupCode=(select top 1 StockGroupCode from " & MAINDB & ".Dbo.ProductGroup where ProductGroupCode="
                str = str & "(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where ProCode="
                str = str & "(select top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)))) StockGroup,"
                str = str & "(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.Maker) ProductGroup,"
                str = str & "(select top 1 ProName from " & MAINDB & ".Dbo.Product where ProCode=(select top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) ProName,"
                str = str & "(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProName,"
                str = str & "(select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName, "
                str = str & "(Select Top 1 MetalName from " & MAINDB & ".dbo.Metal where MetalCode=(select top 1 Metal from " & MAINDB & ".Dbo.Product where ProCode=(select top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode))) MetalName,"
                str = str & "Null Maker, "
                str = str & "sum(Pieces) Pieces,sum(Weight) Weight,sum(NetWeight) NetWeight,sum(Lessweight) Lessweight,sum(DiaWtCt) DiaWtCt,sum(Total) Amount"
                ' Only the Br = 0 SELECT carries INTO; in a UNION ALL, the INTO on the first
                ' SELECT creates the table from the combined result. The target is qualified with
                ' RepTranDB because this statement runs on TranCon.
                str = str & " " & IIf(Br = 0, " into " & RepTranDB & ".Dbo.SKSalesPrints1" & Trim(Node_ID) & " ", "") & " from " & StrSales(Br) & "sales d where ISNULL(de,'')<>'Y' "
                ' Dates are sent as dd/MMM/yyyy literals so the month appears as a name rather
                ' than a number whose order could be misread.
                str = str & " and RecIss='I' and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                ' Rows count only when de is not 'Y', RecIss is 'I', RDate is inside the inclusive
                ' range and TagId is non-blank. TCuscodeD is appended as raw SQL before GROUP BY,
                ' so it must be empty or begin with a conjunction such as and.
                str = str & " and isnull(TagId,'')<>'' " & TCuscodeD & " group by D.SubCode,D.Branch,D.Maker "
            Next Br
            str = str & " Order by PrintDates,ProductGroup,ProName,SubProName"
            If SKCREATE(str, TranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Anand")
                Exit Sub
            End If
            ' Runs on RepTranCon with an unqualified name, so that connection must point at
            ' RepTranDB, where the table was just created.
            str = "UpDate SKSalesPrints1" & Trim(Node_ID) & " Set Branch=0,BranchName=''"
            If SKCREATE(str, RepTranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Anand")
                Exit Sub
            End If
            ' The regroup drops Branch, RDate, RecIssNo, TagId and Maker from the key. Rows for
            ' the same sub-product from different branches, makers or the estimate source fold
            ' into one; for example, rows of 3 and 2 pieces become one row of 5. The result goes
            ' to the shared table without the node suffix.
            str = "Select PrintDates,Null RDate,Null RecIssNo,0 Branch,Null TagId,StockGroup,ProductGroup,ProName,SubProName,'' BranchName,MetalName,Null Maker,"
            str = str & " sum(Pieces) Pieces,sum(Weight) Weight,sum(NetWeight) NetWeight,sum(Lessweight) Lessweight,sum(DiaWtCt) DiaWtCt,sum(Amount) Amount into SKSalesPrints1 from SKSalesPrints1" & Trim(Node_ID) & " "
            str = str & " group by PrintDates,StockGroup,ProductGroup,ProName,SubProName,MetalName"
            If SKCREATE(str, RepTranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Anand")
                Exit Sub
            End If
            ' Closing and then reopening gives a fresh report form before its labels are filled.
            RepBranchIssueReport.Close()
            RepBranchIssueReport.Show()
            ' BranchIssueFilter is set before CmdReport_Click is called, so the report build sees
            ' SALESREPORTM on this path and SALESREPORTMP on the other.
            BranchIssueFilter = "SALESREPORTM"
            RepBranchIssueReport.LblReportName.Text = "MAIN REPORT"
            ' Listed company codes get fixed heading lines; any other code gets placeholder
            ' captions.
            If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRE0" Then
                str = "KR GOLDEN ORNAMENTS"
                If UCase(Trim(compcode)) = "SRRE0" Then
                    str = "KR GOLDEN ORNAMENTS"
                End If
                RepBranchIssueReport.LblHead.Text = str
                str = "18/3, Lake View Street, Near Clock Tower"
                RepBranchIssueReport.LblSite.Text = str
                str = "RIVERTOWN - 600 001."
                RepBranchIssueReport.LblMeterial.Text = str
                str = "TAMIL NADU. INDIA"
                RepBranchIssueReport.LblVehicle.Text = str
            Else
                str = "Name"
                RepBranchIssueReport.LblHead.Text = str
                str = "Address"
                RepBranchIssueReport.LblSite.Text = str
                str = "City"
                RepBranchIssueReport.LblMeterial.Text = str
                str = "State"
                RepBranchIssueReport.LblVehicle.Text = str
            End If
            ' The on-screen range uses dd/MM/yyyy, unlike the month-name form sent to SQL.
            str = "SALES REPORT FROM " & Format(DtpFrDate.Value, "dd/MM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MM/yyyy")
            RepBranchIssueReport.LblDate.Text = str
            RepBranchIssueReport.Text = "SALES REPORT"
            RepBranchIssueReport.LblTrans.Text = "SALES REPORT"
            ' Report generation starts by calling the report form's button handler directly, with
            ' its button as sender and E1 as the event args.
            RepBranchIssueReport.CmdReport_Click(RepBranchIssueReport.CmdReport, E1)
        Else
            If Trim(StrEstimate) <> "" Then I = 1
            str = ""
            For Br = 0 To I
                StrSales(Br) = ""
                If Br = 1 Then StrSales(Br) = StrEstimate
                If Trim(str) <> "" Then
                    str = str & " union all "
                End If
                str = str & " select '" & (Trim(J)) & "' PrintDates,Max(RDate) RDate,Max(RecIssNo) RecIssNo,Branch,Null TagID,"
                str = str & "(select top 1 StockGroup from " & MAINDB & ".Dbo.StockGroup where StockGroupCode=(select top 1 StockGroupCode from " & MAINDB & ".Dbo.ProductGroup where ProductGroupCode="
                str = str & "(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where ProCode="
                str = str & "(select top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)))) StockGroup,"
                ' In this mode ProductGroup holds the product group name, found by walking
                ' SubProduct to Product to ProductGroup.
                str = str & "(select top 1 ProductGroup from " & MAINDB & ".Dbo.ProductGroup where ProductGroupCode="
                str = str & "(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where ProCode="
                str = str & "(select top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode))) ProductGroup,"
                str = str & "(select top 1 ProName from " & MAINDB & ".Dbo.Product where ProCode=(select top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) ProName,"
                str = str & "(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProName,"
                str = str & "(select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName, "
                str = str & "(Select Top 1 MetalName from " & MAINDB & ".dbo.Metal where MetalCode=(select top 1 Metal from " & MAINDB & ".Dbo.Product where ProCode=(select top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode))) MetalName,"
                str = str & "Null Maker, "
                str = str & "sum(Pieces) Pieces,sum(Weight) Weight,sum(NetWeight) NetWeight,sum(Lessweight) Lessweight,sum(DiaWtCt) DiaWtCt,sum(Total) Amount"
                str = str & " " & IIf(Br = 0, " into " & RepTranDB & ".Dbo.SKSalesPrints" & Trim(Node_ID) & " ", "") & " from " & StrSales(Br) & "sales d where ISNULL(de,'')<>'Y' "
                ' Same filters as the designer path, but the grouping leaves out Maker, so all
                ' makers of one sub-product in one branch are summed together.
                str = str & " and RecIss='I' and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(TagId,'')<>'' " & TCuscodeD & " group by D.SubCode,D.Branch "
            Next Br
            str = str & " Order by PrintDates,ProductGroup,ProName,SubProName"
            If SKCREATE(str, TranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Anand")
                Exit Sub
            End If

            ' Same per-node cleanup and cross-branch regroup as the designer path, but the output
            ' goes to SKSalesPrints instead of SKSalesPrints1.
            str = "UpDate SKSalesPrints" & Trim(Node_ID) & " Set Branch=0,BranchName=''"
            If SKCREATE(str, RepTranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Anand")
                Exit Sub
            End If
            str = "Select PrintDates,Null RDate,Null RecIssNo,0 Branch,Null TagId,StockGroup,ProductGroup,ProName,SubProName,'' BranchName,MetalName,Null Maker,"
            str = str & " sum(Pieces) Pieces,sum(Weight) Weight,sum(NetWeight) NetWeight,sum(Lessweight) Lessweight,sum(DiaWtCt) DiaWtCt,sum(Amount) Amount into SKSalesPrints from SKSalesPrints" & Trim(Node_ID) & " "
            str = str & " group by PrintDates,StockGroup,ProductGroup,ProName,SubProName,MetalName"
            If SKCREATE(str, RepTranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Anand")
                Exit Sub
            End If
            RepBranchIssueReport.Close()
            RepBranchIssueReport.Show()
            BranchIssueFilter = "SALESREPORTMP"
            RepBranchIssueReport.LblReportName.Text = "MAIN REPORT"
            If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRE0" Then
                str = "KR GOLDEN ORNAMENTS"
                If UCase(Trim(compcode)) = "SRRE0" Then
                    str = "KR GOLDEN ORNAMENTS"
                End If
                RepBranchIssueReport.LblHead.Text = str
                str = "18/3, Lake View Street, Near Clock Tower"
                RepBranchIssueReport.LblSite.Text = str
                str = "RIVERTOWN - 600 001."
                RepBranchIssueReport.LblMeterial.Text = str
                str = "TAMIL NADU. INDIA"
                RepBranchIssueReport.LblVehicle.Text = str
            Else
                str = "Name"
                RepBranchIssueReport.LblHead.Text = str
                str = "Address"
                RepBranchIssueReport.LblSite.Text = str
                str = "City"
                RepBranchIssueReport.LblMeterial.Text = str
                str = "State"
                RepBranchIssueReport.LblVehicle.Text = str
            End If
            str = "SALES REPORT FROM " & Format(DtpFrDate.Value, "dd/MM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MM/yyyy")
            RepBranchIssueReport.LblDate.Text = str
            RepBranchIssueReport.Text = "SALES REPORT"
            RepBranchIssueReport.LblTrans.Text = "SALES REPORT"
            RepBranchIssueReport.CmdReport_Click(RepBranchIssueReport.CmdReport, E1)
        End If
    End Sub
    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        ' BackColorSk is called with 1 on entry and with 0 only on a valid leave.
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        ' Enter moves focus on to the from-date picker.
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 passes a query for branches whose Active flag is not N (a null flag counts as
            ' active) to FillListView, and the returned control is assigned back to CboBranch.
            CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "")
        End If
    End Sub
    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        ' Users who are not head office must tick at least one branch. While none is ticked, focus
        ' returns here and the BackColorSk(sender, 0) call is skipped.
        If HeadOffice = False And CboBranch.CheckedItems.Count = 0 Then
            MsgBox("Invalid Branch Selection")
            CboBranch.Focus()
            Exit Sub
        End If
        BackColorSk(sender, 0)
    End Sub
End Class
