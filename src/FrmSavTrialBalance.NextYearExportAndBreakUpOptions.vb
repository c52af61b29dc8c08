' Carries balances from the current year's transaction database into next year's database. One
' button writes each customer's credit and debit from the report grid into next year's OpeningBal
' table. Another copies outstanding bills that still have a balance into next year's OutStanding
' table. Both ask for the year-end password and check that the target database exists. Before
' inserting, both mark matching existing target rows as deleted (De='Y'), so a rerun replaces
' earlier copies instead of adding to them. The remaining handlers set focus colours and Enter/F1
' key behaviour for the option check boxes and the sub-group combo.
Imports System.Data.Sqlclient
Partial Public Class FrmSavTrialBalance
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The F1 handler replaces this field with whatever FillComboBoxNormal returns, so any code
    ''' holding the old reference sees a different control.
    ''' </summary>
    Public WithEvents CboSubGroup As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Writes one OpeningBal row per non-zero credit or debit in MsfReport into next year's
    ''' database, for exactly one selected branch and project. There is no transaction, so rows
    ''' written before a failure stay written.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim SysDb As String
        Dim TXTFIELDSTR As String
        Dim TXTFIELDVALUE As String
        Dim BranchCode As Integer
        Dim ProjectCode As Integer

        ' Only the typed text is trimmed, and both sides are upper-cased, so letter case and
        ' spaces around the input are ignored.
        If UCase(Trim(InputBox("Enter the Password"))) <> UCase(SKPARAMCONTROL("YEARENDPASSWORD", "PARAMTEXT")) Then
            MsgBox("Invalid Password")
            Exit Sub
        End If
        ' Target database name: next year's, e.g. "ABCDE2324" gives "ABCDE2425".
        SysDb = NextYearTranDB()
        ' The next-year name is looked up in the server's database catalogue through MainCon; the
        ' name is placed directly inside the quoted literal.
        If Not GetRecord("Select * from Master.Dbo.SysDatabases where name='" & Trim(SysDb) & "'", MainCon) Then
            MsgBox("This " & SysDb & " Not Exist")
            Exit Sub
        End If
        ProjectCode = 0
        BranchCode = 0
        ' Two or more checked items are rejected here. No checked item leaves the code at 0, which
        ' the checks after the loops reject.
        If CboBranch.CheckedItems.Count > 1 Then MsgBox("Select Any One Branch") : Exit Sub
        If CboProject.CheckedItems.Count > 1 Then MsgBox("Select Any One Project") : Exit Sub
        With CboBranch
            For I As Integer = 0 To .Items.Count - 1
                If CboBranch.Items(I).Checked = True Then
                    ' The code is whatever follows the backtick. For example, "MAIN`3" gives 3.
                    ' Text without a backtick makes InStr return 0, so Mid starts at 1, Val reads
                    ' the leading letters as 0, and the selection counts as invalid.
                    If Trim(Mid(Trim(.Items(I).Text), 1, 10)) <> "ALL" Then
                        BranchCode = Val(Trim(Mid(.Items(I).Text, InStr(Trim(.Items(I).Text), "`") + 1)))
                    End If
                End If
            Next
        End With
        With CboProject
            For I As Integer = 0 To .Items.Count - 1
                If CboProject.Items(I).Checked = True Then
                    If Trim(Mid(Trim(.Items(I).Text), 1, 10)) <> "ALL" Then
                        ProjectCode = Val(Trim(Mid(.Items(I).Text, InStr(Trim(.Items(I).Text), "`") + 1)))
                    End If
                End If
            Next
        End With
        ' Selecting "ALL" also leaves the code at 0 and ends here, so a year-end run always
        ' targets a single branch and project.
        If Val(BranchCode) = 0 Then MsgBox("Invalid Branch") : Exit Sub
        If Val(ProjectCode) = 0 Then MsgBox("Invalid Project") : Exit Sub
        ' Marks earlier zero-weight opening rows for this branch and project as deleted, so a
        ' rerun does not double the balances. A failure here stops the run before any insert.
        If SKCREATE("Update " & SysDb & ".Dbo.OpeningBal set Transfered='',De='Y' where isnull(De,'')<>'Y' and isnull(Weight,0)=0 and Branch=" & Val(BranchCode) & " and ProjectCode=" & Val(ProjectCode), TranCon) = False Then MsgBox("UpDate Error") : Exit Sub
        With MsfReport
            ' Starts at 1, skipping row 0. Rows whose CusCode is blank, non-numeric or not above
            ' zero are skipped because Val gives 0.
            For X As Integer = 1 To .Rows.Count - 1
                If Val(.Item(X, "CusCode") & "") > 0 Then
                    ' A credit is written as a receipt ('R'), carrying the credit amount.
                    If Val(.Item(X, "CreditAmt") & "") <> 0 Then
                        ' Column names and values are appended in the same order, with the last
                        ' pair having no trailing comma. Adding or moving a column means changing
                        ' both strings together.
                        TXTFIELDSTR = "CusCode,"
                        TXTFIELDVALUE = Val(.Item(X, "CusCode") & "") & ","
                        TXTFIELDSTR = TXTFIELDSTR & "RDate,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                        TXTFIELDSTR = TXTFIELDSTR & "ProCode,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "0,"
                        TXTFIELDSTR = TXTFIELDSTR & "SubCode,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "0,"
                        TXTFIELDSTR = TXTFIELDSTR & "Purity,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "100,"
                        TXTFIELDSTR = TXTFIELDSTR & "Pieces,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "0,"
                        TXTFIELDSTR = TXTFIELDSTR & "DiaPieces,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "0,"
                        TXTFIELDSTR = TXTFIELDSTR & "Weight,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "0,"
                        TXTFIELDSTR = TXTFIELDSTR & "DiaWeight,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "0,"
                        TXTFIELDSTR = TXTFIELDSTR & "LessWeight,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "0,"
                        TXTFIELDSTR = TXTFIELDSTR & "NetWeight,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "0,"
                        TXTFIELDSTR = TXTFIELDSTR & "PureWeight,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "0,"
                        TXTFIELDSTR = TXTFIELDSTR & "Remarks,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "'YEAR END',"
                        TXTFIELDSTR = TXTFIELDSTR & "Rate,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "0,"
                        TXTFIELDSTR = TXTFIELDSTR & "MakCharge,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "0,"
                        TXTFIELDSTR = TXTFIELDSTR & "Others,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "0,"
                        TXTFIELDSTR = TXTFIELDSTR & "Amount,"
                        ' The amount is written with two decimals. For example, 1234.5 becomes
                        ' 1234.50 and -5 becomes -5.00.
                        TXTFIELDVALUE = TXTFIELDVALUE & Format(Val(.Item(X, "CreditAmt") & ""), "0.00") & ","
                        TXTFIELDSTR = TXTFIELDSTR & "RecIss,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "'" & "R" & "',"
                        TXTFIELDSTR = TXTFIELDSTR & "Tax,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "0,"
                        TXTFIELDSTR = TXTFIELDSTR & "ConvertString,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "'',"
                        TXTFIELDSTR = TXTFIELDSTR & "RefNo,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "0,"
                        TXTFIELDSTR = TXTFIELDSTR & "RecIssNo,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "0,"
                        TXTFIELDSTR = TXTFIELDSTR & "Branch,"
                        TXTFIELDVALUE = TXTFIELDVALUE & Val(BranchCode) & ","
                        TXTFIELDSTR = TXTFIELDSTR & "ProjectCode,"
                        TXTFIELDVALUE = TXTFIELDVALUE & ProjectCode & ","
                        TXTFIELDSTR = TXTFIELDSTR & "updated,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                        TXTFIELDSTR = TXTFIELDSTR & "uptime,"
                        ' Hour, minute and second are not zero-padded, so 9:05:07 is stored as
                        ' "9:5:7".
                        TXTFIELDVALUE = TXTFIELDVALUE & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                        TXTFIELDSTR = TXTFIELDSTR & "edi,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "'" & "N" & "',"
                        TXTFIELDSTR = TXTFIELDSTR & "de"
                        TXTFIELDVALUE = TXTFIELDVALUE & "'" & "N" & "'"

                        ' A failed insert only shows "Failed", and the loop continues with the
                        ' next row.
                        If SKCREATE("insert into " & SysDb & ".Dbo.OpeningBal(" & TXTFIELDSTR & ") values (" & TXTFIELDVALUE & ")", TranCon) = False Then MsgBox("Failed")
                    End If
                    ' A debit is written as an issue ('I'). A row with both a credit and a debit
                    ' produces two records.
                    If Val(.Item(X, "DebitAmt") & "") <> 0 Then
                        TXTFIELDSTR = "CusCode,"
                        TXTFIELDVALUE = Val(.Item(X, "CusCode") & "") & ","
                        TXTFIELDSTR = TXTFIELDSTR & "RDate,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                        TXTFIELDSTR = TXTFIELDSTR & "ProCode,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "0,"
                        TXTFIELDSTR = TXTFIELDSTR & "SubCode,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "0,"
                        TXTFIELDSTR = TXTFIELDSTR & "Purity,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "100,"
                        TXTFIELDSTR = TXTFIELDSTR & "Pieces,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "0,"
                        TXTFIELDSTR = TXTFIELDSTR & "DiaPieces,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "0,"
                        TXTFIELDSTR = TXTFIELDSTR & "Weight,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "0,"
                        TXTFIELDSTR = TXTFIELDSTR & "DiaWeight,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "0,"
                        TXTFIELDSTR = TXTFIELDSTR & "LessWeight,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "0,"
                        TXTFIELDSTR = TXTFIELDSTR & "NetWeight,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "0,"
                        TXTFIELDSTR = TXTFIELDSTR & "PureWeight,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "0,"
                        TXTFIELDSTR = TXTFIELDSTR & "Remarks,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "'YEAR END',"
                        TXTFIELDSTR = TXTFIELDSTR & "Rate,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "0,"
                        TXTFIELDSTR = TXTFIELDSTR & "MakCharge,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "0,"
                        TXTFIELDSTR = TXTFIELDSTR & "Others,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "0,"
                        TXTFIELDSTR = TXTFIELDSTR & "Amount,"
                        TXTFIELDVALUE = TXTFIELDVALUE & Format(Val(.Item(X, "DebitAmt") & ""), "0.00") & ","
                        TXTFIELDSTR = TXTFIELDSTR & "RecIss,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "'" & "I" & "',"
                        TXTFIELDSTR = TXTFIELDSTR & "Tax,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "0,"
                        TXTFIELDSTR = TXTFIELDSTR & "ConvertString,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "'',"
                        TXTFIELDSTR = TXTFIELDSTR & "RefNo,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "0,"
                        TXTFIELDSTR = TXTFIELDSTR & "RecIssNo,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "0,"
                        TXTFIELDSTR = TXTFIELDSTR & "Branch,"
                        TXTFIELDVALUE = TXTFIELDVALUE & Val(BranchCode) & ","
                        TXTFIELDSTR = TXTFIELDSTR & "ProjectCode,"
                        TXTFIELDVALUE = TXTFIELDVALUE & ProjectCode & ","
                        TXTFIELDSTR = TXTFIELDSTR & "updated,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                        TXTFIELDSTR = TXTFIELDSTR & "uptime,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                        TXTFIELDSTR = TXTFIELDSTR & "edi,"
                        TXTFIELDVALUE = TXTFIELDVALUE & "'" & "N" & "',"
                        TXTFIELDSTR = TXTFIELDSTR & "de"
                        TXTFIELDVALUE = TXTFIELDVALUE & "'" & "N" & "'"

                        If SKCREATE("insert into " & SysDb & ".Dbo.OpeningBal(" & TXTFIELDSTR & ") values (" & TXTFIELDVALUE & ")", TranCon) = False Then MsgBox("Failed")
                    End If
                End If
            Next
        End With
        ' Shown even when some inserts reported "Failed".
        MsgBox("Process Over")

    End Sub

    Private Sub CboBranch_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Copies still-open OutStanding rows into next year's database inside one transaction. An
    ''' error in either statement rolls back both.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim SysDb As String

        Dim OutStandingStr As String
        Dim DrOutstanding As SqlClient.SqlDataReader
        Dim backcon As New SqlConnection
        Dim CmdOutStanding As SqlClient.SqlCommand
        Dim Trans As SqlClient.SqlTransaction

        If UCase(Trim(InputBox("Enter the Password"))) <> UCase(SKPARAMCONTROL("YEARENDPASSWORD", "PARAMTEXT")) Then
            MsgBox("Invalid Password")
            Exit Sub
        End If

        SysDb = NextYearTranDB()
        If Not GetRecord("Select * from Master.Dbo.SysDatabases where name='" & Trim(SysDb) & "'", MainCon) Then
            MsgBox("This " & SysDb & " Not Exist")
            Exit Sub
        End If
        ' Used as the column list on both sides of the insert-select at the end. It must name
        ' columns that exist in both years' OutStanding tables, in one order.
        OutStandingStr = FetchCol("OutStanding", "", TranCon, 1)
        DrOutstanding = SKDATA("Select * from BControl", TranCon)
        If DrOutstanding.IsClosed = False Then DrOutstanding.Close()

        backcon = Nothing
        ' A connection of its own, so the transaction below covers only these two statements.
        backcon = New SqlConnection(TranStr)
        backcon.Open()
        CmdOutStanding = New SqlCommand("Select * from sysobjects", backcon)
        ' The reader is closed at once so the command can be reused on the same connection for the
        ' update and insert.
        DrOutstanding = CmdOutStanding.ExecuteReader
        If DrOutstanding.IsClosed = False Then DrOutstanding.Close()

        Trans = backcon.BeginTransaction
        CmdOutStanding.Transaction = Trans
        ' Installed only after Trans exists, so the rollback in the handler always has a
        ' transaction. Errors before this line are not routed to the handler.
        On Error GoTo ErrHandler
        ' The unqualified OutStanding is the current year's table in the database of TranStr.
        ' Next-year rows matching a current row on all five keys are marked deleted, so they are
        ' replaced rather than duplicated. The explicit collation avoids a conflict when the two
        ' databases compare text with different collations.
        CmdOutStanding.CommandText = "Update " & SysDb & ".Dbo.OutStanding Set De='Y',DelReason='DataImport' from " & SysDb & ".Dbo.OutStanding A,OutStanding B Where " & _
                                     "isnull(a.recissno,0)=isnull(b.recissno,0) and isnull(a.branch,0)=isnull(b.branch,0) and " & _
                                     "isnull(a.yearcontrol,'')=isnull(b.yearcontrol,'') COLLATE Latin1_General_CI_AI  and " & _
                                     "isnull(a.billno,'')=isnull(b.billno,'') COLLATE Latin1_General_CI_AI and isnull(a.refno,0)=isnull(b.refno,0) " & _
                                     "and isnull(A.De,'')<>'Y' COLLATE Latin1_General_CI_AI "
        CmdOutStanding.ExecuteNonQuery()

        ' Copies every live row of each bill whose receipts minus other entries is non-zero. For
        ' example, R 1000 and I 400 leaves 600, so the bill is copied; R 500 and I 500 leaves 0,
        ' so it is skipped. The balance is grouped by BillNo alone, across branches.
        CmdOutStanding.CommandText = "insert into " & SysDb & ".dbo.OutStanding(" & OutStandingStr & ") " & _
                                     "select " & OutStandingStr & " from OutStanding where isnull(de,'')<>'Y' and " & _
                                     "BillNo in(select Distinct BillNo from OutStanding where isnull(de,'')<>'Y' " & _
                                     "group by BillNo having(isnull(sum(case when RecIss='R' then Amount else -Amount end),0)<>0) ) "
        CmdOutStanding.ExecuteNonQuery()

' Reached by falling through after both statements succeed, and by a jump on error. An empty error
' description is what selects commit over rollback.
ErrHandler:
        If Trim(Err.Description) <> "" Then
            Trans.Rollback()
            backcon.Close()
            MsgBox(Err.Description)
            Exit Sub
        Else
            Trans.Commit()
            backcon.Close()
            MsgBox("Process Over")
        End If
        Exit Sub

    End Sub

    ''' <summary>
    ''' Sets the entry colour. The matching leave handler passes 0, while the check boxes pass 2.
    ''' </summary>
    Private Sub CboSubGroup_Enter(sender As Object, e As EventArgs)
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter runs the OK button's click handler. F1 reloads the combo with the distinct sub-ledger
    ''' groups of non-deleted account heads, in sorted order.
    ''' </summary>
    Private Sub CboSubGroup_KeyDown(sender As Object, e As KeyEventArgs)
        Dim strName As String
        If e.KeyCode = Keys.Enter Then
            CmdOk_Click(CmdOk, SKClick)
        ElseIf e.KeyCode = Keys.F1 Then
            strName = ""
            strName = "select distinct AcSubLedgroup Name from AcHeadMaster where isnull(de,'')<>'Y' "
            strName = strName & " ORDER BY AcSubLedgroup"
            CboSubGroup = FillComboBoxNormal(CboSubGroup, strName, TranCon, "")
            ' F4 toggles a combo box's drop-down list, and it is sent twice after the reload.
            SendKeys.Send("{f4}")
            SendKeys.Send("{f4}")
        End If
    End Sub

    Private Sub CboSubGroup_Leave(sender As Object, e As EventArgs)
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Left empty, so checking or unchecking does nothing at once; the value matters only where
    ''' other code reads it.
    ''' </summary>
    Private Sub ChkSavBreakUp_CheckedChanged(sender As Object, e As EventArgs) Handles ChkSavBreakUp.CheckedChanged
    End Sub

    Private Sub ChkSavBreakUp_Enter(sender As Object, e As EventArgs) Handles ChkSavBreakUp.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub ChkSavBreakUp_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkSavBreakUp.KeyDown
        ' Enter in any option check box moves focus straight to the from-date picker.
        If e.KeyCode = Keys.Enter Then DtpFrDate.Focus()
    End Sub

    Private Sub ChkSavBreakUp_Leave(sender As Object, e As EventArgs) Handles ChkSavBreakUp.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub chkbetweendateonly_Enter(sender As Object, e As EventArgs) Handles chkbetweendateonly.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub chkbetweendateonly_KeyDown(sender As Object, e As KeyEventArgs) Handles chkbetweendateonly.KeyDown
        If e.KeyCode = Keys.Enter Then DtpFrDate.Focus()
    End Sub

    Private Sub chkbetweendateonly_Leave(sender As Object, e As EventArgs) Handles chkbetweendateonly.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub ChkGroupWiseBreakUp_Enter(sender As Object, e As EventArgs) Handles ChkGroupWiseBreakUp.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub ChkGroupWiseBreakUp_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkGroupWiseBreakUp.KeyDown
        If e.KeyCode = Keys.Enter Then DtpFrDate.Focus()
    End Sub

    Private Sub ChkGroupWiseBreakUp_Leave(sender As Object, e As EventArgs) Handles ChkGroupWiseBreakUp.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub ChkSchemeBreakUp_Enter(sender As Object, e As EventArgs) Handles ChkSchemeBreakUp.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub ChkSchemeBreakUp_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkSchemeBreakUp.KeyDown
        If e.KeyCode = Keys.Enter Then DtpFrDate.Focus()
    End Sub

    Private Sub ChkSchemeBreakUp_Leave(sender As Object, e As EventArgs) Handles ChkSchemeBreakUp.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub ChkSubGroup_Enter(sender As Object, e As EventArgs) Handles ChkSubGroup.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub ChkSubGroup_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkSubGroup.KeyDown
        If e.KeyCode = Keys.Enter Then DtpFrDate.Focus()
    End Sub

    Private Sub ChkSubGroup_Leave(sender As Object, e As EventArgs) Handles ChkSubGroup.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub chkweight_Enter(sender As Object, e As EventArgs) Handles chkweight.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub chkweight_KeyDown(sender As Object, e As KeyEventArgs) Handles chkweight.KeyDown
        If e.KeyCode = Keys.Enter Then DtpFrDate.Focus()
    End Sub

    Private Sub chkweight_Leave(sender As Object, e As EventArgs) Handles chkweight.Leave
        BackColorSk(sender, 2)
    End Sub
End Class
