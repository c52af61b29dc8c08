' Handles keyboard and mouse events on the sales form for the PAN box, the rate column of the
' MsfPU grid and the privilege ID box. Every box here calls BackColorSk on Enter and Leave. Enter
' in the PAN box copies its text to TxtPanNo, runs calcS and moves to cash. Double-clicking the
' rate column takes a new rate, behind a password for some company codes, and replays the grid's
' KeyDown handler. Enter in the privilege box loads the customer and point balance, or else
' searches by Cell number and lists matches in CusFlx1.
Imports System.Data.SqlClient
Imports System.Math
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    Private Sub CboCreditCard_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCreditCard.SelectedIndexChanged

    End Sub

    Private Sub TxtPanNo1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPanNo1.Enter
        ' Passing 1 here and 0 on Leave switches the highlight on and off as focus moves.
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPanNo1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPanNo1.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The copy is made before calcS runs, and focus moves to cash only after the
            ' calculation.
            TxtPanNo.Text = TxtPanNo1.Text
            Call calcS()
            TxtCash.Focus()
        End If
    End Sub

    Private Sub TxtPanNo1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPanNo1.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub MsfPU_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MsfPU.MouseDoubleClick
        ' Only column 13 reacts; double clicks on other columns do nothing.
        If MsfPU.Col = 13 Then
            Dim rt As Double
            ' Company codes in this list, compared trimmed and case-insensitively, must pass the
            ' password prompt first; others go straight to the rate prompt.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                MsgMessage = "Enter Password for Rate"
                MsgTitle = "J.Smith"
                FrmMsgBox.TxtInput.PasswordChar = "*"
                FrmMsgBox.TxtInput.Text = ""
                ' The input box is masked only for this prompt and unmasked after the dialog, so
                ' later FrmMsgBox prompts show plain text.
                MsgShow = "3"
                FrmMsgBox.ShowDialog()
                FrmMsgBox.TxtInput.PasswordChar = ""
                ' Both sides are upper-cased, so case does not matter; only the entered value is
                ' trimmed.
                If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("RATEPASSWORD", "PARAMTEXT")) Then
                    MsgBox("Invalid Password")
                    Exit Sub
                End If
            End If
