Imports System.Data.SqlClient
' The complimentary report's View: the gifts of ComplementTrans (as
' FrmComplementoryIssue and FrmComplementoryReceipt write them) in the opening, receipt, issue and
' closing columns that the screen's 80-column print (P80col) reads.
Partial Public Class FrmComplementoryReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' For each product (group) and gift: the pieces, weight (CboWeight) and value received (RecIss
    ''' 'R') less issued ('I') before the from date, received and issued in the period, and the
    ''' balance at the to date, of the chosen branch and metal (all when blank). Columns 1..14 are
    ''' Group, Name and the twelve figures, then Rno and Sno: the first row of a group has Sno 1, a
    ''' group total Sno 2, the grand total Rno 0 and Sno 0.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim Conds() As String = {"D.TranDate<@FrDate", "D.RecIss='R' and D.TranDate>=@FrDate", "D.RecIss='I' and D.TranDate>=@FrDate", "1=1"}
        Dim Signs() As String = {"D.S*", "", "", "D.S*"}
        Dim Str As String = "select GroupName,Name"
        For P As Integer = 0 To 3
            For Each F As String In {"Pieces", "Wt", "Amount"}
                Str = Str & ",sum(case when " & Conds(P) & " then " & Signs(P) & "D." & F & " else 0 end)"
            Next
        Next
        Str = Str & " from (select case when G.RecIss='R' then 1 else -1 end S,G.RecIss,G.TranDate,isnull(G.Pieces,0) Pieces,isnull(G." & IIf(CboWeight.Text = "NETWEIGHT", "NetWeight", "GrsWeight") & ",0) Wt,isnull(G.Amount,0) Amount,"
        Str = Str & "isnull((select top 1 ProName from " & MAINDB & ".Dbo.Product where Procode=G.Procode),'') GroupName,isnull((select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=G.SubCode),'') Name"
        Str = Str & " from ComplementTrans G where isnull(G.de,'')<>'Y' and G.TranDate<=@ToDate"
        If SKPickCode(CboBranch.Text) <> "" Then Str = Str & " and G.Branch=@Branch"
        If SKPickCode(cboMetal.Text) <> "" Then Str = Str & " and G.Metal=@Metal"
        Str = Str & ") D group by GroupName,Name order by GroupName,Name"
        Dim Cmd As New SqlCommand(Str, New SqlConnection(TranStr))
        Cmd.Parameters.AddWithValue("@FrDate", DtpFrDate.Value.Date)
        Cmd.Parameters.AddWithValue("@ToDate", DtpToDate.Value.Date)
        Cmd.Parameters.AddWithValue("@Branch", Val(SKPickCode(CboBranch.Text)))
        Cmd.Parameters.AddWithValue("@Metal", SKPickCode(cboMetal.Text))
        Dim Src As New DataTable
        Call New SqlDataAdapter(Cmd).Fill(Src)

        Dim Dt As New DataTable("SKCOMPLEMENT" & Trim(Node_ID))
        Dt.Columns.Add("Group", GetType(String)) : Dt.Columns.Add("Name", GetType(String))
        For Each P As String In {"Op", "R", "I", "Bal"}
            For Each F As String In {"Pcs", "Wt", "Amt"}
                Dt.Columns.Add(P & F, GetType(Double))
            Next
        Next
        Dt.Columns.Add("Rno", GetType(Integer)) : Dt.Columns.Add("Sno", GetType(Integer))
        Dim GroupTot(11), GrandTot(11) As Double
        Dim PrvGroup As String = Nothing
        For Each Sr As DataRow In Src.Rows
            Dim Nil As Boolean = True
            For F As Integer = 0 To 11
                If Val(Sr(F + 2) & "") <> 0 Then Nil = False
            Next
            If Nil And Not ChkNil.Checked Then Continue For
            If PrvGroup IsNot Nothing AndAlso PrvGroup <> Sr("GroupName") & "" Then
                Dt.Rows.Add(TotalRow(Dt, PrvGroup & " TOTAL", GroupTot, 1, 2))
                ReDim GroupTot(11)
            End If
            Dim Nr As DataRow = Dt.NewRow
            Nr("Group") = Sr("GroupName") & "" : Nr("Name") = Sr("Name") & ""
            For F As Integer = 0 To 11
                Nr(F + 2) = Val(Sr(F + 2) & "")
                GroupTot(F) += Val(Sr(F + 2) & "") : GrandTot(F) += Val(Sr(F + 2) & "")
            Next
            Nr("Rno") = 1 : Nr("Sno") = IIf(PrvGroup Is Nothing OrElse PrvGroup <> Sr("GroupName") & "", 1, 0)
            Dt.Rows.Add(Nr)
            PrvGroup = Sr("GroupName") & ""
        Next
        If PrvGroup IsNot Nothing Then
            Dt.Rows.Add(TotalRow(Dt, PrvGroup & " TOTAL", GroupTot, 1, 2))
            Dt.Rows.Add(TotalRow(Dt, "GRAND TOTAL", GrandTot, 0, 0))
        End If
        With Msf
            .DataSource = Nothing
            .Rows.Count = 1 : .Rows.Fixed = 1
            .Cols.Count = 1 : .Cols.Fixed = 1
            .DataSource = Dt
            .Cols(2).Width = 200
            .Cols("Rno").Visible = False
            .Cols("Sno").Visible = False
            .Focus()
        End With
    End Sub

    Private Function TotalRow(ByVal Dt As DataTable, ByVal Caption As String, ByVal Tot() As Double, ByVal Rno As Integer, ByVal Sno As Integer) As DataRow
        Dim Nr As DataRow = Dt.NewRow
        Nr("Group") = "" : Nr("Name") = Caption
        For F As Integer = 0 To 11
            Nr(F + 2) = Tot(F)
        Next
        Nr("Rno") = Rno : Nr("Sno") = Sno
        Return Nr
    End Function
End Class
