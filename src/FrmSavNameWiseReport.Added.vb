Imports System.Data.SqlClient
Partial Public Class FrmSavNameWiseReport
    Inherits System.Windows.Forms.Form

    ' ---- The handlers the screen's controls had lost ----

    ''' <summary>
    ''' The customer column to filter by (F1 lists the Customer columns); Enter lists its values
    ''' in LstCell to tick, with ALL first, and goes on to them.
    ''' </summary>
    Private Sub CboFilter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboFilter.KeyDown
        If e.KeyCode = Keys.F1 Then
            CboFilter.Items.Clear()
            For Each R As DataRow In SKTable("select COLUMN_NAME from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='Customer' order by COLUMN_NAME", MainStr).Rows
                CboFilter.Items.Add(R(0) & "")
            Next
        ElseIf e.KeyCode = Keys.Enter Then
            If Trim(CboFilter.Text) = "" Then MsgBox("Invalid Selection") : Exit Sub
            Dim Col As String = QuoteColumnName(Trim(CboFilter.Text))
            LstCell = FillListView(LstCell, 550, "select distinct " & Col & " Name," & Col & " Code from Customer where isnull(" & Col & ",'')<>'' order by " & Col, MainCon, "ALL")
            LstCell.Focus()
        End If
    End Sub

    Private Sub CboFilter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFilter.Leave
        BackColorSk(sender, 0)
    End Sub

    ' Nothing to do on these: the report reads the ticks when it runs.
    Private Sub Field_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFilter.SelectedIndexChanged, LstCell.SelectedIndexChanged
    End Sub

    Private Sub LstCell_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstCell.KeyDown
        If e.KeyCode = Keys.Enter Then LstSavName.Focus()
    End Sub

    Private Sub LstSavName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSavName.Enter
        LstSavName.BackColor = Color.Aqua
    End Sub

    ''' <summary>The customer of the row chosen, with the address, in cusflx (as the savings list shows it).</summary>
    Private Sub LstSavName_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles LstSavName.ItemSelectionChanged
        Dim Code As Double = Val(Trim(Mid(e.Item.Text, InStr(Trim(e.Item.Text), "`") + 1)))
        If Code = 0 Then Exit Sub
        Dim Dt As DataTable = SKTable("select * from Customer where cuscode=@Code", MainStr, "@Code", Code)
        If Dt.Rows.Count = 0 Then Exit Sub
        cusflx.Clear()
        cusflx.Columns.Add(Dt.Rows(0)("CusName") & "", 500, HorizontalAlignment.Left)
        For Each Field As String In New String() {"doorno", "add1", "add2", "add3", "area", "city", "phone", "cell"}
            If Trim(Dt.Rows(0)(Field) & "") <> "" Then cusflx.Items.Add(Trim(Dt.Rows(0)(Field) & ""))
        Next
        cusflx.Visible = True
    End Sub

    Private Sub LstSavNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstSavNo.KeyDown
        If e.KeyCode = Keys.Enter Then CmdOk.Focus()
    End Sub

    Private Sub cusflx_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cusflx.KeyDown
        If e.KeyCode = Keys.Escape Then cusflx.Visible = False
    End Sub
End Class
