' Handles keys and focus for the product and sub-product combo boxes of the sales form. On Enter,
' sub-product text shaped like "name`code" is resolved by its numeric code to a SubProduct row,
' then to its active Product, and the Enter is passed on to the product box handler. Text without
' a usable code goes to the search box handler instead. The product handler reads MetalType and
' moves focus to the style box. All queries share MainForm.StrSql and MainForm.RSS, closing the
' connection before reopening it.
Imports System.Data.SqlClient
Partial Public Class FrmDeaSales
    Inherits System.Windows.Forms.Form


    Private Sub CmbSubProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbSubProduct.KeyDown
        If e.KeyCode = Keys.Enter Then
            DataProducts.Visible = False
            TxtSearch.Visible = False

            ' The part before the backtick becomes the search text, so "Ring`15" gives "Ring".
            If InStr(Trim(CmbSubProduct.Text), "`") > 0 Then TxtSearch.Text = Trim(Mid(Trim(CmbSubProduct.Text), 1, InStr(Trim(CmbSubProduct.Text), "`") - 1))
            Dim RSCSP As SqlDataReader = Nothing
            If Val(InStr(Trim(CmbSubProduct.Text), "`")) = 0 Then
                ' With no backtick, the whole text is treated as a search.
                TxtSearch.Text = CmbSubProduct.Text : TxtSearch_KeyDown(TxtSearch, e)
            ElseIf Val(Trim(Mid(Trim(CmbSubProduct.Text), InStr(Trim(CmbSubProduct.Text), "`") + 1))) = 0 Then
                ' A code part that Val reads as 0, such as "Ring`abc", also falls back to search,
                ' and focus returns to the sub-product box.
                TxtSearch.Text = CmbSubProduct.Text : TxtSearch_KeyDown(TxtSearch, e) : CmbSubProduct.Focus()
            Else
                ' For "Ring`15" this queries subcode=15.
                MainForm.StrSql = New SqlCommand("select * from SubProduct   WITH (NOLOCK) where subcode=" & Val(Trim(Mid(Trim(CmbSubProduct.Text), InStr(Trim(CmbSubProduct.Text), "`") + 1))), conset.MainCon)
                ' The shared connection may still be open from an earlier reader, so it is closed
                ' before Open.
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                If MainForm.RSS.Read = False Then
                    conset.MsgMessage = "SubProduct Name Invalid" : conset.MsgTitle = "A.Sample" : conset.MsgShow = "1"
                    FrmMsgBox.ShowDialog() : CmbSubProduct.Focus() : Exit Sub
                End If
                ' Only the product with the sub-product's ProCode is loaded, and only if it is not
                ' marked inactive.
                CmbProduct = conset.FillComboBox1(CmbProduct, "Select ProName Name,ProCode Code from Product  WITH (NOLOCK) where Procode=" & Val(Trim(MainForm.RSS.Item("ProCode") & "")) & " and isnull(active,'')<>'N' ", conset.MainCon, "", 1)
                If CmbProduct.Items.Count = 1 Then
                    CmbProduct.Text = CmbProduct.Items(0)
                    ' Exactly one match is accepted by replaying Enter through the product handler
                    ' with conset.E1.
                    CmbProduct_KeyDown(CmbProduct, conset.E1)
                ElseIf CmbProduct.Items.Count > 1 Then
                    MsgBox("Multy Product Name Found") : Exit Sub
                Else
                    MsgBox("Ivalid Product Name") : Exit Sub
                End If

            End If
        End If
    End Sub


    Private Sub CmbProduct_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbProduct.Enter
        BackColorSk(sender, 1)
    End Sub


    Private Sub CmbSubProduct_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbSubProduct.Enter
        BackColorSk(sender, 1)
        ' Entering the sub-product box hands focus to the search box.
        TxtSearch.Visible = True : TxtSearch.Focus()
    End Sub

    Private Sub CmbProduct_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbProduct.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmbSubProduct_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbSubProduct.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub CmbProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbProduct.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' If there is no backtick, InStr returns 0 and Mid starts at 1, so the whole text is
            ' passed to Val.
            MainForm.StrSql = New SqlCommand("select * from Product where isnull(active,'')<>'N' and Procode=" & Val(Mid(CmbProduct.Text, InStr(CmbProduct.Text, "`") + 1)), conset.MainCon)
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            If MainForm.RSS.Read = True Then
                MetalType = Trim(MainForm.RSS.Item("MetalType") & "")
                ' A blank MetalType defaults to "O".
                If Trim(MetalType) = "" Then MetalType = "O"
                CboStyle.Focus()

            Else
                MsgBox("Please select ProName")
                CmbSubProduct.Focus()

            End If
        ElseIf e.KeyCode = Keys.Escape Then
            Dim i As Integer = 0

            ' Escape runs Calc before SAVE.
            Calc()
            SAVE()

        ElseIf e.KeyCode = Keys.F1 Then
            Product()

        End If
    End Sub

End Class
