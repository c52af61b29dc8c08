Imports System.Data.SqlClient
' The screen's start, exit and View, as its siblings (FrmStockSummary,
' FrmStockStatement) start, and as its own detail view (Msf_MouseDoubleClick) and year-end
' carry-forward (Msf_KeyDown, T) read the work table SKTAGSTK21 that View builds.
Partial Public Class FrmStockCategoryReport
    Inherits System.Windows.Forms.Form

    Private Sub FrmStockCategoryReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        Me.WindowState = FormWindowState.Normal
    End Sub

    Private Sub FrmStockCategoryReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Msf.Clear()
        Call emp()
        With CboWeight
            .Items.Clear()
            .Items.Add("GRSWEIGHT")
            .Items.Add("NETWEIGHT")
            .Text = .Items.Item(0)
        End With
        Call StrToolTip.SetToolTip(Msf, "F4 --> Excel Posting")
        DtpFrDate.Value = Format(conset.ServerDate, "dd/MMM/yyyy")
        DtpToDate.Value = Format(conset.ServerDate, "dd/MMM/yyyy")
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    Private Sub FrmStockCategoryReport_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' Builds SKTAGSTK21 plus Node_ID in the report database: one row for each tag or non-tagged
    ''' entry of the branch in stock at the from date (Opening, dated the from date), received in
    ''' the period (Receipt) or issued in it (Issue; to another branch also B), with its Closing
    ''' share, the chosen weight (Op/R/I/BalGrsWeight), the gross and net weights, pieces and value
    ''' (pieces times rate), and its category, stock type, product and sub-product. Worn-out
    ''' categories (...WOUT) are Rno 4, the rest Rno 1; every row is a detail row (Sno 1). Then
    ''' shows per metal a heading, a row per category (or stock type, product, sub-product) and the
    ''' total, in the column order of the detail view.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        If Trim(CboBranch.Text) = "" Then MsgBox("Invalid Branch Selection", MsgBoxStyle.Critical, "J.Sample") : CboBranch.Focus() : Exit Sub
        Dim M As String = MAINDB & ".Dbo."
        Dim Wt As String = IIf(UCase(Trim(CboWeight.Text)) = "NETWEIGHT", "NetWeight", "GrsWeight")
        Dim Moves As String = "select T.SubCode,T.Branch,T.Pieces,T.GrsWeight,T.NetWeight,T." & Wt & " Wt,isnull(T.Pieces,0)*isnull(T.RateID,0) Amount,T.RDate InDate,T.IDate OutDate," &
            "(case when isnull(T.IBranch,0)<>0 and isnull(T.IBranch,0)<>isnull(T.Branch,0) then 1 else 0 end) ToBranch,T.RecIssNo,T.Maker,'TAGED' Entrytype from Taged T where isnull(T.de,'')<>'Y'" &
            " union all select T.SubCode,T.Branch,T.Pieces,T.GrsWeight,T.NetWeight,T." & Wt & ",isnull(T.Pieces,0)*isnull(T.RateID,0),(case when T.RecIss='R' then T.RDate end)," &
            "(case when T.RecIss='I' then T.RDate end),0,T.RecIssNo,T.Maker,'NONTAGED' from NonTaged T where isnull(T.De,'')<>'Y' and T.RecIss in('R','I')"
        ' K 1, 2 and 3 are the opening, receipt and issue share of an entry.
        Dim Kinds As String() = {"M.InDate<@Fr and (M.OutDate is null or M.OutDate>=@Fr)", "M.InDate between @Fr and @To", "M.OutDate between @Fr and @To"}
        Dim Sql As String = "select (case when isnull(P.Category,'') like '%WOUT' then 4 else 1 end) Rno,1 Sno,P.Metal,C.CategoryName,P.Category CategoryCode,ST.StockType,P.ProName,S.SubProName,M.SubCode,M.Branch,M.Entrytype," &
            "(case when K.K=1 then @Fr when K.K=2 then M.InDate else M.OutDate end) RDate,cast(null as int) AgainstCusCode,cast(null as int) CusCode,M.Maker TCusCode,M.RecIssNo," &
            "cast(null as varchar(50)) InvoiceNo,cast(null as varchar(50)) BillNo,cast(null as varchar(50)) Entrypoint,cast(null as varchar(50)) YearControl,cast(null as int) RefNo"
        Dim Parts As String() = {"Op", "R", "I", "Bal"}
        For P As Integer = 0 To 3
            ' The closing share is the opening plus the receipt less the issue of the row.
            Dim Sign As String = IIf(P = 3, "(case when K.K=3 then -1 else 1 end)", "(case when K.K=" & P + 1 & " then 1 else 0 end)")
            Sql &= "," & Sign & "*isnull(M.Pieces,0) " & Parts(P) & "Pieces," & Sign & "*isnull(M.Wt,0) " & Parts(P) & "GrsWeight," & Sign & "*isnull(M.GrsWeight,0) " & Parts(P) & "Weight," &
                Sign & "*isnull(M.NetWeight,0) " & Parts(P) & "NetWeight," & Sign & "*M.Amount " & Parts(P) & "Amount"
        Next
        Sql &= ",(case when K.K=3 and M.ToBranch=1 then isnull(M.Pieces,0) else 0 end) BPieces,(case when K.K=3 and M.ToBranch=1 then isnull(M.Wt,0) else 0 end) BGrsWeight"
        Sql &= " into " & RepTranDB & ".Dbo.SKTAGSTK21" & Trim(Node_ID) & " from (" & Moves & ") M cross join (select 1 K union all select 2 union all select 3) K" &
            " left join " & M & "SubProduct S on S.SubCode=M.SubCode left join " & M & "Product P on P.Procode=S.Procode left join " & M & "Category C on C.Categorycode=P.Category" &
            " left join " & M & "ProductGroup PG on PG.ProductGroupCode=P.ProductGroupCode left join " & M & "StockGroup SG on SG.StockGroupCode=PG.StockGroupCode" &
            " left join " & M & "StockType ST on ST.StockTypeCode=SG.StockTypeCode where ((K.K=1 and " & Kinds(0) & ") or (K.K=2 and " & Kinds(1) & ") or (K.K=3 and " & Kinds(2) & "))"
        If SKPickCode(CboBranch.Text) <> "" Then Sql &= " and M.Branch=@Branch"
        If SKPickCode(cboMetal.Text) <> "" Then Sql &= " and P.Metal=@Metal"
        If SKPickCode(CboCategory.Text) <> "" Then Sql &= " and P.Category=@Category"
        SKCLEAR("SKTAGSTK21" & Trim(Node_ID), RepTranCon)
        Try
            Using Con As New SqlConnection(TranStr)
                Con.Open()
                Dim Cmd As New SqlCommand(Sql, Con)
                Cmd.Parameters.AddWithValue("@Fr", DtpFrDate.Value.Date)
                Cmd.Parameters.AddWithValue("@To", DtpToDate.Value.Date)
                Cmd.Parameters.AddWithValue("@Branch", Val(SKPickCode(CboBranch.Text)))
                Cmd.Parameters.AddWithValue("@Metal", SKPickCode(cboMetal.Text))
                Cmd.Parameters.AddWithValue("@Category", SKPickCode(CboCategory.Text))
                Cmd.ExecuteNonQuery()
            End Using
        Catch ex As SqlException
            MsgBox("Create Error. Kindly ReTry") : Exit Sub
        End Try

        Dim StrProduct As String = IIf(RadioStockType.Checked, "StockType", IIf(RadioProduct.Checked, "ProName", IIf(RadioSubProduct.Checked, "SubProName", "CategoryName")))
        Dim Where As String = IIf(RadioWornOut.Checked, " where Rno in(4)", IIf(RadioWOWornOut.Checked, " where Rno not in(4)", ""))
        Dim Sums As String = "sum(OpPieces) OpeningPcs,sum(RPieces) ReceiptPcs,sum(IPieces) IssuePcs,sum(BalPieces) ClosingPcs,sum(BPieces) BPieces"
        Dim Heads As String() = {"Opening", "Ope", "Receipt", "Rec", "Issue", "Iss", "Closing", "Clo"}
        For P As Integer = 0 To 3
            Dim F As String = Choose(P + 1, "Op", "R", "I", "Bal"), H As String = Heads(P * 2 + 1)
            Sums &= ",cast(sum(" & F & "GrsWeight) as decimal(15,3)) " & Heads(P * 2) & ",cast(sum(" & F & "Weight) as decimal(15,3)) " & H & "GrsWeight,cast(sum(" & F & "Weight-" & F & "NetWeight) as decimal(15,3)) " & H & "LessWeight,cast(sum(" & F & "NetWeight) as decimal(15,3)) " & H & "NetWeight"
        Next
        Sums &= ",cast(sum(BGrsWeight) as decimal(15,3)) BGrsWeight"
        Dim MetalOrder As String = "(select top 1 MetalOrder from " & M & "Metal where MetalCode=D.Metal)"
        Dim StrSql As String = "select Rno,isnull(" & StrProduct & ",'') " & StrProduct & "," & Sums & ",1 Sno,Metal," & MetalOrder & " MetalOrder from SKTAGSTK21" & Trim(Node_ID) & " D" & Where &
            " group by Rno,Metal,isnull(" & StrProduct & ",'')"
        If ChkNil.Checked = False Then StrSql &= " having (sum(abs(OpPieces)+abs(RPieces)+abs(IPieces)+abs(BalPieces)+abs(OpGrsWeight)+abs(RGrsWeight)+abs(IGrsWeight)+abs(BalGrsWeight))<>0)"
        StrSql &= " union all select Rno,(select top 1 MetalName from " & M & "Metal where MetalCode=D.Metal)+(case when Rno=1 and Metal='D' then ' (CT)' when Rno=1 then ' (GM)' when Rno=3 then ' (RATE) ' else '' end)," &
            "null,null,null,null,null,null,null,null,null,null,null,null,null,null,null,null,null,null,null,null,null,null,0,Metal," & MetalOrder & " from SKTAGSTK21" & Trim(Node_ID) & " D" & Where & " group by Rno,Metal"
        StrSql &= " union all select Rno,'TOTAL'," & Sums & ",99,Metal," & MetalOrder & " from SKTAGSTK21" & Trim(Node_ID) & " D" & Where & " group by Rno,Metal"
        StrSql &= " order by Rno,MetalOrder,Metal,Sno," & StrProduct
        Dim Dt As New DataTable
        Using Repcon As New SqlConnection(RepTranStr)
            Call New SqlDataAdapter(StrSql, Repcon).Fill(Dt)
        End Using
        ' A metal whose category rows all dropped out (nil) keeps neither heading nor total.
        For Each Dr As DataRow In Dt.Select("Sno<>1")
            If Dt.Select("Sno=1 and Rno=" & Dr("Rno") & " and Metal='" & Replace(Dr("Metal") & "", "'", "''") & "'").Length = 0 Then Dt.Rows.Remove(Dr)
        Next
        MsfDetail.Visible = False
        With Msf
            .DataSource = Nothing
            .DataSource = Dt
            .Cols(0).Visible = False : .Cols(1).Width = 300
            For C As Integer = 2 To .Cols.Count - 1
                .Cols(C).Width = 100
                ' The gross, less and net weights show with GRS & NET, the chosen weight without.
                If C >= 7 And C <= 22 Then .Cols(C).Visible = ((C - 7) Mod 4 = 0) <> ChkAllWeight.Checked
                If C >= 23 Then .Cols(C).Visible = False
            Next
            .Refresh()
        End With
        DataFind = Msf.Rows.Count > 1
        Msf.Focus()
    End Sub
End Class
