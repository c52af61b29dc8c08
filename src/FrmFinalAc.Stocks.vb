' Builds opening, period and closing stock report tables for the form's date range. Each of three
' passes assembles one large union-all SQL statement over tagged and non-tagged item and stone
' tables, and optionally over a second, server-qualified database. The statement copies the raw
' rows into a per-node table in the report database. A second statement then totals those rows by
' product, sub-product, tag type, size, branch and tag into a companion table. StrFilter, TranCon,
' RepTranCon, RepTranDB, MAINDB and node_id are shared class members that shape every statement.
Imports System.Media.SystemSounds
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports System.Data.SqlClient
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management
Imports Microsoft.SqlServer.Management.Common
Partial Public Class FrmFinalAc
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' StrFilter is appended verbatim after every WHERE clause, in both the raw and the summary
    ''' statements. It therefore has to begin with " and ...", and may only use columns reachable
    ''' through alias T in the item tables, the stone tables and the SKTAGCHPLUSS table.
    ''' </summary>
    Private Sub Stocks(ByVal StrFilter As String)
        Dim FrDate, ToDate As Date
        Dim LoopI As Integer
        Dim StrBType As String
        Dim ADoConn As SqlConnection
        Dim StrDB As String = ""
        Dim Stradd As String
        Dim tagtab(100) As String
        Dim stkchk As Boolean
        Dim FieldName As String

        stkchk = False
        StrBType = ""
        ' The rate column is multiplied by pieces in the raw rows. The summary later divides the
        ' total back by pieces to give an average rate.
        FieldName = "RateID"

        strDB = ""

        ' A second source is used only when both the estimate server and the estimate code
        ' parameters are non-blank; otherwise strDB stays empty and only the current database is
        ' read.
        If Trim(SkParamControl("ESTIMATESERVER", "ParamText")) <> "" Then
            strDB = SkParamControl("ESTIMATECODE", "ParamText")
            If Trim(strDB) <> "" Then
                ' The prefix becomes server.code plus the last four characters of TRANDB, followed
                ' by ".Dbo.". For example, server SRV, code EST and TRANDB "TRN1234" give
                ' "SRV.EST1234.Dbo.". TRANDB must have at least four characters, or Mid receives a
                ' start below 1 and throws.
                strDB = SkParamControl("ESTIMATESERVER", "ParamText") & "." & strDB & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            End If
        End If

        ADoConn = New SqlConnection
        Stradd = ""
        ADoConn.ConnectionString = TranStr
        ADoConn.Open()
        ' The Finally block disposes the connection whether or not one of the passes throws.
        Try
        ' Pass 1 (Ope) runs from the fixed early start date to the day before the from date. Pass
        ' 2 (Bet) covers the from date through the to date. Pass 3 (Clo) runs from the fixed start
        ' through the to date. StrBType becomes part of each table name, so every pass writes its
        ' own pair of tables.
        For LoopI = 1 To 3
            If LoopI = 1 Then
                FrDate = "31/Dec/2000"
                ' FrDate and ToDate are Date variables, so these formatted strings are converted
                ' back to dates using the current culture's parsing.
                ToDate = Format(DateAdd(DateInterval.Day, -1, DtpFrDate.Value), "dd/MMM/yyyy")
                StrBType = "Ope"
            ElseIf LoopI = 2 Then
                FrDate = Format(DtpFrDate.Value, "dd/MMM/yyyy")
                ToDate = Format(DtpToDate.Value, "dd/MMM/yyyy")
                StrBType = "Bet"
            ElseIf LoopI = 3 Then
                FrDate = "31/Dec/2000"
                ToDate = Format(DtpToDate.Value, "dd/MMM/yyyy")
                StrBType = "Clo"
            End If


            Dim k As Integer = 0

            ' Only slots 0 and 1 are ever used. Slot 0 stays empty so the table names are
            ' unqualified in the current database, and slot 1 carries the remote prefix.
            ReDim tagtab(100)
            Dim TI As Integer = 0

            ' TI = 1 adds a second iteration of the k loop that repeats every branch against the
            ' remote database.
            If Trim(strDB) <> "" Then
                TI = 1
            End If

            Stradd = ""
            For k = 0 To TI
                tagtab(k) = ""
                If k = 1 Then tagtab(k) = strDB
                ' The k = 1 segment is joined to the k = 0 segment with union all. Only the very
                ' first SELECT carries the INTO clause, which is where SQL Server requires it in a
                ' union.
                If Trim(Stradd) <> "" Then
                    Stradd = Stradd & " union all "
                End If

                ' Tagged items count only when received in the range, not marked De = 'Y', and not
                ' issued by ToDate, meaning IDate is empty or later than ToDate.
                Stradd = Stradd & " Select 0 SNO,BType,Remarks,RDate,De,TagId,T.TagNo,Pieces,GrsWeight,NetWeight,LessWeight," & _
                          "isnull(" & Trim(FieldName) & ",0)*isnull(Pieces,0) RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs," & _
                             "0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath " & _
                             IIf(k = 0, " into " & RepTranDB & ".Dbo.SKTAGCHPLUSS" & StrBType & Trim(node_id) & " ", "") & _
                             " from " & tagtab(k) & "Taged T where Rdate Between '" & Format(FrDate, "dd/MMM/yyyy") & "' and '" & _
                             Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' and (isnull(T.IDate,'')='' or Isnull(T.IDate,'')>'" & Format(ToDate, "dd/MMM/yyyy") & "') "
                Stradd = Stradd & StrFilter
                ' Rows whose sub-product is marked inactive in the main database's SubProduct
                ' table are dropped from every branch.
                Stradd = Stradd & " and T.SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(Active,'')<>'N') "

                '****NON TAGGING
                Stradd = Stradd & " union all Select 0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,Pieces,GrsWeight,NetWeight,LessWeight," & _
                          "isnull(" & Trim(FieldName) & ",0)*isnull(Pieces,0) RateID,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs," & _
                          "0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & tagtab(k) & _
                              "NonTaged T where Rdate Between '" & Format(FrDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' " & _
                              IIf(k > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & " and RecIss='R' "
                ' Non-tagged receipts (RecIss 'R') are added as they are, while the next branch
                ' adds issues ('I') negated. Summing them gives the net balance: 10 pieces
                ' received and 4 issued total 6. Non-tagged rows have no IDate test, and the BckUp
                ' exclusion applies only to the remote source.
                Stradd = Stradd & StrFilter
                Stradd = Stradd & " and T.SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(Active,'')<>'N') "

                '****NON TAGGING
                Stradd = Stradd & " union all Select 0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,isnull(Pieces,0)*-1 Pieces,ISNULL(GrsWeight,0)*-1 GrsWeight,isnull(NetWeight,0)*-1 NetWeight,isnull(LessWeight,0)*-1 LessWeight," & _
                          "(isnull(Pieces,0)*isnull(" & Trim(FieldName) & ",0))*-1 RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs," & _
                          "0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & tagtab(k) & _
                              "NonTaged T where Rdate Between '" & Format(FrDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & _
                               IIf(k > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='I' "
                ' This filter completes the negated non-tagged issue branch, so each of its
                ' quantity and value columns offsets the receipt branch above.
                Stradd = Stradd & StrFilter
                Stradd = Stradd & " and T.SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(Active,'')<>'N') "

                '****TAGGING DIA
                Stradd = Stradd & " union all Select 0 SNO,BType,Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet," & _
                          "sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs," & _
                          "sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & _
                              tagtab(k) & "TagStone T where isnull(DiaStone,'')='T' and Rdate Between '" & _
                              Format(FrDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  and (isnull(T.IDate,'')='' or Isnull(T.IDate,'')>'" & Format(ToDate, "dd/MMM/yyyy") & "') "
                ' Stone rows with DiaStone 'T' feed only the stone columns. The item columns are
                ' zero there, so adding stone rows never double-counts pieces or weight. Grouping
                ' by tag yields one stone row per tag and source.
                Stradd = Stradd & StrFilter
                Stradd = Stradd & " and T.SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(Active,'')<>'N') "
                Stradd = Stradd & " group by BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath,Remarks"


                '****TAGGING PLAIN 
                Stradd = Stradd & " union all Select 0 SNO,BType,Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet," & _
                         "0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs," & _
                         "0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & tagtab(k) & _
                         "TagStone T where isnull(DiaStone,'')='D' and  Rdate Between '" & Format(FrDate, "dd/MMM/yyyy") & "' " & _
                         "and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  and (isnull(T.IDate,'')='' or Isnull(T.IDate,'')>'" & Format(ToDate, "dd/MMM/yyyy") & "') "
                ' DiaStone 'D' rows fill the diamond columns instead, mirroring the stone branch
                ' with the same receipt date and issue date tests.
                Stradd = Stradd & StrFilter
                Stradd = Stradd & " and T.SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(Active,'')<>'N') "
                Stradd = Stradd & " group by BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath,Remarks"
                '**** NON STONE
                Stradd = Stradd & " union all Select 0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet," & _
                          "sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs," & _
                          "sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & _
                              tagtab(k) & "NonTagStone T where isnull(DiaStone,'')='T' and  Rdate Between '" & _
                              Format(FrDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & _
                              IIf(k > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='R' "
                Stradd = Stradd & StrFilter
                Stradd = Stradd & " and T.SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(Active,'')<>'N') "
                ' Remarks is a constant NULL in the non-tagged stone branches, so it is absent
                ' from this GROUP BY, unlike the tagged branches.
                Stradd = Stradd & " group by BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"


                '****NON TAGGING
                Stradd = Stradd & " union all Select 0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet," & _
                          "sum(isnull(DiaStnWtCt,0))*-1 StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0))*-1 StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0))*-1 StonePcs,0 DiamondPcs," & _
                          "sum(isnull(Amount,0))*-1 StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0))*-1 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & _
                              tagtab(k) & "NonTagStone T where isnull(DiaStone,'')='T' and  Rdate Between '" & _
                              Format(FrDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & _
                               IIf(k > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='I' "
                ' Issued non-tagged stone rows are negated after summing, netting against the
                ' receipt branch above.
                Stradd = Stradd & StrFilter
                Stradd = Stradd & " and T.SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(Active,'')<>'N') "
                Stradd = Stradd & " group by BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
                '**** NON TAG PLAIN
                Stradd = Stradd & " union all Select 0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet," & _
                          "0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs," & _
                          "0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & _
                              tagtab(k) & "NonTagStone T where isnull(DiaStone,'')='D' and  Rdate Between '" & _
                              Format(FrDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' " & _
                               IIf(k > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='R' "
                ' Non-tagged diamond receipts are added positively here; the next branch subtracts
                ' diamond issues.
                Stradd = Stradd & StrFilter
                Stradd = Stradd & " and T.SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(Active,'')<>'N') "
                Stradd = Stradd & " group by BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"

                '****NON TAGGING
                Stradd = Stradd & " union all Select 0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet," & _
                          "0 StnWtCt,sum(isnull(DiaStnWtCt,0))*-1 DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0))*-1 DiaWtGm,0 StonePcs,sum(isnull(Pieces,0))*-1 DiamondPcs," & _
                          "0 StoneAmt,sum(isnull(Amount,0))*-1 DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0))*-1 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & _
                              tagtab(k) & "NonTagStone T where isnull(DiaStone,'')='D'  and  Rdate Between '" & _
                              Format(FrDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & _
                               IIf(k > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "  and RecIss='I' "
                ' Negated non-tagged diamond issues complete the net balance for that category.
                Stradd = Stradd & StrFilter
                Stradd = Stradd & " and T.SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(Active,'')<>'N') "
                Stradd = Stradd & " group by BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"

            Next k
            '***************************************


            SKCLEAR("SKTAGCHPLUSS" & StrBType & Trim(node_id), RepTranCon)
            ' SKCLEAR is called on the report connection with the table name before the statement
            ' runs on TranCon. The INTO target is fully qualified with RepTranDB, so the table
            ' lands in the report database.
            SKCREATE(Stradd, TranCon)
            ' stkchk is set True before the summary is built, so each IIf below takes its first
            ' branch and includes TagId.
            stkchk = True

            ' Weight columns are rounded to three decimals and the rate total to two. Most other
            ' descriptive columns are emitted as NULL or 0 so the summary matches the raw table's
            ' column layout.
            Stradd = "Select 0 maker,0 DesignCode,0 StyleCode,0 ColourCode,0 Sno,P.ProName,S.SubProName,Null PlusDate," & _
                     IIf(stkchk = True, " T.TagId", " Null") & " TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight) GrsWeight,sum(T.NetWeight) NetWeight," & _
                     "sum(T.LessWeight) LessWeight,cast(sum(T.RateID) as decimal(15,2)) RateID,Null OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt," & _
                     "cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs) StonePcs,sum(T.DiamondPcs) diamondpcs," & _
                     "sum(T.StoneAmt)StoneAmt,sum(T.DiamondAmt)DiamondAmt,Null OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,Null LotNo,"
            ' Remarks holds the average rate as text, computed as total RateID divided by total
            ' pieces. For example, 1500 over 3 pieces gives 500.00. It is NULL when net pieces sum
            ' to zero, which avoids division by zero. The inner join drops rows whose ProCode has
            ' no Product row.
            Stradd = Stradd & "T.ProCode,T.SubCode,T.TagType,T.SizeCode,T.Branch,Null PictPath,0 TagNo," & IIf(stkchk = True, _
             " cast((case when isnull(sum(T.Pieces),0)<>0 then cast(round(isnull(sum(T.RateID),0)/isnull(sum(T.Pieces),0),2) as decimal(15,2)) end) as varchar(100))", _
                               " Null") & " Remarks into " & RepTranDB & ".Dbo.SKTAGCHPLUSS1" & StrBType & Trim(node_id) & " from " & RepTranDB & ".Dbo.SKTAGCHPLUSS" & StrBType & _
            Trim(node_id) & " T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where Rdate Between '" & _
            Format(FrDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' AND ISNULL(T.SNO,0)<>1 "

            ' The filter is applied again here against the raw table.
            Stradd = Stradd & StrFilter

            ' One summary row is produced per tag type, size, branch, product, sub-product and
            ' tag.
            Stradd = Stradd & " group by T.TagType,T.SizeCode,T.branch,proname,subproname,t.procode,t.subcode " & IIf(stkchk = True, ",T.TagId", "")

            ' The summary table is cleared the same way before its SELECT INTO runs for this pass.
            SKCLEAR("SKTAGCHPLUSS1" & StrBType & Trim(node_id), RepTranCon)
            SKCREATE(Stradd, TranCon)

        Next LoopI
        Finally
            ' Disposal closes the connection opened before the passes.
            ADoConn.Dispose()
        End Try
    End Sub

End Class
