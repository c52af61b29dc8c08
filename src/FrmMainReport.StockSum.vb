Imports System.Data.SqlClient
' The main report's stock summary step, which CmdView calls, reading as its sibling steps (Stock,
' StockInward, StockOutward) read the tagged and non-tagged stock.
Partial Public Class FrmMainReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds SKTAGSTK21 plus Node_ID in the report database: per sub-product and branch the
    ''' opening stock (received before the from date and not issued before it), the receipts and
    ''' issues of the period, the closing balance and, of the issues, those sent to another
    ''' branch (B), each as pieces, gross weight and amount (pieces times rate). Tagged stock is
    ''' received on RDate and issued on IDate; non-tagged stock moves by its R and I rows.
    ''' Returns False when the statement fails.
    ''' </summary>
    Private Function StockSum(ByVal PrintDates As String) As Boolean
        Dim Moves As String = ""
        Dim Cnt As Integer = IIf(Trim(StrEstimate) <> "", 1, 0)
        For I As Integer = 0 To Cnt
            Dim Db As String = IIf(I = 1, StrEstimate, "")
            If Moves <> "" Then Moves &= " union all "
            ' A tag in stock on a day: received by then and not yet issued.
            Moves &= " select T.SubCode,T.Branch,T.Pieces,T.GrsWeight,isnull(T.Pieces,0)*isnull(T.RateID,0) Amount,T.RDate InDate,T.IDate OutDate," &
                "(case when isnull(T.IBranch,0)<>0 and isnull(T.IBranch,0)<>isnull(T.Branch,0) then 1 else 0 end) ToBranch from " & Db & "Taged T where isnull(T.De,'')<>'Y' " & TCuscodeT
            ' Non-tagged receipts come in on their date, issues go out on theirs.
            Moves &= " union all select T.SubCode,T.Branch,T.Pieces,T.GrsWeight,isnull(T.Pieces,0)*isnull(T.RateID,0) Amount," &
                "(case when T.RecIss='R' then T.RDate end) InDate,(case when T.RecIss='I' then T.RDate end) OutDate,0 ToBranch from " & Db & "NonTaged T where isnull(T.De,'')<>'Y' and T.RecIss in('R','I') " & TCuscodeT
        Next
        Dim Op As String = "(M.InDate<@Fr and (M.OutDate is null or M.OutDate>=@Fr))"
        Dim Rc As String = "(M.InDate between @Fr and @To)"
        Dim Iss As String = "(M.OutDate between @Fr and @To)"
        Dim Sql As String = "select M.SubCode,M.Branch,P.ProName,P.ProCode,(select top 1 MetalName from " & MAINDB & ".Dbo.Metal where MetalCode=P.Metal) Metals"
        For Each Part As String() In {New String() {"Op", Op}, New String() {"R", Rc}, New String() {"I", Iss},
                                      New String() {"Bal", "(M.InDate<=@To and (M.OutDate is null or M.OutDate>@To))"}, New String() {"B", "(" & Iss & " and M.ToBranch=1)"}}
            Sql &= ",sum(case when " & Part(1) & " then isnull(M.Pieces,0) else 0 end) " & Part(0) & "Pieces" &
                ",sum(case when " & Part(1) & " then isnull(M.GrsWeight,0) else 0 end) " & Part(0) & "GrsWeight" &
                ",sum(case when " & Part(1) & " then M.Amount else 0 end) " & Part(0) & "Amount"
        Next
        Sql &= " into " & RepTranDB & ".Dbo.SKTAGSTK21" & Trim(Node_ID) & " from (" & Moves & ") M left join " & MAINDB & ".Dbo.SubProduct S on S.SubCode=M.SubCode" &
            " left join " & MAINDB & ".Dbo.Product P on P.ProCode=S.ProCode group by M.SubCode,M.Branch,P.ProName,P.ProCode,P.Metal"
        SKCLEAR("SKTAGSTK21" & Trim(Node_ID), RepTranCon)
        Try
            Using Con As New SqlConnection(TranStr)
                Con.Open()
                Dim Cmd As New SqlCommand(Sql, Con)
                Cmd.Parameters.AddWithValue("@Fr", DtpFrDate.Value.Date)
                Cmd.Parameters.AddWithValue("@To", DtpToDate.Value.Date)
                Cmd.ExecuteNonQuery()
            End Using
        Catch ex As SqlException
            Return False
        End Try
        Return True
    End Function
End Class
