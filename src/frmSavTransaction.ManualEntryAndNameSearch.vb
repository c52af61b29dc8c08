' Handles key presses for the manual receipt, agent, bank and item list fields of the savings
' transaction form, plus a customer search that fills the cusflx list. Pressing Enter in the
' receipt and agent fields either focuses TxtWeight or passes the same key event on to
' TxtWeight_KeyDown, depending on SchemeWC. The customer search runs from both F1 and every text
' change in TxtName. It queries the customer table through the shared MainCon connection, using
' MainForm.StrSql and MainForm.RSS. Only customers that own an open, undeleted SavMaster row in
' the TRANDB database are listed. Both search handlers use the shared counter R to track the row
' being filled.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Math
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Windows.Forms.Clipboard


Partial Public Class frmSavTransaction
    Inherits System.Windows.Forms.Form

    Private Sub TxtRemarks_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.TextChanged

    End Sub
    Private Sub TxtManualRecNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtManualRecNo.KeyDown
        ' Key code 13 is Enter. Val returns 0 for blank or non-numeric text, so a missing receipt
        ' number skips the agent combo. When SchemeWC is not "W", the event is handed to
        ' TxtWeight_KeyDown as though Enter had been pressed there.
        If e.KeyCode = 13 Then
            If Val(TxtManualRecNo.Text) = 0 Then
                If UCase(Trim(SchemeWC)) = "W" Then
                    TxtWeight.Focus()
                Else
                    TxtWeight_KeyDown(TxtWeight, e)
                End If
            Else
                CboManualAgentName.Focus()
            End If
        End If
    End Sub
    Private Sub CboManualAgentName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboManualAgentName.KeyDown
        If e.KeyCode = 13 Then
            ' With no manual receipt number, a blank agent name always moves on to the weight
            ' step.
            If Val(TxtManualRecNo.Text) = 0 Then
                If Trim(CboManualAgentName.Text) <> "" Then
                    ' Only these company codes accept an agent name without a receipt number. Any
                    ' other code shows a message, sends focus back to TxtManualRecNo and stops.
                    If UCase(Trim(Compcode)) = "SRRV0" Or UCase(Trim(Compcode)) = "SRR11" Or UCase(Trim(Compcode)) = "SRRAQ" Or UCase(Trim(Compcode)) = "SRRAR" Or UCase(Trim(Compcode)) = "SRRA0" Or UCase(Trim(Compcode)) = "SRRAZ" Or UCase(Trim(Compcode)) = "SRRA1" Then
                        If UCase(Trim(SchemeWC)) = "W" Then
                            TxtWeight.Focus()
                        Else
                            TxtWeight_KeyDown(TxtWeight, e)
                        End If
                    Else
                        MsgBox("Manual Receipt No Not Found") : TxtManualRecNo.Focus() : Exit Sub
                    End If
                Else
                    If UCase(Trim(SchemeWC)) = "W" Then
                        TxtWeight.Focus()
                    Else
                        TxtWeight_KeyDown(TxtWeight, e)
                    End If
                End If
            Else
                ' The agent code is the number after the first backtick in the combo text. For
                ' example, "Ravi`17" gives InStr 5, so Mid starts at 6 and Val gives 17. With no
                ' backtick, InStr is 0 and Mid takes the whole text, so a plain name gives 0 and
                ' is rejected.
                If Val(Mid(CboManualAgentName.Text, InStr(CboManualAgentName.Text, "`") + 1)) = 0 Then
                    MsgBox("Invalid Agent Name")
                Else
                    If UCase(Trim(SchemeWC)) = "W" Then
                        TxtWeight.Focus()
                    Else
                        TxtWeight_KeyDown(TxtWeight, e)
                    End If
                End If

            End If
        ElseIf e.KeyCode = Windows.Forms.Keys.F1 Then
            ' F1 reloads the agent list from AgentMaster, leaving out rows whose de is 'Y', sorted
            ' by name. The list is assigned back to the combo field.
            Me.CboManualAgentName = FillComboBox(CboManualAgentName, "Select AgentName Name,AgentCode code from AgentMaster where isnull(de,'')<>'Y' order by AgentName", MainCon, "")
            CboManualAgentName.Focus()
        ElseIf e.KeyCode = Windows.Forms.Keys.F7 Then
            ' F7 writes the chosen agent code straight into the account named by CboSavNo after a
            ' Yes/No prompt. It uses the same backtick parsing as Enter, and a code of 0 stops
            ' before the update.
            If MsgBox("Do You Want Confrim AgentCode Update", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                If Val(Mid(CboManualAgentName.Text, InStr(Trim(CboManualAgentName.Text), "`") + 1)) = 0 Then
                    MsgBox("Invalid AgentCode") : Exit Sub
                Else
                    ' The update also clears Transfered and sets HouseCollection to 'Y'. Single
                    ' quotes in SavNo are doubled so the value stays a valid SQL string literal.
                    ' The message shown depends only on the Boolean returned by SKCREATE.
                    If SKCREATE("Update SavMaster set Transfered='',HouseCollection='Y',AgentCode=" & Val(Mid(CboManualAgentName.Text, InStr(Trim(CboManualAgentName.Text), "`") + 1)) & " where SavNo='" & Replace(Trim(CboSavNo.Text), "'", "''") & "'", TranCon) = True Then
                        MsgBox("Edit Succes")
                    Else
                        MsgBox("Failure")
                    End If

                End If
            End If
        End If
    End Sub

    Private Sub CboBankOld_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBankOld.KeyDown
        If e.KeyCode = Windows.Forms.Keys.F1 Then
            ' F1 lists only banks whose Active is not 'N' and whose account code is nonzero,
            ' sorted by name. The last argument here is "NONE", where the agent list passes "".
            Me.CboBankOld = FillComboBox(CboBankOld, "Select BankName Name,BankAcCode code from BankMaster with (nolock) where isnull(Active,'')<>'N' and isnull(BankAcCode,0)<>0 order by BankName", MainCon, "NONE")
        ElseIf e.KeyCode = 13 Then
            TxtBankchargesOld.Focus()
        End If
    End Sub

    Private Sub cmdTrnFileSaveTran_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTrnFileSaveTran.Click

    End Sub

    Private Sub DateTimePicker2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker2.ValueChanged

    End Sub

    Private Sub DateTimePicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged

    End Sub

    Private Sub LstAutoUpdate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstAutoUpdate.SelectedIndexChanged

    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

    End Sub
    Private Sub LstView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstView.KeyDown
        ' Delete removes only the first selected row, then calc runs again so anything it derives
        ' from the list reflects the removal. Every other key is marked handled, so the list takes
        ' no other keyboard input.
        If e.KeyCode = Windows.Forms.Keys.Delete Then
            If LstView.SelectedItems.Count > 0 Then
                LstView.Items.RemoveAt(LstView.SelectedItems(0).Index)
                calc()
            End If
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub LstView_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles LstView.KeyPress
        ' Character keys are also swallowed, so typing cannot move the selection in the list.
        e.Handled = True
    End Sub

    Private Sub Label24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblAvgRate.Click

    End Sub


    Private Sub TxtName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtName.Enter
        ' This call uses 1 on entering the field; TxtName_Leave calls BackColorSk with 0.
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtName.KeyDown
        If e.KeyCode = 13 Then
            CboSavNo.Focus()
        ElseIf e.KeyCode = 112 Then
            With cusflx
                .Visible = True
                .Left = 35
                .Top = 175
                .Width = 775
                .Height = 460
                If Len(Trim(TxtName.Text)) > 1 Then
                    .Clear()
                    ' Width 1 effectively hides the row number, and the zero-width Cuscode column
                    ' keeps the customer code on each row without showing it.
                    .Columns.Add("CusNo", 1, HorizontalAlignment.Center)
                    .Columns.Add("     Customer Name", 150, HorizontalAlignment.Left)
                    .Columns.Add("Mobile/Phone", 150, HorizontalAlignment.Left)
                    .Columns.Add("     Address", 145, HorizontalAlignment.Left)
                    .Columns.Add("  Area", 145, HorizontalAlignment.Left)
                    .Columns.Add("     City", 145, HorizontalAlignment.Left)
                    .Columns.Add("Cuscode", 0, HorizontalAlignment.Left)
                    ' TRANDB is concatenated into the SQL because a database name cannot be a
                    ' parameter. The typed name is passed through @Name.
                    MainForm.StrSql = New SqlClient.SqlCommand("select distinct rno,cusname,doorno,add1,area,city,cuscode,Phone,Cell from customer where isnull(de,'')<>'Y' and Oper_SHName=@Name and cuscode in(select distinct cuscode from " & TRANDB & ".Dbo.SavMaster where isnull(De,'')<>'Y' and isnull(Closed,'')<>'Y') order by cusname", MainCon)
                    MainForm.StrSql.Parameters.AddWithValue("@Name", Trim(TxtName.Text))
                    ' MainCon is shared, so any connection left open is closed first; opening an
                    ' already open connection would throw.
                    If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then
                        MainForm.StrSql.Connection.Close()
                    End If
                    MainForm.StrSql.Connection.Open()
                    MainForm.StrSql.ExecuteNonQuery()
                    MainForm.RSS = MainForm.StrSql.ExecuteReader
                    ' R must start at 0 because it is a shared field. It indexes the row just
                    ' added so that its sub-items attach to the right item.
                    R = 0
                    While MainForm.RSS.Read
                        ' Appending "" turns a DBNull field into "", so each IIf yields an empty
                        ' cell for null columns. The numbers passed to SubItems.Add are only
                        ' initial texts, and .Text replaces them at once.
                        .Items.Add(IIf(MainForm.RSS.Item("Rno") & "" = "", "", MainForm.RSS.Item("Rno")))
                        .Items(R).SubItems.Add(0).Text = IIf(MainForm.RSS.Item("CusName") & "" = "", "", MainForm.RSS.Item("CusName"))
                        ' Cell and Phone are joined with a comma. Cell "111" with Phone "222"
                        ' gives "111, 222", while a null Cell with Phone "222" gives ", 222".
                        .Items(R).SubItems.Add(1).Text = IIf(MainForm.RSS.Item("Cell") & "" = "", "", MainForm.RSS.Item("Cell") & "") & IIf(MainForm.RSS.Item("Phone") & "" = "", "", ", " & MainForm.RSS.Item("Phone"))
                        ' DoorNo "A" with Add1 "B" gives "A, B", and a null DoorNo gives just "B".
                        .Items(R).SubItems.Add(2).Text = IIf(MainForm.RSS.Item("DoorNo") & "" = "", "", MainForm.RSS.Item("DoorNo") & ", ") & IIf(MainForm.RSS.Item("Add1") & "" = "", "", MainForm.RSS.Item("Add1"))
                        .Items(R).SubItems.Add(3).Text = IIf(MainForm.RSS.Item("Area") & "" = "", "", MainForm.RSS.Item("Area"))
                        .Items(R).SubItems.Add(4).Text = IIf(MainForm.RSS.Item("City") & "" = "", "", MainForm.RSS.Item("City"))
                        .Items(R).SubItems.Add(5).Text = IIf(MainForm.RSS.Item("CusCode") & "" = "", "", MainForm.RSS.Item("CusCode"))
                        R = R + 1
                    End While
                End If
            End With
        ElseIf e.KeyCode = Windows.Forms.Keys.Down Then
            ' The Down arrow moves into the results only while the list is visible, so the user
            ' can leave the text box for the list.
            If cusflx.Visible Then
                cusflx.Focus()
            End If
        End If
    End Sub
    Private Sub TxtName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtName.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtName.TextChanged
        ' This runs on every keystroke. The list is shown even for one-character input, and the
        ' query runs only from two characters on.
        With cusflx
            .Visible = True
            .Left = 35
            .Top = 175
            .Width = 775
            .Height = 460
            If Len(Trim(TxtName.Text)) > 1 Then
                .Clear()
                .Columns.Add("CusNo", 1, HorizontalAlignment.Center)
                .Columns.Add("     Customer Name", 150, HorizontalAlignment.Left)
                .Columns.Add("Mobile/Phone", 150, HorizontalAlignment.Left)
                .Columns.Add("     Address", 145, HorizontalAlignment.Left)
                .Columns.Add("  Area", 145, HorizontalAlignment.Left)
                .Columns.Add("     City", 145, HorizontalAlignment.Left)
                .Columns.Add("Cuscode", 0, HorizontalAlignment.Left)
                ' This search adds a visible CusID column that shows Oper_ShName, which the F1
                ' search does not display.
                .Columns.Add("CusID", 100, HorizontalAlignment.Left)
                ' A customer matches when the text is a prefix of their name, cell number or
                ' Oper_SHName. For example, "98" matches any cell number starting with 98. The
                ' same open-account condition as the F1 search applies.
                MainForm.StrSql = New SqlClient.SqlCommand("select distinct rno,cusname,doorno,add1,area,city,cuscode,Phone,Cell,Oper_ShName CusID from customer where isnull(de,'')<>'Y' and (cusname like @Name + '%' or Cell like @Name + '%' or Oper_SHName like @Name + '%') and cuscode in(select distinct cuscode from " & TRANDB & ".Dbo.SavMaster where isnull(De,'')<>'Y' and isnull(Closed,'')<>'Y') order by cusname", MainCon)
                MainForm.StrSql.Parameters.AddWithValue("@Name", Trim(TxtName.Text))
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then
                    MainForm.StrSql.Connection.Close()
                End If
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                R = 0
                While MainForm.RSS.Read
                    .Items.Add(IIf(MainForm.RSS.Item("Rno") & "" = "", "", MainForm.RSS.Item("Rno")))
                    .Items(R).SubItems.Add(0).Text = IIf(MainForm.RSS.Item("CusName") & "" = "", "", MainForm.RSS.Item("CusName"))
                    .Items(R).SubItems.Add(1).Text = IIf(MainForm.RSS.Item("Cell") & "" = "", "", MainForm.RSS.Item("Cell") & "") & IIf(MainForm.RSS.Item("Phone") & "" = "", "", ", " & MainForm.RSS.Item("Phone"))
                    .Items(R).SubItems.Add(2).Text = IIf(MainForm.RSS.Item("DoorNo") & "" = "", "", MainForm.RSS.Item("DoorNo") & ", ") & IIf(MainForm.RSS.Item("Add1") & "" = "", "", MainForm.RSS.Item("Add1"))
                    .Items(R).SubItems.Add(3).Text = IIf(MainForm.RSS.Item("Area") & "" = "", "", MainForm.RSS.Item("Area"))
                    .Items(R).SubItems.Add(4).Text = IIf(MainForm.RSS.Item("City") & "" = "", "", MainForm.RSS.Item("City"))
                    .Items(R).SubItems.Add(5).Text = IIf(MainForm.RSS.Item("CusCode") & "" = "", "", MainForm.RSS.Item("CusCode"))
                    ' The seventh sub-item holds CusID, so rows here have one more cell than rows
                    ' filled by the F1 search.
                    .Items(R).SubItems.Add(6).Text = IIf(MainForm.RSS.Item("CusID") & "" = "", "", MainForm.RSS.Item("CusID"))
                    R = R + 1
                End While
            End If
        End With
    End Sub

End Class
