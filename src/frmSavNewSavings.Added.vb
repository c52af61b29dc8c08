' Opens savings accounts and keeps the self-close and printing entry working around them. Enter on
' LstAll stores the customer code in tcuscode and fills cusflx, and SaveMaster later reads
' tcuscode when it numbers the account and inserts one SavMaster row through the tran connection
' into both SavMaster and BACKDB's copy. SaveMaster also updates Scheme and Customer through the
' main connection, under a second transaction. SavingsEdit updates an existing account in the same
' two tables. The self-close handlers build lines in C1FlexGrid3 and total them. Printing depends
' on StrSavNo and PhotoPrint being set before SKPrint.Print runs, because SKPrint_PrintPage reads
' them to choose what to draw.
Imports System.Data.SqlClient
Partial Public Class frmSavNewSavings
    Inherits System.Windows.Forms.Form

    ' The overlay message of the capture window (avicap32), beside conset's WM_CAP_ constants.
    Const WM_CAP_SET_OVERLAY As Integer = WM_USER + 51

    ''' <summary>
    ''' Enter on the customer list takes the selected customer: the name, address and cell number
    ''' into cusflx (as the savings-number lookups show them), the name and cell for the receipt,
    ''' then on to the scheme.
    ''' </summary>
    Public Sub LstAll_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstAll.KeyDown
        ' Every other key passes through untouched, so typing in the list still moves the
        ' selection.
        If e.KeyCode <> Keys.Enter Then Exit Sub
        If LstAll.SelectedItems.Count = 0 Then MsgBox("Select Customer") : Exit Sub
        ' The code is the number after the first backtick of the item text, so "RAVI`125" gives
        ' 125. With no backtick, InStr gives 0 and the whole text goes to Val. SaveMaster reads
        ' tcuscode later for the Customer flag and the SavMaster CusCode.
        tcuscode = Val(Trim(Mid(LstAll.SelectedItems(0).Text, InStr(Trim(LstAll.SelectedItems(0).Text), "`") + 1)))
        Dim Rs As SqlDataReader = SKReader("select * from Customer where cuscode=@CusCode", MainCon, "@CusCode", Val(tcuscode))
        ' The reader is closed on the failure path as well as at the end, before any message box
        ' is shown.
        If Not Rs.Read Then Rs.Close() : MsgBox("Party Name Invalid") : Exit Sub
        ' Clear removes both the columns and the items, so the name becomes the single column
        ' header and each later Add puts one line under it.
        cusflx.Clear()
        cusflx.Columns.Add(Trim(Rs("CusName") & ""), 500, HorizontalAlignment.Left)
        CustomerName = Trim(Rs("CusName") & "")
        Salutation = Trim(Rs("Salutation") & "")
        ' A salutation is joined with a dot, so "Dr" and "KUMAR" give "Dr.KUMAR". Without a
        ' salutation, the fixed "Mr/Ms." prefix is used instead.
        If Salutation <> "" Then CustomerName = Salutation & "." & CustomerName Else CustomerName = "Mr/Ms." & CustomerName
        ' Only non-blank parts add a line, in the order of this array, so the address panel never
        ' shows an empty row.
        For Each Field As String In New String() {"sof", "cof", "doorno", "add1", "add2", "add3", "area"}
            If Trim(Rs(Field) & "") <> "" Then cusflx.Items.Add(Trim(Rs(Field) & ""))
        Next
        ' City and pincode share one line, separated by three spaces. When both are empty, Trim
        ' leaves "" and no line is added.
        If Trim(Rs("city") & "   " & Rs("pincode") & "") <> "" Then cusflx.Items.Add(Trim(Rs("city") & "   " & Rs("pincode") & ""))
        If Trim(Rs("phone") & "") <> "" Then cusflx.Items.Add(Trim(Rs("phone") & ""))
        ' MobileNo is kept even when it is empty, so the receipt can tell that there is no cell
        ' number.
        MobileNo = Trim(Rs("cell") & "")
        If MobileNo <> "" Then cusflx.Items.Add(MobileNo)
        Rs.Close()
        CboScheme.Focus()
    End Sub

    ''' <summary>Totals of the self-close lines (C1FlexGrid3) into the total boxes.</summary>
    Private Sub SelfCalc()
        ' Row 0 is the header, so the sum starts at row 1, and blank cells count as 0. The columns
        ' read here (2, 3, 5, 7, 9) are the ones SelfClose_KeyDown writes. Weights show three
        ' decimals and the total shows none: amounts 1234.6 and 100.5 give 1335.
        Dim Pcs As Double, GrsWt As Double, NetWt As Double, PureWt As Double, Total As Double
        With C1FlexGrid3
            For i As Integer = 1 To .Rows.Count - 1
                Pcs += Val(.Item(i, 2) & "") : GrsWt += Val(.Item(i, 3) & "") : NetWt += Val(.Item(i, 5) & "")
                PureWt += Val(.Item(i, 7) & "") : Total += Val(.Item(i, 9) & "")
            Next
        End With
        TxtGPcs.Text = Pcs
        TxtGGrsWt.Text = Format(GrsWt, "0.000")
        TxtGNetWt.Text = Format(NetWt, "0.000")
        TxtGPureWt.Text = Format(PureWt, "0.000")
        TxtGTotal.Text = Format(Total, "0")
    End Sub

    ''' <summary>Empties the self-close line entry for the next line.</summary>
    Private Sub emps()
        ' The order matters. Clearing TxtLessWt, TxtTouch, TxtPureWt and TxtRate fires
        ' SelfClose_TextChanged, which writes "0.000" or "0" into TxtNetWt, TxtPureWt and TxtAmt.
        ' Those boxes are therefore cleared after the boxes that feed them, with TxtAmt last.
        TxtBillNo.Text = "" : TxtDetails.Text = "" : TxtPieces.Text = "" : TxtGrosswt.Text = "" : TxtLessWt.Text = ""
        TxtNetWt.Text = "" : TxtPurity.Text = "" : TxtTouch.Text = "" : TxtCopper.Text = "" : TxtPureWt.Text = ""
        TxtRate.Text = "" : TxtAmt.Text = ""
    End Sub

    ''' <summary>
    ''' Opens the account: the next number of the scheme's series (as the closing screen's
    ''' SaveMaster numbers a new account), or the number the auto-conversion panel or the hand-held
    ''' machine gave; one SavMaster row in TRAN and BACK with what the edit (cboDubSavNo) reads
    ''' back. Sets CboSavNo and SavingsSave.
    ''' </summary>
    Private Sub SaveMaster()
        ' The flag is reset first, so any failure below leaves it False. It becomes True only
        ' after both commits.
        SavingsSave = False
        ' Scheme and branch codes are the numbers after the backtick in the combo text, parsed the
        ' same way as the customer list.
        Dim SchemeCode As Integer = Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1))
        Dim Branch As Integer = Val(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))
        ' TCon carries BControl and both SavMaster inserts. MCon carries Scheme and Customer. Each
        ' connection has its own transaction.
        Dim MCon As New SqlConnection(MainStr), TCon As New SqlConnection(TranStr)
        Dim MTr As SqlTransaction = Nothing, TTr As SqlTransaction = Nothing
        Try
            MCon.Open() : TCon.Open()
            MTr = MCon.BeginTransaction : TTr = TCon.BeginTransaction
            Dim Cmd As New SqlCommand("select RefNo,YearControl from BControl", TCon, TTr)
            Dim MCmd As New SqlCommand("select count(*) from Scheme where isnull(SeperateNo,'')='Y' and schemecode=@SchemeCode", MCon, MTr)
            MCmd.Parameters.AddWithValue("@SchemeCode", SchemeCode)
            Dim RefNo As Double = 0, YearControl As String = ""
            Dim Rd As SqlDataReader = Cmd.ExecuteReader()
            ' The next reference is the stored value plus one: 4511 becomes 4512, which is written
            ' back into BControl further down. When BControl has no row, RefNo stays 0 and
            ' YearControl stays empty.
            If Rd.Read Then RefNo = Val(Rd("RefNo") & "") + 1 : YearControl = Trim(Rd("YearControl") & "")
            Rd.Close()
            ' A scheme flagged SeperateNo='Y' keeps its own counter. All other schemes share one
            ' counter. Series is a SQL fragment appended to both the max query and the update, so
            ' both touch the same rows.
            Dim Series As String = IIf(Val(MCmd.ExecuteScalar()) > 0, "schemecode=@SchemeCode", "isnull(SeperateNo,'')<>'Y'")
            Dim RecIssNo As Long = 0, SavNo As String
            ' The number comes from the auto-conversion box, the hand-held machine combo, or the
            ' scheme counter. In the first two cases RecIssNo stays 0 and the Scheme counter is
            ' left alone.
            If SavingsAuto Then
                SavNo = UCase(Trim(TxtSavNoLive.Text))
            ElseIf Trim(CboMacSavNo.Text) <> "" Then
                ' Appending a backtick guarantees InStr finds one, so the part before the first
                ' backtick is taken, or the whole text when there is none. For example,
                ' "125/24-1`X" gives "125/24-1".
                SavNo = UCase(Trim(Mid(Trim(CboMacSavNo.Text), 1, InStr(Trim(CboMacSavNo.Text) & "`", "`") - 1)))
            Else
                MCmd.CommandText = "select isnull(max(CurrentNo),0) from Scheme where " & Series
                RecIssNo = CLng(Val(MCmd.ExecuteScalar() & "")) + 1
                Cmd.CommandText = "select count(*) from SavMaster where SavNo=@SavNo"
                Cmd.Parameters.Add("@SavNo", SqlDbType.VarChar)
                ' The loop probes until it finds a number not yet in SavMaster. With CurrentNo 57,
                ' SchemeYear 24 and branch 1, it tries "58/24-1", then "59/24-1" if that is taken.
                ' The counter is then stored as the number actually used.
                Do
                    SavNo = RecIssNo & "/" & SchemeYear & "-" & Branch
                    Cmd.Parameters("@SavNo").Value = SavNo
                    If Val(Cmd.ExecuteScalar()) = 0 Then Exit Do
                    RecIssNo += 1
                Loop
                MCmd.CommandText = "update Scheme set CurrentNo=@RecIssNo where " & Series
                ' MCmd still holds @SchemeCode from the first query, which the separate-series
                ' form of Series needs.
                MCmd.Parameters.AddWithValue("@RecIssNo", RecIssNo)
                MCmd.ExecuteNonQuery()
            End If
            MCmd.CommandText = "update Customer set Savings='Y' where cuscode=@CusCode"
            MCmd.Parameters.AddWithValue("@CusCode", Val(tcuscode))
            MCmd.ExecuteNonQuery()
            ' Clearing drops the @SavNo added in the numbering branch, so the With block can add
            ' @SavNo again without a duplicate name.
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@RefNo", RefNo)
            Cmd.CommandText = "update BControl set RefNo=@RefNo"
            Cmd.ExecuteNonQuery()
            Dim Now1 As Date = Now
            With Cmd.Parameters
                .AddWithValue("@SavNo", SavNo)
                .AddWithValue("@JDate", DtpRecDate.Value.Date)
                ' The maturity date is stored as NULL unless MaturityDateValid is set.
                .AddWithValue("@MaturityDate", If(MaturityDateValid, CObj(DtpMaturity.Value.Date), DBNull.Value))
                .AddWithValue("@RestrictInterest", IIf(RestrictInterest, "Y", "N"))
                .AddWithValue("@Amount", Val(TxtAmount.Text))
                .AddWithValue("@RestrictAmount", IIf(ChkRestrict.Checked, "Y", "N"))
                .AddWithValue("@SchemeCode", SchemeCode)
                .AddWithValue("@Interest", Val(TxtInterestPer.Text))
                .AddWithValue("@InterestAmount", Val(TxtIntAmount.Text))
                .AddWithValue("@Months", CInt(Val(Txtmonths.Text)))
                .AddWithValue("@UpStaff", CInt(Val(lblUserCode.Text)))
                .AddWithValue("@Today", Now1.Date)
                ' The time is not zero-padded, so 9:05:07 is stored as "9:5:7".
                .AddWithValue("@Time", Now1.Hour & ":" & Now1.Minute & ":" & Now1.Second)
                .AddWithValue("@FixedScheme", Trim(FixedScheme))
                ' These three fields store only the first character of their combo text.
                .AddWithValue("@HouseCollection", Mid(Trim(cbohome.Text), 1, 1))
                .AddWithValue("@Remainder", Mid(Trim(CboRemain.Text), 1, 1))
                .AddWithValue("@CollectionType", Mid(Trim(cbocollectiontype.Text), 1, 1))
                .AddWithValue("@RecdTypes", Trim(CboRecdType.Text))
                .AddWithValue("@YearControl", YearControl)
                .AddWithValue("@WeightCash", Trim(SchemeWC))
                .AddWithValue("@Metal", Trim(SchemeMetal))
                .AddWithValue("@RecIssNo", RecIssNo)
                .AddWithValue("@SavNoPre", Trim(TxtCloseSavNo.Text))
                .AddWithValue("@Node_Id", Trim(Node_ID))
                .AddWithValue("@Branch", Branch)
                .AddWithValue("@IntroducerCode", Val(Mid(CboIntroducer.Text, InStr(Trim(CboIntroducer.Text), "`") + 1)))
                .AddWithValue("@SavNoIntroducer", Trim(CboIntroducerSavNo.Text))
                .AddWithValue("@AgentCode", Val(Mid(cboAgent.Text, InStr(Trim(cboAgent.Text), "`") + 1)))
                .AddWithValue("@FromColDate", CInt(Val(TxtFromDay.Text)))
                .AddWithValue("@ToColDate", CInt(Val(TxtToDay.Text)))
                ' The rate comes from TxtGRate when SchemeMetal is G, and from TxtSRate otherwise.
                .AddWithValue("@Rate", Val(IIf(UCase(Trim(SchemeMetal)) = "G", TxtGRate.Text, TxtSRate.Text)))
                .AddWithValue("@Nominee", UCase(Trim(TxtNominee.Text)))
                .AddWithValue("@NomineeType", UCase(Trim(CboNomineeType.Text)))
                ' The picture file is named by customer code: code 125 gives "125.jpg".
                .AddWithValue("@PictPath", Val(tcuscode) & ".jpg")
                .AddWithValue("@CusCode", Val(tcuscode))
            End With
            ' Columns and Values are paired by position. Projectcode is fixed at 1, edi, de and
            ' Closed are 'N', and @RecIssNo fills both RecIssNo and SavNos. Adding a column means
            ' adding its value at the same position.
            Dim Columns As String = "SavNo,JDate,MaturityDate,RestrictInterest,Amount,RestrictAmount,SchemeCode,Projectcode,Interest,InterestAmount,Months,upstaff,updated,uptime,edi,de,Closed,FixedScheme,HouseCollection,Remainder,CollectionType,RecdTypes,YearControl,WeightCash,Metal,RefNo,RecIssNo,SavNos,SavNoPre,Node_Id,Branch,IntroducerCode,SavNoIntroducer,AgentCode,FromColDate,ToColDate,Rate,Nominee,NomineeType,pictpath,Cuscode"
            Dim Values As String = "@SavNo,@JDate,@MaturityDate,@RestrictInterest,@Amount,@RestrictAmount,@SchemeCode,1,@Interest,@InterestAmount,@Months,@UpStaff,@Today,@Time,'N','N','N',@FixedScheme,@HouseCollection,@Remainder,@CollectionType,@RecdTypes,@YearControl,@WeightCash,@Metal,@RefNo,@RecIssNo,@RecIssNo,@SavNoPre,@Node_Id,@Branch,@IntroducerCode,@SavNoIntroducer,@AgentCode,@FromColDate,@ToColDate,@Rate,@Nominee,@NomineeType,@PictPath,@CusCode"
            Cmd.CommandText = "insert into SavMaster(" & Columns & ") values (" & Values & ")"
            Cmd.ExecuteNonQuery()
            ' The same command, parameters, connection and transaction write the copy into BACKDB,
            ' so both rows commit or roll back together.
            Cmd.CommandText = "insert into " & BACKDB & ".Dbo.SavMaster(" & Columns & ") values (" & Values & ")"
            Cmd.ExecuteNonQuery()
            ' The tran side commits before the main side. The number is shown and SavingsSave is
            ' set only after both commits.
            TTr.Commit() : MTr.Commit()
            CboSavNo.Text = SavNo
            SavingsSave = True
            MsgBox("SavingsNo : " & SavNo, MsgBoxStyle.Information Or MsgBoxStyle.MsgBoxSetForeground, "J.Doe")
        Catch ex As Exception
            ' Only transactions that were actually begun are rolled back. If opening a connection
            ' failed, both are still Nothing.
            If TTr IsNot Nothing Then TTr.Rollback()
            If MTr IsNot Nothing Then MTr.Rollback()
            MsgBox(ex.Message & " Kindly ReTry")
        Finally
            MCon.Close() : TCon.Close()
        End Try
    End Sub

    ''' <summary>The account's first instalment (or the converted ones), from LstAdd.</summary>
    Private Sub SaveTran()
        ' SaveSavingsReceipts reads LstAdd at the column indexes passed, together with the agent
        ' and user codes. It returns the receipt number, and only a positive number is shown.
        Dim RecIssNo As Long = SaveSavingsReceipts(LstAdd, 24, 20, 21, 22, 25, Val(Mid(cboAgent.Text, InStr(Trim(cboAgent.Text), "`") + 1)), Val(lblUserCode.Text))
        If RecIssNo > 0 Then MsgBox("Receipt No : " & RecIssNo)
    End Sub

    ''' <summary>
    ''' Saves the edit of an open account (cboDubSavNo): the customer, the collection terms, the
    ''' agent, the nominee and the maturity the edit recalculated, in TRAN and BACK.
    ''' </summary>
    Private Sub SavingsEdit()
        ' The command owns a new tran connection, which is opened inside the Try and closed in the
        ' Finally.
        Dim Cmd As New SqlCommand("", New SqlConnection(TranStr))
        Dim Now1 As Date = Now
        With Cmd.Parameters
            .AddWithValue("@SavNo", Trim(cboDubSavNo.Text))
            ' The customer comes from the item currently selected in LstAll, so a customer must be
            ' selected before this runs.
            .AddWithValue("@CusCode", Val(Trim(Mid(LstAll.SelectedItems(0).Text, InStr(Trim(LstAll.SelectedItems(0).Text), "`") + 1))))
            ' Unlike SaveMaster, the edit always stores a maturity date and never NULL.
            .AddWithValue("@MaturityDate", DtpMaturity.Value.Date)
            .AddWithValue("@HouseCollection", Mid(Trim(cbohome.Text), 1, 1))
            .AddWithValue("@CollectionType", Mid(Trim(cbocollectiontype.Text), 1, 1))
            .AddWithValue("@AgentCode", Val(Mid(cboAgent.Text, InStr(Trim(cboAgent.Text), "`") + 1)))
            .AddWithValue("@FromColDate", CInt(Val(TxtFromDay.Text)))
            .AddWithValue("@ToColDate", CInt(Val(TxtToDay.Text)))
            .AddWithValue("@SavNoPre", Trim(TxtCloseSavNo.Text))
            .AddWithValue("@Nominee", UCase(Trim(TxtNominee.Text)))
            .AddWithValue("@NomineeType", UCase(Trim(CboNomineeType.Text)))
            .AddWithValue("@EdiStaff", CInt(Val(lblUserCode.Text)))
            .AddWithValue("@Today", Now1.Date)
            .AddWithValue("@Time", Now1.Hour & ":" & Now1.Minute & ":" & Now1.Second)
        End With
        ' The WHERE clause limits the edit to accounts not marked deleted or closed, so any other
        ' number updates no row. Transfered is reset to '' and edi set to 'Y' on the rows that
        ' match.
        Dim Sets As String = " set Transfered='',Cuscode=@CusCode,MaturityDate=@MaturityDate,HouseCollection=@HouseCollection,CollectionType=@CollectionType,AgentCode=@AgentCode,FromColDate=@FromColDate,ToColDate=@ToColDate,SavNoPre=@SavNoPre,Nominee=@Nominee,NomineeType=@NomineeType,edi='Y',upstaff=@EdiStaff,updated=@Today,uptime=@Time where SavNo=@SavNo and isnull(de,'')<>'Y' and isnull(Closed,'')<>'Y'"
        Try
            Cmd.Connection.Open()
            ' Both updates share one transaction, so the TRAN row and its BACK copy change
            ' together.
            Dim Tr As SqlTransaction = Cmd.Connection.BeginTransaction
            Cmd.Transaction = Tr
            Cmd.CommandText = "update SavMaster" & Sets
            Cmd.ExecuteNonQuery()
            Cmd.CommandText = "update " & BACKDB & ".Dbo.SavMaster" & Sets
            Cmd.ExecuteNonQuery()
            Tr.Commit()
            MsgBox("Edit Success")
            ' After a successful edit, the screen is cleared and a fresh add is started through
            ' CmdAdd_Click.
            Call cls()
            Call CmdAdd_Click(CmdAdd, SKClick)
        Catch ex As Exception
            MsgBox(ex.Message & " Kindly ReTry")
        Finally
            Cmd.Connection.Close()
        End Try
    End Sub

    ' ---- The handlers the screen's controls had lost ----

    Private Sub Field_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter, CboCashCounter.Enter, CboRecdType.Enter, CboRemain.Enter, CboScheme.Enter, CboStaff.Enter, ChkNewCustomer.Enter, TxtAmt.Enter, TxtBillNo.Enter, TxtCloseSavNo.Enter, TxtDetails.Enter, TxtGRate.Enter, TxtGrosswt.Enter, TxtIDDetails.Enter, TxtIDProof.Enter, TxtIntAmount.Enter, TxtLessWt.Enter, TxtPieces.Enter, TxtPureWt.Enter, TxtPurity.Enter, TxtRate.Enter, TxtRecNo.Enter, TxtTouch.Enter, Txtmonths.Enter, cusflx.Enter
        ' Highlights the control that has focus. Field_Leave passes 0 to restore its colour.
        BackColorSk(sender, 1)
    End Sub

    Private Sub Field_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboRecdType.Leave, CboRemain.Leave, CboScheme.Leave, CboStaff.Leave, ChkNewCustomer.Leave, LstAdd.Leave, LstAll.Leave, RadioCash.Leave, RadioCheque.Leave, RadioCredit.Leave, RadioDD.Leave, RadioMO.Leave, RadioOnline.Leave, TxtAmount.Leave, TxtAmt.Leave, TxtChDDNo.Leave, TxtCloseSavNo.Leave, TxtGRate.Leave, TxtIDDetails.Leave, TxtIDProof.Leave, TxtIntAmount.Leave, TxtInterestPer.Leave, TxtLessWt.Leave, TxtOper_Pass.Leave, TxtPureWt.Leave, TxtRate.Leave, TxtTouch.Leave, Txtmonths.Leave, cusflx.Leave
        BackColorSk(sender, 0)
    End Sub

    ' Nothing to do on these: the screen reads the values when it needs them.
    Private Sub Field_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboIntroducer.SelectedIndexChanged, CboStaff.SelectedIndexChanged, ChkBalance.CheckedChanged, ChkNewCustomer.CheckedChanged, LstAdd.SelectedIndexChanged, TxtAmount.SelectedIndexChanged, TxtIDProof.SelectedIndexChanged, TxtIDDetails.TextChanged, TxtIDDetails.EnabledChanged, TxtCloseSavNo.TextChanged, TxtAmt.TextChanged, TxtToDay.TextChanged, TxtToDay.Resize, Label4.Click, Label56.Click, Label59.Click, Label61.Click, LstAll.ItemSelectionChanged
    End Sub

    Private Sub Frame_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles FrameColl.Paint, FrameSelfClose.Paint
    End Sub

    Private Sub CboStaff_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles CboStaff.Layout
    End Sub

    ''' <summary>Enter takes each field on to the next one of the entry, in the order the screen fills them.</summary>
    Private Sub Field_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown, CboCashCounter.KeyDown, CboScheme.KeyDown, ChkNewCustomer.KeyDown, TxtCloseSavNo.KeyDown, CboRecdType.KeyDown, CboRemain.KeyDown, TxtGRate.KeyDown, TxtIDProof.KeyDown, TxtIDDetails.KeyDown
        ' Only Enter moves focus. Senders are matched by reference to decide where focus goes
        ' next.
        If e.KeyCode <> Keys.Enter Then Exit Sub
        If sender Is CboBranch Then
            ' A blank branch, counter or scheme stops with a message and leaves focus where it is.
            If Trim(CboBranch.Text) = "" Then MsgBox("Please Fill BranchName") Else CboCashCounter.Focus()
        ElseIf sender Is CboCashCounter Then
            If Trim(CboCashCounter.Text) = "" Then MsgBox("Please Fill CashCounter") Else LstAll.Focus()
        ElseIf sender Is CboScheme Then
            If Trim(CboScheme.Text) = "" Then MsgBox("Please Fill Scheme") Else CboIntroducer.Focus()
        ElseIf sender Is ChkNewCustomer Then
            LstAll.Focus()
        ElseIf sender Is TxtCloseSavNo Then
            CboCollDay.Focus()
        ElseIf sender Is CboRecdType Then
            CboIntroducerSavNo.Focus()
        ElseIf sender Is CboRemain Then
            ' Leaving the remainder field hides the collection frame. In EntMode 2, TxtAmount is
            ' refilled from EAmount before focus moves to it.
            FrameColl.Visible = False
            If EntMode = 2 Then TxtAmount.Text = EAmount
            TxtAmount.Focus()
        ElseIf sender Is TxtGRate Then
            TxtSRate.Focus()
        ElseIf sender Is TxtIDProof Then
            TxtIDDetails.Focus()
        ElseIf sender Is TxtIDDetails Then
            TxtNominee.Focus()
        End If
    End Sub

    ''' <summary>The staff who collects, as the savings transaction takes it (F1 lists them).</summary>
    Private Sub CboStaff_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStaff.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The staff name is valid only when it exactly matches the trimmed short name of an
            ' operator that is neither retired nor deleted.
            Dim Rs As SqlDataReader = SKReader("Select * from Operator where isnull(Retd,'')<>'Y' and isnull(de,'')<>'Y' and Oper_ShName=@ShName", MainCon, "@ShName", Trim(CboStaff.Text))
            If Rs.Read Then Rs.Close() : cboAgent.Focus() Else Rs.Close() : MsgBox("Invalid Staff")
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 replaces the control with the returned combo, now filled with the distinct active
            ' short names.
            CboStaff = FillComboBoxNormal(CboStaff, "Select distinct Oper_SHName Name from Operator where isnull(Retd,'')<>'Y' and isnull(de,'')<>'Y' Order by Oper_ShName", MainCon, "")
        End If
    End Sub

    ''' <summary>
    ''' A line of old gold taken for the self-close: details, pieces, gross, less (net follows), purity
    ''' and touch (pure weight follows), rate (amount follows); Enter on the amount adds the line to
    ''' C1FlexGrid3 and totals it, as a bill's lines are taken; Escape on the details ends the lines.
    ''' </summary>
    Private Sub SelfClose_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDetails.KeyDown, TxtPieces.KeyDown, TxtGrosswt.KeyDown, TxtLessWt.KeyDown, TxtPurity.KeyDown, TxtTouch.KeyDown, TxtPureWt.KeyDown, TxtRate.KeyDown, TxtAmt.KeyDown
        ' Escape on the details box passes the same key event to TxtBillNo_KeyDown, which ends the
        ' line entry.
        If sender Is TxtDetails And e.KeyCode = Keys.Escape Then TxtBillNo_KeyDown(TxtBillNo, e) : Exit Sub
        If e.KeyCode <> Keys.Enter Then Exit Sub
        ' Enter on any box other than the amount moves to the next control in tab order, wrapping
        ' at the end.
        If sender IsNot TxtAmt Then SelectNextControl(sender, True, True, True, True) : Exit Sub
        ' A line needs a positive pure weight. Without one, the line is refused and focus goes
        ' back to the pure weight box.
        If Val(TxtPureWt.Text) <= 0 Then MsgBox("Invalid Pure Weight") : TxtPureWt.Focus() : Exit Sub
        With C1FlexGrid3
            ' The new row is appended, and column 0 takes its row index as the serial, so the
            ' third line gets 3. Column 16 is always "G" and column 21 is always 0.
            .Rows.Count += 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = .Row : .Item(.Row, 1) = Trim(TxtDetails.Text) : .Item(.Row, 2) = Val(TxtPieces.Text)
            .Item(.Row, 3) = Format(Val(TxtGrosswt.Text), "0.000") : .Item(.Row, 4) = Format(Val(TxtLessWt.Text), "0.000") : .Item(.Row, 5) = Format(Val(TxtNetWt.Text), "0.000")
            .Item(.Row, 6) = Format(Val(TxtPurity.Text), "0.00") : .Item(.Row, 7) = Format(Val(TxtPureWt.Text), "0.000") : .Item(.Row, 8) = Format(Val(TxtRate.Text), "0.00")
            .Item(.Row, 9) = Format(Val(TxtAmt.Text), "0.000") : .Item(.Row, 16) = "G" : .Item(.Row, 21) = 0
        End With
        ' Totals are recomputed before the boxes are emptied, so the boxes are cleared only once
        ' the line is counted.
        SelfCalc()
        emps()
        TxtDetails.Focus()
    End Sub

    Private Sub SelfClose_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLessWt.TextChanged, TxtTouch.TextChanged, TxtPureWt.TextChanged, TxtRate.TextChanged
        ' Net weight is gross minus less: 10.5 less 0.25 gives 10.250.
        If sender Is TxtLessWt Then TxtNetWt.Text = Format(Val(TxtGrosswt.Text) - Val(TxtLessWt.Text), "0.000")
        ' Touch is used when it is positive, and purity otherwise. Net 10.250 at touch 91.6 gives
        ' 9.389. Setting TxtPureWt fires this handler again, which then updates TxtAmt.
        If sender Is TxtTouch Then TxtPureWt.Text = Format(Val(TxtNetWt.Text) * Val(IIf(Val(TxtTouch.Text) > 0, TxtTouch.Text, TxtPurity.Text)) / 100, "0.000")
        ' The amount is pure weight times rate, rounded to a whole number: 9.389 at 6000 gives
        ' 56334.
        If sender Is TxtPureWt Or sender Is TxtRate Then TxtAmt.Text = Format(Val(TxtPureWt.Text) * Val(TxtRate.Text), "0")
    End Sub

    Private Sub SelfClose_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAmt.KeyPress, TxtPureWt.KeyPress, TxtTouch.KeyPress
        ' Only digits, the dot and control keys such as Backspace get through. Other keys are
        ' swallowed.
        If Not (Char.IsDigit(e.KeyChar) Or e.KeyChar = "." Or Char.IsControl(e.KeyChar)) Then e.Handled = True
    End Sub

    ''' <summary>Delete takes the line out of the self-close lines.</summary>
    Private Sub C1FlexGrid3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1FlexGrid3.KeyDown
        ' Row 0 is the header and cannot be deleted. The totals are recomputed after each removal.
        If e.KeyCode = Keys.Delete And C1FlexGrid3.Row > 0 Then C1FlexGrid3.RemoveItem(C1FlexGrid3.Row) : SelfCalc()
    End Sub

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' The button sends F1 through the account-number key handler, so the button and the key
        ' share one path.
        cboDubSavNo_KeyDown(cboDubSavNo, New KeyEventArgs(Keys.F1))
    End Sub

    Private Sub CmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPrint.Click
        ' The button sends F3 through the same key handler that printing from the keyboard uses.
        cboDubSavNo_KeyDown(cboDubSavNo, New KeyEventArgs(Keys.F3))
    End Sub

    Private Sub CmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        ' A number is required before F12 is passed to TxtRecNo_KeyDown.
        If Trim(TxtRecNo.Text) = "" Then MsgBox("Enter the Savings No") : TxtRecNo.Focus() : Exit Sub
        TxtRecNo_KeyDown(TxtRecNo, New KeyEventArgs(Keys.F12))
    End Sub

    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click
        CmdAdd.PerformClick()
    End Sub

    Private Sub cmdphotoprint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdphotoprint.Click
        If Trim(cboDubSavNo.Text) = "" Then MsgBox("Invalid Savings No") : Exit Sub
        ' PhotoPrint must be set before Print, because SKPrint_PrintPage reads it. It is cleared
        ' on cancel and after printing, so the next SKPrint job prints the passbook again.
        StrSavNo = Trim(cboDubSavNo.Text) : PhotoPrint = True
        If SKPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then PhotoPrint = False : Exit Sub
        ' The chosen printer is copied onto SKPrint, since the dialog does not print by itself.
        SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
        SKPrint.Print()
        PhotoPrint = False
    End Sub

    ''' <summary>
    ''' The passbook's front page of StrSavNo (the account, its customer and scheme), the undertaking
    ''' form's declaration when that is asked for, or the customer's photo where SAVINGSPICTPRINT
    ''' places it.
    ''' </summary>
    Private Sub SKPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint.PrintPage
        If PhotoPrint Then
            ' The photo is drawn at the left and top taken from the boxes. Width and height are
            ' held to at least 1, so a blank box still gives a valid size. Without an image, the
            ' page prints empty.
            If PhotoPicture.Image IsNot Nothing Then e.Graphics.DrawImage(PhotoPicture.Image, CSng(Val(TxtLeft.Text)), CSng(Val(TxtTop.Text)), CSng(Math.Max(Val(TxtWidth.Text), 1)), CSng(Math.Max(Val(TxtHeight.Text), 1)))
            Exit Sub
        End If
        SavingsPassbookPage(e, StrSavNo, UndertakingForm)
    End Sub

    ''' <summary>The passbook's inside: the instalments of the account shown (DataProduct) with their running totals.</summary>
    Private Sub SKPrintTran_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrintTran.PrintPage
        ' Currow is passed in and replaced by the returned value, so the row position carries from
        ' one page event to the next.
        Currow = SavingsPassbookLines(e, DataProduct, Currow, StrTotAmt, StrTotWt)
    End Sub

    ''' <summary>
    ''' New opens the customer entry (FrmKYC) in add mode; its save hands the new customer back to
    ''' this account (ReturnSet NEWSAVINGS), as the bill's New opens its customer entry.
    ''' </summary>
    Private Sub cmdNewAddress_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewAddress.Click
        ' ReturnSet tells FrmKYC's save which screen gets the new customer. VFrmKYC keeps Show
        ' from being called again while the form is marked shown.
        ReturnSet = "NEWSAVINGS"
        MainForm.VISIBLES()
        If VFrmKYC = False Then FrmKYC.Show()
        VFrmKYC = True
        FrmKYC.WindowState = FormWindowState.Normal
        Call FrmKYC.CmdAdd_Click(FrmKYC.CmdAdd, SKClick)
    End Sub

End Class
