' Keyboard and focus handlers for the party, branch and metal filter controls on the
' undelivered-order form. F1 on the party combo lists customers who have undelivered orders as
' "NAME`CODE" entries. Enter then takes the code after the backtick, loads that customer's details
' into LstName and moves focus on to the to-date picker. Each query reuses the shared
' MainForm.StrSql command and MainForm.RSS reader, closing any open connection before reopening
' it. Enter and Leave handlers call BackColorSk with 1 or 0 to set the highlight.
Imports System.Data.SqlClient
Partial Public Class FrmOrderWODelivered
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        Dim i As Double
        Dim Str As String = ""
        If e.KeyCode = Keys.Enter Then
            ' The code is the text after the first backtick, for example "RAVI`42": InStr gives 5,
            ' Mid from 6 gives "42" and Val gives 42. With no backtick, InStr gives 0 and Mid
            ' returns the whole text, whose Val is usually 0, so focus skips to the to-date
            ' picker.
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then DtpToDate.Focus() : Exit Sub
            ' The customer code is joined into the SQL as a number, and rows whose de flag is 'Y'
            ' are left out.
            MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and isnull(de,'')<>'Y' ", MainCon)
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open() : MainForm.StrSql.ExecuteNonQuery() : MainForm.RSS = MainForm.StrSql.ExecuteReader()
            If MainForm.RSS.Read Then
                With LstName
                    ' r counts rows read. It is declared outside this method and is shared with
                    ' the F1 branch below.
                    .Items.Clear() : .Clear() : r = 0
                    Do
                        ' Clearing on every pass removes the previous row's columns and items, so
                        ' only the last matching row stays on show.
                        .Clear()
                        ' The customer name becomes the single 500-pixel column header, and the
                        ' detail lines below are listed under it.
                        .Columns.Add(IIf(MainForm.RSS!cusname & "" = "", "", MainForm.RSS!cusname), 500, HorizontalAlignment.Left)
                        ' Each field that is not blank after trimming adds one line, so empty
                        ' fields leave no gap in the list.
                        Str = "" : Str = IIf(MainForm.RSS!sof & "" = "", "", MainForm.RSS!sof) : If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = "" : Str = IIf(MainForm.RSS!cof & "" = "", "", MainForm.RSS!cof) : If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = "" : Str = IIf(MainForm.RSS!doorno & "" = "", "", MainForm.RSS!doorno) : If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = "" : Str = IIf(MainForm.RSS!add1 & "" = "", "", MainForm.RSS!add1) : If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = "" : Str = IIf(MainForm.RSS!add2 & "" = "", "", MainForm.RSS!add2) : If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = "" : Str = IIf(MainForm.RSS!add3 & "" = "", "", MainForm.RSS!add3) : If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = "" : Str = IIf(MainForm.RSS!area & "" = "", "", MainForm.RSS!area) : If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        ' City and pincode share one line with three spaces between them. Trim
                        ' strips these spaces when the city or the pincode is empty.
                        Str = "" : Str = IIf(MainForm.RSS!city & "" = "", "", MainForm.RSS!city) & "   " & IIf(MainForm.RSS!pincode & "" = "", "", MainForm.RSS!pincode) : If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = "" : Str = IIf(MainForm.RSS!phone & "" = "", "", MainForm.RSS!phone) : If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = "" : Str = IIf(MainForm.RSS!cell & "" = "", "", MainForm.RSS!cell) : If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = "" : Str = IIf(MainForm.RSS!PanNo & "" = "", "", MainForm.RSS!PanNo) : If Trim(Str) <> "" Then .Items.Add("Pan No : " & Trim(Str))
                        Str = "" : Str = IIf(MainForm.RSS!TinNo & "" = "", "", MainForm.RSS!TinNo) : If Trim(Str) <> "" Then .Items.Add("Tin No : " & Trim(Str))
                        ' The bank name and account number share a line, and the account part is
                        ' added only when an account number exists.
                        Str = "" : Str = IIf(MainForm.RSS!BankName & "" = "", "", MainForm.RSS!BankName) & IIf(MainForm.RSS!BankAcNo & "" = "", "", "  A/c No " & MainForm.RSS!BankAcNo) : If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = "" : Str = IIf(MainForm.RSS!IFSCCODE & "" = "", "", "IFSC : " & MainForm.RSS!IFSCCODE) : If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = "" : Str = IIf(MainForm.RSS!contactperson & "" = "", "", "Contact   : " & MainForm.RSS!contactperson) : If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = "" : Str = IIf(MainForm.RSS!contactpersoncell & "" = "", "", "ContactNo : " & MainForm.RSS!contactpersoncell) : If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        r += 1
                    Loop While MainForm.RSS.Read
                    If r = 0 Then MsgBox("Customer Name Invalid") : Exit Sub
                    DtpToDate.Focus()
                End With
            Else
                ' Reached when no customer row has this code or every matching row is marked
                ' deleted.
                MsgBox("InValid Customer")
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            Msf.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            With CmbParty
                .Items.Clear()
                ' The subquery keeps only customers whose code appears as Tcuscode on a
                ' non-deleted, undelivered JewelOrder or JewelOrderStone row, and UNION removes
                ' duplicate codes. The query runs on TranCon, with the customer table qualified by
                ' MAINDB.
                MainForm.StrSql = New SqlCommand("select CUSNAME,CusCode from " & MAINDB & ".Dbo.Customer A  where isnull(A.de,'')<>'Y' and isnull(A.CusCode,0) in(select distinct Tcuscode from JewelOrder where isnull(de,'')<>'Y' and isnull(Delivered,'')<>'Y' union select distinct Tcuscode from JewelOrderStone where isnull(de,'')<>'Y' and isnull(Delivered,'')<>'Y' ) Order By CusName", TranCon)
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open() : MainForm.StrSql.ExecuteNonQuery() : MainForm.RSS = MainForm.StrSql.ExecuteReader()
                r = 0
                While MainForm.RSS.Read
                    ' Entries are built in the "NAME`CODE" form that the Enter branch above
                    ' parses. A blank name adds an empty entry.
                    .Items.Add(IIf(Trim(MainForm.RSS!CusName & "") = "", "", Trim(MainForm.RSS!CusName & "") & "`" & IIf(MainForm.RSS!CusCode & "" = "", "", MainForm.RSS!CusCode & "")))
                    r += 1
                End While
                ' The first name is preselected so that pressing Enter at once loads that
                ' customer.
                If r > 0 Then .Text = .Items(0) : .Focus() Else MsgBox("Party Name Empty")
            End With
        End If
    End Sub

    Private Sub CmbParty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbParty.KeyPress
        ' Every typed character is turned to upper case before the combo box receives it.
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub

    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub RadioSmith_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioWOSmithIssue.KeyDown
        If e.KeyCode = Keys.Enter Then DtpFrDate.Focus()
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub


    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then CmbParty.Focus() : Exit Sub
        ' When the DEFAULTBRANCHCODE parameter is 0, active branches are listed by name. Otherwise
        ' the default branch gets Rno 1 and all others get Rno 2, so ordering by rno puts the
        ' default branch first. The combo returned by FillComboBox replaces CboBranch.
        If e.KeyCode = Keys.F1 Then CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "ALL")
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub DtpToDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpToDate.ValueChanged

    End Sub

    ''' <summary>
    ''' This resets the metal combo's highlight, the same way as the party and branch Leave
    ''' handlers.
    ''' </summary>
    Private Sub cboMetal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMetal.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub cboMetal_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMetal.SelectedIndexChanged

    End Sub

    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub
End Class
