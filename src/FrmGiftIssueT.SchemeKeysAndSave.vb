' Pressing Enter on a scheme loads that scheme's attributes and fills the savings-number list for
' the chosen branch. Focus then moves to that list, and gaining focus opens its dropdown. SaveTran
' checks every row in LstSavings again and asks for confirmation. In entry mode 1 it writes one
' GiftTrans row per listed account, all in one transaction, while holding a lock flag on BControl.
' The code shares form-level state: SchemeYear, SchemeWC and SchemeMetal, the counter R, SkCon for
' the answer, cond for the rollback decision, and StrColumn and StrInsert for building each
' insert.
Imports System.Data.SqlClient
Partial Public Class FrmGiftIssueT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both codes are read after the backtick in their combo text. For example, a branch entry
    ''' "Main`3" gives branch 3. A branch with no backtick usually parses to 0, which then matches
    ''' no SavMaster row.
    ''' </summary>
    Private Sub CboScheme_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboScheme.KeyDown
        Dim RsSch As SqlDataReader
        If e.KeyCode = Keys.Enter Then
            If Trim(CboScheme.Text) <> "" Then
                '========================================================================================
                RsSch = SKDATA("select * from Scheme where schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)), MainCon)
                TxtAmount.Text = ""
                SchemeYear = "" : SchemeWC = "" : SchemeMetal = ""
                ' Only the first Scheme row is used. A null column keeps the blank value set just
                ' above.
                If RsSch.Read Then
                    If Not RsSch.Item("YearControl") Is DBNull.Value Then SchemeYear = RsSch.Item("YearControl")
                    If Not RsSch.Item("WeightCash") Is DBNull.Value Then SchemeWC = RsSch.Item("WeightCash")
                    If Not RsSch.Item("Metal") Is DBNull.Value Then SchemeMetal = RsSch.Item("Metal")
                End If
                '========================================================================================
                '========================================================================================
                If SchemeSelect Then
                    ' With SchemeSelect, accounts are filtered by scheme and branch, otherwise by
                    ' branch only. Closed or deleted accounts are left out; a null flag counts as
                    ' open.
                    RsSch = SKDATA("select * from SavMaster where schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and Branch=" & Val(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)) & _
                                         " and isnull(closed,'')<>'Y' and isnull(de,'')<>'Y' order by SavNo", TranCon)
                Else
                    ' Without SchemeSelect, the list covers every open account in the branch
                    ' across all schemes. The scheme is then looked up per savings number when
                    ' Enter is pressed on CboSavNo.
                    RsSch = SKDATA("select * from SavMaster where isnull(closed,'')<>'Y' and isnull(de,'')<>'Y'  and Branch=" & Val(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)) & " order by SavNo", TranCon)
                End If
                ' R counts only the numbers actually added. Rows whose SavNo is null are skipped
                ' and not counted, so a branch where every row has a null SavNo reports no
                ' savings.
                R = 0
                CboSavNo.Items.Clear()
                While RsSch.Read
                    If Not RsSch.Item("SavNo") Is DBNull.Value Then
                        CboSavNo.Items.Add(RsSch.Item("SavNo")) : R = R + 1
                    End If
                End While
                ' With no accounts, focus returns to the scheme box and nothing else happens.
                If R = 0 Then MsgBox("No Savings Found") : CboScheme.Focus() : Exit Sub Else CboSavNo.Focus()
            Else
                ' A blank scheme box sends focus to the cash counter box, not back to the scheme
                ' box.
                MsgBox("Please Fill CashCounter") : CboCashCounter.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' SaveTran runs after each savings number is added to LstSavings. It validates the header
    ''' fields and the listed accounts first. It writes only when EntMode is 1 and the user answers
    ''' Yes.
    ''' </summary>
    Private Sub SaveTran()
        Dim NewCon As New SqlConnection, Rs As SqlDataReader
        Dim Con As SqlConnection, CurserId As Long, SavingAmount As Double
        Dim Tran As SqlTransaction, BYear As String, RetryAns As String
        Rs = Nothing
        ' In mode 2 the date already on the picker is kept. In every other mode it is overwritten,
        ' and a missing or null session date closes the form.
        If EntMode <> 2 Then
            ' Outside edit mode, the receipt date is forced to the latest session date for project
            ' 1; without one the form closes.
            Rs = SKDATA("Select Max(CurDate) Dates from DateSession where projectcode=" & "1", TranCon)
            If Rs.Read Then
                If Trim(Rs.Item("Dates") & "") <> "" Then DtpRecDate.Value = Format(Rs.Item("Dates"), "dd/MMM/yyyy") Else MsgBox("Date Session Failed") : Me.Close() : Exit Sub
            Else : MsgBox("Date Session Failed") : Me.Close() : Exit Sub
            End If
        End If
        ' Every one of these checks returns before any connection is opened. Project and branch
        ' must parse to a nonzero number. The cash counter only has to be non-blank because it is
        ' passed as a text parameter.
        If LstSavings.Items.Count < 1 Then MsgBox("Invlid Savings No") : Exit Sub
        If Val(Trim(Mid(cboProject.Text, InStr(Trim(cboProject.Text), "`") + 1))) = 0 Then MsgBox("Invlid Project") : Exit Sub
        If Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) = "" Then MsgBox("Invlid CashCounter") : Exit Sub
        If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) = 0 Then MsgBox("Invlid Branch") : Exit Sub
        With LstSavings
            ' Each listed row is checked again against the database just before saving. The check
            ' uses the row's own savings number from column 1 and its scheme code from column 3.
            For CNt As Integer = 0 To .Items.Count - 1
                '======================================================================
                Rs = SKDATA("select * from SavMaster where Savno='" & Replace(Trim(.Items(CNt).SubItems(1).Text), "'", "''") & "' and SchemeCode=" & Val(Trim(.Items(CNt).SubItems(3).Text)) & " and isnull(closed,'')='Y' ", TranCon)
                If Rs.Read Then
                    MsgBox("This Savings No " & Trim(CboSavNo.Text) & " Closed On " & Format(Rs.Item("ClosedDate"), "dd/MMM/yyyy")) : Exit Sub
                End If
                '======================================================================
                Rs = SKDATA("select * from GiftTrans where Savno='" & Replace(Trim(.Items(CNt).SubItems(1).Text), "'", "''") & "' and SchemeCode=" & Val(Trim(.Items(CNt).SubItems(3).Text)) & " and isnull(de,'')<>'Y' and isnull(No_Ins,0)=" & Val(TxtNoIns.Text), TranCon)
                If Rs.Read Then
                    MsgBox("This Savings No " & Trim(CboSavNo.Text) & " Already Gift Issue On " & Format(Rs.Item("TranDate"), "dd/MMM/yyyy")) : Exit Sub
                End If
                '======================================================================
            Next
        End With
        '======================================================
        If EntMode = 1 Then SkCon = MsgBox("Do You Want Save", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "T.RAVI")
        If EntMode = 2 Then SkCon = MsgBox("Do You Want Edit", MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question, "T.RAVI")
        '======================================================
        If SkCon = vbYes Then
            If EntMode = 1 Then
