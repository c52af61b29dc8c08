' Handles the gold-rate box on the savings transaction form and exports savings accounts to a hand
' collection machine for a chosen agent. The export button opens a find panel listing active
' agents. Enter in that list splits the selection into agent name and code and starts the export.
' For two company codes it builds an opening-balance staging table, empties the machine database's
' master table and writes one row per open house-collection account, plus ten blank accounts.
' Other companies go to SystemToMachineExport.
Imports System.Data.SqlClient
Partial Public Class frmSavTransaction
    Inherits System.Windows.Forms.Form

    Private Sub TxtWeight_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtWeight.KeyPress
        ' Every keystroke is swallowed, so the weight can't be typed in this box.
        e.Handled = True
    End Sub

    Private Sub TxtGRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGRate.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves on to the savings number. F1 is the only way to fill the rate, because
    ''' TxtGRate_KeyPress blocks all typed characters.
    ''' </summary>
    Private Sub TxtGRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtGRate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboSavNo.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' The date is formatted and parsed back so that only the day part of the receipt date
            ' goes to bullion. The purity comes from the SAVINGGOLDRATEPURITY parameter.
            TxtGRate.Text = bullion(CDate(Format(DtpRecDate.Value, "dd/MMM/yyyy")), Val(SKPARAMCONTROL("SAVINGGOLDRATEPURITY", "PARAMDOUBLE")), "G")
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub TxtGRate_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtGRate.KeyPress
        e.Handled = True
    End Sub

    Private Sub CmdHandExport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdHandExport.Click
        ' Only this company is offered the cell-database export first, the one company
        ' SavingsCellData runs for; answering No falls through to the normal agent pick.
        If UCase(Trim(compcode)) = "SOLRERA" Then
            If MsgBox("Do You Want Export Cell Database", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                SavingsCellData()
                Exit Sub
            End If
        End If
        ' The panel is given a fixed size each time it opens, and the agent list is reloaded with
        ' deleted agents left out.
        PanelFind.Visible = True
        PanelFind.Width = 334
        PanelFind.Height = 236
        CboFind = FillComboBox(CboFind, "Select AgentName Name,AgentCode code from AgentMaster where isnull(de,'')<>'Y' order by AgentName", MainCon, "")
        CboFind.Focus()
    End Sub

    Private Sub CboFind_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFind.Enter
        ' Sending F4 drops the list open as soon as the box gets focus.
        System.Windows.Forms.SendKeys.Send("{f4}")
    End Sub

    Private Sub CboFind_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboFind.KeyDown
        Dim i As Integer
        ' Escape clears the agent chosen earlier and hides the panel without exporting.
        If e.KeyCode = Keys.Escape Then
            FindResult = ""
            agcode = 0
            AgName = ""
            PanelFind.Visible = False
        ElseIf e.KeyCode = Keys.Enter Then
            agcode = 0
            AgName = ""
            FindResult = CboFind.Text
            ' Items are read as "name`code". For example, "RAVI`12" gives agcode 12 and AgName
            ' "RAVI". With no backtick, AgName stays empty, so the pick is rejected below.
            agcode = Val(Mid(CboFind.Text, InStr(CboFind.Text, "`") + 1))
            If InStr(CboFind.Text, "`") > 0 Then AgName = Trim(Mid(CboFind.Text, 1, InStr(CboFind.Text, "`") - 1))
            If Val(agcode) > 0 And Trim(AgName) <> "" Then
                PanelFind.Visible = False
                If UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRR93" Then
                    SKimage(CmdAdd, 0)
                    SKimage(CmdSave, 0)
                    SKimage(CmdExit, 0)
                    SKimage(CmdEdit, 0)
                    SKimage(CmdDelete, 0)
                    SKimage(CmdView, 0)
                    SKimage(CmdHandExport, 1)
                    SKimage(CmdHandImPort, 0)
                    SKimage(cmdPwdClear, 0)
                    SKimage(cmdtxtfileimport, 0)
                    Dim Paramvalue As String = ""
                    Dim Rs As SqlDataReader = Nothing
                    Paramvalue = ""
                    ' SAVINGSCODE is used further down as the customer code whose transactions
                    ' make up each account's opening amount. A zero value stops the export.
                    Paramvalue = SKPARAMCONTROL("SAVINGSCODE", "ParamLong")
                    If Val(Paramvalue) = 0 Then
                        MsgBox("Please Set SAVINGSCODE in ParamControl")
                        Exit Sub
                    End If
                    savCode = Val(Paramvalue)

                    Paramvalue = ""
                    Paramvalue = SKPARAMCONTROL("SAVINGSHANDMACHINEMDB", "ParamText")
                    If Trim(Paramvalue) = "" Then
                        MsgBox("Please Set SAVINGSHANDMACHINEMDB in ParamControl")
                        Exit Sub
                    End If
                    Dim StrDBQ As String = Trim(Paramvalue)
                    Paramvalue = ""
                    Paramvalue = SKPARAMCONTROL("SAVINGSHANDMACHINEMDBPASSWORD", "ParamText")
                    ' A blank password is accepted, but a blank file path is not.
                    Dim PWd As String = Trim(Paramvalue)
                    ' The per-node staging table is cleared, then refilled from both transaction
                    ' tables, skipping rows marked deleted.
                    SKCLEAR("SKSavTranH" & Node_ID, RepTranCon)
                    Paramvalue = "select * INTO  " & RepTranDB & ".Dbo.SKSavTranH" & Node_ID & " from savtran where  isnull(de,'')<>'Y' union all select * from savtranl where isnull(de,'')<>'Y'"
                    SKCREATE(Paramvalue, TranCon)
                    ' OPAmt totals the staged amounts for the SAVINGSCODE customer that match the
                    ' account's SavNo and SchemeCode, or 0 if there are none. Only open
                    ' house-collection accounts that aren't deleted are read, ordered by SavNo.
                    Rs = SKDATA("select (Select Cusname from " & MAINDB & ".dbo.Customer where cuscode=s.cuscode) PName,(Select AgentName from " & MAINDB & ".dbo.AgentMaster where Agentcode=s.Agentcode) AgentName,isnull((select sum(isnull(amount,0)) from  " & RepTranDB & ".Dbo.SKSavTranH" & Node_ID & " where Cuscode=" & savCode & " and Savno=S.Savno and SchemeCode=S.SchemeCode),0) OPAmt,* from savmaster S  where isnull(de,'')<>'Y' and isnull(HouseCollection,'')='Y' and isnull(closed,'')<>'Y' order by SavNo", TranCon)
                    If Con.State <> ConnectionState.Closed Then Con.Close()
                    Con.ConnectionString = ("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & StrDBQ & ";Jet OLEDB:Database Password=" & PWd & ";")
                    Con.Open()
                    Dt1 = New DataTable
                    ' Filling with a DELETE command runs it, which empties the machine's master
                    ' table. The SELECT fill that follows then gives Dt1 the master columns with
                    ' no rows, and the command builder generates the INSERT that Update uses.
                    Ada1 = New OleDb.OleDbDataAdapter("delete from master", Con)
                    cmd1 = New OleDb.OleDbCommandBuilder(Ada1)
                    Ada1.Fill(Dt1)
                    Ada1 = New OleDb.OleDbDataAdapter("select * from master", Con)
                    cmd1 = New OleDb.OleDbCommandBuilder(Ada1)
                    Ada1.Fill(Dt1)
                    R = 0
                    While Rs.Read
                        Row = Dt1.NewRow
                        ' SnoId numbers the exported rows from 1, in SavNo order.
                        Row.Item("SnoId") = R + 1
                        Paramvalue = ""
                        ' SavNo must contain a slash. Example: "0012/2023/G1" becomes
                        ' "12.2023.G1". The first part loses its leading zeros, the next four
                        ' characters are taken as a number, and the text after the second
                        ' separator is kept as is.
                        Paramvalue = Val(Trim(Mid(Trim(Rs!savno), 1, InStr(Trim(Rs!savno), "/") - 1))) & "." & Val(Trim(Mid(Trim(Rs!savno), InStr(Trim(Rs!savno), "/") + 1, 4))) & "." & Trim(Mid(Trim(Rs!savno), InStr(Trim(Rs!savno), "/") + 6))
                        Paramvalue = Trim(Paramvalue)
                        Row.Item("AccountNo") = Paramvalue
                        ' LSet pads or cuts the name to exactly 18 characters.
                        Row.Item("Name") = LSet(Trim((Rs!PName & "")), 18)
                        Row.Item("Actype") = "COLL"
                        Row.Item("Amount") = Rs!OPAmt
                        Row.Item("MultiplicationAmt") = 1
                        Row.Item("Address1") = "1"
                        Row.Item("Address2") = "1"
                        Row.Item("LimitAmt") = 0
                        Row.Item("InsAmt") = 0
                        Row.Item("OpenDt") = Format(DtpRecDate.Value, "dd/MMM/yyyy")
                        Row.Item("Ag_Code") = Val(agcode)
                        Row.Item("OptCl") = 0
                        Row.Item("MinAmt") = 0
                        Row.Item("MultiAmtLimit") = 0
                        Row.Item("Ag_Name") = UCase(Trim(AgName))
                        Dt1.Rows.Add(Row)
                        ' Each Update call inserts only the rows added since the last call, so
                        ' every account is written as soon as it is built.
                        Ada1.Update(Dt1)
                        R = R + 1
                    End While
                    i = 0
                    ' Ten spare accounts, N1 to N10, with zero amount are added after the real
                    ' ones. Their SnoId numbering continues on from the last account.
                    For i = 1 To 10
                        Row = Dt1.NewRow
                        Row.Item("SnoId") = R + 1
                        Paramvalue = ""
                        Paramvalue = "N" & i
                        Row.Item("AccountNo") = Paramvalue
                        Row.Item("Name") = LSet(Trim("New" & i), 18)
                        Row.Item("Actype") = "COLL"
                        Row.Item("Amount") = 0
                        Row.Item("MultiplicationAmt") = 1
                        Row.Item("Address1") = "1"
                        Row.Item("Address2") = "1"
                        Row.Item("LimitAmt") = 0
                        Row.Item("InsAmt") = 0
                        Row.Item("OpenDt") = Format(DtpRecDate.Value, "dd/MMM/yyyy")
                        Row.Item("Ag_Code") = Val(agcode)
                        Row.Item("OptCl") = 0
                        Row.Item("MinAmt") = 0
                        Row.Item("MultiAmtLimit") = 0
                        Row.Item("Ag_Name") = UCase(Trim(AgName))
                        Dt1.Rows.Add(Row)
                        Ada1.Update(Dt1)
                        R = R + 1
                    Next
                    ' R counts both the real accounts and the ten spares.
                    MsgBox(R & " Records Export Sucess")
                    If Con.State <> ConnectionState.Closed Then Con.Close()
                    ' The form is reset through the Add button's handler once the export finishes.
                    CmdAdd_Click(CmdAdd, e)
                Else
                    SystemToMachineExport()

                End If

            Else
                ' The panel stays open and focus returns to the list so another agent can be
                ' picked.
                MsgBox("Invalid AgentCode")
                FindResult = ""
                CboFind.Focus()
            End If

        End If
    End Sub
End Class
