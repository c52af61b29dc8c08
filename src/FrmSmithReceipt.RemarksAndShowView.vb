' Shows saved smith receipts in a lookup grid, and handles the remarks box: highlighting it while
' focused and moving the cursor to the item grid when Return is pressed. The focus handlers call
' BackColorSk to set colours. The Show option checks ViewCnt, then calls FillView, which fills
' MsfShow from DPurchase.
Imports System.Data.SqlClient
Partial Public Class FrmSmithReceipt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Str is late-bound, so any object with a backcolor property works. Pattern 1 gives aqua, 2
    ''' gives a peach tone, and any other value restores white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.FromArgb(255, 224, 192)
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub MsfSaProduct_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MsfSaProduct.KeyPress
    End Sub
    Private Sub TxtRemarks_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks.KeyDown
        If e.KeyCode = Keys.Return Then
            ' The first entry line is added only when Msf holds a single row. Later presses of
            ' Return just move focus.
            If Msf.Rows.Count = 1 Then
                Msf.Rows.Count = Msf.Rows.Count + 1
                Msf.Row = Msf.Rows.Count - 1
                ' Each new line gets the next IntLineSet value. That value is written to column 21
                ' of Msf and column 1 of MsfDetails, which ties the two rows together.
                IntLineSet += 1
                Msf(Msf.Row, 21) = IntLineSet
                MsfDetails.Rows.Count = MsfDetails.Rows.Count + 1
                MsfDetails.Row = MsfDetails.Rows.Count - 1
                MsfDetails(MsfDetails.Row, 1) = IntLineSet
                MsfDetails(MsfDetails.Row, 0) = 1
                SnoFill(Msf)
            End If
            Msf.Col = 1
            Msf.Focus()
        End If
    End Sub
    Private Sub TxtRemarks_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub FillView(ByVal StrCusCode As Double)
        With MsfShow
            ' ViewShowTF stays False while the data source is replaced and the columns are set up,
            ' and becomes True afterwards.
            ViewShowTF = False
            .Visible = True
            Dim ConView As New SqlConnection
            Dim SqlCmd As SqlDataAdapter, GridView As DataSet
            ConView.ConnectionString = conset.TranStr
            Dim SQLQuery As String = ""
            ' The column order here fixes the grid indexes below. Columns 3–9 (BillNos through
            ' LotNo) are loaded but hidden, so only bill number, date, smith, metal and branch
            ' show.
            SQLQuery = "Select RecIssNo BillNo,convert(varchar,RDate,103) Dates,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where cuscode=D.CusCode) Smith,BillNo BillNos,RDate,YearControl,Branch,RefNo,CusCode,LotNo,(select top 1 MetalName from " & conset.MAINDB & ".Dbo.Metal where MetalCode=isnull(D.Metal,'')) MetalName,(select top 1 Branch from " & conset.MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName From DPurchase D "
            SQLQuery = SQLQuery + " where isnull(de,'')<>'Y' and  Entrypoint='SMITH RECEIPT' and RecIss='R' and Flag='D' "
            ' A code of zero or less adds no customer filter. RadioShow passes 0, so every
            ' customer is listed.
            If Val(StrCusCode) > 0 Then
                SQLQuery = SQLQuery + " and CusCode=" & Val(StrCusCode) & ""
            End If
            ' Grouping gives one row per receipt and metal instead of one per item line, with the
            ' newest date and number first.
            SQLQuery = SQLQuery + " Group By LotNo,isnull(Metal,''),RecIssNo,BillNo,RDate,YearControl,Branch,RefNo,CusCode order by RDate Desc, RecIssNo Desc"
            SqlCmd = New SqlDataAdapter(SQLQuery, ConView)
            GridView = New DataSet
            ' The table name ends with Node_ID.
            SqlCmd.Fill(GridView, "SKSMRecS" & conset.Node_ID)
            .DataSource = Nothing
            .DataSource = GridView.Tables("SKSMRecS" & conset.Node_ID)
            .Cols(0).Width = 75
            .Cols(0).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            .Cols(1).Width = 80
            .Cols(2).Width = 250
            .Cols(3).Visible = False
            .Cols(4).Visible = False
            .Cols(5).Visible = False
            .Cols(6).Visible = False
            .Cols(7).Visible = False
            .Cols(8).Visible = False
            .Cols(9).Visible = False
            .Cols(10).Width = 80
            .Cols(11).Width = 125
            .Refresh()
            ViewShowTF = True
            If .Rows.Count > .Row Then .Row = .Row
            .Focus()
        End With
    End Sub
    Private Sub RadioShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioShow.Click
        ' A ViewCnt of zero or less blocks the listing.
        If ViewCnt <= 0 Then
            MsgBox("You Are Not Authorised for Show", MsgBoxStyle.OkOnly)
            Exit Sub
        End If
        Call FillView(0)
    End Sub
End Class
