' Fills the product and sub-product combo boxes from the Product and SubProduct tables as keys are
' pressed, and blocks typing in the amount box. Each list entry is a name padded to 100
' characters, a backtick, then the code. The Enter handler reads the product code back from that
' suffix.
Imports System.Data.SqlClient
Partial Public Class FrmGiftIssued
    Inherits System.Windows.Forms.Form

    Private Sub CmbProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbProduct.KeyDown
        Dim Ctrl As ComboBox
        If e.KeyCode = Keys.Return Then
            Ctrl = CmbSubProduct
            ' The product code comes from after the backtick: for "Tea…`12", InStr finds the
            ' backtick, Mid returns "12" and Val gives 12. Text with no backtick makes Mid return
            ' all of it, so a plain name gives 0.
            MainForm.StrSql = New SqlCommand("select * from Product where Procode=" & Val(Mid(CmbProduct.Text, InStr(CmbProduct.Text, "`") + 1)), conset.MainCon)
            ' State is nonzero when the shared connection is open, so it is closed and reopened
            ' before each new reader runs on it.
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            Ctrl.Items.Clear()
            ' Sub-products are listed only when the product row exists; otherwise the user is sent
            ' back to the product box.
            If MainForm.RSS.Read = True Then
                Ctrl.Items.Clear()
                MainForm.StrSql = New SqlCommand("select *  from SubProduct where Procode=" & Val(Mid(CmbProduct.Text, InStr(CmbProduct.Text, "`") + 1)) & " order by SubProName", conset.MainCon)
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                R = 0
Tag1:
                If MainForm.RSS.Read = True Then
                    ' Uses the same padded name, backtick and code format as the product list.
                    Ctrl.Items.Add(LSet(Trim(MainForm.RSS("SubProName") & ""), 100) & "`" & IIf(MainForm.RSS("SubCode") & "" = "", "", MainForm.RSS("SubCode")))
                    R = R + 1
                    GoTo Tag1
                End If
                ' R counts the rows read; the first one is preselected and focus moves on.
                If R > 0 Then
                    Ctrl.Text = Ctrl.Items(0)
                    Ctrl.Focus()
                Else
                    MsgBox("SubProduct Does't Exist")
                    CmbProduct.Focus()
                End If
            Else
                MsgBox("Please select ProName")
                CmbProduct.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            Dim Ctrs As ComboBox
            Ctrs = CmbProduct
            Ctrs.Items.Clear()
            ' Only products whose active flag is not 'N' are listed; a null flag counts as active.
            MainForm.StrSql = New SqlCommand("select ProName,ProCode from Product " & _
                    " where isnull(active,'')<>'N' order by ProName", conset.MainCon)
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            R = 0
Tag:
            If MainForm.RSS.Read = True Then
                Ctrs.Items.Add(LSet(Trim(MainForm.RSS("ProName") & ""), 100) & "`" & IIf(MainForm.RSS("ProCode") & "" = "", "", MainForm.RSS("ProCode")))
                R = R + 1
                GoTo Tag
            End If
            If R > 0 Then Ctrs.Text = Ctrs.Items(0)
        End If
    End Sub

    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub

    Private Sub TxtAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAmount.KeyPress
        ' Every typed character is marked handled, so keystrokes never reach the box.
        e.Handled = True
    End Sub
End Class
