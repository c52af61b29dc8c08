' Sends a one-time code by queuing rows in SMSTable, then asks the user to type it back and sets
' OTPPass when it matches. OTP makes its own six-digit code and queues it for one or two fixed
' numbers chosen by compcode, logging one copy on TranCon. OTPCustomer queues a code supplied by
' the caller for a single customer cell number. Both first retire earlier rows on the same port,
' insert the new row with Send 'N', then loop on a masked prompt. A typed code is accepted only
' when a row marked Send 'Y' for the same port and bill date holds exactly the rebuilt message
' text.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports System.Math
Imports System.Security
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' AlertMsg only feeds the prompt. SendMessages is the prefix that both the inserted row and
    ''' the later lookups are built from.
    ''' </summary>
    Private Sub OTP(ByVal AlertMsg As String, ByVal SendMessages As String)
        Dim vbOTPCode As String
        Dim SqlField As String
        Dim SqlValues As String
        Dim MsgCode As String
        Dim MsgCode1 As String
        Dim InputOTP As String
        Dim DataReader As SqlClient.SqlDataReader
        vbOTPCode = Nothing
        SqlField = ""
        MsgCode1 = ""
        ' Codes are compared trimmed and upper-cased. The second group sends to two numbers, and
        ' every later step repeats for MsgCode1 when it is non-empty. Unlisted installations fall
        ' back to the same number as the first group.
        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
            MsgCode = "9000000001"
        ElseIf UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
            MsgCode = "9000000002"
            MsgCode1 = "9000000003"
        ElseIf UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "AEJ12" Then
            MsgCode = "9000000004"
        ElseIf UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRR11" Then
            MsgCode = "9000000005"
        Else
            MsgCode = "9000000001"
        End If
        If Trim(MsgCode) = "" Then
            MsgBox("Invalid Cell No")
            Exit Sub
        End If
        Dim OTPBytes(3) As Byte
        Using OTPRandom As New System.Security.Cryptography.RNGCryptoServiceProvider()
            OTPRandom.GetBytes(OTPBytes)
        End Using
        ' Four random bytes become an unsigned 32-bit value, and Mod 900000 plus 100000 keeps the
        ' code in 100000 to 999999, so it always has six digits. Example: 1234567 Mod 900000 =
        ' 334567, plus 100000 gives 434567.
        vbOTPCode = CStr(BitConverter.ToUInt32(OTPBytes, 0) Mod 900000UI + 100000UI)
        If Trim(vbOTPCode) = "" Then
            MsgBox("Kindly ReTry.")
            Exit Sub
        End If

        ' Earlier rows for these numbers on this node's SALES port are marked sent and moved to
        ' the SALESS port. The lookups below filter on the SALES port, so an older code can no
        ' longer pass.
        If SKCREATE("UpDate SMSTable Set Send='Y',PortNo='" & Trim(Node_ID) & "SALESS' where Mobile in('" & Trim(MsgCode) & "'" & IIf(Trim(MsgCode1) = "", "", ",'" & Trim(MsgCode1) & "'") & ") and PortNo='" & Trim(Node_ID) & "SALES' ", MainCon) = False Then
            MsgBox("Update Error Kindly ReTry")
            Exit Sub
        End If

        SqlField = "Message"
        ' The two spaces before "OTP :" are part of the stored text. The exact-match lookup below
        ' rebuilds the same string, so the two must change together.
        SqlValues = "'" & SendMessages & "  OTP : " & vbOTPCode & "'"
        SqlField = SqlField & ",INSERTDATE"
        SqlValues = SqlValues & ",'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "'"
        SqlField = SqlField & ",INSERTTIME"
        ' The time parts are not zero-padded, so 9:05:07 is stored as 9:5:7.
        SqlValues = SqlValues & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
        SqlField = SqlField & ",SEND"
        SqlValues = SqlValues & ",'N'"
        SqlField = SqlField & ",PORTNO"
        SqlValues = SqlValues & ",'" & Trim(Node_ID) & "SALES'"
        SqlField = SqlField & ",Node_Id"
        SqlValues = SqlValues & ",'" & Trim(Node_ID) & "'"
        SqlField = SqlField & ",CUSCODE"
        SqlField = SqlField & ",Mobile"
        ' CUSCODE gets 0 here. Mobile's value is the last one and is appended by each insert, so
        ' the value list is one short until then.
        SqlValues = SqlValues & ",0"
        If SKCREATE("insert into SMSTable(" & SqlField & ") values (" & SqlValues & ",'" & Trim(MsgCode) & "')", MainCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Anand")
            Exit Sub
        End If
        If Not Trim(MsgCode1) = "" Then
            If SKCREATE("insert into SMSTable(" & SqlField & ") values (" & SqlValues & ",'" & Trim(MsgCode1) & "')", MainCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Anand")
                Exit Sub
            End If
        End If

        ' One log row goes to TranCon, holding MsgCode1 when it is set and MsgCode otherwise.
        If SKCREATE("insert into LogReport(" & SqlField & ") values (" & SqlValues & ",'" & Trim(IIf(Trim(MsgCode1) = "", MsgCode, MsgCode1)) & "')", TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Anand")
            Exit Sub
        End If
' The prompt repeats from here after each wrong code. Only an empty entry, a still-unsent row or a
' match leaves the loop.
K1:
        MsgMessage = "Enter OTP " & AlertMsg
        MsgTitle = "R.Anand"
        FrmMsgBox.TxtInput.PasswordChar = "*"
        FrmMsgBox.TxtInput.Text = ""
        MsgShow = "3"
        FrmMsgBox.ShowDialog()
        FrmMsgBox.TxtInput.PasswordChar = ""
        If UCase(Trim(MsgReturn)) = "" Then
            MsgBox("Invalid OTP")
            Exit Sub
        End If
        InputOTP = Trim(MsgReturn)
        ' While any row for this message and bill date still lacks Send 'Y', the entry is refused
        ' and the method returns without prompting again.
        DataReader = SKDATA("Select * from SMSTable where Mobile in('" & Trim(MsgCode) & "'" & IIf(Trim(MsgCode1) = "", "", ",'" & Trim(MsgCode1) & "'") & ") and Message like '" & SendMessages & "%' and insertDate='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' and isnull(Send,'')<>'Y' and PortNo='" & Trim(Node_ID) & "SALES' ", MainCon)
        If DataReader.Read Then
            MsgBox("Invalid Code")
            Exit Sub
        End If
        ' The typed code has its quotes doubled and must rebuild the stored Message exactly.
        ' Because insertDate comes from DtpBillDate, changing the bill date between sending and
        ' entering makes every code fail.
        DataReader = SKDATA("Select * from SMSTable where Mobile in('" & Trim(MsgCode) & "'" & IIf(Trim(MsgCode1) = "", "", ",'" & Trim(MsgCode1) & "'") & ") and insertDate='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' and isnull(Send,'')='Y' and PortNo='" & Trim(Node_ID) & "SALES' and Message='" & SendMessages & "  OTP : " & Replace(Trim(InputOTP), "'", "''") & "'", MainCon)
        If DataReader.Read Then
            ' OTPPass is only ever set to True in these methods and never cleared.
            OTPPass = True
            Exit Sub
        End If
        MsgBox("Invalid Code")
        GoTo K1
    End Sub

    ''' <summary>
    ''' The code comes from the caller in SendOtp and sits between SendMessages and SendMessages1.
    ''' One number is used, and rows go to this node's ADADJ port.
    ''' </summary>
    Private Sub OTPCustomer(ByVal AlertMsg As String, ByVal SendMessages As String, ByVal SendMessages1 As String, ByVal SendOtp As String, ByVal TxtCellNo As String, ByVal TemplateID As String)
        Dim DataReader As SqlClient.SqlDataReader
        Dim SqlField As String = ""
        Dim SqlValues As String
        Dim InputOTP As String
        If Trim(TxtCellNo) = "" Then
            MsgBox("Invalid Cell No")
            Exit Sub
        End If

        If Trim(SendMessages) = "" Then
            MsgBox("Invalid Message")
            Exit Sub
        End If

        ' Pending rows on the ADADJ port are retired the same way as in OTP, by moving them to
        ' ADADJS.
        If SKCREATE("UpDate SMSTable Set Send='Y',PortNo='" & Trim(Node_ID) & "ADADJS' where Mobile ='" & Replace(Trim(TxtCellNo), "'", "''") & "' and PortNo='" & Trim(Node_ID) & "ADADJ' ", MainCon) = False Then
            MsgBox("Update Error Kindly ReTry")
            Exit Sub
        End If
        SqlField = "Message"
        SqlValues = "'" & SendMessages & SendOtp & SendMessages1 & "'"
        SqlField = SqlField & ",INSERTDATE"
        SqlValues = SqlValues & ",'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "'"
        SqlField = SqlField & ",INSERTTIME"
        SqlValues = SqlValues & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
        SqlField = SqlField & ",SEND"
        SqlValues = SqlValues & ",'N'"
        SqlField = SqlField & ",PORTNO"
        SqlValues = SqlValues & ",'" & Trim(Node_ID) & "ADADJ'"
        SqlField = SqlField & ",TemplateID"
        SqlValues = SqlValues & ",'" & Trim(TemplateID) & "'"
        SqlField = SqlField & ",Node_Id"
        SqlValues = SqlValues & ",'" & Trim(Node_ID) & "'"
        SqlField = SqlField & ",CUSCODE"
        SqlField = SqlField & ",Mobile"
        SqlValues = SqlValues & ",0"
        If SKCREATE("insert into SMSTable(" & SqlField & ") values (" & SqlValues & ",'" & Replace(Trim(TxtCellNo), "'", "''") & "')", MainCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Anand")
            Exit Sub
        End If
K1:
        MsgMessage = "Enter OTP for " & AlertMsg
        MsgTitle = "R.Anand"
        FrmMsgBox.TxtInput.PasswordChar = "*"
        FrmMsgBox.TxtInput.Text = ""
        MsgShow = "3"
        FrmMsgBox.ShowDialog()
        FrmMsgBox.TxtInput.PasswordChar = ""
        If UCase(Trim(MsgReturn)) = "" Then
            MsgBox("Invalid OTP")
            Exit Sub
        End If
        InputOTP = Trim(MsgReturn)
        DataReader = SKDATA("Select * from SMSTable where Mobile ='" & Replace(Trim(TxtCellNo), "'", "''") & "' and Message like '" & SendMessages & "%' and insertDate='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' and isnull(Send,'')<>'Y' and PortNo='" & Trim(Node_ID) & "ADADJ' ", MainCon)
        If DataReader.Read Then
            MsgBox("Invalid Code")
            Exit Sub
        End If
        ' Example: SendMessages "Code ", SendOtp "482913" and SendMessages1 " valid today" store
        ' "Code 482913 valid today". Typing 482913 rebuilds that text and passes.
        DataReader = SKDATA("Select * from SMSTable where Mobile ='" & Replace(Trim(TxtCellNo), "'", "''") & "' and insertDate='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' and isnull(Send,'')='Y' and PortNo='" & Trim(Node_ID) & "ADADJ' and Message='" & SendMessages & Replace(Trim(InputOTP), "'", "''") & SendMessages1 & "'", MainCon)
        If DataReader.Read Then
            OTPPass = True
            Exit Sub
        End If
        MsgBox("Invalid Code")
        GoTo K1
    End Sub
End Class
