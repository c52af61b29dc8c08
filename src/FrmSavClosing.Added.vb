' Sets up and saves the closing of a savings account. Load fills the yes/no list and clicks
' CmdAdd, which reloads the lookup lists, the session date and the signed-in operator and clears
' the screen; the entry panel stays locked until a user code is present, which the password box
' sets from the operator table. SaveClose writes the closing in one transaction, to the current
' database and to the one named by BACKDB, or hands the caption's estimate case to SaveEstimate.
' SaveTran posts a scheme change's first instalment through SaveSavingsReceipts. Each save path
' sets ClosingMem only on success, and a finished closing or estimate runs CmdAdd again for the
' next entry.
Imports System.Data.SqlClient
Partial Public Class FrmSavClosing
    Inherits System.Windows.Forms.Form

    Private Sub FrmSavClosing_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        KeyPreview = True
        With cbohome
            .Items.Clear()
            .Items.Add("YES")
            .Items.Add("NO")
            ' Items(1) is "NO", so the list opens on NO.
            .Text = .Items(1)
        End With
        ' PerformClick runs CmdAdd_Click, so the screen opens already prepared for a new entry.
        CmdAdd.PerformClick()
    End Sub

    ''' <summary>
    ''' A new closing: the company's branch, this workstation's counters, the schemes, the session
    ''' date, the operator of the main window, and empty amounts (as the other savings screens
    ''' start an entry).
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        EntMode = 1
        ' Only the branch that belongs to compcode is listed. Later code reads each list's code as
        ' the text after the backtick.
        CboBranch = SKFillCombo(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode=@CompCode)", MainCon, "", "@CompCode", Trim(compcode))
        ' Only counters tied to this workstation's Node_ID are listed.
        CboCashCounter = SKFillCombo(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id=@Node_ID", MainCon, "", "@Node_ID", Trim(Node_ID))
        CboScheme = FillComboBox(CboScheme, "select SchemeName Name,SchemeCode Code from Scheme where isnull(Active,'')<>'N' order by isnull(SchemeOrder,0),SchemeName", MainCon, "")
        ' Unlike CboScheme, this list leaves out schemes whose NewSavAllow is 'N'.
        CboChangeScheme = FillComboBox(CboChangeScheme, "select SchemeName Name,SchemeCode Code from Scheme where isnull(Active,'')<>'N' and isnull(NewSavAllow,'')<>'N' order by isnull(SchemeOrder,0),SchemeName", MainCon, "")
        ' The first item is chosen only when the list has one, so an empty list keeps its current
        ' text.
        If CboBranch.Items.Count > 0 Then CboBranch.Text = CboBranch.Items(0)
        If CboCashCounter.Items.Count > 0 Then CboCashCounter.Text = CboCashCounter.Items(0)
        ' The receipt date is the latest session date for project 1. With no row or a null date, a
        ' message is shown and the date keeps its old value.
        Dim Rs As SqlDataReader = SKDATA("Select Max(CurDate) Dates from DateSession where projectcode=1", TranCon)
        If Rs.Read AndAlso Trim(Rs("Dates") & "") <> "" Then DtpRecDate.Value = Format(Rs("Dates"), "dd/MMM/yyyy") Else MsgBox("Date Session Failed")
        Rs.Close()
        cls()
        CboSavNo.Text = "" : TxtRemarks.Text = "" : TxtEstNo.Text = "" : TxtDiff.Text = ""
        LstAdd.Clear() : LstCloseDetails.Clear()
        PanelChange.Visible = False : DataGrid.Visible = False
        ' The defaults give a plain closing. SaveCloseNew, when set, skips SaveClose's
        ' confirmation and its reset for the next entry.
        NewSavings = True : SaveCloseNew = False : ChkCash.Checked = False
        ' A zero tcuscode makes SaveClose and SaveEstimate refuse with "Invalid Savings No" until
        ' an account is loaded.
        tcuscode = 0
        lblUserName.Text = frmSKSUNMAIN.LBLUSERNAME.Text
        lblUserCode.Text = frmSKSUNMAIN.lblusercode.Text
        ' A user code of 0, or an empty label, keeps the panel locked, and focus goes to the
        ' password box instead.
        PanelSavMast.Enabled = Val(lblUserCode.Text) <> 0
        ' The date can be edited only when SKAccess grants SK2 to this user.
        DtpRecDate.Enabled = SKAccess("SK2", Val(lblUserCode.Text))
        If PanelSavMast.Enabled Then CboBranch.Focus() Else TxtOper_Pass.Focus()
    End Sub

    ''' <summary>
    ''' Signs the operator out: with the code cleared and the panel and date disabled, nothing can
    ''' be entered until a password is accepted again.
    ''' </summary>
    Private Sub cmdPwdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPwdClear.Click
        TxtOper_Pass.Text = ""
        lblUserName.Text = ""
        lblUserCode.Text = ""
        DtpRecDate.Enabled = False
        PanelSavMast.Enabled = False
    End Sub

    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The counter code is the text after the backtick. With no backtick, InStr gives 0 and
            ' the whole text is checked. An empty code keeps the focus here.
            If Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) = "" Then MsgBox("Please Fill CashCounter") : Exit Sub
            CboBranch.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Closes the account on screen, in what the closing's view, print and recall read back: the
    ''' SavMaster closing fields (TRAN and BACK), the closing rows in SavTran under the closing's
    ''' RefNo and number (CRefNo, CRecIssNo; RecIss 'I', remarked 'Savings Closed') on the savings
    ''' code (amount and weight paid), the bonus code (bonus and bonus weight) and the difference
    ''' code, and, when paid in cash, its cash side (RecIss 'R'); the estimate the closing took is
    ''' marked adjusted. Under the estimate caption it saves the estimate instead. Sets ClosingMem.
    ''' </summary>
    Private Sub SaveClose()
        ' Reset first, so a check that fails, a refusal or a rollback leaves it False.
        ClosingMem = False
        ' The caption decides the path. Under the estimate caption nothing is posted to SavTran or
        ' SavMaster.
        If UCase(Trim(LblTrans.Text)) = "SAVINGS CLOSING ESTIMATE" Then SaveEstimate() : Exit Sub
        If Trim(CboSavNo.Text) = "" Or Val(tcuscode) = 0 Then MsgBox("Invalid Savings No") : Exit Sub
        savCode = Val(SKPARAMCONTROL("SAVINGSCODE", "ParamLong"))
        SavbonusCode = Val(SKPARAMCONTROL("SAVINGSBONUSCODE", "ParamLong"))
        Dim DiffCode As Double = Val(SKPARAMCONTROL("SAVINGSDIFFCODE", "ParamLong"))
        Dim CashCode As Double = Val(SKPARAMCONTROL("SAVCASHCODE", "ParamLong"))
        ' SAVCASHCODE is tried first, and CASHCODE is used only when it is 0.
        If CashCode = 0 Then CashCode = Val(SKPARAMCONTROL("CASHCODE", "ParamLong"))
        If savCode = 0 Then MsgBox("Please Set SAVINGSCODE in ParamControl") : Exit Sub
        If SavbonusCode = 0 Then MsgBox("Please Set SAVINGSBONUSCODE in ParamControl") : Exit Sub
        ' A difference account is needed only when there is a difference, and a cash account only
        ' when the box is ticked.
        If Val(TxtDiff.Text) <> 0 And DiffCode = 0 Then MsgBox("Please Set SAVINGSDIFFCODE in ParamControl") : Exit Sub
        If ChkCash.Checked And CashCode = 0 Then MsgBox("Please Set CASHCODE in ParamControl") : Exit Sub
        ' AndAlso means no question is asked during a scheme change.
        If Not SaveCloseNew AndAlso MsgBox("Do You Want Close", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "T.RAVI") <> MsgBoxResult.Yes Then Exit Sub
        Dim Con As New SqlConnection(TranStr)
        Dim Tr As SqlTransaction = Nothing
        Dim CRecIssNo As Long
        Try
            Con.Open()
            Tr = Con.BeginTransaction
            ' The update on BControl inside the transaction holds its row until commit or
            ' rollback. Another save that runs the same update waits, so two saves cannot read the
            ' same RefNo.
            Dim Cmd As New SqlCommand("update BControl set Lok='Y'", Con, Tr)
            Cmd.ExecuteNonQuery()
            Cmd.CommandText = "select RefNo,YearControl from BControl"
            Dim RefNo As Double = 0, YearControl As String = ""
            Dim Rd As SqlDataReader = Cmd.ExecuteReader()
            ' The new RefNo is the stored one plus 1. It is written back at the end. With no
            ' BControl row, RefNo stays 0 and YearControl stays empty.
            If Rd.Read Then RefNo = Val(Rd("RefNo") & "") + 1 : YearControl = Trim(Rd("YearControl") & "")
            Rd.Close()
            Dim Now1 As Date = Now
            With Cmd.Parameters
                .AddWithValue("@SavNo", Trim(CboSavNo.Text))
                .AddWithValue("@SavCode", savCode)
                .AddWithValue("@YearControl", YearControl)
            End With
            ' The closing number is the next 'I' number on the savings code within this
            ' YearControl, read after the lock.
            Cmd.CommandText = "select isnull(max(RecIssNo),0)+1 from SavTran where RecIss='I' and CusCode=@SavCode and isnull(YearControl,'')=@YearControl"
            CRecIssNo = CLng(Cmd.ExecuteScalar())
            With Cmd.Parameters
                .AddWithValue("@RecDate", DtpRecDate.Value.Date)
                .AddWithValue("@RefNo", RefNo)
                .AddWithValue("@RecIssNo", CRecIssNo)
                .AddWithValue("@SchemeCode", CInt(Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1))))
                .AddWithValue("@No_Ins", CInt(Val(TxtNo_Ins.Text)))
                ' A scheme metal of "S" takes TxtSRate, and any other value takes TxtGRate.
                .AddWithValue("@Rate", Val(IIf(UCase(Trim(cSchemeMetal)) = "S", TxtSRate.Text, TxtGRate.Text)))
                .AddWithValue("@GRate", Val(TxtGRate.Text))
                .AddWithValue("@SRate", Val(TxtSRate.Text))
                .AddWithValue("@CashCounterCode", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)))
                .AddWithValue("@Branch", CInt(Val(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))))
                .AddWithValue("@TCusCode", Val(tcuscode))
                .AddWithValue("@Node_Id", Trim(Node_ID))
                .AddWithValue("@UpStaff", CInt(Val(lblUserCode.Text)))
                .AddWithValue("@Today", Now1.Date)
                ' The time is built without padding, so 9:05:07 is stored as "9:5:7".
                .AddWithValue("@Time", Now1.Hour & ":" & Now1.Minute & ":" & Now1.Second)
                ' These parameters get no value here; the loop below sets them for each row.
                .Add("@CusCode", SqlDbType.Decimal) : .Add("@Amount", SqlDbType.Decimal) : .Add("@Weight", SqlDbType.Decimal)
                .Add("@BonusWt", SqlDbType.Decimal) : .Add("@RecIss", SqlDbType.VarChar)
            End With
            ' The rows: savings paid, bonus, difference, and the cash that paid them.
            Dim Rows As New List(Of Object())
            ' Each row holds the account code, amount, weight, bonus weight and RecIss. The
            ' savings row is always written.
            Rows.Add(New Object() {savCode, Val(TxtAmount.Text), Val(TxtWeight.Text), 0, "I"})
            ' The bonus row is added only when the bonus amount or bonus weight is non-zero.
            If Val(TxtBonusAmt.Text) <> 0 Or Val(TxtBonusWt.Text) <> 0 Then Rows.Add(New Object() {SavbonusCode, Val(TxtBonusAmt.Text), 0, Val(TxtBonusWt.Text), "I"})
            If Val(TxtDiff.Text) <> 0 Then Rows.Add(New Object() {DiffCode, Val(TxtDiff.Text), 0, 0, "I"})
            ' The cash side is the total plus the difference, as a receipt. A total of 15000 with
            ' a difference of 800 gives 15800.
            If ChkCash.Checked Then Rows.Add(New Object() {CashCode, Val(TxtTotalAmt.Text) + Val(TxtDiff.Text), 0, 0, "R"})
            For Each Row As Object() In Rows
                Cmd.Parameters("@CusCode").Value = Row(0)
                ' Amounts are rounded to 2 decimals and weights to 3.
                Cmd.Parameters("@Amount").Value = Math.Round(CDbl(Row(1)), 2)
                Cmd.Parameters("@Weight").Value = Math.Round(CDbl(Row(2)), 3)
                Cmd.Parameters("@BonusWt").Value = Math.Round(CDbl(Row(3)), 3)
                Cmd.Parameters("@RecIss").Value = Row(4)
                ' Each row is inserted twice. The empty prefix targets the connection's own
                ' database, and the second targets BACKDB's dbo schema. A failure in either rolls
                ' back both.
                For Each Db As String In New String() {"", BACKDB & ".Dbo."}
                    Cmd.CommandText = "insert into " & Db & "SavTran(SavNo,RecDate,Amount,Weight,BonusWt,No_Ins,Remarks,Schemecode,Projectcode,Rate,GRate,SRate,CashCounterCode,Branch,Flag,CusCode,TCusCode,RecIss,RecIssNo,RefNo,YearControl,Node_Id,upstaff,updated,uptime,edi,de)" &
                        " values (@SavNo,@RecDate,@Amount,@Weight,@BonusWt,@No_Ins,'Savings Closed',@SchemeCode,1,@Rate,@GRate,@SRate,@CashCounterCode,@Branch,'C',@CusCode,@TCusCode,@RecIss,@RecIssNo,@RefNo,@YearControl,@Node_Id,@UpStaff,@Today,@Time,'N','N')"
                    Cmd.ExecuteNonQuery()
                Next
            Next
            With Cmd.Parameters
                .AddWithValue("@CAmount", Val(TxtAmount.Text))
                .AddWithValue("@CWeight", Val(TxtWeight.Text))
                .AddWithValue("@CInterestAmt", Val(TxtBonusAmt.Text))
                .AddWithValue("@CInterestWt", Val(TxtBonusWt.Text))
                .AddWithValue("@CTotAmount", Val(TxtTotalAmt.Text))
                .AddWithValue("@CTotWt", Val(TxtTotalWt.Text))
                .AddWithValue("@CSallowWt", Val(TxtTotalWtSAllow.Text))
                .AddWithValue("@DiffAmt", Val(TxtDiff.Text))
                .AddWithValue("@CashPaid", IIf(ChkCash.Checked, "Y", "N"))
                .AddWithValue("@CEstNo", CInt(Val(TxtEstNo.Text)))
            End With
            For Each Db As String In New String() {"", BACKDB & ".Dbo."}
                ' Only a live account that is not yet closed is matched, in both databases.
                Cmd.CommandText = "update " & Db & "SavMaster set Transfered='',closed='Y',ClosedDate=@RecDate,Clostaff=@UpStaff,ClUpDated=@Today,cluptime=@Time,CRecIssNo=@RecIssNo,CRefNo=@RefNo,CYearControl=@YearControl," &
                    "CBranch=@Branch,NoIns=@No_Ins,CAmount=@CAmount,CWeight=@CWeight,CInterestAmt=@CInterestAmt,CInterestWt=@CInterestWt,CTotAmount=@CTotAmount,CTotWt=@CTotWt,CSallowWt=@CSallowWt,DiffAmt=@DiffAmt,CashPaid=@CashPaid,CEstNo=@CEstNo" &
                    " where SavNo=@SavNo and isnull(de,'')<>'Y' and isnull(closed,'')<>'Y'"
                Cmd.ExecuteNonQuery()
            Next
            ' The estimate is linked only when a number is given. isnull(AdjtRefNo,0)=0 leaves an
            ' estimate that was already adjusted untouched.
            If Val(TxtEstNo.Text) <> 0 Then
                Cmd.CommandText = "update EstSavTran set Transfered='',AdjtRefNo=@RefNo,AdjtRecIssNo=@RecIssNo,AdjtYearControl=@YearControl,AdjtDate=@RecDate,Adjtupdated=@Today,Adjtuptime=@Time where savno=@SavNo and RecIssNo=@CEstNo and isnull(AdjtRefNo,0)=0 and isnull(de,'')<>'Y'"
                Cmd.ExecuteNonQuery()
            End If
            ' Releasing the lock and storing the new RefNo is the last step before the commit.
            Cmd.CommandText = "update BControl set Lok='N',RefNo=@RefNo"
            Cmd.ExecuteNonQuery()
            Tr.Commit()
        Catch ex As Exception
            ' Tr is Nothing when Open or BeginTransaction itself failed, so there is nothing to
            ' roll back.
            If Tr IsNot Nothing Then Tr.Rollback()
            MsgBox(ex.Message & " Kindly ReTry")
            Exit Sub
        Finally
            ' Runs on both paths, including the Exit Sub in Catch.
            Con.Close()
        End Try
        ' Reached only after a commit.
        ClosingMem = True
        ' The scheme change goes on with the same screen (SaveMaster, SaveTran); a plain closing
        ' starts the next one.
        If SaveCloseNew Then Exit Sub
        MsgBox("Closed No : " & CRecIssNo)
        CmdAdd_Click(CmdAdd, SKClick)
    End Sub

    ''' <summary>
    ''' The closing estimate (EstSavTran) that TxtEstNo loads back: the day's next number, a row on
    ''' the savings code with the amount, weight and rate, and one on the bonus code with the bonus
    ''' amount and weight and the remarks to print.
    ''' </summary>
    Private Sub SaveEstimate()
        If Trim(CboSavNo.Text) = "" Or Val(tcuscode) = 0 Then MsgBox("Invalid Savings No") : Exit Sub
        savCode = Val(SKPARAMCONTROL("SAVINGSCODE", "ParamLong"))
        SavbonusCode = Val(SKPARAMCONTROL("SAVINGSBONUSCODE", "ParamLong"))
        If savCode = 0 Or SavbonusCode = 0 Then MsgBox("Please Set SAVINGSCODE and SAVINGSBONUSCODE in ParamControl") : Exit Sub
        ' Estimate numbers restart for each receipt date: the next one is the highest for that
        ' date plus 1.
        Dim Cmd As New SqlCommand("select isnull(max(RecIssNo),0)+1 from EstSavTran where RecDate=@RecDate", New SqlConnection(TranStr))
        Dim EstNo As Long
        With Cmd.Parameters
            .AddWithValue("@RecDate", DtpRecDate.Value.Date)
            .AddWithValue("@SavNo", Trim(CboSavNo.Text))
            .AddWithValue("@SchemeCode", CInt(Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1))))
            .AddWithValue("@Rate", Val(IIf(UCase(Trim(cSchemeMetal)) = "S", TxtSRate.Text, TxtGRate.Text)))
            .AddWithValue("@PrnRemarks", Trim(TxtRemarks.Text))
            .Add("@CusCode", SqlDbType.Decimal) : .Add("@Amount", SqlDbType.Decimal) : .Add("@Weight", SqlDbType.Decimal) : .Add("@BonusWt", SqlDbType.Decimal)
            .Add("@RecIssNo", SqlDbType.Int)
        End With
        Cmd.Connection.Open()
        Dim Tr As SqlTransaction = Cmd.Connection.BeginTransaction
        Try
            ' The transaction is attached before the number is read, so the number and both
            ' inserts commit or fail together.
            Cmd.Transaction = Tr
            EstNo = CLng(Cmd.ExecuteScalar())
            Cmd.Parameters("@RecIssNo").Value = EstNo
            Cmd.CommandText = "insert into EstSavTran(RecIssNo,RecDate,cuscode,savno,SchemeCode,Amount,Weight,Rate,PrnRemarks,BonusWt,de) values (@RecIssNo,@RecDate,@CusCode,@SavNo,@SchemeCode,@Amount,@Weight,@Rate,@PrnRemarks,@BonusWt,'N')"
            ' Two rows are always written under the same EstNo, even when the bonus is 0, unlike
            ' SaveClose.
            For Each Row As Double() In New Double()() {New Double() {savCode, Val(TxtAmount.Text), Val(TxtWeight.Text), 0}, New Double() {SavbonusCode, Val(TxtBonusAmt.Text), 0, Val(TxtBonusWt.Text)}}
                Cmd.Parameters("@CusCode").Value = Row(0)
                Cmd.Parameters("@Amount").Value = Math.Round(Row(1), 2)
                Cmd.Parameters("@Weight").Value = Math.Round(Row(2), 3)
                Cmd.Parameters("@BonusWt").Value = Math.Round(Row(3), 3)
                Cmd.ExecuteNonQuery()
            Next
            Tr.Commit()
        Catch ex As Exception
            Tr.Rollback()
            MsgBox(ex.Message & " Kindly ReTry")
            ' Exit Sub skips setting ClosingMem and the reset for a new entry, so the screen keeps
            ' what was typed.
            Exit Sub
        Finally
            Cmd.Connection.Close()
        End Try
        ClosingMem = True
        MsgBox("Estimate No : " & EstNo)
        CmdAdd_Click(CmdAdd, SKClick)
    End Sub

    ''' <summary>
    ''' The scheme change's first instalment on the account SaveMaster opened (CbocSavNo): the
    ''' carried amount and the difference, paid in cash, posted as a receipt is. Sets ClosingMem.
    ''' </summary>
    Private Sub SaveTran()
        Dim SavAcCode As Double = Val(SKPARAMCONTROL("SAVINGSCODE", "ParamLong"))
        Dim CashCode As Double = Val(SKPARAMCONTROL("SAVCASHCODE", "ParamLong"))
        If CashCode = 0 Then CashCode = Val(SKPARAMCONTROL("CASHCODE", "ParamLong"))
        ' Only a cash code is required here; a zero savings code is not checked.
        If CashCode = 0 Then MsgBox("Please Set CASHCODE in ParamControl") : Exit Sub
        ' The instalment is the carried amount plus the difference, so 14200 and 800 give 15000.
        Dim Amount As Double = Val(TxtcAmount.Text) + Val(TxtDiff.Text)
        Dim Rate As Double = Val(IIf(UCase(Trim(cSchemeMetal)) = "S", TxtSRate.Text, TxtGRate.Text))
        ' Weight is computed only for "W" schemes with a positive rate: 15000 at 6000 gives 2.500.
        ' IIf evaluates both branches, so the inner IIf keeps the divisor non-zero even when 0 is
        ' chosen.
        Dim Weight As Double = IIf(UCase(Trim(cSchemeWC)) = "W" And Rate > 0, Amount / IIf(Rate > 0, Rate, 1), 0)
        ' A throwaway ListView carries one row. Its text is "1" and each value below becomes a
        ' sub-item in the order listed, so the positions must match those passed to
        ' SaveSavingsReceipts.
        Dim Lst As New ListView
        Dim Item As ListViewItem = Lst.Items.Add("1")
        For Each Value As Object In New Object() {CbocSavNo, Amount, Format(Weight, "0.000"), 1, "Scheme Change " & Trim(CboSavNo.Text),
                Val(Mid(CboChangeScheme.Text, InStr(Trim(CboChangeScheme.Text), "`") + 1)), Rate, Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)),
                Val(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)), "C", "", "", SavAcCode, CashCode, tcuscode, StrCell, StrCusName, "", "",
                Val(TxtGRate.Text), Val(TxtSRate.Text), 0, 0, Format(DtpRecDate.Value, "dd/MMM/yyyy"), 0}
            Item.SubItems.Add(CStr(Value))
        Next
        ' ClosingMem is True only when SaveSavingsReceipts returns more than 0.
        ClosingMem = SaveSavingsReceipts(Lst, 24, 20, 21, 22, 25, 0, Val(lblUserCode.Text)) > 0
    End Sub

    ' ---- The handlers the screen's controls had lost ----

    Private Sub Field_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter, CboCashCounter.Enter, TxtOper_Pass.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtOper_Pass_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOper_Pass.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>A list drops open as soon as it has the focus; the password box starts empty.</summary>
    Private Sub Field_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.GotFocus, CboCashCounter.GotFocus, TxtOper_Pass.GotFocus
        ' SendKeys F4 drops a list open. For the password box, the hidden buffer b is emptied so
        ' each entry starts fresh.
        If sender Is TxtOper_Pass Then b = "" Else SendKeys.Send("{f4}")
    End Sub

    ''' <summary>
    ''' The operator's password, as the savings transaction takes it: Enter signs the operator in
    ''' (the panel opens, SK2 lets the date be changed) and goes on to the counter; Escape signs out.
    ''' </summary>
    Private Sub TxtOper_Pass_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOper_Pass.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The box text is replaced by buffer b before the lookup, and b is cleared for the
            ' next attempt.
            TxtOper_Pass.Text = b : b = ""
            ' The operator is matched by the password alone, and the first row read is used.
            Dim Cmd As New SqlCommand("SELECT * FROM operator WHERE operpass=@operpass", New SqlConnection(MainStr))
            Cmd.Parameters.AddWithValue("@operpass", Trim(TxtOper_Pass.Text))
            Cmd.Connection.Open()
            Dim Rs As SqlDataReader = Cmd.ExecuteReader
            If Rs.Read Then
                lblUserName.Text = Rs("OperName") & "" : lblUserCode.Text = Rs("Oper_Code") & ""
                PanelSavMast.Enabled = True
                DtpRecDate.Enabled = SKAccess("SK2", Val(lblUserCode.Text))
                CboCashCounter.Focus()
            Else
                MsgBox("Invalid Password")
                ' A wrong password signs the operator out, just as Escape does.
                cmdPwdClear_Click(cmdPwdClear, e)
            End If
            Cmd.Connection.Close()
        ElseIf e.KeyCode = Keys.Escape Then
            cmdPwdClear_Click(cmdPwdClear, e)
        ElseIf e.KeyCode = Keys.Back Then
            ' Backspace drops the last character from the buffer, and an empty buffer is left
            ' alone.
            If Len(b) > 0 Then b = Mid(b, 1, Len(b) - 1)
        ElseIf e.KeyCode = Keys.ShiftKey Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then
        Else
            ' Shift and the arrow keys add nothing. Every other key adds to b: its key code plus
            ' one of two fixed offsets, chosen by whether it is a digit key (48 to 57). The
            ' resulting b is what is compared with operpass.
            b = b & Chr(IIf(e.KeyCode > 47 And e.KeyCode < 58, e.KeyCode + 186, e.KeyCode + 138))
        End If
    End Sub

    ''' <summary>Back to the main window, as Exit does.</summary>
    Private Sub cmdMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMain.Click
        CmdExit_Click(CmdExit, e)
    End Sub

End Class
