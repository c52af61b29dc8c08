' Colours input controls as focus moves, seeds the first line of the item grids when Enter is
' pressed in the remarks box, and lists earlier smith return issues in MsfShow. The remarks
' handler advances the shared counter IntLineSet and writes it into both Msf and MsfDetails, so
' rows in the two grids carry the same line number. The list loader clears ViewShowTF before
' rebinding MsfShow and sets it again only after the columns are laid out.
Imports System.Data.SqlClient

Partial Public Class FrmSmithReturn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Str is late bound, so any control with a backcolor property works: pattern 1 gives aqua, 2 a
    ''' light peach, and any other value, such as the 0 passed by the Leave handlers, gives white.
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
        If e.KeyCode = Keys.Enter Then
            ' A data row is added only when Msf holds a single row; otherwise Enter just moves
            ' focus to column 1 of the grid.
            If Msf.Rows.Count = 1 Then
                Msf.Rows.Count = Msf.Rows.Count + 1
                Msf.Row = Msf.Rows.Count - 1
                IntLineSet = IntLineSet + 1
                Msf(Msf.Row, 21) = IntLineSet
                MsfDetails.Rows.Count = MsfDetails.Rows.Count + 1
                MsfDetails.Row = MsfDetails.Rows.Count - 1
                MsfDetails(MsfDetails.Row, 1) = IntLineSet
                MsfDetails(MsfDetails.Row, 0) = 1
                SnoFill(Msf)
            End If
            Msf.Col = 1 : Msf.Focus()
        End If
    End Sub
    Private Sub TxtRemarks_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub RadioShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioShow.Click
        ViewShowTF = False : Me.MsfShow.Visible = True

        Dim cn As New SqlClient.SqlConnection
        cn.ConnectionString = TranStr
        cn.Open()
        Dim adap As SqlClient.SqlDataAdapter
        Dim SKSM As DataSet
        Dim SqlStr As String : SqlStr = ""
        ' Style 103 formats RDate as dd/mm/yyyy for display, while the raw RDate column is also
        ' selected so the ORDER BY sorts by date.
        SqlStr = "Select RecIssNo BillNo,convert(varchar,RDate,103) Dates,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=D.CusCode) Smith,BillNo BillNos,RDate,YearControl,Branch,RefNo,CusCode From DPurchase D "
        SqlStr += " where isnull(de,'')<>'Y' and  Entrypoint='SMITH RETUEN' and RecIss='I' and Flag='D' "
        SqlStr += " Group By RecIssNo,BillNo,RDate,YearControl,Branch,RefNo,CusCode order by RDate Desc, RecIssNo Desc"
        adap = New SqlClient.SqlDataAdapter(SqlStr, cn)
        SKSM = New DataSet
        adap.Fill(SKSM, "SKSMRecS" & Node_ID)
        cn.Close() : cn.Dispose()
        With MsfShow
            .DataSource = Nothing
            .DataSource = SKSM.Tables("SKSMRecS" & Node_ID)
            .Cols(0).Width = 100
            .Cols(0).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            .Cols(1).Width = 80
            .Cols(2).Width = 325
            ' Only the bill number, formatted date and smith name stay visible; columns 3 to 8
            ' stay bound but hidden.
            .Cols(3).Visible = False : .Cols(4).Visible = False
            .Cols(5).Visible = False : .Cols(6).Visible = False : .Cols(7).Visible = False
            .Cols(8).Visible = False
            .Refresh()
            ViewShowTF = True
            .Focus()
        End With
    End Sub
End Class