' This label is where Errs resumes after the user answers Yes. Setting cond back to 0 means an
' error before BeginTransaction will not try to roll back.
SaveTran:
                cond = 0
                ' From here on, any runtime error jumps to Errs.
                On Error GoTo Errs
                ' Con uses the main connection string and NewCon the transaction connection
                ' string. All writes go through NewCon.
                Con = New SqlConnection(MainStr)
                NewCon = New SqlConnection(TranStr)
                Con.Open() : NewCon.Open()
                CurserId = 0 : SavingAmount = 0 : BYear = ""
                ' This first read of BControl uses the shared TranCon outside the lock. Its values
                ' are replaced by the later reads.
                Rs = SKDATA("Select * from BControl", TranCon)
                If Rs.Read Then
                    If Not Rs.Item("GiftIssueNo") Is DBNull.Value Then CurserId = Rs.Item("GiftIssueNo")
                    If Not Rs.Item("RefNo") Is DBNull.Value Then SavingAmount = Rs.Item("RefNo")
                    ' BYear stays empty when YearControl is null or empty.
                    BYear = IIf(Rs.Item("YearControl") & "" = "", "", Rs.Item("YearControl"))
                End If
                If Rs.IsClosed = False Then Rs.Close()
                '======================================================
                Dim Cmd As New SqlCommand("Select * from sysobjects where 1=2", Con)
                Rs = Cmd.ExecuteReader
                If Rs.IsClosed = False Then Rs.Close()
                Dim Cmd1 As New SqlCommand("Select * from sysobjects where 1=2", NewCon)
                Dim Rs1 = Cmd1.ExecuteReader
                If Rs1.IsClosed = False Then Rs1.Close()
                Dim UNLOK As Integer = 0
