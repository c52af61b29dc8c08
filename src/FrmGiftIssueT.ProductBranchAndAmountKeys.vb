' Loads product and subproduct pick lists from the database on key presses and blocks typing in
' the amount box. Enter on the product box checks that the product exists, then fills the
' subproduct box; F1 reloads the product list. Both paths share the form's MainForm.StrSql
' command, MainForm.RSS reader and row counter R.
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient


Partial Public Class FrmGiftIssueT
    Inherits System.Windows.Forms.Form

    Private Sub CmbProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If (e.KeyCode = Keys.Enter) Then
            With CmbSubProduct
                MainForm.StrSql = New SqlCommand("select * from Product where Procode=@Procode", conset.MainCon)
                ' The product code is read as the number after the first backtick, so "Soap ...
                ' `12" gives 12; with no backtick, Mid starts at 1 and Val parses the whole text.
                MainForm.StrSql.Parameters.AddWithValue("@Procode", Val(Mid(CmbProduct.Text, InStr(CmbProduct.Text, "`") + 1)))
                ' A nonzero State counts as open, so the connection is closed first; this also
                ' closes any earlier reader before Open.
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                .Items.Clear()
                If MainForm.RSS.Read Then
                    .Items.Clear()
                    MainForm.StrSql = New SqlCommand("select *  from SubProduct where Procode=@Procode order by SubProName", conset.MainCon)
                    MainForm.StrSql.Parameters.AddWithValue("@Procode", Val(Mid(CmbProduct.Text, InStr(CmbProduct.Text, "`") + 1)))
                    If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                    MainForm.StrSql.Connection.Open()
                    MainForm.StrSql.ExecuteNonQuery()
                    MainForm.RSS = MainForm.StrSql.ExecuteReader
                    R = 0
                    While MainForm.RSS.Read
                        .Items.Add(LSet(Trim(MainForm.RSS.Item("SubProName") & ""), 100) & "`" & IIf(MainForm.RSS.Item("SubCode") & "" = "", "", MainForm.RSS.Item("SubCode")))
                        R = R + 1
                    End While
                    ' R counts the rows read; when it is zero, the product has no subproducts and
                    ' focus returns to the product box.
                    If R > 0 Then
                        .Text = .Items(0)
                        .Focus()
                    Else
                        MsgBox("SubProduct Does't Exist")
                        CmbProduct.Focus()
                    End If
                Else
                    ' This branch runs when no Product row has the parsed code.
                    MsgBox("Please select ProName")
                    CmbProduct.Focus()

                End If
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            With CmbProduct
                .Items.Clear()
                ' A null active value counts as active, so only rows marked 'N' are left out.
                MainForm.StrSql = New SqlCommand("select ProName,ProCode from Product  where isnull(active,'')<>'N' order by ProName", conset.MainCon)
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                R = 0
                While MainForm.RSS.Read
                    .Items.Add(LSet(Trim(MainForm.RSS.Item("ProName") & ""), 100) & "`" & IIf(MainForm.RSS.Item("ProCode") & "" = "", "", MainForm.RSS.Item("ProCode")))

                    R = R + 1
                End While
                If R > 0 Then .Text = .Items(0)
            End With
        End If
    End Sub

    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub
    Private Sub TxtAmount_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAmount.KeyPress
        ' Every key is marked handled, so typing never changes the amount text.
        e.Handled = True

    End Sub

End Class
