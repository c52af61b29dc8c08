' Handles the entry-mode radio buttons of the smith issue form; only the Modify click does any
' work. It checks edit permission, then fills the MsfShow grid with existing smith issues so one
' can be chosen. Rows come through the TranStr connection, with customer and metal names looked up
' in MAINDB.
Imports System.Linq
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Math
Imports System.Drawing.Printing
Imports C1.Win.C1FlexGrid


Partial Public Class FrmSmithIssue
    Inherits System.Windows.Forms.Form


    Private Sub RadioNew_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioNew.CheckedChanged

    End Sub

    Private Sub RadioShow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioShow.CheckedChanged

    End Sub

    Private Sub RadioModify_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioModify.CheckedChanged

    End Sub
    Private Sub RadioModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioModify.Click
        ' A zero or negative EditCnt stops here with a message, so the grid is neither shown nor
        ' reloaded.
        If EditCnt <= 0 Then
            MsgBox("You Are Not Authorised for Edit")
            Exit Sub
        End If
        With MsfShow
            ' Held False while the grid is rebound, and set True again only after its rows and
            ' columns are in place.
            ViewShowTF = False
            .Visible = True
            Dim ConSS As New SqlConnection
            ConSS.ConnectionString = TranStr
            Dim strSs As String
            strSs = ""

            ' Lists only undeleted smith issue rows (RecIss 'I', Flag 'D'), grouped so that
            ' several detail lines of one issue and metal collapse into one row. Rows are ordered
            ' newest date first, then by issue number descending, and dates use style 103,
            ' dd/mm/yyyy.
            strSs = "Select RecIssNo BillNo,convert(varchar,RDate,103) Dates,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=D.CusCode) Smith,BillNo BillNos,RDate,YearControl,Branch,RefNo,CusCode,(select top 1 MetalName from " & MAINDB & ".Dbo.Metal where MetalCode=isnull(D.Metal,'')) MetalName,CashCounterCode From DPurchase D "
            strSs = strSs & " where isnull(de,'')<>'Y' and  Entrypoint='SMITH ISSUE' and RecIss='I' and Flag='D' "
            strSs = strSs & " Group By Metal,RecIssNo,BillNo,RDate,YearControl,Branch,RefNo,CusCode,CashCounterCode order by RDate Desc, RecIssNo Desc"

            ' Fill opens and closes the unopened connection itself.
            Dim da1 As New SqlDataAdapter(strSs, ConSS)
            Dim ds1 As New DataSet
            da1.Fill(ds1, "SKSMRecS" & Node_ID)
            .DataSource = Nothing
            .DataSource = ds1.Tables("SKSMRecS" & Node_ID)
            .Cols(0).Width = 100
            .Cols(0).TextAlign = TextAlignEnum.LeftCenter
            .Cols(1).Width = 80
            .Cols(2).Width = 325
            ' These six columns are hidden but stay in the bound table.
            .Cols(3).Visible = False
            .Cols(4).Visible = False
            .Cols(5).Visible = False
            .Cols(6).Visible = False
            .Cols(7).Visible = False
            .Cols(8).Visible = False

            .Refresh()

            ViewShowTF = True
            ' Keeps the current row only when it still falls inside the reloaded rows.
            If .Rows.Count > .Row Then
                .Row = .Row
            End If
            .Focus()
        End With

    End Sub

End Class
