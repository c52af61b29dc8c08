Imports System.Data.SqlClient
' More members of FrmExchanging: the save that the exchanged amount's
' Enter and the Save button call, and the handlers of the fields between the melted lot and that
' amount. A tested melted lot goes to the exchanger (a party of category EXCHANGER) and comes back
' as old metal of another purity and an amount. The save writes what the screen's show, its
' delete and the melting report read: the Testing row (Entrypoint 'EXCHANGING') with the weights,
' purities, commission and amounts, the Melting row of the exchange (BType 'EXCH', received), and
' the melted lot marked settled by this exchange, all under ExchangingNo.
Partial Public Class FrmExchanging
    Inherits System.Windows.Forms.Form

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        If RadioNew.Checked = False Then MsgBox("Not Allow Edit") : Exit Sub
        Dim Exchanger As Double = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
        If InStr(Trim(CmbParty.Text), "`") <= 0 Or Exchanger <= 0 Then MsgBox("Invalid Party") : CmbParty.Focus() : Exit Sub
        If Trim(CboMetal.Text) = "" Then MsgBox("Invalid Metal") : CboMetal.Focus() : Exit Sub
        If Val(TxtMeltingNo.Text) <= 0 Or MsfMeltNo.Rows.Count <= 1 Then MsgBox("Invalid Melting No") : TxtMeltingNo.Focus() : Exit Sub
        If ChkDatas() = False Then MsgBox("Invalid Melting No") : TxtMeltingNo.Focus() : Exit Sub
        Calc()
        If Val(TxtIssueWt.Text) <= 0 Then MsgBox("Invalid Weight") : TxtDiff.Focus() : Exit Sub
        If MsgBox("Do You Want Save", MsgBoxStyle.YesNo, "P.Raman") = MsgBoxResult.No Then MsgBox("No Record Save") : Exit Sub
        Dim SubCode As Double = Val(Trim(Mid(CboOld.Text, InStr(Trim(CboOld.Text), "`") + 1)))
        Dim Branch As Integer = Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
        Dim RefNo As Double = 1, ExNo As Long = 1, YrCont As String = ""
        Dim I As Integer = 0
        Dim Tran As SqlTransaction = Nothing
        On Error GoTo ErrSave
        Dim Rd As SqlDataReader = SKDATA("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
        If Rd.Read Then
            If Not IsDBNull(Rd.Item("ExchangingNo")) Then ExNo = Val(Rd.Item("ExchangingNo")) + 1
            If Not IsDBNull(Rd.Item("RefNo")) Then RefNo = Val(Rd.Item("RefNo")) + 1
            YrCont = Rd.Item("YearControl") & ""
        End If
        Rd.Close()
        Dim Connect As New SqlConnection(TranStr)
        Connect.Open()
        Tran = Connect.BeginTransaction
        I = 1
        Dim Cmd As SqlCommand = SKParams(New SqlCommand("Update Bcontrol set ExchangingNo=@ExNo,RefNo=@RefNo", Connect, Tran), "@ExNo", ExNo, "@RefNo", RefNo)
        Cmd.ExecuteNonQuery()
        With Cmd.Parameters
            .AddWithValue("@Branch", Branch)
            .AddWithValue("@Exchanger", Exchanger)
            .AddWithValue("@SubCode", SubCode)
            For Each T As TextBox In {TxtPurity, TxtOldPurity, TxtCommAmt, TxtAmount, TxtRate, TxtAppAmount, TxtExchangedAmount, TxtMDAmount}
                .AddWithValue("@" & T.Name, CDec(Format(Val(T.Text), "0.00")))
            Next
            For Each T As TextBox In {TxtMeltedWt, TxtDiff, TxtIssueWt, TxtPureWt, TxtCommPer, TxtExChangedWt, TxtMDWt}
                .AddWithValue("@" & T.Name, CDec(Format(Val(T.Text), "0.000")))
            Next
            .AddWithValue("@MeltAmount", CDec(Format(Val(TxtAppAmount.Text) + Val(TxtExchangedAmount.Text), "0.00")))
            .AddWithValue("@SettBillNo", "EX" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & ExNo & "-" & YrCont & Branch)
            .AddWithValue("@SettYearControl", YrCont)
            .AddWithValue("@RDate", Format(DtpBillDate.Value, "dd/MMM/yyyy"))
            .AddWithValue("@BillNo", Trim(MsfMeltNo.Item(MsfMeltNo.Row, "BillNo") & ""))
            .AddWithValue("@MeltRefNo", Val(MsfMeltNo.Item(MsfMeltNo.Row, "RefNo") & ""))
            .AddWithValue("@MeltRecIssNo", Val(TxtMeltingNo.Text))
            .AddWithValue("@MeltYearControl", Trim(MsfMeltNo.Item(MsfMeltNo.Row, "YearControl") & ""))
            .AddWithValue("@MeltBranch", Val(MsfMeltNo.Item(MsfMeltNo.Row, "Branch") & ""))
            .AddWithValue("@Metal", UCase(Mid(Trim(CboMetal.Text), 1, 1)))
            .AddWithValue("@Updated", Now.ToString("dd/MMM/yyyy"))
            .AddWithValue("@UpTime", Now.Hour & ":" & Now.Minute & ":" & Now.Second)
        End With
        Dim Sett As String = "SettBillNo,SettRefNo,SettRecIssNo,SettYearControl,SettBranch,"
        Dim SettValues As String = "@SettBillNo,@RefNo,@ExNo,@SettYearControl,@Branch,"
        ' The exchange as the melting report and the show read it.
        Cmd.CommandText = "insert into Testing(" & Sett & "de,BillNo,RefNo,RecIssNo,Entrypoint,RDate,Branch,Metal,CusCode,SubCode,Purity,Weight,LessWeight,NetWeight,PureWeight,Wastage,Others,MakCharge,ConPurity,ConWeight,Rate,Amount,ExchangedAmount,StnWt,StoneAmt) values (" & SettValues & _
            "'N',@BillNo,@MeltRefNo,@MeltRecIssNo,'EXCHANGING',@RDate,@MeltBranch,@Metal,@Exchanger,@SubCode,@TxtPurity,@TxtMeltedWt,@TxtDiff," & _
            "@TxtIssueWt,@TxtPureWt,@TxtCommPer,@TxtCommAmt,@TxtAmount," & _
            "@TxtOldPurity,@TxtExChangedWt,@TxtRate,@TxtAppAmount,@TxtExchangedAmount," & _
            "@TxtMDWt,@TxtMDAmount)"
        Cmd.ExecuteNonQuery()
        ' The old metal and the amount received for the lot.
        Cmd.CommandText = "insert into Melting(" & Sett & "SettDate,de,BillNo,RefNo,RecIssNo,YearControl,Branch,EntryPoint,BType,Flag,RecIss,RDate,BillDate,Metal,CusCode,SubCode,Weight,NetWeight,PureWeight,Purity,ConPurity,ConWeight,Rate,Amount,updated,uptime,Projectcode) values (" & SettValues & _
            "@RDate,'N',@BillNo,@MeltRefNo,@MeltRecIssNo,@MeltYearControl,@MeltBranch,'EXCHANGING','EXCH','EXCH','R',@RDate,@RDate,@Metal,@Exchanger,@SubCode,@TxtExChangedWt,@TxtIssueWt," & _
            "@TxtPureWt,@TxtOldPurity,@TxtOldPurity,@TxtExChangedWt,@TxtRate," & _
            "@MeltAmount,@Updated,@UpTime,4)"
        Cmd.ExecuteNonQuery()
        ' The melted lot is settled: it is no longer offered for exchange.
        Cmd.CommandText = "update Melting set SettRefNo=@RefNo,SettRecIssNo=@ExNo,SettDate=@RDate,SettBillNo=@SettBillNo,SettYearControl=@SettYearControl,SettBranch=@Branch,Transfered='' where BillNo=@BillNo and RefNo=@MeltRefNo and RecIssNo=@MeltRecIssNo and YearControl=@MeltYearControl and entrypoint='MELTING' and flag='MT' and BType='MT' and isnull(de,'')<>'Y'"
        Cmd.ExecuteNonQuery()
ErrSave:
        If Trim(Err.Description) <> "" Then
            If I = 1 Then Tran.Rollback()
            MsgBox(Err.Description)
            Err.Clear()
            Exit Sub
        End If
        Tran.Commit()
        Connect.Close()
        MsgBox("Exchanging No : " & ExNo, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "P.Raman")
        RadioNew_Click(RadioNew, SKClick)
    End Sub

#Region "Fields"
    ' Each field colours on entry and clears on leaving; Enter works the figures out again and
    ' moves to the next field, as the screen's other fields do.
    Private Sub FieldEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiff.Enter, TxtCommPer.Enter, TxtCommAmt.Enter, CboOld.Enter, TxtOldPurity.Enter, TxtRate.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub FieldLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiff.Leave, TxtCommPer.Leave, TxtCommAmt.Leave, CboOld.Leave, TxtOldPurity.Leave, TxtRate.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDiff_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDiff.KeyDown
        If e.KeyCode = Keys.Enter Then Calc() : TxtCommPer.Focus()
    End Sub

    Private Sub TxtCommPer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCommPer.KeyDown
        If e.KeyCode = Keys.Enter Then Calc() : TxtCommAmt.Focus()
    End Sub

    Private Sub TxtCommAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCommAmt.KeyDown
        If e.KeyCode = Keys.Enter Then Calc() : TxtMDWt.Focus()
    End Sub

    Private Sub CboOld_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboOld.KeyDown
        If e.KeyCode = Keys.Enter Then TxtOldPurity.Focus()
    End Sub

    Private Sub CboOld_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboOld.SelectedIndexChanged
    End Sub

    ''' <summary>The pure weight comes back as this much metal of the old purity.</summary>
    Private Sub TxtOldPurity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOldPurity.KeyDown
        If e.KeyCode = Keys.Enter Then
            Calc()
            TxtExChangedWt.Text = IIf(Val(TxtOldPurity.Text) > 0, Format(Val(TxtPureWt.Text) * 100 / Val(TxtOldPurity.Text), "0.000"), "")
            TxtRate.Focus()
        End If
    End Sub

    ''' <summary>The value of the metal received at the rate.</summary>
    Private Sub TxtRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRate.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtAppAmount.Text = Format(Val(Format(Val(TxtExChangedWt.Text) * Val(TxtRate.Text), "0")), "0.00")
            TxtExchangedAmount.Focus()
        End If
    End Sub

    Private Sub TxtExChangedWt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExChangedWt.KeyPress
        e.Handled = True
    End Sub
#End Region
End Class
