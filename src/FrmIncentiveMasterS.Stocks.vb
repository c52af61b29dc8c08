' Collects stock movements up to the chosen date into a work table named by Node_ID. It reads
' tagged items, untagged items and the stones of both, from the current database and, when
' configured, from one estimate database on another server. Receipts go in as positive values and
' issues as negative ones, so sums give balances. After optional size and branch overrides, the
' rows are grouped by product, sub-product, tag type, size, branch and tag into a second per-node
' table. Each table is cleared just before the SELECT INTO that creates it, because SELECT INTO
' cannot write to a table that already exists.
Imports System.Data.SqlClient
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports ADODB
Partial Public Class FrmIncentiveMasterS
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' StrFilter is added unchanged to every where clause, including the final grouping query, so
    ''' it must be empty or start with " and ".
    ''' </summary>
    Private Sub Stocks(ByVal StrFilter As String)
        Dim [Partial] As Boolean
        Dim RateType As String
        Dim Repquery As String
        Dim Group As String
        Dim i As Integer
        Dim DBName As String
        Dim ColArray As String
        Dim CheckCond As Boolean
        Dim FromDate, TodDate As Date
        Dim Stock As String
        Dim Opening As Integer
        Dim StockOrder As Boolean
        Dim DBArray() As String
        ColArray = ""
        Stock = ""
        DBName = ""
        [Partial] = False
        StockOrder = False
        ' With this fixed start, all history up to the picked date is counted.
        FromDate = "31/Dec/2000"
        TodDate = Format(DtpToDate.Value, "dd/MMM/yyyy")
        ' Names the rate column. Each row's RateId below is this rate multiplied by the row's
        ' pieces.
        RateType = "RateID"

        ColArray = ""
        Dim RepName As String
        RepName = ""
        ' The estimate source is used only when both the server parameter and the code parameter
        ' are non-empty.
        CheckCond = Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> ""
        If CheckCond = True Then
            RepName = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            CheckCond = Trim(RepName) <> ""
            If CheckCond = True Then
                RepName = SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "." & RepName
                ' The database name ends with the last four characters of TRANDB. With server
                ' "EST", code "ESTDB" and TRANDB "TRANABCD", this gives "EST.ESTDBABCD.Dbo.".
                RepName = RepName & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            End If
        End If
        Repquery = ""
        Dim k As Integer = 0
        ReDim DBArray(100)
        k = 0
        CheckCond = Trim(RepName) <> ""
        ' k is 1 only when an estimate prefix was built, which adds a second pass of the loop.
        If CheckCond = True Then k = 1
        Repquery = ""

        ' Pass 0 reads the current database, where DBArray(0) is an empty prefix. Pass 1 puts
        ' RepName in front of every table name.
        For i = 0 To k
            DBArray(i) = ""
            CheckCond = i = 1
            If CheckCond = True Then DBArray(i) = RepName
            CheckCond = Trim(Repquery) <> ""
            ' Parts from the second pass are joined to the first with union all, so every part
            ' must keep the same column list and order.
            If CheckCond = True Then Repquery = Repquery & " union all "
            ' Only this first part carries the INTO clause, because i is 0, and in a union that
            ' sends every part into the work table. Tagged items count when they are not deleted
            ' and, by the end date, not yet issued (IDate empty or later).
            Repquery = Repquery & " Select 0 SNO,BType,Remarks,RDate,De,TagId,T.TagNo,Pieces,GrsWeight,NetWeight,LessWeight,isnull(" & Trim(RateType) & ",0)*isnull(Pieces,0) RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath " & IIf(i = 0, " into " & RepTranDB & ".Dbo.SKTAGCHPLUSS" & Trim(Node_ID) & " ", "") & " from " & DBArray(i) & "Taged T where Rdate Between '" & Format(FromDate, "dd/MMM/yyyy") & "' and '" & Format(TodDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' and (isnull(T.IDate,'')='' or Isnull(T.IDate,'')>'" & Format(TodDate, "dd/MMM/yyyy") & "') " & StrFilter

            ' Untagged receipts (RecIss 'R') add to stock. The BckUp check is applied only on the
            ' estimate pass.
            Repquery = Repquery & " union all Select 0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,Pieces,GrsWeight,NetWeight,LessWeight,isnull(" & Trim(RateType) & ",0)*isnull(Pieces,0) RateID,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & DBArray(i) & "NonTaged T where Rdate Between '" & Format(FromDate, "dd/MMM/yyyy") & "' and '" & Format(TodDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' " & IIf(i > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & " and RecIss='R' " & StrFilter
            ' Issues are negated so that a sum gives the balance. For example, 10 pieces received
            ' and 4 issued sum to 6.
            Repquery = Repquery & " union all Select 0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,isnull(Pieces,0)*-1 Pieces,ISNULL(GrsWeight,0)*-1 GrsWeight,isnull(NetWeight,0)*-1 NetWeight,isnull(LessWeight,0)*-1 LessWeight,(isnull(Pieces,0)*isnull(" & Trim(RateType) & ",0))*-1 RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & DBArray(i) & "NonTaged T where Rdate Between '" & Format(FromDate, "dd/MMM/yyyy") & "' and '" & Format(TodDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(i > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='I' " & StrFilter

            'Stone Details
            Repquery = Repquery & " union all Select 0 SNO,BType,Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & DBArray(i) & "TagStone T where isnull(DiaStone,'')='T' and Rdate Between '" & Format(FromDate, "dd/MMM/yyyy") & "' and '" & Format(TodDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  and (isnull(T.IDate,'')='' or Isnull(T.IDate,'')>'" & Format(TodDate, "dd/MMM/yyyy") & "') " & StrFilter & " group by BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath,Remarks"
            ' Diamond rows ('D') fill only the diamond columns, while stone rows ('T') fill the
            ' stone columns. Stone rows carry zero pieces and weight, so the item itself is not
            ' counted twice.
            Repquery = Repquery & " union all Select 0 SNO,BType,Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & DBArray(i) & "TagStone T where isnull(DiaStone,'')='D' and  Rdate Between '" & Format(FromDate, "dd/MMM/yyyy") & "' and '" & Format(TodDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  and (isnull(T.IDate,'')='' or Isnull(T.IDate,'')>'" & Format(TodDate, "dd/MMM/yyyy") & "') " & StrFilter & " group by BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath,Remarks"
            ' The untagged stone parts use Null Remarks, so Remarks is left out of their group by.
            Repquery = Repquery & " union all Select 0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & DBArray(i) & "NonTagStone T where isnull(DiaStone,'')='T' and  Rdate Between '" & Format(FromDate, "dd/MMM/yyyy") & "' and '" & Format(TodDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(i > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='R' " & StrFilter & " group by BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
            ' Stone issues are negated in the same way as item issues, so stone totals also net
            ' out.
            Repquery = Repquery & " union all Select 0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0))*-1 StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0))*-1 StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0))*-1 StonePcs,0 DiamondPcs,sum(isnull(Amount,0))*-1 StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0))*-1 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & DBArray(i) & "NonTagStone T where isnull(DiaStone,'')='T' and  Rdate Between '" & Format(FromDate, "dd/MMM/yyyy") & "' and '" & Format(TodDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(i > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='I' " & StrFilter & " group by BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
            Repquery = Repquery & " union all Select 0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & DBArray(i) & "NonTagStone T where isnull(DiaStone,'')='D' and  Rdate Between '" & Format(FromDate, "dd/MMM/yyyy") & "' and '" & Format(TodDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' " & IIf(i > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='R' " & StrFilter & " group by BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
            Repquery = Repquery & " union all Select 0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0))*-1 DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0))*-1 DiaWtGm,0 StonePcs,sum(isnull(Pieces,0))*-1 DiamondPcs,0 StoneAmt,sum(isnull(Amount,0))*-1 DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0))*-1 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & DBArray(i) & "NonTagStone T where isnull(DiaStone,'')='D'  and  Rdate Between '" & Format(FromDate, "dd/MMM/yyyy") & "' and '" & Format(TodDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(i > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "  and RecIss='I' " & StrFilter & " group by BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"

        Next
        ' Runs on TranCon because the query reads the transaction tables and names the target
        ' table in full.
        SKCLEAR("SKTAGCHPLUSS" & Trim(Node_ID), RepTranCon)
        SKCREATE(Repquery, TranCon)
        ' The question is asked only when the first size item is checked. Answering No sets every
        ' SizeCode to 0, so the grouping below no longer splits by size.
        If LstSize.Items(0).Checked = True Then
            CheckCond = MsgBox("SizeCode in Stock", vbQuestion + vbYesNo, "A.Developer") = vbNo
            If CheckCond = True Then
                CheckCond = Not SKCREATE("UpDate SKTAGCHPLUSS" & Trim(Node_ID) & " Set SizeCode=0 ", RepTranCon)
                If CheckCond = True Then
                    MsgBox("Create Error. Kindly ReTry", vbCritical, "A.Developer")
                    Exit Sub
                End If
            End If
        End If
        ' For this company code every row is moved to branch 1, so branches merge in the grouped
        ' table.
        CheckCond = UCase(Trim(compcode)) = "AEJ12"
        If CheckCond = True Then
            CheckCond = Not SKCREATE("UpDate SKTAGCHPLUSS" & Trim(Node_ID) & " Set Branch=1 ", RepTranCon)
            If CheckCond = True Then
                MsgBox("Create Error. Kindly ReTry", vbCritical, "A.Developer")
                Exit Sub
            End If
        End If
        ' Because this is set just before use, the IIf choices below always take TagId and the
        ' average-rate Remarks.
        StockOrder = True
        ' Remarks holds the average rate, RateID divided by pieces, rounded to 2 places. For
        ' example, 1500 over 4 pieces gives 375.00. With zero pieces the case has no else branch,
        ' so Remarks is Null. The inner join on Product drops rows whose ProCode has no product,
        ' while the left join keeps rows with no matching sub-product. Rows with SNO 1 are
        ' skipped, but every part built above writes SNO 0.
        Repquery = "Select 0 maker,0 DesignCode,0 StyleCode,0 ColourCode,0 Sno,P.ProName,S.SubProName,Null PlusDate," & IIf(StockOrder = True, " T.TagId", " Null") &
        " TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight) GrsWeight,sum(T.NetWeight) NetWeight,sum(T.LessWeight) LessWeight,cast(sum(T.RateID) as decimal(15,2)) RateID,Null OpenCloseSet," &
        "cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt," &
        "cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm," &
        "sum(T.StonePcs) StonePcs,sum(T.DiamondPcs) diamondpcs,sum(T.StoneAmt)StoneAmt,sum(T.DiamondAmt)DiamondAmt,Null OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt," &
        "cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,Null LotNo,T.ProCode,T.SubCode,T.TagType,T.SizeCode,T.Branch,Null PictPath,0 TagNo," & IIf(StockOrder = True, " cast((case when isnull(sum(T.Pieces),0)<>0 then cast(round(isnull(sum(T.RateID),0)/isnull(sum(T.Pieces),0),2) as decimal(15,2)) end) as varchar(100))", " Null") & " Remarks into " & RepTranDB & ".Dbo.SKTAGCHPLUSS1" & Trim(Node_ID) & " from " & RepTranDB & ".Dbo.SKTAGCHPLUSS" & Trim(Node_ID) & " T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where Rdate Between '" & Format(FromDate, "dd/MMM/yyyy") & "' and '" & Format(TodDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' AND ISNULL(T.SNO,0)<>1 " & StrFilter
        ' Grouping on TagId as well gives each tag its own row instead of one row per product and
        ' size.
        Repquery = Repquery & " group by T.TagType,T.SizeCode,T.branch,proname,subproname,t.procode,t.subcode " & IIf(StockOrder = True, ",T.TagId", "")
        ' The grouped table is cleared and then created in the same order as the first table.
        SKCLEAR("SKTAGCHPLUSS1" & Trim(Node_ID), RepTranCon)
        SKCREATE(Repquery, TranCon)

    End Sub


End Class
