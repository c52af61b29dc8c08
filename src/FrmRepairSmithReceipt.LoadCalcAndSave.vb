' Loads and runs the repair smith receipt screen. Loading fills the branch, cash counter and
' category lists, then clicks New, which builds the item grid. Calc totals the grid into text
' boxes, and cmdSave_Click reads TxtWeight from those totals before it calls save. save depends on
' SalManCod, which cmdSave_Click sets from the staff lookup. It reads the numbering from BControl,
' then writes through its own connection in one transaction. It inserts a line per weighed grid
' row, marks the matching order line, adds one summary purchase row and commits. After a commit it
' resets the screen through RadioNew_Click.
Imports System.Data.SqlClient
Partial Public Class FrmRepairSmithReceipt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the screen as the order issue screen opens: this workstation's branch and cash
    ''' counter, the smith categories, then a new entry (which takes the session date).
    ''' </summary>
    Private Sub FrmRepairSmithReceipt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Width = 1250 : Me.Height = 600
        SkTimer.Enabled = True
        ' The branch is found through the active cash counter whose node_id matches this
        ' workstation, not chosen freely.
        CboBranch = SKFillCombo(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id=@Node_ID and isnull(active,'')<>'N')", MainCon, "", "@Node_ID", Trim(Node_ID))
        CboCashCounter = SKFillCombo(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id=@Node_ID", MainCon, "", "@Node_ID", Trim(Node_ID))
        ' Only categories of customers that also have an account head in the TRANDB database are
        ' listed.
        CboCategory = FillComboBoxNormal(CboCategory, "Select Distinct Category Name from Customer where isnull(de,'')<>'Y' and CusCode in(Select CusCode from " & TRANDB & ".Dbo.AcHeadMaster where isnull(de,'')<>'Y') Order by Name", MainCon, "")
        ' PerformClick raises RadioNew's Click event, so RadioNew_Click does the rest of the
        ' setup.
        RadioNew.PerformClick()
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' The timer is switched off before the message box because ticks keep firing while the box
        ' is open. End then stops the whole program without closing forms normally.
        If My.Forms.MainForm.DtpFrDate.Value > My.Forms.MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub VisibleSep()
        For Each f As Form In Application.OpenForms
            ' Every open form except the one tagged "mainform" and this form is minimized.
            If Trim(f.Tag) <> "mainform" And Trim(f.Name) <> Me.Name Then
                f.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub

    ''' <summary>
    ''' Totals of the receipt grid: weight sent (column 4), weight received (column 6) and the
    ''' amount due to the smith (column 27).
    ''' </summary>
    Private Sub Calc()
        ' The totals are blanked first so that Val reads 0 and the sums start from zero; e.g.
        ' weights 10 and 2.5 give 12.500.
        TxtWeight.Text = "" : TxtNetWt.Text = "" : TxtApCharges.Text = ""
        With MsfSA
            For I As Integer = 1 To .Rows.Count - 1
                TxtWeight.Text = Format(Val(TxtWeight.Text) + Val(.Item(I, 4) & ""), "0.000")
                TxtNetWt.Text = Format(Val(TxtNetWt.Text) + Val(.Item(I, 6) & ""), "0.000")
                ' Amounts keep two decimals while both weight totals keep three.
                TxtApCharges.Text = Format(Val(TxtApCharges.Text) + Val(.Item(I, 27) & ""), "0.00")
            Next
        End With
    End Sub

    ''' <summary>Numbers the visible rows 1, 2, ... in column 0 and moves to the last row.</summary>
    Private Sub SnoFill(ByVal MsfFill As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim OldSno As Integer = 0
        With MsfFill
            For Cnt As Integer = 1 To .Rows.Count - 1
                ' Hidden rows are skipped and keep their old number. Visible, hidden, visible rows
                ' are numbered 1, unchanged, 2.
                If .Rows(Cnt).Visible = True Then
                    OldSno = OldSno + 1
                    .Item(Cnt, 0) = OldSno
                End If
            Next
            ' With only the header left, Rows.Count - 1 is 0, so the cursor lands on the header
            ' row.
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
    ''' Saves the grid as one receipt from the smith of repaired items, as the repair issue saves:
    ''' the next free receipt number (BControl.SRepRecNO); for each row with a weight a
    ''' JewelRepairSmith line ('REPAIR SMITH RECEIPT', RecIss 'R': weight sent and received,
    ''' wastage, added weight, making, customer charge, rate, amount, the smith's purity) and the
    ''' repair's JewelOrder line marked received (SRDate and the receipt's number, RefNo and year;
    ''' received weight, wastage, added weight, making as PC and the customer charge as Amount, as
    ''' the repair estimate reads them back); and one DPurchase row crediting the smith with the
    ''' amount and pure weight (ConvertString 'WC', as the smith balance reads it); all in one
    ''' transaction. The delete takes these rows back by the same keys.
    ''' </summary>
    Private Sub save()
        Dim I, J As Integer
        Dim BillCon As SqlConnection = Nothing
        Dim trans As SqlTransaction = Nothing
        Dim SqlCmd As SqlCommand
        Dim dbread1, DbRead As SqlDataReader
        Dim YearCode As String
        Dim REFNO As Double = 0
        ' A user code of 0 or blank on the main form means nobody is logged in, and nothing is
        ' saved.
        If Val(MainForm.lblUserCode.Text) = 0 Then
            MsgBox("Invalid User Please Login In Estimate Menu") : Exit Sub
        End If
        ' The combo texts hold a name, a backtick and then a code; "Main`3" gives 3. Without a
        ' backtick InStr returns 0, Mid takes the whole text, and Val of a name reads 0, so the
        ' entry is refused.
        If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) <= 0 Then MsgBox("Invalid Branch") : Exit Sub
        If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) <= 0 Then MsgBox("Invalid Smith") : Exit Sub
        EntMode = 1
        ' The date is set back from its dd/MMM/yyyy text, which drops the time of day.
        DtpBillDate.Value = Format(DtpBillDate.Value, "dd/MMM/yyyy")
        If MsgBox("Do You Want Save", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "T.ARUN") <> MsgBoxResult.Yes Then Exit Sub

        Dim FlxGrid As C1.Win.C1FlexGrid.C1FlexGrid = MsfSA
        I = 0
        Try
            ' These first reads run on the shared TranCon outside the transaction. RefNo becomes
            ' the stored value plus one, or 1 when there is no row or the value is null.
            dbread1 = SKDATA("Select * from BControl", TranCon)
            TxtRecIssNo.Text = 0
            REFNO = 1
            If dbread1.Read Then
                If dbread1.Item("RefNo") Is DBNull.Value = False Then REFNO = Val(dbread1.Item("RefNo")) + 1
                If dbread1.Item("SRepRecNO") Is DBNull.Value = False Then TxtRecIssNo.Text = Val(dbread1.Item("SRepRecNO"))
            End If
            If dbread1.IsClosed = False Then dbread1.Close()

            YearCode = ""
            ' A separate connection is opened so that every write below can share one transaction.
            BillCon = New SqlConnection(TranStr)
            BillCon.Open()
            SqlCmd = New SqlCommand("select * from Bcontrol", BillCon)
            dbread1 = SqlCmd.ExecuteReader
            ' A null YearControl reads as an empty year code.
            If dbread1.Read = True Then YearCode = IIf(dbread1.Item("YearControl") & "" = "", "", dbread1.Item("YearControl"))
            If dbread1.IsClosed = False Then dbread1.Close()
            trans = BillCon.BeginTransaction
            ' I = 1 records that the transaction exists, so the Catch rolls back only after
            ' BeginTransaction has succeeded.
            I = 1
            ' SqlCmd was created before the transaction began, so it must be enlisted before it
            ' runs any further command on BillCon.
            SqlCmd.Transaction = trans
            Do
                ' The search starts one past the stored SRepRecNO and skips numbers already used
                ' this year. With 57 stored and 58 taken, it settles on 59.
                TxtRecIssNo.Text = Val(TxtRecIssNo.Text) + 1
                DbRead = SKReader("Select * from JewelRepairSmith with (nolock) where RecIssNo=@No and EntryPoint='REPAIR SMITH RECEIPT' and YearControl=@YearControl", TranCon, "@No", Val(TxtRecIssNo.Text), "@YearControl", YearCode)
                Dim used As Boolean = DbRead.Read
                DbRead.Close()
                If Not used Then Exit Do
            Loop
            SqlCmd.Parameters.AddWithValue("@RecIssNo", Val(TxtRecIssNo.Text))
            SqlCmd.Parameters.AddWithValue("@RefNo", REFNO)
            ' BControl then keeps the chosen receipt number and the new RefNo, so the next entry
            ' proposes the number after.
            SqlCmd.CommandText = "update Bcontrol set SRepRecNO=@RecIssNo,RefNo=@RefNo"
            SqlCmd.ExecuteNonQuery()

            Dim Smith As Double = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
            Dim Branch As Double = Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
            Dim Counter As String = Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))
            Dim TotAmount, TotPure, TotWeight As Double
            ' The values line up with CommonCols position by position: @Smith fills CusCode, 4
            ' fills ProjectCode, the two 'N' fill edi and de, and 'R' fills RecIss.
            Dim Common As String = ",@BillNo,@YearControl,@Node_Id,@CashCounterCode,@RDate,@RefNo,@RecIssNo,@Branch,@Smith,4,@UpStaff,@Updated,@UpTime,'N','N','REPAIR SMITH RECEIPT','R'"
            SqlCmd.Parameters.AddWithValue("@Branch", Branch)
            SqlCmd.Parameters.AddWithValue("@Smith", Smith)
            SqlCmd.Parameters.AddWithValue("@UpStaff", Val(MainForm.lblUserCode.Text))
            SqlCmd.Parameters.AddWithValue("@UpTime", Now.Hour & ":" & Now.Minute & ":" & Now.Second)
            ' SalManCod was set by the staff lookup in cmdSave_Click just before save ran.
            SqlCmd.Parameters.AddWithValue("@SalesMan", Val(SalManCod))
            ' A line's numbers, set for each line.
            For Each P As String In {"@StoneLine", "@Line", "@ProCode", "@SubCode", "@Pieces", "@Weight", "@LessWeight", "@NetWeight", "@Wastage", "@AddWt", "@Making", "@Charge", "@Rate", "@Amount", "@Purity"}
                ' The line parameters are added once and only their Value changes for each row, so
                ' the command never holds a parameter name twice.
                SqlCmd.Parameters.AddWithValue(P, 0.0)
            Next
            Dim CommonCols As String = ",BillNo,YearControl,Node_Id,CashCounterCode,RDate,RefNo,RecIssNo,Branch,CusCode,ProjectCode,upStaff,updated,uptime,edi,de,EntryPoint,RecIss"
            ' With counter C1, receipt 58, year code Y1 and branch 3, this gives RRC158-Y13.
            SqlCmd.Parameters.AddWithValue("@BillNo", "RR" & Counter & Val(TxtRecIssNo.Text) & "-" & YearCode & Branch)
            SqlCmd.Parameters.AddWithValue("@YearControl", YearCode & "")
            SqlCmd.Parameters.AddWithValue("@Node_Id", Trim(Node_ID))
            SqlCmd.Parameters.AddWithValue("@CashCounterCode", Counter)
            SqlCmd.Parameters.AddWithValue("@RDate", DtpBillDate.Value.Date)
            SqlCmd.Parameters.AddWithValue("@Updated", Now.Date)
            SqlCmd.Parameters.AddWithValue("@OrderNo", "")
            SqlCmd.Parameters.AddWithValue("@Remarks", "")
            SqlCmd.Parameters.AddWithValue("@Categorycode", "")
            SqlCmd.Parameters.AddWithValue("@Metal", "")
            For J = 1 To FlxGrid.Rows.Count - 1
                ' A row with zero or blank weight in column 4 is skipped entirely: no line, no
                ' order update and no share of the totals.
                If Val(FlxGrid.Item(J, 4) & "") <> 0 Then
                    SqlCmd.Parameters("@OrderNo").Value = Trim(FlxGrid.Item(J, 14) & "")
                    SqlCmd.Parameters("@Remarks").Value = Trim(FlxGrid.Item(J, 7) & "")
                    SqlCmd.Parameters("@Categorycode").Value = Trim(FlxGrid.Item(J, 13) & "")
                    SqlCmd.Parameters("@Metal").Value = Trim(FlxGrid.Item(J, 12) & "")
                    Dim Wastage As Double = Val(FlxGrid.Item(J, 21) & ""), AddWt As Double = Val(FlxGrid.Item(J, 22) & "")
                    Dim Making As Double = Val(FlxGrid.Item(J, 24) & ""), Charge As Double = Val(FlxGrid.Item(J, 25) & "")
                    Dim Rate As Double = Val(FlxGrid.Item(J, 26) & ""), Amount As Double = Val(FlxGrid.Item(J, 27) & "")
                    ' The pure weight in column 31 is not stored on the line; it only feeds the
                    ' purchase row's PureWeight.
                    Dim Purity As Double = Val(FlxGrid.Item(J, 30) & ""), PureWt As Double = Val(FlxGrid.Item(J, 31) & "")
                    TotAmount += Amount : TotPure += PureWt : TotWeight += Val(FlxGrid.Item(J, 6) & "")

                    ' The StrColumn and StrInsert lists must keep the same order. IntlineSet takes
                    ' the grid row index, TagGrsWeight the added weight, MakCharge the making,
                    ' Others the customer charge, Total a second copy of the amount, and DueDate
                    ' and BillDate both the receipt date.
                    StrColumn = "OrderNo,StoneLine,IntlineSet,ProCode,SubCode,Metal,Categorycode,Remarks,Pieces,Weight,LessWeight,NetWeight,Wastage,TagGrsWeight,MakCharge,Others,Rate,Amount,Total,Purity,SalesMan,BillType,DueDate,BillDate" & CommonCols
                    SqlCmd.Parameters("@StoneLine").Value = Val(FlxGrid.Item(J, 15) & "")
                    SqlCmd.Parameters("@Line").Value = J
                    SqlCmd.Parameters("@ProCode").Value = Val(FlxGrid.Item(J, 10) & "")
                    SqlCmd.Parameters("@SubCode").Value = Val(FlxGrid.Item(J, 11) & "")
                    SqlCmd.Parameters("@Pieces").Value = CDec(Format(Val(FlxGrid.Item(J, 3) & ""), "0.000"))
                    SqlCmd.Parameters("@Weight").Value = CDec(Format(Val(FlxGrid.Item(J, 4) & ""), "0.000"))
                    SqlCmd.Parameters("@LessWeight").Value = CDec(Format(Val(FlxGrid.Item(J, 5) & ""), "0.000"))
                    SqlCmd.Parameters("@NetWeight").Value = CDec(Format(Val(FlxGrid.Item(J, 6) & ""), "0.000"))
                    SqlCmd.Parameters("@Wastage").Value = CDec(Format(Wastage, "0.000"))
                    SqlCmd.Parameters("@AddWt").Value = CDec(Format(AddWt, "0.000"))
                    SqlCmd.Parameters("@Making").Value = CDec(Format(Making, "0.00"))
                    SqlCmd.Parameters("@Charge").Value = CDec(Format(Charge, "0.00"))
                    SqlCmd.Parameters("@Rate").Value = CDec(Format(Rate, "0.00"))
                    SqlCmd.Parameters("@Amount").Value = CDec(Format(Amount, "0.00"))
                    SqlCmd.Parameters("@Purity").Value = CDec(Format(Purity, "0.000"))
                    StrInsert = "@OrderNo,@StoneLine,@Line,@ProCode,@SubCode,@Metal,@Categorycode,@Remarks,@Pieces,@Weight,@LessWeight,@NetWeight," & _
                                "@Wastage,@AddWt,@Making,@Charge,@Rate,@Amount,@Amount,@Purity,@SalesMan,'RE',@RDate,@RDate" & Common
                    SqlCmd.CommandText = "insert into JewelRepairSmith(" & StrColumn & ") values (" & StrInsert & ")"
                    SqlCmd.ExecuteNonQuery()
                    ' Only an order line that is not deleted and not yet received is matched;
                    ' otherwise nothing is updated. TagNetWeight takes the added weight and
                    ' TagGrsWeight the received weight.
                    SqlCmd.CommandText = "Update JewelOrder set Transfered='',SRDate=@RDate,SRRecIssNo=@RecIssNo,SRRefNo=@RefNo,SRYearControl=@YearControl," & _
                                         "TagGrsWeight=@NetWeight,TagNetWeight=@AddWt,Wastage=@Wastage,PC=@Making,Amount=@Charge" & _
                                         " where OrderNo=@OrderNo and isnull(de,'')<>'Y' and Stoneline=@StoneLine and isnull(SRDate,'')='' "
                    SqlCmd.ExecuteNonQuery()
                End If
            Next
            SqlCmd.Parameters.AddWithValue("@TotAmount", CDec(Format(TotAmount, "0.00")))
            SqlCmd.Parameters.AddWithValue("@TotPure", CDec(Format(TotPure, "0.000")))
            SqlCmd.Parameters.AddWithValue("@TotWeight", CDec(Format(TotWeight, "0.000")))
            ' One row carries the receipt's totals; lines of 625 and 300 give an Amount of 925.00.
            ' Flag 'RS' and BillType 'RE' are fixed.
            SqlCmd.CommandText = "insert into DPurchase(Amount,PureWeight,Weight,ConvertString,flag,BillType" & CommonCols & ") values (@TotAmount,@TotPure,@TotWeight,'WC','RS','RE'" & Common & ")"
            SqlCmd.ExecuteNonQuery()
            trans.Commit()
        Catch ex As Exception
            ' A Rollback undoes the BControl update and every line written, so no receipt number
            ' is used up by a failed save.
            If I = 1 Then trans.Rollback()
            MsgBox(ex.Message) : Exit Sub
        Finally
            ' The Finally block also runs after the Exit Sub in the Catch, so the connection is
            ' closed on both paths.
            If BillCon IsNot Nothing Then BillCon.Close()
        End Try
        ' This line is reached only after a commit, because the Catch exits the sub.
        MsgBox("Saved Repair Receipt No  " & TxtRecIssNo.Text, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "T.Arun")
        RadioNew.Focus()
        ' RadioNew_Click clears the grid and proposes the receipt number after the one just saved.
        RadioNew_Click(RadioNew, SKClick)
    End Sub
End Class