10:         rt = Val(InputBox("Enter the Rate"))
            ' Val gives 0 for blank, cancelled or non-numeric input, so all of these are rejected;
            ' "12.5" passes and is stored as "12.50".
            If Val(rt) = 0 Then
                MsgBox("Invalid Rate")
                Exit Sub
            End If
            With Me.MsfPU
                .Row = .Row
                .Col = 13
                .Focus()
                .Item(Me.MsfPU.Row, 13) = Format(Val(rt), "0.00")
            End With
            ' Replays the grid's KeyDown handler with E1 so the new rate is processed as if a key
            ' were pressed.
            Me.MsfPU_KeyDown(Me.MsfPU, E1)
        End If
    End Sub

    Private Sub TxtEstNos_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtEstNos.TextChanged

    End Sub

    Private Sub TxtPrivilegeID_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPrivilegeID.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPrivilegeID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPrivilegeID.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim rs As SqlDataReader
            Dim cuscode As Double
            ' Cleared first so a failed lookup leaves no stale name or balance.
            LblPrivilege.Text = ""
            TxtPrivilegeName.Text = ""
            If Trim(TxtPrivilegeID.Text) <> "" Then
                ' Quotes are doubled so an ID with an apostrophe stays a valid literal; deleted
                ' rows are skipped and the lowest CusCode wins if several share the ID.
                rs = SKDATA("Select * from Customer with (nolock) where isnull(de,'')<>'Y' and isnull(PrivilegeId,'')='" & Replace(Trim(TxtPrivilegeID.Text), "'", "''") & "' Order by CusCode", MainCon)
                If rs.Read = True Then
                    cuscode = 0
                    cuscode = Val(rs("CusCode") & "")
                    TxtPrivilegeName.Text = Trim(rs("CusName") & "")
                    rs.Close()
                    ' Receipts (R) add and every other RecIss subtracts: R 100 and I 30 give
                    ' 70.00. With no rows the sum is NULL, which becomes "" and then "0.00".
                    rs = SKDATA("Select Sum(Case when RecIss='R' then Amount else -Amount end) Amount from CustomerPoints with (nolock) where isnull(de,'')<>'Y' and CusCode=" & cuscode & " and isnull(CusCode,0)<>0 ", TranCon)
                    If rs.Read = True Then
                        LblPrivilege.Text = Format(Val(rs("Amount") & ""), "0.00")
                    End If
                    rs.Close()
                    ' Only for new bills and only on Yes (No is the default) is the customer code
                    ' loaded through TxtCusCode's own KeyDown handler.
                    If RadioNew.Checked = True Then
                        If MsgBox("Privilege Address Same to Bill Address", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "J.Smith") = MsgBoxResult.Yes Then
                            TxtCusCode.Text = Val(cuscode)
                            Me.TxtCusCode_KeyDown(TxtCusCode, E1)
                        End If
                    End If
                    TxtCash.Focus()
                Else
                    ' If no privilege ID matched, the text is tried as a Cell number among
                    ' customers that have a privilege ID.
                    rs.Close()
                    StrFinder = Me.TxtPrivilegeID
                    Dim cn As SqlConnection
                    Dim Adp As SqlDataAdapter
                    Dim Ds As DataSet
                    Dim Str As String = ""

                    cn = New SqlConnection

                    cn.ConnectionString = MainStr
                    ' addressShow is held False while the grid is rebound and set True afterwards.
                    Me.addressShow = False
                    Me.CusFlx1.Visible = True
                    Me.CusFlx1.Left = 5
                    Me.CusFlx1.Top = 91
                    Me.CusFlx1.Width = 1225
                    Me.CusFlx1.Height = 460
                    Str = "select distinct rno,cusname,cuscode,isnull(Cell,'') Cell,isnull(PrivilegeID,'') PrivilegeID,isnull(Phone,'') Phone,isnull(Oper_SHName,'') CustID,isnull(doorno,'')+ ' ' + isnull(add1,'')+ ' ' + isnull(area,'')+ ' ' + isnull(city,'') Address from customer with (nolock) where isnull(PrivilegeID,'')<>'' and  isnull(de,'')<>'Y' and Cell=@Cell order by cusname"

                    Adp = New SqlDataAdapter(Str, cn)
                    Adp.SelectCommand.Parameters.AddWithValue("@Cell", Trim(TxtPrivilegeID.Text))
                    Ds = New DataSet
                    ' The table name carries Node_ID, and the grid binds to that same name.
                    Adp.Fill(Ds, "SKCUSREPO" & Node_ID)
                    With CusFlx1
                        .DataSource = Nothing
                        .DataSource = Ds.Tables("SKCUSREPO" & Node_ID)
                        .Refresh()
                        ' Column indexes follow the select list: rno and cuscode are hidden.
                        .Cols(0).Visible = False
                        .Cols(1).Width = 250
                        .Cols(2).Visible = False
                        .Cols(3).Width = 120
                        .Cols(4).Width = 120
                        .Cols(5).Width = 120
                        .Cols(6).Width = 130
                        .Cols(7).Width = 500
                    End With
                    Me.addressShow = True
                    ' Rows.Count includes the header row: 1 means no match; 2 means one match,
                    ' picked at once by passing the Enter key event to CusFlx1_KeyDown; more leave
                    ' the user to choose from row 1.
                    If CusFlx1.Rows.Count <= 1 Then
                        MsgBox("Invalid Privilege ID")
                        CusFlx1.Visible = False
3:                      Exit Sub
                    ElseIf CusFlx1.Rows.Count = 2 Then
                        CusFlx1.Row = CusFlx1.Rows.Count - 1
                        CusFlx1.Col = 1
                        CusFlx1.Focus()
                        Call CusFlx1_KeyDown(Me.CusFlx1, e)
                    Else
                        CusFlx1.Row = 1
                        CusFlx1.Col = 1
                        CusFlx1.Focus()
                    End If

                End If
1:
            Else
                ' An empty ID skips every lookup and just moves to cash.
                TxtCash.Focus()
            End If
        End If
    End Sub

    Private Sub TxtPrivilegeID_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPrivilegeID.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPrivilegeID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPrivilegeID.TextChanged

    End Sub
End Class
