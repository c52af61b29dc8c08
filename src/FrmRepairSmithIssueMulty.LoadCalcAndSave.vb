' Loads the repair smith re-issue screen and saves its grid of repair lines. On load, the bill
' date comes from the session table and the branch, cash counter and category lists are filled for
' this workstation's node, then a new entry starts; a timer watches the main form's dates from
' that point on. Calc and SnoFill keep the grid's weight totals and serial numbers current. Save
' reads the branch, smith and counter codes from the text after the backtick in each combo, so
' those combos must be filled before saving. It then writes the issue inside one transaction and
' shows the number it used in TxtRecIssNo before resetting the form.
Imports System.Data.SqlClient
Partial Public Class FrmRepairSmithIssueMulty
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the screen as the order issue screen opens: the session date of project 4, this
    ''' workstation's branch and cash counter, the smith categories, then a new entry.
    ''' </summary>
    Private Sub FrmRepairSmithIssueMulty_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim DRData As SqlDataReader
        Me.Width = 1250 : Me.Height = 600
        SkTimer.Enabled = True
        ' Max() returns one row even when nothing matches, so a missing session date normally
        ' reaches the inner Else: a message is shown and DateValid is set to False, but the form
        ' stays open.
        DRData = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        If DRData.Read Then
            If Trim(DRData.Item("Dates") & "") <> "" Then
                ' Formatting to "dd/MMM/yyyy" and assigning the text back drops any time part from
                ' the session date.
                DtpBillDate.Value = Format(DRData.Item("Dates"), "dd/MMM/yyyy")
                DateValid = True
            Else
                MsgBox("Date Session Failed") : DateValid = False
            End If
        Else
            MsgBox("Date Session Failed") : Me.Close()
        End If
        ' Only the branch that this node's active cash counter belongs to is offered, and inactive
        ' branches are left out.
        CboBranch = SKFillCombo(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id=@Node_ID and isnull(active,'')<>'N')", MainCon, "", "@Node_ID", Trim(Node_ID))
        CboCashCounter = SKFillCombo(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id=@Node_ID", MainCon, "", "@Node_ID", Trim(Node_ID))
        ' Categories come from customers that have a non-deleted account head in the TRANDB
        ' database, whose name is joined into the query text.
        CboCategory = FillComboBoxNormal(CboCategory, "Select Distinct Category Name from Customer where isnull(de,'')<>'Y' and CusCode in(Select CusCode from " & TRANDB & ".Dbo.AcHeadMaster where isnull(de,'')<>'Y') Order by Name", MainCon, "")
        ' PerformClick runs RadioNew's click handler, which starts the new entry after every list
        ' is filled.
        RadioNew.PerformClick()
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' Turning the timer off before the message keeps it from showing again, and End stops the
        ' whole application, not just this form.
        If My.Forms.MainForm.DtpFrDate.Value > My.Forms.MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub VisibleSep()
        ' Every open form is minimized except those tagged "mainform" and this form.
        For Each f As Form In Application.OpenForms
            If Trim(f.Tag) <> "mainform" And Trim(f.Name) <> Me.Name Then
                f.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub

    ''' <summary>Totals of the issue grid: weight (column 4) and net weight (column 6).</summary>
    Private Sub Calc()
        TxtWeight.Text = "" : TxtNetWt.Text = ""
        With MsfSA
            ' Row 0 is the header row. Each running total is reformatted at every step, so row
            ' weights 1.2 and 0.35 give "1.550".
            For I As Integer = 1 To .Rows.Count - 1
                TxtWeight.Text = Format(Val(TxtWeight.Text) + Val(.Item(I, 4) & ""), "0.000")
                TxtNetWt.Text = Format(Val(TxtNetWt.Text) + Val(.Item(I, 6) & ""), "0.000")
            Next
        End With
    End Sub

    ''' <summary>Numbers the visible rows 1, 2, ... in column 0 and moves to the last row.</summary>
    Private Sub SnoFill(ByVal MsfFill As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim OldSno As Integer = 0
        With MsfFill
            ' Hidden rows are skipped and keep their old number, so rows 1 to 3 with row 2 hidden
            ' become 1, unchanged, 2.
            For Cnt As Integer = 1 To .Rows.Count - 1
                If .Rows(Cnt).Visible = True Then
                    OldSno = OldSno + 1
                    .Item(Cnt, 0) = OldSno
                End If
            Next
            .Row = .Rows.Count - 1
            .Col = 1
            MsfFill.Focus()
        End With
    End Sub

    ''' <summary>
    ''' Enter (or a call with no key, as the new entry makes it) takes the chosen counter and moves
    ''' on to the smith's category; an empty counter is refused.
    ''' </summary>
    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        ' A Nothing argument lets other code run this check directly without a key press.
        If e Is Nothing OrElse e.KeyCode = Keys.Enter Then
            If Trim(CboCashCounter.Text) <> "" Then
                CboCategory.Focus()
            Else
                MsgBox("Please Fill CashCounter")
                CboCashCounter.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves the grid as one re-issue to a smith of repairs already received back, as the repair
    ''' issue saves: the next free issue number (BControl.SRepIssNO), one JewelRepairSmith line
    ''' ('REPAIR SMITH ISSUE MULTY', RecIss 'I') for each row with a weight, and each repair's
    ''' JewelOrder line issued again (SIDate, SmithCode, the issue's number, RefNo and year; the
    ''' receipt date cleared, so the smith receipt lists it again), all in one transaction.
    ''' </summary>
    Private Sub save()
        Dim I, J As Integer
        Dim BillCon As SqlConnection = Nothing
        Dim trans As SqlTransaction = Nothing
        Dim SqlCmd As SqlCommand
        Dim dbread1, DbRead As SqlDataReader
        Dim YearCode As String
        Dim REFNO As Double = 0
        If Val(MainForm.lblUserCode.Text) = 0 Then
            MsgBox("Invalid User Please Login In Estimate Menu") : Exit Sub
        End If
        ' The code is the text after the backtick. If there is no backtick, InStr gives 0 and the
        ' whole text is read, which Val usually turns into 0, so the save is refused.
        If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) <= 0 Then MsgBox("Invalid Branch") : Exit Sub
        If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) <= 0 Then MsgBox("Invalid Smith") : Exit Sub
        cuscode = 0
        EntMode = 1
        ' Removes the time part so every stored date is a plain date.
        DtpBillDate.Value = Format(DtpBillDate.Value, "dd/MMM/yyyy")
        If MsgBox("Do You Want Save", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "T.ARUN") <> MsgBoxResult.Yes Then Exit Sub

        Dim FlxGrid As C1.Win.C1FlexGrid.C1FlexGrid = MsfSA
        I = 0
        Try
            ' The counters are read inside trans with an update lock, so a second workstation
            ' saving at the same moment waits for this commit and takes the next numbers.
            BillCon = New SqlConnection(TranStr)
            BillCon.Open()
            trans = BillCon.BeginTransaction
            I = 1
            dbread1 = New SqlCommand("Select * from BControl with (UPDLOCK)", BillCon, trans).ExecuteReader
            TxtRecIssNo.Text = 0
            REFNO = 1
            If dbread1.Read Then
                ' RefNo goes up by one, for example 41 becomes 42. It stays at 1 when the row or
                ' the value is missing.
                If dbread1.Item("RefNo") Is DBNull.Value = False Then REFNO = Val(dbread1.Item("RefNo")) + 1
                ' The stored SRepIssNO is only a starting point, because the loop below adds one
                ' before its first check.
                If dbread1.Item("SRepIssNO") Is DBNull.Value = False Then TxtRecIssNo.Text = Val(dbread1.Item("SRepIssNO"))
            End If
            If dbread1.IsClosed = False Then dbread1.Close()

            YearCode = ""
            SqlCmd = New SqlCommand("select * from Bcontrol", BillCon)
            SqlCmd.Transaction = trans
            dbread1 = SqlCmd.ExecuteReader
            ' A null or empty YearControl gives "", and that value then goes into the bill number
            ' and every row.
            If dbread1.Read = True Then YearCode = IIf(dbread1.Item("YearControl") & "" = "", "", dbread1.Item("YearControl"))
            If dbread1.IsClosed = False Then dbread1.Close()
            ' The next number no repair issue of this year uses yet.
            Do
                ' For example, if the stored number is 120, 121 is tried first, and 122 is tried
                ' if 121 is already used this year.
                TxtRecIssNo.Text = Val(TxtRecIssNo.Text) + 1
                DbRead = SKReader("Select * from JewelRepairSmith with (nolock) where RecIssNo=@No and EntryPoint='REPAIR SMITH ISSUE MULTY' and YearControl=@YearControl", TranCon, "@No", Val(TxtRecIssNo.Text), "@YearControl", YearCode)
                Dim used As Boolean = DbRead.Read
                DbRead.Close()
                If Not used Then Exit Do
            Loop
            ' The command still holds the Bcontrol select. Here it is reused to store both new
            ' numbers, so the next save starts after them.
            SqlCmd.Parameters.AddWithValue("@RecIssNo", Val(TxtRecIssNo.Text))
            SqlCmd.Parameters.AddWithValue("@RefNo", REFNO)
            SqlCmd.CommandText = "update Bcontrol set SRepIssNO=@RecIssNo,RefNo=@RefNo"
            SqlCmd.ExecuteNonQuery()

            Dim Smith As Double = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
            Dim Branch As Double = Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
            Dim Counter As String = Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))
            For J = 1 To FlxGrid.Rows.Count - 1
                ' Rows with a blank or zero weight in column 4 are skipped completely: no insert
                ' is made and their JewelOrder line is left alone.
                If Val(FlxGrid.Item(J, 4) & "") <> 0 Then
                    ' The same command is reused for every row, so the parameters from the last
                    ' row must be cleared first.
                    SqlCmd.Parameters.Clear()
                    SqlCmd.Parameters.AddWithValue("@OrderNo", Trim(FlxGrid.Item(J, 14) & ""))
                    SqlCmd.Parameters.AddWithValue("@Remarks", Trim(FlxGrid.Item(J, 7) & ""))
                    SqlCmd.Parameters.AddWithValue("@Categorycode", Trim(FlxGrid.Item(J, 13) & ""))
                    SqlCmd.Parameters.AddWithValue("@Metal", Trim(FlxGrid.Item(J, 12) & ""))
                    ' Column 9 is used when it holds a valid date; otherwise the form's due date
                    ' is used.
                    SqlCmd.Parameters.AddWithValue("@DueDate", Format(CDate(IIf(IsDate(FlxGrid.Item(J, 9) & ""), FlxGrid.Item(J, 9), DtpDueDate.Value)), "dd/MMM/yyyy"))
                    ' With counter "C1", issue 121, year "Y1" and branch 3, the bill number is
                    ' "RMC1121-Y13".
                    SqlCmd.Parameters.AddWithValue("@BillNo", "RM" & Counter & Val(TxtRecIssNo.Text) & "-" & YearCode & Branch)
                    SqlCmd.Parameters.AddWithValue("@YearControl", YearCode & "")
                    SqlCmd.Parameters.AddWithValue("@Node_Id", Trim(Node_ID))
                    SqlCmd.Parameters.AddWithValue("@CashCounterCode", Counter)
                    SqlCmd.Parameters.AddWithValue("@RDate", DtpBillDate.Value.Date)
                    SqlCmd.Parameters.AddWithValue("@Updated", Now.Date)
                    ' The parts are not zero-padded, so a time of 09:05:07 is stored as "9:5:7".
                    SqlCmd.Parameters.AddWithValue("@UpTime", Now.Hour & ":" & Now.Minute & ":" & Now.Second)
                    SqlCmd.Parameters.AddWithValue("@Smith", Smith)
                    SqlCmd.Parameters.AddWithValue("@Weight", CDec(Format(Val(FlxGrid.Item(J, 4) & ""), "0.000")))
                    SqlCmd.Parameters.AddWithValue("@LessWeight", CDec(Format(Val(FlxGrid.Item(J, 5) & ""), "0.000")))
                    SqlCmd.Parameters.AddWithValue("@NetWeight", CDec(Format(Val(FlxGrid.Item(J, 6) & ""), "0.000")))
                    SqlCmd.Parameters.AddWithValue("@Pieces", CDec(Format(Val(FlxGrid.Item(J, 3) & ""), "0.000")))
                    SqlCmd.Parameters.AddWithValue("@ProCode", Val(FlxGrid.Item(J, 10) & ""))
                    SqlCmd.Parameters.AddWithValue("@SubCode", Val(FlxGrid.Item(J, 11) & ""))
                    ' The grid row number becomes IntlineSet, so skipped rows leave gaps in the
                    ' line numbers.
                    SqlCmd.Parameters.AddWithValue("@Line", J)
                    SqlCmd.Parameters.AddWithValue("@StoneLine", Val(FlxGrid.Item(J, 15) & ""))
                    SqlCmd.Parameters.AddWithValue("@SalesMan", Val(SalManCod))
                    SqlCmd.Parameters.AddWithValue("@GRate", CDec(Format(Val(ServerGRate), "0.00")))
                    SqlCmd.Parameters.AddWithValue("@SRate", CDec(Format(Val(ServerSRate), "0.00")))
                    SqlCmd.Parameters.AddWithValue("@RefNo", REFNO)
                    SqlCmd.Parameters.AddWithValue("@TCusCode", cuscode)
                    SqlCmd.Parameters.AddWithValue("@RecIssNo", Val(TxtRecIssNo.Text))
                    SqlCmd.Parameters.AddWithValue("@Branch", Branch)
                    SqlCmd.Parameters.AddWithValue("@UpStaff", Val(MainForm.lblUserCode.Text))

                    StrColumn = "CusCode,RDate,BillDate,EstDate,BillNo,OrderNo,TagNo,Home,Weight,LessWeight,NetWeight,Pieces,Wastage,Makcharge,HM,ProCode,SubCode,IntlineSet,StoneLine,SalesMan,BillType,Remarks,Rate,Categorycode,Amount,Tax,Total,Grate,Srate,Metal,RefNo,TCusCode,RecIssNo,YearControl,Node_Id,CashCounterCode,Branch,ProjectCode,upStaff,updated,uptime,edi,de,EntryPoint,DueDate,RecIss"
                    ' RDate fills RDate, BillDate and EstDate. The money columns are stored as
                    ' zero, and ProjectCode 4 matches the session project read on load.
                    StrInsert = "@Smith,@RDate,@RDate,@RDate,@BillNo,@OrderNo,0,'',@Weight,@LessWeight,@NetWeight,@Pieces,0,0,0,@ProCode,@SubCode,@Line,@StoneLine,@SalesMan,'RE',@Remarks,0,@Categorycode,0,0,0,@GRate,@SRate,@Metal,@RefNo,@TCusCode,@RecIssNo,@YearControl,@Node_Id,@CashCounterCode,@Branch,4,@UpStaff,@Updated,@UpTime,'N','N','REPAIR SMITH ISSUE MULTY',@DueDate,'I'"
                    SqlCmd.CommandText = "insert into JewelRepairSmith(" & StrColumn & ") values (" & StrInsert & ")"
                    SqlCmd.ExecuteNonQuery()
                    ' An order line that is not deleted but has no receipt date is left unchanged,
                    ' while its JewelRepairSmith line is still inserted.
                    SqlCmd.CommandText = "Update JewelOrder set Transfered='',SDueDate=@DueDate,SIDate=@RDate,SRDate=Null,SmithCode=@Smith" & _
                                         ",SIRecIssNo=@RecIssNo,SIRefNo=@RefNo,SIYearControl=@YearControl,SICashcounter=@CashCounterCode,SINode_Id=@Node_Id,SIStaff=@UpStaff" & _
                                         " where OrderNo=@OrderNo and isnull(de,'')<>'Y' and Stoneline=@StoneLine and isnull(SRDate,'')<>'' "
                    SqlCmd.ExecuteNonQuery()
                End If
            Next
            ' Nothing is kept until this commit, so a failure on any row also undoes the counter
            ' update.
            trans.Commit()
        Catch ex As Exception
            If I = 1 Then trans.Rollback()
            ' The grid is not reset here, so the entered rows remain after the message.
            MsgBox(ex.Message) : Exit Sub
        Finally
            ' Runs on both the success and the failure path.
            If BillCon IsNot Nothing Then BillCon.Close()
        End Try
        ' TxtRecIssNo still shows the number that was just used, because the reset below has not
        ' run yet.
        MsgBox("Saved Repair ReIssue No  " & TxtRecIssNo.Text, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "T.Arun")
        RadioNew.Focus()
        RadioNew_Click(RadioNew, SKClick)
    End Sub
End Class
