' Drives keyboard entry through the filters of an outstanding-transfer view: Enter moves focus
' from branch to project, party, the two dates, node, user, the bill-number range and the amount
' range, and most steps re-run CmdView_Click so the list refreshes as each filter is confirmed. F1
' on the branch, party and user combos, and on the project combo, loads their choices from the
' database, with branch and party items stored as a display name, a backtick and a code.
' CmbParty1's Enter handler recovers the customer code by splitting on that backtick. The branch
' and party lookups share MainForm.StrSql, MainForm.RSS and the form-level counter r, so each
' lookup overwrites the previous one's reader and count.
Partial Public Class FrmOutStandingsTransfer
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtSearchBillNoTo As System.Windows.Forms.TextBox
    Friend WithEvents DtpViewTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents CmbParty1 As System.Windows.Forms.ComboBox

    Private Sub CboPBranch_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboPBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            If cboProject.Text <> "" Then
                ' With a project already chosen, Enter skips the project combo and runs its Enter
                ' path, so focus goes straight to CmbParty.
                cboProject_KeyDown(cboProject, e)
            Else
                ' An empty project combo gets focus instead, and its GotFocus handler then picks
                ' item 0 and opens the list.
                cboProject.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            With CboPBranch
                .Items.Clear()
                ' LSet pads the visible name to 100 characters, which pushes the backtick and code
                ' past the visible width; the "ALL" entry carries code 0.
                .Items.Add(LSet("ALL", 100) & "`0")
                MainForm.StrSql = New SqlClient.SqlCommand("select issBRANCH AS CUSNAME,code as cuscode from PARAMS where ISNULL(issBRANCH,'')<>'' and isnull(Active,'')<>'N'  Order By issBRANCH", conset.MainCon)
                ' The shared command's connection may still be open from an earlier lookup, and
                ' opening an open connection throws, so it is closed first.
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                r = 0
                Do While MainForm.RSS.Read
                    ' A null field concatenated with "" becomes an empty string. For example,
                    ' branch "MAIN" with code 3 becomes "MAIN", then 96 spaces, then "`3".
                    .Items.Add(LSet(IIf(MainForm.RSS!CusName & "" = "", "", Trim(MainForm.RSS!CusName)), 100) & "`" & IIf(MainForm.RSS!CusCode & "" = "", "", MainForm.RSS!CusCode))
                    r = r + 1
                Loop
                ' r counts only database rows, so "ALL" stays in the list even when the message is
                ' shown; when rows exist, item 0 is always "ALL".
                If r > 0 Then
                    .Text = .Items(0)
                    .Focus()
                Else
                    MsgBox("Party Branch Name Empty")
                End If
            End With
        End If
    End Sub

    Private Sub LblAdd_Click(sender As Object, e As System.EventArgs)
        ' The label click forwards to the button's handler, passing the button as sender.
        CmdAdd_Click(CmdAdd, e)
    End Sub
    Private Sub LblDelete_Click(sender As Object, e As System.EventArgs)
    End Sub
    Private Sub LblEdit_Click(sender As Object, e As System.EventArgs)
    End Sub
    Private Sub LblExit_Click(sender As Object, e As System.EventArgs)
        ' This label click is forwarded to the exit button's handler in the same way.
        CmdExit_Click(CmdExit, e)
    End Sub

    Private Sub cboProject_Enter(sender As Object, e As System.EventArgs) Handles cboProject.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub cboProject_GotFocus(sender As Object, e As System.EventArgs) Handles cboProject.GotFocus
        If cboProject.Items.Count > 0 Then
            ' The first item is selected on every focus, which replaces whatever the user typed
            ' earlier.
            cboProject.Text = cboProject.Items.Item(0)
        Else
            MsgBox("Project Name Empty")
        End If
        ' F4 opens the dropdown of the focused combo, and the keystroke is sent even when the list
        ' is empty.
        SendKeys.Send("{f4}")
    End Sub

    Private Sub cboProject_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cboProject.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' The reload is limited to the single project whose code equals SeleProjectCodeS, and
            ' the returned combo replaces the field.
            cboProject = conset.FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project with (nolock) where projectcode=" & SeleProjectCodeS & " Order By ProjectCode", conset.MainCon, "")
            If cboProject.Items.Count > 0 Then
                cboProject.Text = cboProject.Items.Item(0)
            Else
                MsgBox("Project Name Empty")
            End If
        ElseIf e.KeyCode = Keys.Enter Then
            CmbParty.Focus()
        End If
    End Sub

    Private Sub CmbParty1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CmbParty1.KeyDown
        Dim rsact As SqlClient.SqlDataReader
        Dim ssql As String = ""
        If e.KeyCode = Keys.Enter Then
            With LstName
                .Items.Clear()
                .Clear()
                ' The code is the text after the first backtick: for "ACME`42", InStr gives 5, Mid
                ' from 6 gives "42", and Val gives 42. With no backtick, InStr is 0, Mid starts at
                ' 1, and Val reads any leading digits or returns 0.
                rsact = conset.SKDATA("select *,(select Top 1 DealerSeal from " & conset.TRANDB & ".Dbo.AcHeadMaster where CusCode=D.CusCode) DealerSeal from Customer D where cuscode=" & Val(Trim(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1))), conset.MainCon)
                r = 0
                Do While rsact.Read
                    ' On a ListView, Clear removes both the columns and the items, so every row
                    ' read replaces the previous one and only the last row remains, headed by the
                    ' customer name.
                    .Clear()
                    .Columns.Add(IIf(rsact!cusname & "" = "", "", rsact!cusname), 500, HorizontalAlignment.Left)
                    ssql = ""
                    ssql = IIf(rsact!DealerSeal & "" = "", "", rsact!DealerSeal)
                    ' Each address part is added only when its trimmed value is non-blank, so
                    ' missing fields leave no empty lines.
                    If Trim(ssql) <> "" Then .Items.Add(Trim(ssql))
                    ssql = ""
                    ssql = IIf(rsact!sof & "" = "", "", rsact!sof)
                    If Trim(ssql) <> "" Then .Items.Add(Trim(ssql))
                    ssql = ""
                    ssql = IIf(rsact!cof & "" = "", "", rsact!cof)
                    If Trim(ssql) <> "" Then .Items.Add(Trim(ssql))
                    ssql = ""
                    ssql = IIf(rsact!doorno & "" = "", "", rsact!doorno)
                    If Trim(ssql) <> "" Then .Items.Add(Trim(ssql))
                    ssql = ""
                    ssql = IIf(rsact!add1 & "" = "", "", rsact!add1)
                    If Trim(ssql) <> "" Then .Items.Add(Trim(ssql))
                    ssql = ""
                    ssql = IIf(rsact!add2 & "" = "", "", rsact!add2)
                    If Trim(ssql) <> "" Then .Items.Add(Trim(ssql))
                    ssql = ""
                    ssql = IIf(rsact!add3 & "" = "", "", rsact!add3)
                    If Trim(ssql) <> "" Then .Items.Add(Trim(ssql))
                    ssql = ""
                    ssql = IIf(rsact!area & "" = "", "", rsact!area)
                    If Trim(ssql) <> "" Then .Items.Add(Trim(ssql))
                    ssql = ""
                    ' City and pincode share one line, separated by three spaces. When both are
                    ' empty, the trimmed result is blank and the line is skipped; when only one is
                    ' present, Trim removes the padding.
                    ssql = IIf(rsact!city & "" = "", "", rsact!city) & "   " & IIf(rsact!pincode & "" = "", "", rsact!pincode)
                    If Trim(ssql) <> "" Then .Items.Add(Trim(ssql))
                    ssql = ""
                    ssql = IIf(rsact!phone & "" = "", "", rsact!phone)
                    If Trim(ssql) <> "" Then .Items.Add(Trim(ssql))
                    ssql = ""
                    ssql = IIf(rsact!cell & "" = "", "", rsact!cell)
                    If Trim(ssql) <> "" Then .Items.Add(Trim(ssql))
                    r = r + 1
                Loop
                rsact.Close()
            End With
            ' Choosing a party refreshes the view at once, before the date filters are reached.
            CmdView_Click(CmdView, conset.SKClick)
            DtpView.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            With CmbParty1
                .Items.Clear()
                ' Only customers not flagged deleted that have at least one non-deleted receivable
                ' ('R') outstanding row in TRANDB are listed.
                MainForm.StrSql = New SqlClient.SqlCommand("select CusName,CusCode from customer where isnull(de,'')<>'Y' and cuscode in (select distinct cuscode from " & conset.TRANDB & ".Dbo.Outstanding where isnull(de,'')<>'Y' and RecPay='R' ) Order By CusName", conset.MainCon)
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                r = 0
                Do While MainForm.RSS.Read
                    ' A blank name yields an empty item and drops its code; otherwise the item is
                    ' "Name`Code".
                    .Items.Add(IIf(Trim(MainForm.RSS!CusName & "") = "", "", Trim(MainForm.RSS!CusName & "") & "`" & IIf(MainForm.RSS!CusCode & "" = "", "", MainForm.RSS!CusCode & "")))
                    r = r + 1
                Loop
                If r > 0 Then
                    .Text = .Items.Item(0)
                    .Focus()
                Else
                    MsgBox("Party Name Empty")
                End If
            End With
        End If
    End Sub

    Private Sub DtpView_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DtpView.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpViewTo.Focus()
        End If
    End Sub
    Private Sub DtpViewTo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DtpViewTo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Confirming the end date refreshes the view before moving on to the node filter.
            CmdView_Click(CmdView, conset.SKClick)
            CboNode.Focus()
        End If
    End Sub

    Private Sub CboNode_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboNode.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView_Click(CmdView, conset.SKClick)
            cbouser.Focus()
        End If
    End Sub

    Private Sub cbouser_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cbouser.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView_Click(CmdView, conset.SKClick)
            TxtSearchBillNo.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads active operators through FillComboBox1, ordered by name.
            cbouser = conset.FillComboBox1(cbouser, "select OperName Name,Oper_Code code from Operator where isnull(active,'')<>'N' order by OperName", conset.MainCon, "ALL", 1)
        End If
    End Sub
    Private Sub CboNode_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CboNode.SelectedIndexChanged
    End Sub

    Private Sub TxtSearchBillNo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtSearchBillNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The start bill number is copied into the end field, so a single entry filters one
            ' bill until the end value is changed.
            TxtSearchBillNoTo.Text = TxtSearchBillNo.Text
            CmdView_Click(CmdView, conset.SKClick)
            TxtSearchBillNoTo.Focus()
        End If
    End Sub

    Private Sub TxtSearchBillNoTo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtSearchBillNoTo.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView_Click(CmdView, conset.SKClick)
            TxtFrAmt.Focus()
        End If
    End Sub

    Private Sub TxtFrAmt_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtFrAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The same one-value range applies to amounts: the from-amount is mirrored into the
            ' to-amount before the refresh.
            TxtToAmt.Text = TxtFrAmt.Text
            CmdView_Click(CmdView, conset.SKClick)
            TxtToAmt.Focus()
        End If
    End Sub

    Private Sub TxtToAmt_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtToAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' This is the last field in the chain, so Enter only refreshes the view and keeps
            ' focus here.
            CmdView_Click(CmdView, conset.SKClick)
        End If
    End Sub

End Class