' Counters are read only while BControl is not locked. It polls 1000 times silently, then asks the
' user; answering No abandons the save before any transaction starts.
Retry:          Rs = SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
                If Rs.Read Then
                    If Not Rs.Item("GiftIssueNo") Is DBNull.Value Then CurserId = Rs.Item("GiftIssueNo")
                    If Not Rs.Item("RefNo") Is DBNull.Value Then SavingAmount = Rs.Item("RefNo")
                    BYear = IIf(Rs.Item("YearControl") & "" = "", "", Rs.Item("YearControl"))
                    If Rs.IsClosed = False Then Rs.Close()
                Else
                    If Rs.IsClosed = False Then Rs.Close()
                    UNLOK = UNLOK + 1
                    ' UNLOK keeps counting after 1000. Once past that, every further locked read
                    ' asks the question straight away instead of polling silently.
                    If UNLOK < 1000 Then GoTo Retry Else RetryAns = MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "T.RAVI") : If RetryAns = vbYes Then GoTo Retry Else MsgBox("Sorry this Record Not Save") : Con.Close() : NewCon.Close() : Exit Sub
                End If
                ' Only NewCon is enlisted. Lock, inserts and counter update all run through Cmd1
                ' on this transaction.
                Tran = NewCon.BeginTransaction
                ' cond = 1 tells Errs that Tran exists and must be rolled back.
                cond = 1
                Cmd1.Transaction = Tran
                ' Lok='Y' on every BControl row makes other forms' Retry loops wait until the
                ' final update sets it back to 'N' in this same transaction.
                Cmd1.CommandText = "Update Bcontrol set Lok='Y'"
                Cmd1.ExecuteNonQuery()
                Cmd1.CommandText = "Select * from BControl"
                ' The counters are read again inside the transaction after Lok is set to 'Y'. The
                ' numbers used below are therefore the ones current when the lock was taken.
                Rs = Cmd1.ExecuteReader
                If Rs.Read Then
                    If Not Rs.Item("GiftIssueNo") Is DBNull.Value Then CurserId = Rs.Item("GiftIssueNo")
                    If Not Rs.Item("RefNo") Is DBNull.Value Then SavingAmount = Rs.Item("RefNo")
                End If
                If Rs.IsClosed = False Then Rs.Close()
                '==================================================
                Dim SAMT As Double = SavingAmount + 1
                Dim CurID As Long = CurserId + 1

                '==================================================
                Dim CHK As String = ""
                ' The counters advance once per save, not per row, so every row gets the same
                ' RecIssNo and RefNo. For example, GiftIssueNo 57 and RefNo 12 give 58 and 13.
                CurserId += 1 : SavingAmount += 1
                With LstSavings
                    For ICNT As Integer = 0 To .Items.Count - 1
                        ' The savings number is also stored in Remarks.
                        CHK = Trim(.Items(ICNT).SubItems(1).Text)
                        ' StrColumn and StrInsert are rebuilt for each row. The column list and
                        ' the value list must stay in the same order with exactly one value per
                        ' column. Numbers are concatenated directly, while text taken from the
                        ' form goes in as parameters.
                        StrColumn = "SavNo," : StrInsert = "@SavNo,"
                        ' The instalment number is the same for every row and matches the
                        ' duplicate check above.
                        StrColumn += "No_Ins," : StrInsert += Val(TxtNoIns.Text) & ","
                        StrColumn += "TranDate," : StrInsert += "'" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "',"
                        StrColumn += "ProCode," : StrInsert += "0,"
                        StrColumn += "SubCode," : StrInsert += "0,"
                        StrColumn += "Pieces," : StrInsert += "1,"
                        StrColumn += "Weight," : StrInsert += "0,"
                        StrColumn += "GrsWeight," : StrInsert += "0,"
                        StrColumn += "NetWeight," : StrInsert += "0,"
                        StrColumn += "PureWeight," : StrInsert += "0,"
                        StrColumn += "Rate," : StrInsert += "0,"
                        StrColumn += "Amount," : StrInsert += "0,"

                        ' Every row gets the same fixed values for product, weights, rate, amount,
                        ' pieces, category, metal and stock flag. Only the fields built from the
                        ' list row, the form and the counters vary.
                        StrColumn += "CategoryCode," : StrInsert += "'GSTEX',"
                        StrColumn += "Metal," : StrInsert += "'O',"
                        StrColumn += "Purity," : StrInsert += "0,"
                        StrColumn += "StockCategoryRep," : StrInsert += "'N',"

                        StrColumn += "Schemecode," : StrInsert += Val(.Items(ICNT).SubItems(3).Text) & ","
                        StrColumn += "Projectcode," : StrInsert += Val(Trim(Mid(cboProject.Text, InStr(Trim(cboProject.Text), "`") + 1))) & ","
                        StrColumn += "CashCounterCode," : StrInsert += "@CashCounterCode,"
                        StrColumn += "Branch," : StrInsert += Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                        ' The customer code comes from column 4, which was filled from SavMaster
                        ' when the row was added.
                        StrColumn += "CusCode," : StrInsert += Val(.Items(ICNT).SubItems(4).Text) & ","
                        StrColumn += "Remarks," : StrInsert += "@Remarks,"
                        StrColumn += "RecIss," : StrInsert += "'I',"
                        StrColumn += "RecIssNo," : StrInsert += Val(CurserId) & ","
                        StrColumn += "RefNo," : StrInsert += Val(SavingAmount) & ","

                        StrColumn += "YearControl," : StrInsert += "@YearControl,"
                        StrColumn += "Node_Id," : StrInsert += "@Node_Id,"

                        StrColumn += "EntryPoint," : StrInsert += "'CHIT GIFT ISSUE NEW',"
                        StrColumn += "upstaff," : StrInsert += Val(frmSKSUNMAIN.lblusercode.Text) & ","
                        ' The update date uses the same dd/MMM/yyyy text format as TranDate and is
                        ' sent as a quoted string.
                        StrColumn += "updated," : StrInsert += "'" & Now.ToString("dd/MMM/yyyy") & "',"
                        ' Time parts are not zero-padded, so 9:05:03 is stored as 9:5:3.
                        StrColumn += "uptime," : StrInsert += "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                        StrColumn += "edi," : StrInsert += "'N',"
                        StrColumn += "de" : StrInsert += "'N'"
                        ' There is one insert per LstSavings row, all inside Tran. An error on any
                        ' row jumps to Errs, where a rollback removes every row already inserted.
                        Cmd1.CommandText = "insert into GiftTrans(" & StrColumn & ") values (" & StrInsert & ")"
                        ' Cmd1 is reused for every row, so parameters must be cleared before they
                        ' are added again.
                        Cmd1.Parameters.Clear()
                        Cmd1.Parameters.AddWithValue("@SavNo", Trim(.Items(ICNT).SubItems(1).Text))
                        Cmd1.Parameters.AddWithValue("@CashCounterCode", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)))
                        Cmd1.Parameters.AddWithValue("@Remarks", CHK)
                        Cmd1.Parameters.AddWithValue("@YearControl", Trim(BYear))
                        Cmd1.Parameters.AddWithValue("@Node_Id", Trim(Node_ID))
                        Cmd1.ExecuteNonQuery()
                    Next
                End With
                ' The parameters from the last insert are cleared so they do not stay on Cmd1 for
                ' the counter update, which takes none.
                Cmd1.Parameters.Clear()
                ' New counters and the lock release go in the same transaction as the inserts, so
                ' a rollback restores both counters and lock.
                Cmd1.CommandText = "Update Bcontrol set Lok='N',GiftIssueNo=" & Val(CurserId) & ",RefNo=" & SavingAmount
                Cmd1.ExecuteNonQuery()
