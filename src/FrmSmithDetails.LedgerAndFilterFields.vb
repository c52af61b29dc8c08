' Handles the keyboard-driven filter fields of a party details form. Each field is tinted aqua
' while it has focus and white when left. Enter moves focus to the next field, and F1 loads a
' field's pick list from the database. The ledger combo resolves typed text to a party in two
' steps: a seal lookup in the transaction database, then a customer lookup in the main database
' that fills the address list and the ID, code and cell boxes. All queries share the
' MainForm.Strsql command and MainForm.RSS reader, so each lookup closes its reader and connection
' before the next one opens.
Imports System.Data.SqlClient
Partial Public Class FrmSmithDetails
    Inherits System.Windows.Forms.Form

#Region "COMBO FONT FORMAT"
    ''' <summary>
    ''' Str is late bound, so any control with a BackColor property works. Pattern 1 gives the aqua
    ''' focus tint and any other value restores white; Enter handlers pass 1 and Leave handlers pass
    ''' 0.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub
#End Region

    Private Sub CboBranch_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmbLedger_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbLedger.Enter
        BackColorSk(sender, 1)
    End Sub

    Sub CmbLedger_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbLedger.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' "ALL" or blank means no single party is chosen, so focus skips straight to the
            ' customer ID box without any lookup.
            If Trim(CmbLedger.Text) = "ALL" Or Trim(CmbLedger.Text) = "" Then
                TxtCusID.Focus()
            Else
                ' A backtick in the selected value marks a resolved ledger entry. Without one, the
                ' typed text is taken as a seal, and the combo is reloaded with only the
                ' non-deleted ledgers whose DealerSeal equals that text exactly.
                If Val(InStr(Trim(CmbLedger.SelectedValue), "`")) <= 0 Then
                    If Trim(CmbLedger.Text) <> "" Then
                        ' For these company codes the name comes from a join that keeps only
                        ' non-deleted customers in the ACCOUNTS category. Other companies take the
                        ' name through a subquery with no category check.
                        If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Then
                            ' Single quotes in the typed text are doubled so the value stays
                            ' inside its SQL string literal.
                            CmbLedger = FillComboBoxSet1(CmbLedger, "select B.CUSNAME name,A.CusCode code from AcHeadMaster  A  with (nolock) INNER JOIN " & MAINDB & ".dbo.customer B  with (nolock) ON B.cuscode =a.cuscode  AND ISNULL(B.CATEGORY,'')='ACCOUNTS' where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.DealerSeal,'')='" & Replace(Trim(CmbLedger.Text), "'", "''") & "' Order By B.CusName", TranCon, "", 1)
                        Else
                            CmbLedger = FillComboBoxSet1(CmbLedger, "select (select CusName from " & MAINDB & ".dbo.customer  with (nolock) where cuscode =a.cuscode) Name,CusCode code from AcHeadMaster A  with (nolock) where isnull(de,'')<>'Y' and isnull(A.DealerSeal,'')='" & Replace(Trim(CmbLedger.Text), "'", "''") & "' Order By Name", TranCon, "", 1)
                        End If
                        ' A single match is accepted at once by re-entering this handler with E1,
                        ' so the reloaded entry goes on to the lookup below. Several matches leave
                        ' focus on the combo for the user to choose.
                        If CmbLedger.Items.Count = 1 Then
                            CmbLedger_KeyDown(CmbLedger, E1)
                            Exit Sub
                        End If
                        If CmbLedger.Items.Count > 1 Then
                            CmbLedger.Focus()
                            Exit Sub
                        End If
                    End If
                    ' Reached when the text is blank or no ledger carries the typed seal.
                    MsgBox("Party Name Invalid")
                    CmbLedger.Focus()
                    Exit Sub
                End If
                ' The customer code is the text after the first backtick, read with Val; for
                ' "ABC`123", InStr gives 4, Mid starts at 5 and Val returns 123. The party must
                ' exist in AcHeadMaster before its customer details are read.
                MainForm.Strsql = New SqlCommand("select * from AcHeadMaster where cuscode=" & Val(Trim(Mid(CmbLedger.SelectedValue, InStr(Trim(CmbLedger.SelectedValue), "`") + 1))), TranCon)
                ' State is nonzero for any connection that is not closed, so a connection left
                ' open by an earlier lookup is closed before Open is called again.
                If MainForm.Strsql.Connection.State Then MainForm.Strsql.Connection.Close()
                MainForm.Strsql.Connection.Open()
                MainForm.Strsql.ExecuteNonQuery()
                MainForm.RSS = MainForm.Strsql.ExecuteReader
                If MainForm.RSS.Read = False Then
                    MainForm.RSS.Close()
                    MainForm.Strsql.Connection.Close()
                    MsgBox("Party Name Invalid")
                    CmbLedger.Focus()
                    Exit Sub
                Else
                    MainForm.RSS.Close()
                    MainForm.Strsql.Connection.Close()
                    TxtCusID.Text = ""
                    ' Second lookup, on the main database. DealerSeal is pulled from the
                    ' transaction database's AcHeadMaster by a correlated subquery, taking the top
                    ' row if several share the code.
                    MainForm.Strsql = New SqlCommand("select *,(select Top 1 DealerSeal from " & TRANDB & ".Dbo.AcHeadMaster where CusCode=D.CusCode) DealerSeal from Customer D  where cuscode=" & Val(Trim(Mid(CmbLedger.SelectedValue, InStr(Trim(CmbLedger.SelectedValue), "`") + 1))), MainCon)
                    If MainForm.Strsql.Connection.State Then MainForm.Strsql.Connection.Close()
                    MainForm.Strsql.Connection.Open()
                    MainForm.Strsql.ExecuteNonQuery()
                    MainForm.RSS = MainForm.Strsql.ExecuteReader
                    Dim B As String
                    B = ""
                    With LstAddress
                        .Visible = True
                        .Items.Clear()
                        ' Clear removes both the items and the column headers, so the list is
                        ' rebuilt from scratch.
                        .Clear()
                        r = 0
                        Do While MainForm.RSS.Read
                            ' Clearing again on each row means only the last row read stays in the
                            ' list, with the customer name as its single 500-wide column header.
                            .Clear()
                            .Columns.Add(IIf((MainForm.RSS.Item("cusname") & "") = "", "", MainForm.RSS.Item("cusname")), 500, HorizontalAlignment.Left)
                            B = ""
                            ' Each field becomes a list line only when it is not blank after
                            ' trimming. This gives an address card in a fixed order: seal, sof,
                            ' cof, door number, three address lines, area, city with pincode,
                            ' phone, cell, PanNo and TinNo.
                            B = IIf((MainForm.RSS.Item("DealerSeal") & "") = "", "", MainForm.RSS.Item("DealerSeal"))
                            If Trim(B) <> "" Then .Items.Add(Trim(B))
                            ' TxtCusID takes the trimmed seal even when it is blank.
                            TxtCusID.Text = Trim(B)
                            TxtCusCode.Text = IIf((MainForm.RSS.Item("CusCode") & "") = "", "", MainForm.RSS.Item("CusCode"))
                            B = ""
                            B = IIf((MainForm.RSS.Item("sof") & "") = "", "", MainForm.RSS.Item("sof"))
                            If Trim(B) <> "" Then .Items.Add(Trim(B))
                            B = ""
                            B = IIf((MainForm.RSS.Item("cof") & "") = "", "", MainForm.RSS.Item("cof"))
                            If Trim(B) <> "" Then .Items.Add(Trim(B))
                            B = ""
                            B = IIf((MainForm.RSS.Item("doorno") & "") = "", "", MainForm.RSS.Item("doorno"))
                            If Trim(B) <> "" Then .Items.Add(Trim(B))
                            B = ""
                            B = IIf((MainForm.RSS.Item("add1") & "") = "", "", MainForm.RSS.Item("add1"))
                            If Trim(B) <> "" Then .Items.Add(Trim(B))
                            B = ""
                            B = IIf((MainForm.RSS.Item("add2") & "") = "", "", MainForm.RSS.Item("add2"))
                            If Trim(B) <> "" Then .Items.Add(Trim(B))
                            B = ""
                            B = IIf((MainForm.RSS.Item("add3") & "") = "", "", MainForm.RSS.Item("add3"))
                            If Trim(B) <> "" Then .Items.Add(Trim(B))
                            B = ""
                            B = IIf((MainForm.RSS.Item("area") & "") = "", "", MainForm.RSS.Item("area"))
                            If Trim(B) <> "" Then .Items.Add(Trim(B))
                            B = ""
                            ' City and pincode are joined by three spaces. If both are blank the
                            ' result trims to empty and is skipped; if only one is present, the
                            ' trim leaves just that value.
                            B = IIf((MainForm.RSS.Item("city") & "") = "", "", MainForm.RSS.Item("city")) & "   " & IIf((MainForm.RSS.Item("pincode") & "") = "", "", MainForm.RSS.Item("pincode"))
                            If Trim(B) <> "" Then .Items.Add(Trim(B))
                            B = ""
                            B = IIf((MainForm.RSS.Item("phone") & "") = "", "", MainForm.RSS.Item("phone"))
                            If Trim(B) <> "" Then .Items.Add(Trim(B))
                            B = ""
                            B = IIf((MainForm.RSS.Item("cell") & "") = "", "", MainForm.RSS.Item("cell"))
                            If Trim(B) <> "" Then .Items.Add(Trim(B))
                            ' B still holds the cell value here, so TxtCell gets the trimmed cell
                            ' number, blank included.
                            TxtCell.Text = Trim(B)
                            B = ""
                            B = IIf((MainForm.RSS.Item("PanNo") & "") = "", "", MainForm.RSS.Item("PanNo"))
                            If Trim(B) <> "" Then .Items.Add(Trim(B))
                            B = ""
                            B = IIf((MainForm.RSS.Item("TinNo") & "") = "", "", MainForm.RSS.Item("TinNo"))
                            If Trim(B) <> "" Then .Items.Add(Trim(B))
                            ' r counts customer rows. Zero means the ledger had no matching
                            ' customer, which is reported, but focus still moves on to the from
                            ' date.
                            r = r + 1
                        Loop
                        MainForm.RSS.Close()
                        MainForm.Strsql.Connection.Close()
                        If r = 0 Then MsgBox("Party Name Invalid")
                    End With
                    DtpFrDate.Focus()
                End If
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 lists ledgers by category. A blank category takes any category containing SMITH,
            ' VENDOR or DEALER; otherwise the category must match exactly. This is the same query
            ' CboCategory runs on Enter.
            CmbLedger = FillComboBoxSet1(CmbLedger, "select (select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) Name,CusCode code from AcHeadMaster a where isnull(de,'')<>'Y' " & IIf(Trim(CboCategory.Text) = "", " and (isnull(A.Category,'') like '%SMITH%' or isnull(A.Category,'') like '%VENDOR%' or isnull(A.Category,'') like '%DEALER%') ", " and isnull(a.Category,'')='" & Replace(Trim(CboCategory.Text), "'", "''") & "'") & " Order By Name", TranCon, "", 1)
        End If
    End Sub

    Private Sub TxtCusID_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCusID.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtCusID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCusID.TextChanged
    End Sub

    Private Sub CmbLedger_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbLedger.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmbLedger_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbLedger.SelectedIndexChanged
    End Sub


    Private Sub TxtCell_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCell.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtCell_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCell.TextChanged

    End Sub

    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click

    End Sub

    Private Sub Msf_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.RowColChange
        ' Skipped when no row is current, which shows as a negative Row.
        If Msf.Row < 0 Then Exit Sub
        ' Column 17 of the current row is mirrored into LblShow, with & "" turning Nothing into
        ' empty text.
        LblShow.Text = Msf.Item(Msf.Row, 17) & ""
    End Sub

    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        ' Every keypress is marked handled, so typing never edits the grid.
        e.Handled = True
    End Sub

    Private Sub CboCategory_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCategory.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboCategory_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCategory.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Confirming a category reloads the ledger list before focus moves to the branch, so
            ' the ledger choices follow the chosen category.
            CmbLedger = FillComboBoxSet1(CmbLedger, "select (select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) Name,CusCode code from AcHeadMaster a where isnull(de,'')<>'Y' " & IIf(Trim(CboCategory.Text) = "", " and (isnull(A.Category,'') like '%SMITH%' or isnull(A.Category,'') like '%VENDOR%' or isnull(A.Category,'') like '%DEALER%') ", " and isnull(a.Category,'')='" & Replace(Trim(CboCategory.Text), "'", "''") & "'") & " Order By Name", TranCon, "", 1)
            CboBranch.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 offers only categories of non-deleted customers that also have a non-deleted
            ' AcHeadMaster entry.
            CboCategory = FillComboBoxNormal(CboCategory, "Select Distinct Category Name from Customer where isnull(de,'')<>'Y' and CusCode in(Select CusCode from " & TRANDB & ".Dbo.AcHeadMaster where isnull(de,'')<>'Y') Order by Name", MainCon, "")
        End If
    End Sub

    Private Sub CboCategory_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboMetal_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboMetal.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboMetal_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMetal.KeyDown
        ' Enter moves on to the transaction type, and F1 loads every metal name, sorted.
        If e.KeyCode = Keys.Enter Then
            CboTranType.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboMetal = FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal Order by Name", MainCon, "")
        End If
    End Sub

    Private Sub CboMetal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboMetal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboMetal.SelectedIndexChanged
    End Sub

    Private Sub CboTranType_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboTranType.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboTranType_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTranType.KeyDown
        ' Enter on the transaction type jumps to the view button, the last stop in the field
        ' chain.
        If e.KeyCode = Keys.Enter Then CmdView.Focus()
    End Sub

    Private Sub CboTranType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTranType.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
