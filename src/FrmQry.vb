' A tag lookup dialog that shows the net stock of non-tagged items for a tag in the selected
' branch and returns a chosen row to its caller through MsgReturn. Pressing Enter in the tag box
' loads the grid, Enter on a grid row returns that row's value, and Escape returns an empty
' string.
Imports System.Data.SqlClient

Public Class FrmQry

    Private Sub FrmQry_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    Public Sub TxtTagNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTagNo.KeyDown
        If e.KeyCode = 13 Then
            Me.StartPosition = FormStartPosition.CenterParent
            ' A blank tag number leaves the grid unchanged.
            If Trim(Me.TxtTagNo.Text) <> "" Then
                With Me.Msf
                    Dim objCmd As SqlConnection : objCmd = New SqlConnection
                    objCmd.ConnectionString = TranStr
                    objCmd.Open()
                    ' Finally closes and disposes the connection even when the query or fill
                    ' throws.
                    Try
                        Dim Sql As String = ""
                        ' Receipts (RecIss 'R') add and every other row subtracts, so 10 pieces
                        ' received and 4 issued give 6. The vendor name is looked up per group
                        ' from Maker, with a null Maker treated as 0. The inner join drops rows
                        ' with no matching product, while the left join keeps those with no
                        ' subproduct. The branch code is the number after the backtick in the
                        ' branch box.
                        Sql = "Select 0 Sno,T.Maker,T.TagID,sum(Case when RecIss='R' then t.Pieces else -t.Pieces end) Pieces,sum(Case when RecIss='R' then t.GrsWeight else -t.GrsWeight end) GrsWeight,sum(Case when RecIss='R' then t.NetWeight else -t.NetWeight end) NetWeight,(Select top 1 cusName from " & MAINDB & ".Dbo.Customer with (nolock) where CusCode=isnull(T.Maker,0)) VendorName,SubProName,ProName from NonTaged T inner join " & MAINDB & ".DBO.Product P with (nolock) on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S with (nolock) on S.Procode=T.Procode and S.Subcode=T.Subcode where T.TagId=@TagId and isnull(T.De,'')<>'Y' and T.Branch=" & Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & " group by TagId,Maker,SubProName,ProName "
                        Sql = Sql + " Order By SubProName,ProName,T.TagID"

                        Dim da As New SqlDataAdapter(Sql, objCmd)
                        ' The tag is bound as a parameter, while the branch is inlined as a number
                        ' produced by Val.
                        da.SelectCommand.Parameters.AddWithValue("@TagId", Trim(Me.TxtTagNo.Text))
                        Dim dt As New DataSet
                        da.Fill(dt, "SKEstTagId" & Node_ID)
                        ' Clearing DataSource first forces the grid to rebind even if a previous
                        ' lookup was shown.
                        .DataSource = Nothing : .DataSource = dt.Tables("SKEstTagId" & Node_ID)
                        .Refresh()

                        .Cols(1).Visible = False
                        Dim i As Integer = 0
                        ' Data rows are numbered 1 to n in column 0; row 0 is the header, and an
                        ' empty result skips the loop.
                        For i = 1 To .Rows.Count - 1
                            .Item(i, 0) = i
                        Next
                    Finally
                        If Not objCmd.State = ConnectionState.Closed Then objCmd.Close()
                        objCmd.Dispose()
                    End Try
                    .AutoSizeCols()
                End With
            End If
        End If
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        With Me.Msf
            If e.KeyCode = Keys.Enter Then
                ' Concatenating with "" turns an empty cell into an empty string before trimming.
                ' The caller reads MsgReturn after the form closes.
                MsgReturn = Trim(.Item(.Row, 1) & "")
                Me.Close()
            ElseIf e.KeyCode = Keys.Escape Then
                MsgReturn = ""
                Me.Close()
            End If
        End With
    End Sub
End Class
