Partial Public Class FrmDeleteTransaction
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Year-end posting of the non-tagged stock of the chosen branch: the rows up to the cut-off
    ''' date are netted per item (R adds, any other RecIss subtracts) into one 'R' row dated the
    ''' cut-off date and marked BckUp='Y', and the rows netted are deleted. Groups that net to
    ''' nothing are dropped. DbPrefix is the database prefix, e.g. "DDDDD2627.Dbo.".
    ''' </summary>
    Private Function NonTagedPosting(ByVal DbPrefix As String) As Boolean
        Dim Keys As String = "isnull(ProCode,0),isnull(SubCode,0),isnull(TagId,''),isnull(TagNo,0),isnull(OrderRepairNo,''),isnull(Counter,0),isnull(TagType,0),isnull(SizeCode,0),isnull(OpenCloseSet,''),isnull(Certificate,''),isnull(DealerTagId,''),isnull(RateId,0),isnull(Maker,0)"
        Dim St As String
        St = "insert into " & DbPrefix & "NonTaged (RDate,ProCode,SubCode,TagId,TagNo,OrderRepairNo,Counter,TagType,SizeCode,OpenCloseSet,Certificate,DealerTagId,RateId,Maker,Branch,LotNo,Pieces,GrsWeight,NetWeight,LessWeight,DiamondAmt,RecIss,BckUp) "
        St = St & " select @RDate," & Keys & ",@Branch,0,"
        St = St & "sum(case when RecIss='R' then Pieces else -Pieces end),sum(case when RecIss='R' then GrsWeight else -GrsWeight end),"
        St = St & "sum(case when RecIss='R' then NetWeight else -NetWeight end),sum(case when RecIss='R' then LessWeight else -LessWeight end),"
        St = St & "sum(case when RecIss='R' then DiamondAmt else -DiamondAmt end),'R','P'"
        St = St & " from " & DbPrefix & "NonTaged where isnull(de,'')<>'Y' and isnull(ITYPE,'')<>'IP' and RDate<=@RDate and Branch=@Branch group by " & Keys
        St = St & " having (isnull(sum(case when RecIss='R' then Pieces else -Pieces end),0)<>0 or isnull(sum(case when RecIss='R' then GrsWeight else -GrsWeight end),0)<>0 or isnull(sum(case when RecIss='R' then NetWeight else -NetWeight end),0)<>0)"
        Return Posting(DbPrefix & "NonTaged", St)
    End Function

    ''' <summary>The same posting for the stones of the non-tagged stock (NonTagStone).</summary>
    Private Function NonTagedStonePosting(ByVal DbPrefix As String) As Boolean
        Dim Keys As String = "isnull(ProCode,0),isnull(StoneProCode,0),isnull(SubCode,0),isnull(StoneSubCode,0),isnull(TagId,''),isnull(TagNo,0),isnull(OrderRepairNo,''),isnull(Counter,0),isnull(TagType,0),isnull(StTagType,0),isnull(SizeCode,0),isnull(StSizeCode,0),isnull(OpenCloseSet,''),isnull(Certificate,''),isnull(DealerTagId,''),isnull(DiaStone,''),isnull(Maker,0)"
        Dim St As String
        St = "insert into " & DbPrefix & "NonTagStone (RDate,ProCode,StoneProCode,SubCode,StoneSubCode,TagId,TagNo,OrderRepairNo,Counter,TagType,StTagType,SizeCode,StSizeCode,OpenCloseSet,Certificate,DealerTagId,DiaStone,Maker,Branch,LotNo,Pieces,GrsWeight,DiaStnWt,DiaStnWtCt,DiaStnWtGm,Amount,RecIss,BckUp) "
        St = St & " select @RDate," & Keys & ",@Branch,0,"
        St = St & "sum(case when RecIss='R' then Pieces else -Pieces end),sum(case when RecIss='R' then GrsWeight else -GrsWeight end),"
        St = St & "sum(case when RecIss='R' then DiaStnWt else -DiaStnWt end),sum(case when RecIss='R' then DiaStnWtCt else -DiaStnWtCt end),"
        St = St & "sum(case when RecIss='R' then DiaStnWtGm else -DiaStnWtGm end),sum(case when RecIss='R' then Amount else -Amount end),'R','P'"
        St = St & " from " & DbPrefix & "NonTagStone where isnull(de,'')<>'Y' and isnull(ITYPE,'')<>'IP' and RDate<=@RDate and Branch=@Branch group by " & Keys
        St = St & " having (isnull(sum(case when RecIss='R' then Pieces else -Pieces end),0)<>0 or isnull(sum(case when RecIss='R' then GrsWeight else -GrsWeight end),0)<>0 or isnull(sum(case when RecIss='R' then DiaStnWt else -DiaStnWt end),0)<>0)"
        Return Posting(DbPrefix & "NonTagStone", St)
    End Function

    ''' <summary>
    ''' Runs the netting insert (its rows marked BckUp='P'), deletes the rows it netted and marks
    ''' the new rows BckUp='Y', in one transaction. False (rolled back) on any error.
    ''' </summary>
    Private Function Posting(ByVal Table As String, ByVal InsertSql As String) As Boolean
        Dim Con As New SqlClient.SqlConnection(conset.TranStr)
        Dim Tr As SqlClient.SqlTransaction = Nothing
        Try
            Con.Open()
            Tr = Con.BeginTransaction()
            Dim Cmd As New SqlClient.SqlCommand(InsertSql, Con, Tr)
            Cmd.Parameters.AddWithValue("@RDate", DtpBillDate.Value.Date)
            Cmd.Parameters.AddWithValue("@Branch", CInt(Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))))
            Cmd.ExecuteNonQuery()
            Cmd.CommandText = "delete from " & Table & " where RDate<=@RDate and Branch=@Branch and isnull(BckUp,'')<>'P' and isnull(ITYPE,'')<>'IP'"
            Cmd.ExecuteNonQuery()
            Cmd.CommandText = "update " & Table & " set BckUp='Y' where BckUp='P'"
            Cmd.ExecuteNonQuery()
            Tr.Commit()
            Return True
        Catch ex As Exception
            If Tr IsNot Nothing Then Tr.Rollback()
            MsgBox(ex.Message)
            Return False
        Finally
            Con.Close()
        End Try
    End Function
End Class
