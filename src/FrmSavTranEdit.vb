' FrmSavTranEdit: corrects a savings receipt, opened by MnuSavTransactionEdit. Enter on the savings
' number lists its receipts (the savings code's rows in SavTran); Enter or a double click on one
' brings its date, instalment number, amount, weight and remarks back; Save writes them to the
' receipt's rows (its RefNo and number) and marks them edited, its cash or bank side taking the new
' amount less any card charges. Receipts of a closed account are not changed.
Partial Public Class FrmSavTranEdit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The receipt picked from the grid. Its original SavNo, RefNo, RecIssNo, YearControl and
    ''' RecDate form the key that Save updates by.
    ''' </summary>
    Private Receipt As DataRow

    Private Sub TxtSavNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSavNo.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        ' This is cleared on every lookup, so Save cannot write to a receipt of the previous
        ' savings number.
        Receipt = Nothing
        ' Only live receipts of the savings code are listed, leaving out the closing entry.
        Dim Dt As DataTable = SKTable("select RecDate,RecIssNo,No_Ins,Amount,Weight,Remarks,RefNo,YearControl,Branch,SavNo from SavTran where SavNo=@SavNo and CusCode=@SavCode and RecIss='R' and isnull(de,'')<>'Y' and isnull(Remarks,'')<>'Savings Closed' order by RecDate,No_Ins",
                                      TranStr, "@SavNo", Trim(TxtSavNo.Text), "@SavCode", Val(SKPARAMCONTROL("SAVINGSCODE", "ParamLong")))
        ' On an unknown number the grid keeps its old rows, but Receipt is already cleared.
        If Dt.Rows.Count = 0 Then MsgBox("Invalid Savings No") : Exit Sub
        Msf.DataSource = Dt
        Msf.Focus()
    End Sub

    Private Sub Msf_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.DoubleClick
        If Msf.Row < 1 Or Msf.DataSource Is Nothing Then Exit Sub
        ' Grid row 0 is the header, so grid row 1 is table row 0.
        Receipt = CType(Msf.DataSource, DataTable).Rows(Msf.Row - 1)
        DtpRecDate.Value = CDate(Receipt("RecDate"))
        TxtNoIns.Text = Receipt("No_Ins") & "" : TxtAmount.Text = Receipt("Amount") & "" : TxtWeight.Text = Receipt("Weight") & "" : TxtRemarks.Text = Receipt("Remarks") & ""
        TxtAmount.Focus()
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.Enter Then Msf_DoubleClick(Msf, e)
    End Sub

    Private Sub Field_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpRecDate.KeyDown, TxtNoIns.KeyDown, TxtAmount.KeyDown, TxtWeight.KeyDown, TxtRemarks.KeyDown
        ' Enter moves to the next control in tab order, wrapping at the end.
        If e.KeyCode = Keys.Enter Then SelectNextControl(sender, True, True, True, True)
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        If Receipt Is Nothing Then MsgBox("Select the Receipt") : Exit Sub
        If Val(TxtAmount.Text) <= 0 Then MsgBox("Invalid Amount") : TxtAmount.Focus() : Exit Sub
        If SKTable("select SavNo from SavMaster where SavNo=@SavNo and isnull(closed,'')='Y'", TranStr, "@SavNo", Receipt("SavNo")).Rows.Count > 0 Then MsgBox("This Savings No " & Receipt("SavNo") & " Closed") : Exit Sub
        ' The key matches every row of this receipt. A null YearControl is compared as ''.
        Dim Key As String = " where SavNo=@SavNo and RefNo=@RefNo and RecIssNo=@RecIssNo and isnull(YearControl,'')=@YearControl and RecDate=@OldDate and isnull(de,'')<>'Y'"
        ' The issue rows come in Rno order. The first is the cash or bank side, and any later ones
        ' are card charges.
        Dim Issues As DataTable = SKTable("select Rno,Amount from SavTran" & Key & " and RecIss='I' order by Rno", TranStr, "@SavNo", Receipt("SavNo"), "@RefNo", Receipt("RefNo"),
                                          "@RecIssNo", Receipt("RecIssNo"), "@YearControl", Receipt("YearControl") & "", "@OldDate", Receipt("RecDate"))
        Dim Charges As Double = 0
        ' This starts at 1 so the cash or bank row itself is not counted as a charge. For example,
        ' a new amount of 1000 with one charge of 20 sets the first issue row to 980.
        For i As Integer = 1 To Issues.Rows.Count - 1
            Charges += Val(Issues.Rows(i)("Amount") & "")
        Next
        Dim Now1 As Date = Now
        ' ContraRno is 0 when the receipt has no issue row. The time text is not zero-padded, so
        ' 9:05:07 becomes "9:5:7".
        Dim Values() As Object = {"@SavNo", Receipt("SavNo"), "@RefNo", Receipt("RefNo"), "@RecIssNo", Receipt("RecIssNo"), "@YearControl", Receipt("YearControl") & "", "@OldDate", Receipt("RecDate"),
            "@RecDate", DtpRecDate.Value.Date, "@NoIns", CInt(Val(TxtNoIns.Text)), "@Remarks", Trim(TxtRemarks.Text), "@Amount", Val(TxtAmount.Text), "@Weight", Val(TxtWeight.Text),
            "@Contra", Val(TxtAmount.Text) - Charges, "@ContraRno", If(Issues.Rows.Count > 0, Issues.Rows(0)("Rno"), 0),
            "@EdiStaff", CInt(Val(frmSKSUNMAIN.lblusercode.Text)), "@Today", Now1.Date, "@Time", Now1.Hour & ":" & Now1.Minute & ":" & Now1.Second}
        SKExecute("update SavTran set Amount=@Amount,Weight=@Weight" & Key & " and RecIss='R'", TranStr, Values)
        SKExecute("update SavTran set Amount=@Contra,Weight=@Weight" & Key & " and Rno=@ContraRno", TranStr, Values)
        ' This runs last because it changes RecDate, which the key matches on. If it ran first,
        ' the two amount updates would find no rows.
        SKExecute("update SavTran set RecDate=@RecDate,No_Ins=@NoIns,Remarks=@Remarks,edi='Y',EdiDated=@Today,EdiStaff=@EdiStaff,EdiTime=@Time,Transfered=''" & Key, TranStr, Values)
        MsgBox("Edit Success")
        ' Reloading goes through the Enter handler, which also clears Receipt, so another Save
        ' needs a fresh pick.
        TxtSavNo_KeyDown(TxtSavNo, New KeyEventArgs(Keys.Enter))
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub
End Class
