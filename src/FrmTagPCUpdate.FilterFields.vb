' Keyboard handlers for the filter fields of the tag update form, which lead the user through
' category, party, metal, date range, product, sub-product and lot choice before FillView runs.
' Pressing Enter in a field fills or checks the next field from the database and moves focus on,
' while F1 reloads the current field's own list. Lookup lists hold entries as "Name`Code", and
' each handler reads a code back by taking the text after the first backtick, so typed text
' without a backtick is read whole. All queries share MainForm.StrSql, MainForm.RSS and the
' counter R, and each closes and reopens the command's connection before running.
Partial Public Class FrmTagPCUpdate
    Inherits System.Windows.Forms.Form

    Private Sub CboCategory_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter rebuilds the party list for the chosen category and moves to it; F1 refreshes the
    ''' category list itself.
    ''' </summary>
    Private Sub CboCategory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCategory.KeyDown
        Dim _Cbo As ComboBox
        If e.KeyCode = Keys.Enter Then
            _Cbo = CmbParty
            _Cbo.Items.Clear()
            ' The category clause is appended only when the category box is not blank, so a blank
            ' category lists every party not flagged deleted in both AcHeadMaster and the customer
            ' table of the main database.
            MainForm.StrSql = New SqlClient.SqlCommand("select B.CUSNAME,A.CusCode from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' " & IIf(Trim(CboCategory.Text) = "", "", " and isnull(B.Category,'')=@Category") & " Order By B.CusName", TranCon)
            ' The parameter is added in both cases; when the clause is left out the query simply
            ' does not refer to it.
            MainForm.StrSql.Parameters.AddWithValue("@Category", Trim(CboCategory.Text))
            ' State is nonzero for any state other than Closed, so an already open connection is
            ' closed and reopened before each query.
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            ' R is not declared in this method, so the row count lives in state shared with the
            ' other handlers and must be reset here before counting.
            R = 0
            While MainForm.RSS.Read
                ' Null names or codes become empty through & "", so a row still yields an entry
                ' such as "PARTY A`125", with either side of the backtick possibly blank.
                _Cbo.Items.Add(IIf(Trim(MainForm.RSS.Item("CusName") & "") = "", "", Trim(MainForm.RSS.Item("CusName") & "")) & "`" & IIf(MainForm.RSS.Item("CusCode") & "" = "", "", MainForm.RSS.Item("CusCode")))
                R = R + 1
            End While
            ' Focus moves to the party list only when at least one row came back; otherwise a
            ' message is shown and focus stays on the category.
            If R > 0 Then _Cbo.Focus() Else MsgBox("Party Name Empty")
            _Cbo = Nothing
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 lists the distinct categories of customers that have a non-deleted account head
            ' in the transaction database.
            CboCategory = FillComboBoxNormal(CboCategory, "Select Distinct Category Name from Customer where isnull(de,'')<>'Y' and CusCode in(Select CusCode from " & TRANDB & ".Dbo.AcHeadMaster where isnull(de,'')<>'Y') Order by Name", MainCon, "")
        End If
    End Sub

    Private Sub CboCategory_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
    End Sub


    ''' <summary>
    ''' Enter checks the typed or chosen party code before moving to the metal field; F1 refills the
    ''' party list in place with the same query as the category Enter key.
    ''' </summary>
    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown

        Dim _Code As Double = 0
        Dim _Cbo As ComboBox
        If e.KeyCode = Keys.Enter Then
            ' For "PARTY A`125" InStr finds the backtick at 8, Mid reads from 9 and Val gives 125.
            ' A blank box, or text with no number after the backtick, yields 0, so the check is
            ' skipped and focus goes straight to metal.
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
                CboMetal.Focus()
            Else
                _Code = 1
                ' The code is spliced into the SQL as a number; the query is only used to see
                ' whether an AcHeadMaster row exists for it, and its columns are not read here.
                MainForm.StrSql = New SqlClient.SqlCommand("select (Select top 1 CreditDays from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) CreditDays,* from AcHeadMaster D where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "", TranCon)
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                ' With no matching account head the user is told and focus returns to the party
                ' list, so the filter cannot move past an unknown code.
                If MainForm.RSS.Read = False Then
                    MsgBox("Party Name Invalid")
                    CmbParty.Focus()
                    Exit Sub
                End If
                CboMetal.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            _Cbo = CmbParty
            _Cbo.Items.Clear()
            MainForm.StrSql = New SqlClient.SqlCommand("select B.CUSNAME,A.CusCode from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' " & IIf(Trim(CboCategory.Text) = "", "", " and isnull(B.Category,'')=@Category") & " Order By B.CusName", TranCon)
            MainForm.StrSql.Parameters.AddWithValue("@Category", Trim(CboCategory.Text))
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            R = 0
            While MainForm.RSS.Read
                _Cbo.Items.Add(IIf(Trim(MainForm.RSS.Item("CusName") & "") = "", "", Trim(MainForm.RSS.Item("CusName") & "")) & "`" & IIf(MainForm.RSS.Item("CusCode") & "" = "", "", MainForm.RSS.Item("CusCode")))
                R = R + 1
            End While
            ' Unlike the category Enter path, focus stays where it is once the list is filled.
            If R > 0 Then
            Else
                MsgBox("Party Name Empty")
            End If
            _Cbo = Nothing
        End If
    End Sub

    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboMetal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter loads active products, limited to the chosen metal when one is given, preselects the
    ''' first and jumps to the from-date, passing over the product box; F1 reloads the metal list.
    ''' </summary>
    Private Sub CboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMetal.KeyDown
        Dim _Cbo As ComboBox
        Dim StrSql1 As String
        If e.KeyCode = Keys.Enter Then
            _Cbo = CboProduct
            StrSql1 = ""
            StrSql1 = "select * from Product where isnull(Active,'')<>'N' "
            ' The metal filter is added only when the metal box is not blank.
            If Trim(CboMetal.Text) <> "" Then StrSql1 = StrSql1 & " and isnull(Metal,'')=@Metal"
            MainForm.StrSql = New SqlClient.SqlCommand(StrSql1, MainCon)
            ' The value is the text after the first backtick, or the whole text when there is
            ' none, in upper case; an entry "Silver`s" gives "S".
            MainForm.StrSql.Parameters.AddWithValue("@Metal", UCase(Trim(Mid(CboMetal.Text, InStr(CboMetal.Text, "`") + 1))))
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            _Cbo.Items.Clear()
            _Cbo.Items.Clear()
            R = 0
            While MainForm.RSS.Read
                _Cbo.Items.Add(Trim(MainForm.RSS.Item("ProName") & "") & "`" & IIf((MainForm.RSS.Item("ProCode") & "") = "", "", MainForm.RSS.Item("ProCode")))
                R = R + 1
            End While
            ' When any product matches, the first is preselected, so the product box is filled
            ' even though focus skips it, and later sub-product filtering uses that product's
            ' code.
            If R > 0 Then _Cbo.Text = _Cbo.Items.Item(0)
            _Cbo = Nothing
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the metal list from the Metal table ordered by name.
            CboMetal = FillComboBox1(CboMetal, "Select MetalName Name,MetalCode Code from Metal Order by Name", MainCon, "", 0)
        End If
    End Sub

    Private Sub CboMetal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Enter chains from-date to to-date and then to the tag/lot text box; the dates are not
    ''' checked here.
    ''' </summary>
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtTagNoLot.Focus()
        End If
    End Sub

    Private Sub TxtTagNoLot_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTagNoLot.TextChanged

    End Sub

    Private Sub CboProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProduct.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter fills sub-products for the chosen product and moves to them; F1 reloads the product
    ''' list with the same query as the metal Enter key but keeps focus here.
    ''' </summary>
    Private Sub CboProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProduct.KeyDown
        Dim _Cbo As ComboBox
        Dim StrSql1 As String
        If e.KeyCode = Keys.Enter Then
            _Cbo = CboSubProduct
            StrSql1 = ""
            StrSql1 = "select * from SubProduct where isnull(Active,'')<>'N' "
            ' A product code above zero narrows sub-products to that product; otherwise, when a
            ' metal is chosen, they are limited to active products of that metal, and with neither
            ' every active sub-product is listed.
            If Val(Mid(CboProduct.Text, InStr(CboProduct.Text, "`") + 1)) > 0 Then
                ' The product code is spliced in as a number from Val, so only its numeric value
                ' reaches the SQL.
                StrSql1 = StrSql1 & " and Procode=" & Val(Mid(CboProduct.Text, InStr(CboProduct.Text, "`") + 1)) & ""
            Else
                If Trim(CboMetal.Text) <> "" Then StrSql1 = StrSql1 & " and Procode in(Select ProCode from Product where isnull(Active,'')<>'N' and isnull(Metal,'')=@Metal)"
            End If
            MainForm.StrSql = New SqlClient.SqlCommand(StrSql1, MainCon)
            ' @Metal is bound even when the chosen branch does not refer to it.
            MainForm.StrSql.Parameters.AddWithValue("@Metal", UCase(Trim(Mid(CboMetal.Text, InStr(CboMetal.Text, "`") + 1))))
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            _Cbo.Items.Clear()
            _Cbo.Items.Clear()
            R = 0
            While MainForm.RSS.Read
                _Cbo.Items.Add(Trim(MainForm.RSS.Item("SubProName") & "") & "`" & IIf(MainForm.RSS.Item("SubCode") & "" = "", "", MainForm.RSS.Item("SubCode")))
                R = R + 1
            End While
            ' As with products, the first match is preselected whenever the query returns a row.
            If R > 0 Then _Cbo.Text = _Cbo.Items.Item(0)
            _Cbo.Focus()
            _Cbo = Nothing
        ElseIf e.KeyCode = Keys.F1 Then
            Dim Cbo As ComboBox
            Dim StrSql2 As String
            Cbo = CboProduct
            StrSql2 = ""
            StrSql2 = "select * from Product where isnull(Active,'')<>'N' "
            If Trim(CboMetal.Text) <> "" Then StrSql2 = StrSql2 & " and isnull(Metal,'')=@Metal"
            MainForm.StrSql = New SqlClient.SqlCommand(StrSql2, MainCon)
            MainForm.StrSql.Parameters.AddWithValue("@Metal", UCase(Trim(Mid(CboMetal.Text, InStr(CboMetal.Text, "`") + 1))))
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            Cbo.Items.Clear()
            Cbo.Items.Clear()
            R = 0
            While MainForm.RSS.Read
                Cbo.Items.Add(Trim(MainForm.RSS.Item("ProName") & "") & "`" & IIf(MainForm.RSS.Item("ProCode") & "" = "", "", MainForm.RSS.Item("ProCode")))
                R = R + 1
            End While
            If R > 0 Then Cbo.Text = Cbo.Items.Item(0)
            Cbo.Focus()
            Cbo = Nothing
        End If
    End Sub

    Private Sub CboProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProduct.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboProduct_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboProduct.SelectedIndexChanged

    End Sub

    Private Sub CboMetal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboMetal.SelectedIndexChanged

    End Sub

    Private Sub CboSubProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProduct.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves to the first lot radio button; F1 rebuilds the sub-product list with the same
    ''' filter as the product Enter key.
    ''' </summary>
    Private Sub CboSubProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubProduct.KeyDown
        Dim _Cbo As ComboBox
        Dim StrSql1 As String
        If e.KeyCode = Keys.Enter Then
            RadioWOFixLot.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            _Cbo = CboSubProduct
            StrSql1 = ""
            StrSql1 = "select * from SubProduct where isnull(Active,'')<>'N' "
            If Val(Mid(CboProduct.Text, InStr(CboProduct.Text, "`") + 1)) > 0 Then
                StrSql1 = StrSql1 & " and Procode=" & Val(Mid(CboProduct.Text, InStr(CboProduct.Text, "`") + 1)) & ""
            Else
                ' With no product code the metal subquery is the only narrowing, and a blank metal
                ' leaves the list unfiltered.
                If Trim(CboMetal.Text) <> "" Then StrSql1 = StrSql1 & " and Procode in(Select ProCode from Product where isnull(Active,'')<>'N' and isnull(Metal,'')=@Metal)"
            End If
            MainForm.StrSql = New SqlClient.SqlCommand(StrSql1, MainCon)
            MainForm.StrSql.Parameters.AddWithValue("@Metal", UCase(Trim(Mid(CboMetal.Text, InStr(CboMetal.Text, "`") + 1))))
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            _Cbo.Items.Clear()
            _Cbo.Items.Clear()
            R = 0
            While MainForm.RSS.Read
                _Cbo.Items.Add(Trim(MainForm.RSS.Item("SubProName") & "") & "`" & IIf(MainForm.RSS.Item("SubCode") & "" = "", "", MainForm.RSS.Item("SubCode")))
                R = R + 1
            End While
            If R > 0 Then _Cbo.Text = _Cbo.Items.Item(0)
            _Cbo.Focus()
            _Cbo = Nothing
        End If
    End Sub

    Private Sub CboSubProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProduct.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub RadioWOFixLot_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioWOFixLot.CheckedChanged

    End Sub

    ''' <summary>
    ''' Enter on any of the three lot radio buttons runs FillView, so the lot choice is the last
    ''' step before the view is filled.
    ''' </summary>
    Private Sub RadioWOFixLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioWOFixLot.KeyDown
        If e.KeyCode = Keys.Enter Then
            FillView()
        End If
    End Sub

    Private Sub RadioFixLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioFixLot.KeyDown
        If e.KeyCode = Keys.Enter Then
            FillView()
        End If
    End Sub

    Private Sub RadioAllLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioAllLot.KeyDown
        If e.KeyCode = Keys.Enter Then
            FillView()
        End If
    End Sub
End Class
