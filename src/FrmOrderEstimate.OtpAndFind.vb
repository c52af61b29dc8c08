' Sends a six-digit one-time code by queuing it in SMSTable for one or two mobile numbers chosen
' by company code, logs it, then keeps asking the user for the code until it matches a message
' already marked sent, setting OTPPass. The find-combo handlers hide the find panel, keep the
' chosen text in FindResult, and for the sales grid copy it into the current cell.
Imports C1.Win.C1FlexGrid
Imports System.Data.SqlClient

Partial Public Class FrmOrderEstimate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' AlertMsg is only appended to the input prompt, while SendMessages prefixes the stored
    ''' message and is also the key used to find that message again when the code is checked.
    ''' </summary>
    Private Sub OTP(AlertMsg As String, SendMessages As String)
        Dim InsertSTR As String = "", TotalInsertSTR As String
        Dim RS1 As SqlDataReader = Nothing
        Dim Otp As String, Rand As String, T2_Str As String = ""
        Dim ToMobileNO As String
        ' The company code picks the recipient, and only the second group also gets a second
        ' number in T2_Str, which later adds a second SMS row and widens every Mobile filter.
        If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
            ToMobileNO = "9000000001"
        ElseIf UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" Or UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Then
            ToMobileNO = "9000000002"
            T2_Str = "9000000003"
        ElseIf UCase(Trim(conset.compcode)) = "SRRG0" Or UCase(Trim(conset.compcode)) = "NNNNN" Or UCase(Trim(conset.compcode)) = "SRRQ0" Or UCase(Trim(conset.compcode)) = "AEJ12" Then
            ToMobileNO = "9000000004"
        ElseIf UCase(Trim(conset.compcode)) = "DDDDD" Or UCase(Trim(conset.compcode)) = "SRR11" Then
            ToMobileNO = "9000000005"
        Else
            ToMobileNO = "9000000001"
        End If
        If Trim(ToMobileNO) = "" Then MsgBox("Invalid Cell No") : Exit Sub
        Using Rng As New System.Security.Cryptography.RNGCryptoServiceProvider
            Dim RandBytes(3) As Byte
            Rng.GetBytes(RandBytes)
            ' Four random bytes give an unsigned value that is reduced modulo one million and
            ' zero-padded, so 1234567 becomes "234567" and 42 becomes "000042".
            Otp = (BitConverter.ToUInt32(RandBytes, 0) Mod 1000000UI).ToString("000000")
        End Using
        If Trim(Otp) = "" Then MsgBox("Kindly ReTry.") : Exit Sub
        ' Older queued rows for the same numbers are marked sent and moved to the ORDELVS port, so
        ' only the new row matches the ORDELV filters used below.
        If conset.SKCREATE(("UpDate SMSTable Set Send='Y',PortNo='" & Trim(conset.Node_ID) & "ORDELVS' where Mobile in('" & Trim(ToMobileNO) & "'" & IIf(Trim(T2_Str) = "", "", ",'" & Trim(T2_Str) & "'") & ") and PortNo='" & Trim(conset.Node_ID) & "ORDELV' "), conset.MainCon) = False Then MsgBox("Update Error Kindly ReTry") : Exit Sub

        ' The column list and the value list are built in step, with the message stored as
        ' SendMessages, two spaces, "OTP : " and the code, and dated from the bill date picker
        ' rather than the current date.
        InsertSTR = "Message" : TotalInsertSTR = "'" & Replace(SendMessages, "'", "''") & "  OTP : " & Otp & "'" : InsertSTR = InsertSTR & ",INSERTDATE" : TotalInsertSTR = TotalInsertSTR & ",'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "'" : InsertSTR = InsertSTR & ",INSERTTIME" : TotalInsertSTR = TotalInsertSTR & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
        InsertSTR = InsertSTR & ",SEND" : TotalInsertSTR = TotalInsertSTR & ",'N'" : InsertSTR = InsertSTR & ",PORTNO" : TotalInsertSTR = TotalInsertSTR & ",'" & Trim(conset.Node_ID) & "ORDELV'"
        InsertSTR = InsertSTR & ",Node_Id" : TotalInsertSTR = TotalInsertSTR & ",'" & Trim(conset.Node_ID) & "'"
        InsertSTR = InsertSTR & ",CUSCODE"
        ' The trailing 0 is the CUSCODE value; each insert appends the Mobile value itself.
        InsertSTR = InsertSTR & ",Mobile" : TotalInsertSTR = TotalInsertSTR & ",0"

        ' Each recipient gets its own row with send flag 'N'.
        If conset.SKCREATE(("insert into SMSTable(" & InsertSTR & ") values (" & TotalInsertSTR & ",'" & Trim(ToMobileNO) & "')"), conset.MainCon) = False Then MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "M.Raman") : Exit Sub
        If Trim(T2_Str) <> "" Then
            If conset.SKCREATE(("insert into SMSTable(" & InsertSTR & ") values (" & TotalInsertSTR & ",'" & Trim(T2_Str) & "')"), conset.MainCon) = False Then MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "M.Raman") : Exit Sub
        End If
        ' LogReport is written on TranCon and records the second number when there is one,
        ' otherwise the first.
        If conset.SKCREATE(("insert into LogReport(" & InsertSTR & ") values (" & TotalInsertSTR & ",'" & Trim(IIf(Trim(T2_Str) = "", ToMobileNO, T2_Str)) & "')"), conset.TranCon) = False Then MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "M.Raman") : Exit Sub

        Do
            conset.MsgMessage = "Enter OTP " & AlertMsg
            ' Input is masked with asterisks during the dialog, and the mask is cleared afterwards
            ' because the dialog is reused elsewhere.
            conset.MsgTitle = "M.Raman" : FrmMsgBox.TxtInput.PasswordChar = "*"c : FrmMsgBox.TxtInput.Text = "" : conset.MsgShow = "3" : FrmMsgBox.ShowDialog() : FrmMsgBox.TxtInput.PasswordChar = Chr(0)
            ' An empty entry ends the loop with OTPPass left unchanged.
            If UCase(Trim(conset.MsgReturn)) = "" Then MsgBox("Invalid OTP") : Exit Do
            Rand = Trim(conset.MsgReturn) : RS1 = conset.SKDATA(("Select * from SMSTable where Mobile in('" & Trim(ToMobileNO) & "'" & IIf(Trim(T2_Str) = "", "", ",'" & Trim(T2_Str) & "'") & ") and Message like '" & Replace(SendMessages, "'", "''") & "%' and insertDate='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' and isnull(Send,'')<>'Y' and PortNo='" & Trim(conset.Node_ID) & "ORDELV' "), conset.MainCon)
            ' While the queued message is still unsent, any entry is rejected and the prompt
            ' repeats.
            If RS1.Read = True Then MsgBox("Invalid Code") : Continue Do
            ' A code passes only if a sent row's message matches SendMessages plus the entered
            ' code exactly.
            RS1 = conset.SKDATA(("Select * from SMSTable where Mobile in('" & Trim(ToMobileNO) & "'" & IIf(Trim(T2_Str) = "", "", ",'" & Trim(T2_Str) & "'") & ") and insertDate='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' and isnull(Send,'')='Y' and PortNo='" & Trim(conset.Node_ID) & "ORDELV' and Message='" & Replace(SendMessages, "'", "''") & "  OTP : " & Replace(Trim(Rand), "'", "''") & "'"), conset.MainCon)
            If RS1.Read = True Then OTPPass = True : Exit Do
            MsgBox("Invalid Code")
        Loop

    End Sub

    Private Sub CboFind_Enter(sender As Object, e As System.EventArgs) Handles CboFind.Enter
        ' Paired with the call using 0 on Leave.
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Escape clears FindResult, while Return keeps the combo text; both hide the panel and return
    ''' focus to the sales grid when it is the target.
    ''' </summary>
    Private Sub CboFind_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboFind.KeyDown
        If e.KeyCode = Keys.Escape Then
            FindResult = ""
            PanelFind.Visible = False
            If SalesManCodeGrid = "SALES" Then
                MsfSA.Row = MsfSA.Row
                MsfSA.Col = MsfSA.Col
                MsfSA.Focus()
            End If
        ElseIf e.KeyCode = Keys.Return Then
            FindResult = CboFind.Text
            PanelFind.Visible = False
            If SalesManCodeGrid = "SALES" Then
                ' The text after the first backtick goes into the cell, so "ABC`S01" stores "S01";
                ' with no backtick InStr gives 0 and the whole text is stored.
                MsfSA(MsfSA.Row, MsfSA.Col) = Trim(Mid(CboFind.Text, InStr(CboFind.Text, "`") + 1))
                MsfSA.Row = MsfSA.Row
                MsfSA.Col = MsfSA.Col
                MsfSA.Focus()
            End If
        End If
    End Sub

    Private Sub CboFind_Leave(sender As Object, e As System.EventArgs) Handles CboFind.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
