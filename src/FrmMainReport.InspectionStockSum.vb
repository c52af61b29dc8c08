' Builds an inspection stock summary in two SQL passes. First it gathers inspection rows and their
' stone rows into a per-node work table. The rows come from the current database and, when an
' estimate server is configured, also from a linked estimate database. Then it reshapes that table
' into a second per-node table holding, for each metal, an opening balance, the issue and receipt
' lines in the date range, and a closing balance. The function returns False until both creates
' have been issued, then True.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Resources
Partial Public Class FrmMainReport
    Inherits System.Windows.Forms.Form

    Private Function InspectionStockSum(ByVal PrintDates As String) As Object
        InspectionStockSum = False
        ' A blank weight choice falls back to NETWEIGHT before the report is built.
        If Trim(CboWeight.Text) = "" Then CboWeight.Text = "NETWEIGHT"
        Dim TCuscodeCon, TCuscodeBCon As String
        TCuscodeCon = ""
        TCuscodeBCon = ""
        ' TCuscodeT is appended straight after each where clause below, so it must be empty or
        ' continue that clause with its own connective.
        TCuscodeCon = TCuscodeT
        TCuscodeBCon = TCuscodeB
        Dim TrEstimate As String
        Dim Cmd As SqlCommand
        Dim Rs As SqlDataReader
        Dim Sql As String
        Dim Tempvar As Integer
        TrEstimate = ""
        TrEstimate = ""
        ' The estimate prefix is built only when an estimate server is set and an estimate code
        ' exists. It takes the form "[server].code" plus the last four characters of TRANDB plus
        ' ".Dbo.". For example, a seven-character TRANDB gives Mid(…, 4), which is its last four
        ' characters.
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            TrEstimate = SKPARAMCONTROL("ESTIMATECODE", "ParamText")

            If Trim(TrEstimate) <> "" Then
                ' The code override happens before prefixing, so the server name and TRANDB suffix
                ' still apply to it.
                If UCase(Trim(compcode)) = "SRRE0" Then

                    TrEstimate = "SRRB4"
                End If
                TrEstimate = "[" & SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "]." & TrEstimate
                TrEstimate = TrEstimate & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            End If
        End If
        Tempvar = 0
        Dim DBName(100) As String
        Tempvar = 0
        ' Tempvar is the loop's upper bound: 0 reads only local tables, while 1 also reads the
        ' estimate copies through the prefix.
        If Trim(TrEstimate) <> "" Then
            Tempvar = 1

        End If
        Dim StrTable As String
        StrTable = ""
        ' On pass 0 DBName is empty, so the table names resolve in the connection's own database.
        ' Only that first select carries INTO, so it defines the new table, and every later union
        ' all branch must match its column count and types.
        For I As Integer = 0 To Tempvar
            DBName(I) = ""
            If I = 1 Then DBName(I) = TrEstimate
            If Trim(StrTable) <> "" Then StrTable = StrTable & " union all "
            ' Diamond and stone parts are removed from amount and tax because the stone branch
            ' reports them, so each value counts once. For example, Amount 1000, DiamondAmt 200
            ' and StoneAmt 50 give 750, and a null part counts as zero.
            StrTable = StrTable & " select BillNo,RDate,Metal,(select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode) ItemName,TagId,Pieces,Weight,NetWeight,Rate,' ' StoneCalc,isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0) Amount,isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0) Tax,(isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))+(isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)) Total,BillType,RecIss,Purity,Wastage,MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,HMFix,HMGm,HMPcs,HMPer,GRate,SRate,OpenCloseSet,TCusCode" & _
            " " & IIf(I = 0, " into " & RepTranDB & ".Dbo.SKInsRepMain" & Trim(Node_ID), "") & _
            " from " & DBName(I) & "InspTrans T where Rdate <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
            StrTable = StrTable & TCuscodeCon

            ' Stone rows carry GrsWeight as both gross and net weight.
            StrTable = StrTable & " union all" & _
            " Select BillNo,RDate,Metal,(select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=T.stoneSubCode) ItemName,TagId,Pieces,GrsWeight Weight,GrsWeight NetWeight,Rate,StoneCalc,Amount,Tax,Total,BillType,RecIss,Purity,Wastage,MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,HMFix,HMGm,HMPcs,HMPer,GRate,SRate,OpenCloseSet,TCusCode from " & DBName(I) & "InspTransSTONE T where Rdate <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
            StrTable = StrTable & TCuscodeCon
        Next I
        ' Both work tables are cleared first because the creates below use SELECT INTO, which
        ' needs an absent target.
        SKCLEAR("SKInsRepMain" & Trim(Node_ID), RepTranCon)

        SKCLEAR("SKInsRepMain1" & Trim(Node_ID), RepTranCon)

        ' This runs on TranCon, but the INTO target is qualified with RepTranDB, so the table
        ' lands where the second pass reads it.
        SKCREATE(StrTable, TranCon)
        '-----------------------------Total Sale 
        StrTable = "Select (Select Top 1 MetalName from " & MAINDB & ".dbo.Metal where MetalCode=D.Metal) MetalName,(Select Top 1 MetalOrder from " & MAINDB & ".dbo.Metal where MetalCode=D.Metal) MetalOrder,0 Sno,'OPENING' TYPE,METAL,Null RDate,Null ItemName,sum(case when RecIss='I' then Pieces else -pieces end) Pieces,SUM(case when RecIss='I' then Weight else -Weight end) Weight,SUM(case when RecIss='I' then NetWeight else -NetWeight end) NetWeight,SUM(case when RecIss='I' then Amount else -Amount end) Amount,sum(case when RecIss='I' then Tax else -Tax End) Tax,sum(case when RecIss='I' then Total else -Total end) Total,Null TagId,Null TCusCode,' OPENING' CusName into SKInsRepMain1" & Trim(Node_ID) & " from SKInsRepMain" & Trim(Node_ID) & " D"
        StrTable = StrTable & " where RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'"
        StrTable = StrTable & " group by metal"

        StrTable = StrTable & " union all" & _
                     " select (Select Top 1 MetalName from " & MAINDB & ".dbo.Metal where MetalCode=D.Metal) MetalName,(Select Top 1 MetalOrder from " & MAINDB & ".dbo.Metal where MetalCode=D.Metal) MetalOrder,1 Sno,'ISSUE' TYPE,METAL,RDate,ItemName,Pieces,Weight,NetWeight,Amount,Tax,Total,TagId,TCusCode,(Select Top 1 CusName from " & MAINDB & ".dbo.Customer where CusCode=D.TCusCode) CusName from SKInsRepMain" & Trim(Node_ID) & " D"
        ' Between includes both end dates.
        StrTable = StrTable & " where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and reciss='I'"
        StrTable = StrTable & " union all" & _
                                 " select (Select Top 1 MetalName from " & MAINDB & ".dbo.Metal where MetalCode=D.Metal) MetalName,(Select Top 1 MetalOrder from " & MAINDB & ".dbo.Metal where MetalCode=D.Metal) MetalOrder,2 Sno,'RECEIPT' TYPE,METAL,RDate,ItemName,Pieces,Weight,NetWeight,Amount,Tax,Total,TagId,TCusCode,(Select Top 1 CusName from " & MAINDB & ".dbo.Customer where CusCode=D.TCusCode) CusName from SKInsRepMain" & Trim(Node_ID) & " D"
        StrTable = StrTable & " where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and reciss='R'"

        ' Closing applies the same signed sum up to the to date, so it equals opening plus
        ' in-range issues minus in-range receipts.
        StrTable = StrTable & " union all" & _
        " select (Select Top 1 MetalName from " & MAINDB & ".dbo.Metal where MetalCode=D.Metal) MetalName,(Select Top 1 MetalOrder from " & MAINDB & ".dbo.Metal where MetalCode=D.Metal) MetalOrder,999 Sno,'CLOSING' TYPE,METAL,Null RDate,Null ItemName,sum(case when RecIss='I' then Pieces else -Pieces end) Pieces,SUM(case when RecIss='I' then Weight else -Weight end) Weight,SUM(case when RecIss='I' then NetWeight else -NetWeight end) NetWeight,SUM(case when RecIss='I' then Amount else -Amount end) Amount,sum(case when RecIss='I' then Tax else -Tax end) Tax,sum(case when RecIss='I' then Total else -Total end) Total,Null TagId,Null TCusCode,' CLOSING' CusName from SKInsRepMain" & Trim(Node_ID) & " D"
        StrTable = StrTable & " where RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
        StrTable = StrTable & " group by metal"

        ' Sno values 0, 1, 2 and 999 order opening, issues, receipts and closing within each
        ' metal.
        StrTable = StrTable & " order by METAL,Sno"
        ' This runs on RepTranCon, where the first table is read by its unqualified name.
        SKCREATE(StrTable, RepTranCon)
        InspectionStockSum = True

    End Function
End Class