Errs:
                If Trim(Err.Description) <> "" Then
                    ' Yes rolls back any started transaction and restarts from SaveTran with fresh
                    ' connections and counters.
                    If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        ' The rollback runs only once cond is 1, meaning Tran was created. The
                        ' connections are closed so that Resume SaveTran can open new ones.
                        If cond = 1 Then Tran.Rollback()
                        If Not Con Is Nothing Then Con.Close()
                        NewCon.Close()
                        Err.Description = ""
                        Resume SaveTran
                    End If
                    ' Answering No also rolls back and closes, then leaves. The lock flag and
                    ' counters stay as they were before the transaction.
                    If cond = 1 Then Tran.Rollback()
                    If Not Con Is Nothing Then Con.Close()
                    NewCon.Close()
                    Err.Description = ""
                    Exit Sub
                End If
                ' The commit is reached only when no error was recorded. It makes the inserts, the
                ' new counters and Lok='N' permanent together.
                Tran.Commit()
                Con.Close() : NewCon.Close()
                ' The issue number shown is the incremented GiftIssueNo, which every inserted row
                ' shares as RecIssNo.
                MsgBox("Issue No : " & Val(CurserId))
                ' After commit the form is cleared and reset through CmdAdd_Click for the next
                ' entry.
                cls()
                With LstAdd
                    .Items.Clear() : .Clear()
                End With
                ' CmdAdd_Click is called directly with SKClick as its event argument to start the
                ' next entry.
                Call CmdAdd_Click(CmdAdd, SKClick)
            End If
        End If
    End Sub

    Private Sub CboSavNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSavNo.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CboSavNo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSavNo.GotFocus
        ' F4 opens the dropdown as soon as the box gets focus.
        SendKeys.Send("{f4}")
    End Sub
End Class
