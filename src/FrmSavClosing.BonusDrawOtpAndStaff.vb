' Closes a savings-scheme account on this form by working out the draw bonus and totals,
' confirming the closing with a one-time code texted to the customer, and checking the staff name
' entered. BonusDetailDraw reads the scheme's draw setup and writes the bonus and total amounts
' into the form's text boxes and the BonusAmt, BonusWt and DrawIns fields. OTP queues a message
' row in SMSTable and asks the user to type the code. It sets OTPPass only when a row already
' marked sent matches the message rebuilt from that code. OTP shares the Messages and StrColumn
' fields, so Messages must hold the base message text on entry for every case except the
' scheme-closing text under the listed company codes.
Partial Public Class FrmSavClosing
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The bonus is the draw amount less the instalments it covers. It is written only when the
    ''' paid amount reaches that cover; otherwise TxtBonusAmt keeps whatever it already held. The
    ''' weight fields are cleared.
    ''' </summary>
    Private Sub BonusDetailDraw()
        Dim BlankDraw As Double, RecIns As Double = 0, RecWt As Double = 0
        Dim Msg As String, Count As Integer, TotIns As Integer = 0
        Dim ActInst As Integer, FixedDraw As Boolean = False, FireStgeCus As Boolean = False, RetAmt As Double = 0
        Dim dtAct As Date, Mode As String
        Dim Rs As SqlClient.SqlDataReader = Nothing

        Msg = ""
        RetAmt = 0 : TotIns = 0 : ActInst = 0
        FixedDraw = False : FireStgeCus = False
        BlankDraw = 0 : RecIns = 0
        ' An account without a join date leaves dtAct unset.
        DrawIns = 0 : If Trim(JDate) <> "" Then dtAct = JDate
        FixedDraw = False

        ' The scheme code is the number after the backtick in the combo text. Ordering by No_Ins
        ' means only the open, undeleted draw with the fewest instalments on or before the receipt
        ' date is used.
        Rs = SKDATA("select * from DrawFixMaster where schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and isnull(de,'')<>'Y' and isnull(Closed,'')<>'Y' and DrawDate<='" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "' order by No_Ins ", MainCon)
        If Rs.Read Then
            ' Example: Ins_Amount 1000 and No_Ins 11 give 11000. If TxtAmount is 11000 and
            ' Draw_Amount is 12000, the bonus becomes 1000.
            If Val(Val(Rs!Ins_Amount & "") * Val(Rs!No_Ins & "")) <= Val(TxtAmount.Text) Then
                TxtBonusAmt.Text = Val(Rs!Draw_Amount & "") - Val(Val(Rs!Ins_Amount & "") * Val(Rs!No_Ins & ""))
            End If
            ' DrawIns is set whenever a draw row exists, even if the bonus was not applied. It
            ' stays 0 when there is no row.
            DrawIns = Val(Rs!No_Ins & "")
        End If

        ' For company AEJ12, once the paid instalments reach SavMonth1, the account's own Amount
        ' from SavMaster replaces the draw bonus.
        If Val(SavMonth1) <= Val(TxtNo_Ins.Text) And UCase(compcode) = "AEJ12" Then
            Rs = SKDATA("select * from SavMaster where savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)), TranCon)
            If Rs.Read Then
                TxtBonusAmt.Text = Val(Rs!Amount & "")
            End If
            TxtBonusAmt.Text = Format(Val(TxtBonusAmt.Text), "0.00")
        Else
            TxtBonusAmt.Text = Format(Val(TxtBonusAmt.Text), "0.00")
        End If
        BonusAmt = Val(TxtBonusAmt.Text)

        TxtTotalAmt.Text = Format(Val(TxtAmount.Text) + Val(TxtBonusAmt.Text), "0.00")

        TxtWeight.Text = ""
        TxtBonusWt.Text = ""

        ' TxtBonusWt was just emptied, so BonusWt always ends as 0 here.
        BonusWt = Val(TxtBonusWt.Text)

        TxtTotalWt.Text = ""
        TxtTotalWtSAllow.Text = ""
    End Sub

  
    ''' <summary>
    ''' The code goes out through a queued SMSTable row. It is checked against rows that have been
    ''' marked sent, so verification waits until the queued row's Send flag becomes Y.
    ''' </summary>
    Private Sub OTP(ByVal CellNo As String, ByVal StrID As String, ByVal StrSavNo As String, _
                    ByVal TemplateID As String)
        Dim MobileNo As String, PortNo As String, OTPRef As String
        Dim StrValue As String, Rs As SqlClient.SqlDataReader = Nothing
        OTPRef = Nothing

        Dim MsgPass As String, TimeStr As String, MsgPassEncrypt As String
        MobileNo = CellNo
        With MobileNo
            If Trim(MobileNo) = "" Then
                MsgBox("Invalid Cell No")
                Exit Sub
            End If
        End With

        Dim OTPBytes(3) As Byte
        Using Rng As New System.Security.Cryptography.RNGCryptoServiceProvider
            Rng.GetBytes(OTPBytes)
        End Using
        ' Four random bytes form an unsigned integer, and mod 1000000 keeps six digits. Example:
        ' 1234567 gives "234567"; 42 gives "000042".
        OTPRef = Format(BitConverter.ToUInt32(OTPBytes, 0) Mod 1000000UI, "000000")
        If Trim(OTPRef) = "" Then
            MsgBox("Kindly ReTry.")
            Exit Sub
        End If

        Dim SqlMobile As String = Replace(Trim(MobileNo), "'", "''")
        ' The port key joins Node_ID and StrID, e.g. "N1" and "SAVCLO" give "N1SAVCLO".
        Dim SqlPort As String = Replace(Trim(Node_ID) & "" & Trim(StrID), "'", "''")
        Dim SqlNode As String = Replace(Trim(Node_ID), "'", "''")
        Dim SqlTemplate As String = Replace(Trim(TemplateID), "'", "''")

        ' Earlier rows for this mobile and port are marked sent and moved to port "N1SAVCLOS".
        ' This keeps an older code from matching the checks below.
        If Not SKCREATE("UpDate SMSTable Set Send='Y'" _
                & ",PortNo='" & SqlPort _
                & "S' where Mobile='" & SqlMobile & "' and PortNo='" & SqlPort _
                & "' ", MainCon) Then MsgBox("Update Error Kindly ReTry") : Exit Sub

        Dim SMS As String = ""
        StrColumn = "Message"
        ' For the scheme-closing text under these company codes, the code sits inside the
        ' sentence. SMS keeps a masked copy so the typed code can be put back in later.
        If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or _
            UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
            If UCase(Trim(StrID)) = "SAVCLO" Then

                Dim SignAut As String = ""
                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Then
                    SignAut = " Scheme Closing Confirmation. OTP share only @LORLABEX,Market Road,Northtown."
                ElseIf UCase(Trim(compcode)) = "SRRI0" Then
                    SignAut = " Scheme Closing Confirmation. OTP share only @LORLABEX,Four Roads,Westvale."
                ElseIf UCase(Trim(compcode)) = "SRRC8" Then
                    SignAut = " Scheme Closing Confirmation. OTP share only @LORLABEX,Bypass Road,Southfield."
                Else
                    SignAut = " Scheme Closing Confirmation. OTP share only @LORLABEX,Market Road,Northtown."
                End If
                Messages = "Dear Customer Your OTP " & OTPRef & " for " & StrSavNo & SignAut
                SMS = "Dear Customer Your OTP XXXXXXXXXXXXX for " & StrSavNo & SignAut
            Else
                ' In every other case, SMS is the base text without the code, and the code is
                ' appended after "  OTP : ".
                SMS = Messages
                Messages = Messages & "  OTP : " & OTPRef
            End If

        Else
            SMS = Messages
            Messages = Messages & "  OTP : " & OTPRef
        End If
        StrValue = "'" & Replace(Messages, "'", "''") & "'"

        StrColumn = StrColumn & ",INSERTDATE"
        StrValue = StrValue & ",'" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "'"
        StrColumn = StrColumn & ",INSERTTIME"
        ' The time parts are not zero-padded, e.g. 9:05:03 is stored as "9:5:3".
        StrValue = StrValue & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"

        StrColumn = StrColumn & ",SEND"
        StrValue = StrValue & ",'N'"
        StrColumn = StrColumn & ",PORTNO"
        StrValue = StrValue & ",'" & SqlPort & "'"
        StrColumn = StrColumn & ",Node_Id"
        StrValue = StrValue & ",'" & SqlNode & "'"
        StrColumn = StrColumn & ",TemplateId"
        StrValue = StrValue & ",'" & SqlTemplate & "'"
        ' CUSCODE is listed before Mobile, so it gets the value 0 and Mobile gets the number.
        StrColumn = StrColumn & ",CUSCODE"

        StrColumn = StrColumn & ",Mobile"
        StrValue = StrValue & ",0"
        StrValue = StrValue & ",'" & SqlMobile & "'"

        If Not SKCREATE("insert into SMSTable(" & StrColumn & ") values (" & StrValue & ")", MainCon) Then MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "S.Solsatro") : Exit Sub
        ' The same column and value lists go to LogReport on the other connection.
        If Not SKCREATE("insert into LogReport(" & StrColumn & ") values (" & StrValue & ")", TranCon) Then MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "S.Solsatro") : Exit Sub
' Every rejection below returns here to ask again. Only a blank entry or a failed insert leaves
' the method.
PassOTP:
        MsgMessage = "Enter OTP"
        MsgTitle = "S.Solsatro"
        FrmMsgBox.TxtInput.PasswordChar = "*"
        FrmMsgBox.TxtInput.Text = ""
        MsgShow = "3"
        FrmMsgBox.ShowDialog()
        FrmMsgBox.TxtInput.PasswordChar = Nothing
        ' A blank entry cancels the check without setting OTPPass.
        If UCase(Trim(MsgReturn)) = "" Then : MsgBox("Invalid OTP") : Exit Sub : End If
        Dim OTPCode As String
        OTPCode = Trim(MsgReturn)
        ' If the queued row is still unsent, the code is refused and the user is asked again.
        Rs = SKDATA("Select * from SMSTable where Mobile='" & SqlMobile & "' " & _
        " and Message like '" & Replace(Messages, "'", "''") & "%' and insertDate='" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "' and isnull(Send,'')<>'Y' and PortNo='" & SqlPort & "' ", MainCon)
        If Rs.Read Then MsgBox("Invalid Code") : GoTo PassOTP
        ' The expected message is rebuilt from the typed code, using the same shape as the one
        ' queued above.
        If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or _
       UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
            If UCase(Trim(StrID)) = "SAVCLO" Then
                Messages = Replace(SMS, "XXXXXXXXXXXXX", Trim(OTPCode), 1, -1, CompareMethod.Binary)
            Else
                Messages = SMS
                Messages = Messages & "  OTP : " & Trim(OTPCode)
            End If

        Else
            Messages = SMS
            Messages = Messages & "  OTP : " & Trim(OTPCode)
        End If
        ' A match needs the exact message, the same date and port, and Send already set to Y.
        Rs = SKDATA("Select * from SMSTable where Mobile='" & SqlMobile & "'" & _
       " and insertDate='" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "' and isnull(Send,'')='Y' and PortNo='" & SqlPort & "' and Message='" & Replace(Messages, "'", "''") & "'", MainCon)
        If Rs.Read Then
            ' Moving the matched row to port "N1SAVCLO1" stops the same code from passing twice.
            ' OTPPass is set only after this update succeeds.
            If Not SKCREATE("UpDate SMSTable Set PortNo='" & SqlPort & "" & _
       "1' where Mobile='" & SqlMobile & "'" & _
       " and insertDate='" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "' and isnull(Send,'')='Y' and PortNo='" & SqlPort & "' and Message='" & Replace(Messages, "'", "''") & "'", MainCon) Then MsgBox("UpDate Error") : GoTo PassOTP Else OTPPass = True
        Else
            MsgBox("Invalid Code") : GoTo PassOTP
        End If
    End Sub
   
    Private Sub CboStaff_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStaff.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboStaff_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStaff.KeyDown
        Dim Rs As SqlClient.SqlDataReader

        ' Enter accepts a blank name. A name must belong to an operator who is neither retired nor
        ' deleted; otherwise focus stays on the combo.
        If e.KeyCode = Keys.Enter Then
            If Trim(CboStaff.Text) <> "" Then
                Rs = Nothing
                Rs = SKDATA("Select * from Operator where isnull(Retd,'')<>'Y' and isnull(de,'')<>'Y' and Oper_ShName='" & Replace(Trim(CboStaff.Text), "'", "''") & "'", MainCon)
                If Not Rs.Read Then
                    MsgBox("Invalid Staff") : Exit Sub
                End If
            End If
            TxtRemarks.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the list with those operators' short names, and F4 is sent to drop it
            ' open.
            CboStaff = FillComboBoxNormal(CboStaff, "Select distinct Oper_SHName Name from Operator where isnull(Retd,'')<>'Y' and isnull(de,'')<>'Y' Order by Oper_ShName", MainCon, "")
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub CboStaff_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStaff.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtGRate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtGRate.TextChanged

    End Sub
End Class
