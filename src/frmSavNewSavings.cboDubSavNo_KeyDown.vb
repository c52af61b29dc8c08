' Handles keys pressed on the savings-number combo box and runs one action on the selected savings
' account for each key. F1 reloads the list of open savings numbers. F3 reprints the account card,
' with an optional barcode label for one company code. F2 records a duplicate-card reason and then
' offers front-page, inside and passbook prints. F6 clears the maturity date, F7 changes the
' agent, F8 sets the reminder flag, and Enter loads the customer, scheme and transaction history
' into the form. Each print path sets form-level fields such as StrSavNo, Printformats,
' UndertakingForm, Passbookprint and PrintCount just before it calls Print on SKPrint or
' SKPrintTran.
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports System.Data.SqlClient
Imports Microsoft
Imports Microsoft.SqlServer
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports System.Security.Cryptography
Partial Public Class frmSavNewSavings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Company-specific behaviour depends on compcode, which is trimmed and upper-cased before each
    ''' comparison, so "srr52 " matches "SRR52". Several branches share the same password gate,
    ''' savings-number quoting and print setup, so a change to one of them usually has to be
    ''' repeated in the others.
    ''' </summary>
    Private Sub cboDubSavNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboDubSavNo.KeyDown
        If e.KeyCode = Keys.F1 Then
            Dim RsSav As SqlDataReader
            ' Lists each savings number once, leaving out accounts that are closed or deleted. The
            ' isnull wrappers make a NULL closed or de flag count as open and not deleted. The
            ' numbers come back sorted, so the combo list appears in SavNo order.
            RsSav = SKDATA("select distinct SavNo from SavMaster  where isnull(closed,'')<>'Y' and isnull(de,'')<>'Y' order by SavNo", TranCon)
            ' R is a form-level counter that other handlers also use. It is reset here so that it
            ' counts only the numbers added in this pass.
            R = 0
            cboDubSavNo.Items.Clear()
            While RsSav.Read
                ' Rows with a NULL SavNo are skipped, so they are neither added to the list nor
                ' counted.
                If Not RsSav.Item("SavNo") Is DBNull.Value Then
                    cboDubSavNo.Items.Add(RsSav.Item("SavNo"))
                    R = R + 1
                End If
            End While
            ' When no row was added, the user sees a message and the combo list stays empty,
            ' because it was cleared above.
            If R = 0 Then MsgBox("No Savings Found") : Exit Sub
            RsSav.Close()
            cboDubSavNo.Focus()
        ElseIf e.KeyCode = Keys.F3 Then
            ' The barcode label is offered only to this one company code. Answering No falls
            ' through to the normal reprint path below.
            If UCase(Trim(compcode)) = "SRRD9" Then
                If MsgBox("Barcode Print", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "M.Arun") = MsgBoxResult.Yes Then
                    ' Writes the label job to BarCode.Txt in the program folder under file number
                    ' 1, replacing any earlier job. The fixed command lines are written unchanged
                    ' on every run.
                    FileOpen(1, SKCurDir & "\BarCode.Txt", OpenMode.Output, OpenAccess.Write, , Len(1)) : PrintLine(1, "I8,A") : PrintLine(1, "q560") : PrintLine(1, "O") : PrintLine(1, "JF") : PrintLine(1, "D15") : PrintLine(1, "ZT")
                    PrintLine(1, "Q80,25") : PrintLine(1, "N")
                    ' The savings number is trimmed, upper-cased and embedded twice, once as a
                    ' text field and once as a barcode field. In both cases it sits between
                    ' literal double quotes.
                    PrintLine(1, "A460,55,2,4,1,1,N,""" & UCase(Trim(cboDubSavNo.Text)) & """")
                    PrintLine(1, "b475,15,Q,m2,s3,eL,""" & UCase(Trim(cboDubSavNo.Text)) & """") : PrintLine(1, "P1")
                    FileClose(1)
                    ' The batch file is written only when it does not already exist. An existing
                    ' BarCode.Bat is reused unchanged, so editing that file on disk changes how
                    ' every later label is sent to the printer.
                    If Dir(SKCurDir & "\BarCode.Bat", FileAttribute.Normal) = "" Then
                        FileOpen(1, SKCurDir & "\BarCode.Bat", OpenMode.Output, OpenAccess.Write, , Len(1)) : PrintLine(1, "type """ & SKCurDir & "\BarCode.txt"">Prn") : PrintLine(1, "Exit") : FileClose(1)
                    End If
                    ' Runs the batch file with its path quoted so that folders with spaces still
                    ' work. The False argument means the form does not wait for the copy to
                    ' finish. Exit Sub skips the normal reprint once a label has been sent.
                    Shell("""" & SKCurDir & "\BarCode.Bat""", , False)
                    Exit Sub
                End If
            End If
            ' For these six company codes, the reprint goes ahead only after a password prompt.
            ' The same gate is repeated in the F2, F6, F7, F8 and Enter branches.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                ' The shared FrmMsgBox dialog is switched to masked input and cleared, then shown
                ' modally. Afterwards its mask is reset to Chr(0) so that later prompts using the
                ' same dialog show plain text. The typed value comes back through MsgReturn.
                MsgMessage = "Enter Password for Duplicate Print" : MsgTitle = "M.Arun" : FrmMsgBox.TxtInput.PasswordChar = "*" : FrmMsgBox.TxtInput.Text = "" : MsgShow = "3" : FrmMsgBox.ShowDialog() : FrmMsgBox.TxtInput.PasswordChar = Chr(0)
                ' The input is trimmed and both sides are upper-cased, so the match ignores case.
                ' It is checked against the DUPLICATEPRINTPASSWORD text parameter, and a mismatch
                ' ends the handler.
                If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("DUPLICATEPRINTPASSWORD", "PARAMTEXT")) Then MsgBox("Invalid Password") : Exit Sub
            End If
            Dim strSql As String = ""
            Dim Rs As SqlDataReader = Nothing
            UndertakingForm = True
            If MsgBox("Do You Want Print", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Printformats = 0
                ' Only this company types a format number. Val turns blank or non-numeric input
                ' into 0, which matches the default set on the line above.
                If UCase(Trim(compcode)) = "SRILJ" Then Printformats = Val(InputBox("Enter the Print Format"))
                StrSavNo = cboDubSavNo.Text
                ' Every savings number put into SQL here has its single quotes doubled, so a
                ' number such as A'1 becomes the literal 'A''1'. The customer row and the scheme
                ' name are read from the MAINDB database, while SavMaster is read on TranCon.
                strSql = "select D.SchemeCode,s.cusname,s.add1,s.add2,s.Sof,s.area,s.city,s.Cell mobile,s.phone,s.pincode,D.AgentCode,Amount,JDate Rdate,SavNo,(select SchemeName from " & MAINDB & ".dbo.scheme where schemecode=d.schemecode) SchemeName from SavMaster D inner join " & MAINDB & ".dbo.customer s on s.cuscode=d.cuscode where isnull(d.de,'')<>'Y' and savno='" & Replace(Trim(cboDubSavNo.Text), "'", "''") & "' "
                Rs = SKDATA(strSql, TranCon)
                ' Printing happens only when the savings number matches a row that is not deleted.
                ' Otherwise the handler ends without printing.
                If Rs.Read Then
                    UndertakingForm = True
                    ' Cancelling the printer dialog abandons the print.
                    If SKPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                    ' Copies is forced to 1 and PrintCount is reset before each print, so no count
                    ' carries over from an earlier job.
                    SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName : SKPrint.PrinterSettings.Copies = 1 : PrintCount = 0
                    If UCase(Trim(compcode)) = "SRR52" Then
                        ' For company SRR52, scheme codes 1 and 9 print in landscape and all
                        ' others in portrait. For example, SchemeCode "9" gives Val 9, which is
                        ' landscape, while a NULL code becomes "" and Val 0, which is portrait.
                        ' The setting is reassigned on every print because DefaultPageSettings
                        ' keeps its last value.
                        If Val(Rs!Schemecode & "") = 1 Or Val(Rs!Schemecode & "") = 9 Then SKPrint.DefaultPageSettings.Landscape = True Else SKPrint.DefaultPageSettings.Landscape = False
                    End If
                    SKPrint.Print()
                    UndertakingForm = False
                End If

            End If
        ElseIf e.KeyCode = Keys.F2 Then
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                MsgMessage = "Enter Password for Duplicate Print" : MsgTitle = "M.Arun" : FrmMsgBox.TxtInput.PasswordChar = "*" : FrmMsgBox.TxtInput.Text = "" : MsgShow = "3" : FrmMsgBox.ShowDialog() : FrmMsgBox.TxtInput.PasswordChar = Chr(0)
                If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("DUPLICATEPRINTPASSWORD", "PARAMTEXT")) Then MsgBox("Invalid Password") : Exit Sub
            End If
            Dim strSql As String = ""
            ' A duplicate reason is required. Blank or whitespace-only input, including a
            ' cancelled InputBox, stops the branch before anything is written.
            Dim strR As String = Trim(InputBox("Enter Duplicate Reason"))
            If Trim(strR) = "" Then MsgBox("Invalid Duplicate Reason") : Exit Sub
            Dim Rs As SqlDataReader = Nothing
            ' Records the reason with the server date (dd/MMM/yyyy) and time. Every SavMaster
            ' update in this handler also blanks Transfered.
            SKCREATE("Update SavMaster set Transfered='',DublicateReason='" & Replace(Trim(strR), "'", "''") & "',DupCardIssDate='" & Format(ServerDate, "dd/MMM/yyyy") & "',DupCardIssTime='" & ServerTime & "' where SavNo='" & Replace(Trim(cboDubSavNo.Text), "'", "''") & "'", TranCon)
            ' Applies the same update to the SavMaster table in the BACKDB database through a
            ' three-part name on the same connection, so both copies get the same reason and date.
            SKCREATE("Update " & BACKDB & ".Dbo.SavMaster set Transfered='',DublicateReason='" & Replace(Trim(strR), "'", "''") & "',DupCardIssDate='" & Format(ServerDate, "dd/MMM/yyyy") & "',DupCardIssTime='" & ServerTime & "' where SavNo='" & Replace(Trim(cboDubSavNo.Text), "'", "''") & "'", TranCon)
            If MsgBox("Do You Want PassBook Front Page Print", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Printformats = 0
                ' In a single-line If, the part after the colon belongs to the Then clause. The
                ' inner SRILJ check therefore runs only when the outer condition is true. Both
                ' codes are asked for a format number, but only SRILJ sets UndertakingForm.
                If UCase(Trim(compcode)) = "SRILJ" Or UCase(Trim(compcode)) = "SRRP0" Then Printformats = Val(InputBox("Enter the Print Format")) : If UCase(Trim(compcode)) = "SRILJ" Then UndertakingForm = True
                If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAZ" Or UCase(Trim(compcode)) = "SRRA1" Then UndertakingForm = True
                Passbookprint = False
                StrSavNo = cboDubSavNo.Text
                ' Unlike the F3 query, the column named SchemeName holds the scheme's Metal value,
                ' or an empty string when there is none.
                strSql = "select D.SchemeCode,s.cusname,s.add1,s.add2,s.Sof,s.area,s.city,s.Cell mobile,s.phone,s.pincode,D.AgentCode,Amount,JDate Rdate,SavNo,isnull((select Metal from " & MAINDB & ".dbo.scheme where schemecode=d.schemecode),'') SchemeName from SavMaster D inner join " & MAINDB & ".dbo.customer s on s.cuscode=d.cuscode where isnull(d.de,'')<>'Y' and savno='" & Replace(Trim(cboDubSavNo.Text), "'", "''") & "' "
                Rs = SKDATA(strSql, TranCon)
                If Rs.Read Then
                    If SKPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                    SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
                    ' Despite its name, savno holds the number of copies to print, not a savings
                    ' number.
                    Dim savno As Integer = 1
                    If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
                        ' These five codes choose the copy count. Non-numeric or cancelled input
                        ' gives Val 0, which falls back to 1, while "3" prints three copies.
                        savno = Val(InputBox("Enter No Of Print"))
                        If savno = 0 Then savno = 1
                    End If
                    SKPrint.PrinterSettings.Copies = savno : PrintCount = 0
                    If UCase(Trim(compcode)) = "SRR52" Then
                        If Val(Rs!Schemecode & "") = 1 Or Val(Rs!Schemecode & "") = 9 Then SKPrint.DefaultPageSettings.Landscape = True Else SKPrint.DefaultPageSettings.Landscape = False
                    End If
                    SKPrint.Print()
                    UndertakingForm = False
                End If
                ' For these codes the F2 flow ends after the front-page step, whether or not a row
                ' was found or printed.
                If UCase(Trim(compcode)) = "SRILJ" Or UCase(Trim(compcode)) = "SRR52" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAZ" Or UCase(Trim(compcode)) = "SRRA1" Then Exit Sub
                Passbookprint = True
            End If
            ' These codes also stop here, so they get neither the inside print nor the passbook
            ' print. This check runs even when the front-page question was answered No.
            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Then Exit Sub
            If UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRE0" Then
                If MsgBox("Do You Want Inside Print", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "M.Arun") = MsgBoxResult.Yes Then
                    ' Calls this same handler again with the form-level E1 event args. Whichever
                    ' branch E1's key selects runs to completion before the inside print is
                    ' prepared.
                    cboDubSavNo_KeyDown(cboDubSavNo, E1)
                    Printformats = 0 : PrnCumAmounts = 0.0
                    If UCase(Trim(compcode)) = "SRILJ" Then Printformats = Val(InputBox("Enter the Print Format"))
                    CurPrint = 0
                    For i As Integer = 0 To CurPrint - 1
                        ' Each grid Amount is formatted to two decimals and read back with Val,
                        ' and the running total is rounded the same way after every addition. For
                        ' example, 100.456 becomes 100.46 before it is added.
                        PrnCumAmounts = Val(Format(PrnCumAmounts, "0.00")) + Val(Format(Val(DataProduct.Item("Amount", i).Value & ""), "0.00"))
                        PrnCumAmounts = Val(Format(PrnCumAmounts, "0.00"))
                    Next
                    startodd = True
                    ' startodd is False only for a positive odd CurPrint. For 5, Int(5/2)*2 is 4,
                    ' so 5 - 4 = 1 and startodd is False. For 4 the difference is 0 and startodd
                    ' stays True.
                    If CurPrint - Val(Int(CurPrint / 2) * 2) = 1 And CurPrint > 0 Then startodd = False
                    If SKPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                    ' Resets the row pointer and the weight and amount totals, then prints one
                    ' copy through SKPrintTran. It then clears the form and calls CmdAdd_Click so
                    ' the form is ready for a new entry, with focus on LstAll.
                    Currow = 0 : StrTotWt = 0 : StrTotAmt = 0 : SKPrintTran.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName : SKPrintTran.PrinterSettings.Copies = 1 : SKPrintTran.Print() : cls() : CmdAdd_Click(CmdAdd, SKClick) : LstAll.Focus()
                End If
                ' Only these two codes are asked about the undertaking form. UndertakingForm is
                ' True only for the duration of that single Print call.
                If UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "IIIII" Then
                    If MsgBox("Under Taking Form Print", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "M.Arun") = MsgBoxResult.No Then Exit Sub
                    If SKPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                    UndertakingForm = True : SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName : SKPrint.PrinterSettings.Copies = 1 : SKPrint.Print() : UndertakingForm = False
                End If
                ' Leaving here keeps the general passbook prompt below from also appearing for
                ' these company codes.
                Exit Sub
            End If
            If MsgBox("Do You Want PassBook Print", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' Passbookprint is set before the query and print run, so this print goes out as a
                ' passbook print.
                Passbookprint = True
                Printformats = 0
                If UCase(Trim(compcode)) = "SRILJ" Then Printformats = Val(InputBox("Enter the Print Format"))
                StrSavNo = cboDubSavNo.Text
                ' Uses the same query as the front-page print, with the scheme's Metal value
                ' returned in the SchemeName column.
                strSql = "select D.SchemeCode,s.cusname,s.add1,s.add2,s.Sof,s.area,s.city,s.Cell mobile,s.phone,s.pincode,D.AgentCode,Amount,JDate Rdate,SavNo,isnull((select Metal from " & MAINDB & ".dbo.scheme where schemecode=d.schemecode),'') SchemeName from SavMaster D inner join " & MAINDB & ".dbo.customer s on s.cuscode=d.cuscode where isnull(d.de,'')<>'Y' and savno='" & Replace(Trim(cboDubSavNo.Text), "'", "''") & "' "
                Rs = SKDATA(strSql, TranCon)
                If Rs.Read Then
                    If SKPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                    SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName : SKPrint.PrinterSettings.Copies = 1 : PrintCount = 0
                    If UCase(Trim(compcode)) = "SRR52" Then
                        If Val(Rs!Schemecode & "") = 1 Or Val(Rs!Schemecode & "") = 9 Then SKPrint.DefaultPageSettings.Landscape = True Else SKPrint.DefaultPageSettings.Landscape = False
                    End If
                    SKPrint.Print()
                End If

            End If
        ElseIf e.KeyCode = Keys.F6 Then
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                MsgMessage = "Enter Password for Duplicate Print" : MsgTitle = "M.Arun" : FrmMsgBox.TxtInput.PasswordChar = "*" : FrmMsgBox.TxtInput.Text = "" : MsgShow = "3" : FrmMsgBox.ShowDialog() : FrmMsgBox.TxtInput.PasswordChar = Chr(0)
                If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("DUPLICATEPRINTPASSWORD", "PARAMTEXT")) Then MsgBox("Invalid Password") : Exit Sub
            End If
            If MsgBox("Do You Want Confrim Maturity Date Release", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' SKCREATE's Boolean result selects the message. On success, MaturityDate becomes
                ' NULL for every SavMaster row with this number.
                If SKCREATE("Update SavMaster set Transfered='',MaturityDate=Null where SavNo='" & Replace(Trim(cboDubSavNo.Text), "'", "''") & "' ", TranCon) = True Then
                    MsgBox("Maturity Date Released")
                Else
                    MsgBox("Failure")
                End If
            End If
        ElseIf e.KeyCode = Keys.F7 Then
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                MsgMessage = "Enter Password for Duplicate Print" : MsgTitle = "M.Arun" : FrmMsgBox.TxtInput.PasswordChar = "*" : FrmMsgBox.TxtInput.Text = "" : MsgShow = "3" : FrmMsgBox.ShowDialog() : FrmMsgBox.TxtInput.PasswordChar = Chr(0)
                If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("DUPLICATEPRINTPASSWORD", "PARAMTEXT")) Then MsgBox("Invalid Password") : Exit Sub
            End If
            If MsgBox("Do You Want Confrim AgentCode Update", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' The agent code is the number after the backtick in the combo text. For
                ' "NAME`12", InStr finds the backtick at 5, Mid starts at 6 and Val gives 12. With
                ' no backtick InStr returns 0, Mid takes the whole text and Val of a name is 0, so
                ' the change is refused.
                If Val(Mid(cboAgent.Text, InStr(Trim(cboAgent.Text), "`") + 1)) = 0 Then MsgBox("Invalid AgentCode") : Exit Sub
                ' Besides setting the new agent, the update marks the account for house collection
                ' with HouseCollection='Y'.
                If SKCREATE("Update SavMaster set Transfered='',HouseCollection='Y',AgentCode=" & Val(Mid(cboAgent.Text, InStr(Trim(cboAgent.Text), "`") + 1)) & " where SavNo='" & Replace(Trim(cboDubSavNo.Text), "'", "''") & "'", TranCon) = True Then
                    MsgBox("Edit Succes")
                Else
                    MsgBox("Failure")
                End If
            End If

        ElseIf e.KeyCode = Keys.F8 Then
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                MsgMessage = "Enter Password for Duplicate Print" : MsgTitle = "M.Arun" : FrmMsgBox.TxtInput.PasswordChar = "*" : FrmMsgBox.TxtInput.Text = "" : MsgShow = "3" : FrmMsgBox.ShowDialog() : FrmMsgBox.TxtInput.PasswordChar = Chr(0)
                If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("DUPLICATEPRINTPASSWORD", "PARAMTEXT")) Then MsgBox("Invalid Password") : Exit Sub
            End If
            ' A blank savings number does nothing, although the password prompt above has already
            ' run.
            If Trim(cboDubSavNo.Text) <> "" Then
                ' OkCancel (1) plus AbortRetryIgnore (2) adds up to 3, the Yes/No/Cancel button
                ' set, and Question adds the icon. Cancel matches neither test below, so nothing
                ' is written.
                Dim str1 As String = MsgBox("Remainder [Y] Yes   [N] No [CANCEL] Exit This Savings No : " & Trim(cboDubSavNo.Text), MsgBoxStyle.OkCancel + MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore, "M.Arun")
                If str1 = vbYes Then
                    If SKCREATE("UpDate SavMaster Set Transfered='',Remainder='Y' where SavNo='" & Replace(Trim(cboDubSavNo.Text), "'", "''") & "'", TranCon) = False Then
                        MsgBox("Error Kindly ReTry")
                    Else
                        MsgBox("Success")
                    End If
                ElseIf str1 = vbNo Then
                    If SKCREATE("UpDate SavMaster Set Transfered='',Remainder='N' where SavNo='" & Replace(Trim(cboDubSavNo.Text), "'", "''") & "'", TranCon) = False Then
                        MsgBox("Error Kindly ReTry")
                    Else
                        MsgBox("Success")
                    End If
                End If
            End If
        ElseIf e.KeyCode = Keys.Enter Then
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                MsgMessage = "Enter Password for Duplicate Print" : MsgTitle = "M.Arun" : FrmMsgBox.TxtInput.PasswordChar = "*" : FrmMsgBox.TxtInput.Text = "" : MsgShow = "3" : FrmMsgBox.ShowDialog() : FrmMsgBox.TxtInput.PasswordChar = Chr(0)
                If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("DUPLICATEPRINTPASSWORD", "PARAMTEXT")) Then MsgBox("Invalid Password") : Exit Sub
            End If
            Dim strSql As String = ""
            ' A blank number ends the branch before any lookup, but only after the password prompt
            ' has already run.
            If Trim(cboDubSavNo.Text) = "" Then Exit Sub
            Dim Lstv As ListView
            ' Lstv is only another name for the cusflx list view, so the changes below appear
            ' directly in cusflx.
            Lstv = cusflx
            PICTPATH = TxtPictPath.Text
            ' Returns the customer row for the account together with a Balance column taken from
            ' SavMaster.PB, which is an empty string when there is none. State converts to True
            ' for any state other than Closed, so an open connection is closed first and then
            ' opened fresh on the next line.
            strSql = "select isnull((Select Top 1 PB from SavMaster where SavNo='" & Replace(Trim(cboDubSavNo.Text), "'", "''") & "'),'') Balance,* from " & MAINDB & ".Dbo.Customer where cuscode=(select cuscode from SavMaster where Savno='" & Replace(Trim(cboDubSavNo.Text), "'", "''") & "'  and isnull(de,'')<>'Y' )" : MainForm.StrSql = New SqlClient.SqlCommand(strSql, TranCon) : If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery() : MainForm.RSS = MainForm.StrSql.ExecuteReader()
            R = 0
            Dim Custcode As Double = 0
            ' Each row clears the list view first, so only the last customer row read is left on
            ' screen. R counts the rows for the check after the loop.
            While MainForm.RSS.Read
                Lstv.Clear()
                Custcode = Val(MainForm.RSS!Cuscode & "")
                ' The customer name becomes the single column header, 500 pixels wide, and the
                ' detail lines follow as items.
                Lstv.Columns.Add(IIf(MainForm.RSS!cusname & "" = "", "", MainForm.RSS!cusname), 500, HorizontalAlignment.Left)
                CustomerName = IIf(MainForm.RSS!cusname & "" = "", "", MainForm.RSS!cusname) : Salutation = IIf(MainForm.RSS!Salutation & "" = "", "", MainForm.RSS!Salutation)
                ' The codes on this line keep the bare name. For all others the salutation is put
                ' in front with a dot, so "Dr" and "X" give "Dr.X". Without a salutation the
                ' prefix is "Mr/Ms.".
                If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "CPRVK" Or UCase(Trim(compcode)) = "CPRPP" Or UCase(Trim(compcode)) = "CPRPK" Or UCase(Trim(compcode)) = "CPRRP" Or UCase(Trim(compcode)) = "CPRSK" Or UCase(Trim(compcode)) = "CPRSY" Or UCase(Trim(compcode)) = "CPRER" Or UCase(Trim(compcode)) = "CPRSV" Or UCase(Trim(compcode)) = "CPRTC" Or UCase(Trim(compcode)) = "CPRSG" Or UCase(Trim(compcode)) = "CPRCO" Then
                Else
                    If Trim(Salutation) <> "" Then CustomerName = Salutation & "." & CustomerName Else CustomerName = "Mr/Ms." & CustomerName
                End If
                Dim Str As String
                ' Each part of the customer's details is added as one item, and only when it is
                ' not blank. The items follow a fixed order ending with phone and mobile, so
                ' missing fields leave no empty lines.
                Str = "" : Str = IIf(MainForm.RSS!sof & "" = "", "", MainForm.RSS!sof) : If Trim(Str) <> "" Then Lstv.Items.Add(Trim(Str))
                Str = "" : Str = IIf(MainForm.RSS!cof & "" = "", "", MainForm.RSS!cof) : If Trim(Str) <> "" Then Lstv.Items.Add(Trim(Str))
                Str = "" : Str = IIf(MainForm.RSS!doorno & "" = "", "", MainForm.RSS!doorno) : If Trim(Str) <> "" Then Lstv.Items.Add(Trim(Str))
                Str = "" : Str = IIf(MainForm.RSS!add1 & "" = "", "", MainForm.RSS!add1) : If Trim(Str) <> "" Then Lstv.Items.Add(Trim(Str))
                Str = "" : Str = IIf(MainForm.RSS!add2 & "" = "", "", MainForm.RSS!add2) : If Trim(Str) <> "" Then Lstv.Items.Add(Trim(Str))
                Str = "" : Str = IIf(MainForm.RSS!add3 & "" = "", "", MainForm.RSS!add3) : If Trim(Str) <> "" Then Lstv.Items.Add(Trim(Str))
                Str = "" : Str = IIf(MainForm.RSS!area & "" = "", "", MainForm.RSS!area) : If Trim(Str) <> "" Then Lstv.Items.Add(Trim(Str))
                ' City and pincode share one line, joined by three spaces. Trimming removes the
                ' padding when one of them is missing.
                Str = "" : Str = (IIf(MainForm.RSS!city & "" = "", "", MainForm.RSS!city) & "   " & IIf(MainForm.RSS!pincode & "" = "", "", MainForm.RSS!pincode)) : If Trim(Str) <> "" Then Lstv.Items.Add(Trim(Str))
                Str = "" : Str = IIf(MainForm.RSS!phone & "" = "", "", MainForm.RSS!phone) : If Trim(Str) <> "" Then Lstv.Items.Add(Trim(Str))
                Str = "" : ChkBalance.Checked = False
                ' A Balance value of "Y", in any letter case, ticks ChkBalance. Any other value
                ' leaves it cleared.
                Str = IIf(MainForm.RSS!Balance & "" = "", "", MainForm.RSS!Balance)
                If UCase(Trim(Str)) = "Y" Then ChkBalance.Checked = True
                ' MobileNo is reset for each row and stays blank unless the Cell field has text.
                Str = "" : Str = IIf(MainForm.RSS!Cell & "" = "", "", MainForm.RSS!Cell) : MobileNo = ""
                If Trim(Str) <> "" Then
                    Lstv.Items.Add(Trim(Str))
                    MobileNo = Trim(Str)
                End If
                PictSavname = ""
                ' The stored picture name is used for both the photo and the signature. For
                ' "123.jpg", the photo is PICTPATH\123.jpg and the signature is
                ' PICTPATH\Sign123.jpg. A missing file, or a NULL name, loads sksun.jpg from the
                ' program folder into both picture boxes of the pair.
                If MainForm.RSS!pictpath Is System.DBNull.Value = False Then
                    PictSavname = MainForm.RSS!pictpath
                    If Dir(PICTPATH & "\" & PictSavname, FileAttribute.Normal) <> "" Then PhotoPicture.Load(PICTPATH & "\" & PictSavname) : PhotoPicture1.Load(PICTPATH & "\" & PictSavname) Else PhotoPicture.Load(SKCurDir & "\sksun.jpg") : PhotoPicture1.Load(SKCurDir & "\sksun.jpg")
                    If Dir(PICTPATH & "\Sign" & PictSavname, FileAttribute.Normal) <> "" Then PhotoSignature.Load(PICTPATH & "\Sign" & PictSavname) : PhotoSignature1.Load(PICTPATH & "\Sign" & PictSavname) Else PhotoSignature.Load(SKCurDir & "\sksun.jpg") : PhotoSignature1.Load(SKCurDir & "\sksun.jpg")
                Else
                    PhotoPicture.Load(SKCurDir & "\sksun.jpg") : PhotoPicture1.Load(SKCurDir & "\sksun.jpg") : PhotoSignature.Load(SKCurDir & "\sksun.jpg") : PhotoSignature1.Load(SKCurDir & "\sksun.jpg")
                End If
                R = R + 1

            End While
            ' No customer row means the savings number has no customer that matches, so nothing
            ' further is loaded.
            If R = 0 Then MsgBox("Party Name Invalid") : Exit Sub
            EntMode = 2
            LstAll.Enabled = True
            ' Fills the customer list from MainCon with only the customer just found, then selects
            ' it. Calling LstAll_KeyDown with E1 runs that list's key handling for the selected
            ' customer, as if the key had been pressed.
            LstAll = FillListView(LstAll, 550, "select CusName Name,CusCode Code from Customer where isnull(cusname,'')<>'' and isnull(de,'')<>'Y' and cuscode=" & Val(Custcode) & " Order By CusName", MainCon, "")
            LstAll.Items(0).Selected = True
            LstAll.Focus()
            LstAll_KeyDown(LstAll, E1)
            Dim RsSav As SqlDataReader = Nothing
            ' Reads the full savings master row, ignoring deleted rows, to fill the account fields
            ' on the form.
            RsSav = SKDATA("select * from SavMaster where isnull(de,'')<>'Y' and SavNo='" & Replace(Trim(cboDubSavNo.Text), "'", "''") & "'", TranCon)
            If RsSav.Read Then
                TxtCloseSavNo.Text = Trim(RsSav!SavNoPre & "")
                EAmount = Val(RsSav!Amount & "")
                Dim ESchemeCode As Integer = Val(RsSav!Schemecode & "")
                TxtAmount.Text = EAmount
                TxtFromDay.Text = Val(RsSav!FromColDate & "")
                TxtToDay.Text = Val(RsSav!ToColDate & "")
                TxtNominee.Text = UCase(Trim(RsSav!Nominee & ""))
                CboNomineeType.Text = UCase(Trim(RsSav!NomineeType & ""))
                ' Collection type "D" shows DAILY and "W" shows WEEKLY. Any other value, including
                ' blank or NULL, shows MONTHLY.
                If UCase(Trim(RsSav!CollectionType & "")) = "D" Then cbocollectiontype.Text = "DAILY" Else If UCase(Trim(RsSav!CollectionType & "")) = "W" Then cbocollectiontype.Text = "WEEKLY" Else cbocollectiontype.Text = "MONTHLY"
                If UCase(Trim(RsSav!HouseCollection & "")) = "Y" Then cbohome.Text = "YES" Else cbohome.Text = "NO"
                ' Both combos are filled with only the account's own agent or scheme, and the
                ' first item is shown. Code later takes the scheme code from CboScheme.Text after
                ' a backtick, so the displayed text is expected to carry the code in that form.
                cboAgent = FillComboBox(cboAgent, "select AgentName Name,AgentCode Code from AgentMaster where isnull(de,'')<>'Y' and AgentCode=" & Val(RsSav!AgentCode & "") & " order by AgentName", MainCon, "") : If cboAgent.Items.Count > 0 Then cboAgent.Text = cboAgent.Items(0)
                CboScheme = FillComboBox(CboScheme, "select SchemeName Name,SchemeCode Code from Scheme where isnull(Active,'')<>'N' and SchemeCode=" & Val(ESchemeCode) & "  order by SchemeName", MainCon, "") : If CboScheme.Items.Count > 0 Then CboScheme.Text = CboScheme.Items(0)
                Dim str As String = ""
                str = SKPARAMCONTROL("SAVINGSCODE", "ParamLong")
                ' SAVINGSCODE must be set as a non-zero number. The history grid filters its rows
                ' by Cuscode equal to this value, so without it the grid is not loaded.
                If Val(str) = 0 Then MsgBox("Please Set SAVINGSCODE in ParamControl") : Exit Sub
                savCode = Val(str)
                ' SELECT INTO creates the per-node scratch table SKSavTran plus Node_ID in the
                ' report database. SKCLEAR is called on that name first, and the Node_ID suffix
                ' gives each node its own table.
                SKCLEAR("SKSavTran" & Node_ID, RepTranCon)
                ' UNION ALL keeps every matching row from both savtran and savtranl. Both sides
                ' are filtered by savings number, by the scheme code parsed from CboScheme and by
                ' excluding deleted rows.
                str = "select * INTO  " & RepTranDB & ".Dbo.SKSavTran" & Node_ID & " from savtran where  isnull(de,'')<>'Y' and savno='" & Replace(Trim(cboDubSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " union all select * from savtranl where  isnull(de,'')<>'Y' and savno='" & Replace(Trim(cboDubSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & ""
                SKCREATE(str, TranCon)
                Dim RowCount As Integer = 0
                Dim myconnection As SqlConnection = New SqlClient.SqlConnection()
                myconnection.ConnectionString = TranStr : myconnection.Open()
                ' TotWt is a running weight: the sum over rows of the same account and scheme
                ' whose instalment number and date are not later than the current row's. RecType
                ' is 'Advance' when RecDate is after the server date, so with a server date of the
                ' 10th, a receipt dated the 12th is Advance. Rows are sorted by RecDate and then
                ' No_Ins.
                Dim InstSql As SqlDataAdapter = New SqlClient.SqlDataAdapter("Select floor(No_Ins) No,convert(varchar, Recdate, 103) RDate,Amount,Weight,Rate,Flag,RecIssNo,(select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=s.upstaff) Oper_Name,Remarks,convert(varchar, Chqdate, 103) ChqDate,ChQNo,Node_Id,(Select top 1 Branch from " & MAINDB & ".dbo.Branch where BranchCode=S.Branch)Branch,RefNo,Rno,isnull((select sum(isnull(Weight,0)) from  " & RepTranDB & ".Dbo.SKSavTran" & Node_ID & " where Cuscode=" & savCode & " and Savno=S.Savno and SchemeCode=S.SchemeCode and no_ins<=s.no_ins and recdate<=s.recdate),0) TotWt,UpStaff,schemecode,(case when RecDate>'" & Format(ServerDate, "dd/MMM/yyyy") & "' then 'Advance' else 'Receipt' end) RecType,Recdate,(select top 1 AgentName from " & MAINDB & ".Dbo.AgentMaster where AgentCode=s.AgentCode) AgentName,convert(varchar, UpDated, 103) + '  ' + LTrim(Right(CONVERT(VARCHAR(20), UpTime, 100),7)) EntryTime,BonusDetails,BonusAmt,(Select Top 1 MaturityDate from " & TRANDB & ".Dbo.SavMaster where SavNo=S.SavNo) MaturityDate from  " & RepTranDB & ".Dbo.SKSavTran" & Node_ID & " S where Cuscode=" & savCode & " and SavNo='" & Replace(Trim(cboDubSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " order by RecDate,No_Ins", myconnection)
                Dim MyDataSet As DataSet = New DataSet()
                InstSql.Fill(MyDataSet, "SKSavTranl" & Node_ID)
                With DataProduct
                    .DataSource = Nothing
                    .DataSource = MyDataSet.Tables("SKSavTranl" & Node_ID)
                    ' Column widths and visibility are set by position in the SELECT list above.
                    ' Hidden columns 13 to 17 are RefNo, Rno, TotWt, UpStaff and schemecode, and
                    ' 20 and 21 are AgentName and EntryTime. Reordering that SELECT list shifts
                    ' all of these.
                    .Columns(0).Width = 25 : .Columns(1).Width = 75 : .Columns(2).Width = 60 : .Columns(3).Width = 50 : .Columns(4).Width = 50 : .Columns(5).Width = 20 : .Columns(6).Width = 60 : .Columns(13).Visible = False : .Columns(14).Visible = False : .Columns(15).Visible = False : .Columns(16).Visible = False : .Columns(17).Visible = False
                    .Columns(20).Width = 150 : .Columns(21).Width = 125
                    .RowsDefaultCellStyle.BackColor = Color.FromArgb(204, 225, 255)
                    For I As Integer = 0 To .Rows.Count - 1
                        ' Advance rows are shown in yellow against the light blue used for all
                        ' other rows. The check reads the RecType column by name, so it does not
                        ' depend on column order.
                        If UCase(Trim(.Item("RecType", I).Value & "")) = "ADVANCE" Then .Rows(I).DefaultCellStyle.BackColor = Color.Yellow
                    Next
                    .Refresh()
                End With
            End If
            ' Only the local reference is released. The cusflx control and its contents stay as
            ' they were filled.
            Lstv = Nothing
        End If
    End Sub
End Class
