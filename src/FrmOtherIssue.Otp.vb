' Sends a one-time code for this form's issue and waits for the user to type it back; success is
' reported by setting OTPPass to True. OTP picks a fixed mobile number from the company code and
' gets a random code from NewOtpCode. It retires earlier pending rows for this node, then queues a
' new SMSTable row (copied to LogReport). It then prompts through FrmMsgBox until the entered code
' matches a row whose Send flag is 'Y'. The SMSTable message text, bill date and node port tag
' must match exactly between the insert and the two lookups.
Imports System.Data.SqlClient
Partial Public Class FrmOtherIssue
    Inherits System.Windows.Forms.Form

    Private Sub OTP(ByVal AlertMsg As String)
        Dim GenOTPno As String = Nothing
        Dim StrQuery As String = Nothing
        Dim StrSQL1 As String = Nothing
        Dim Str As String = Nothing
        Dim Rs As SqlDataReader
        Dim insdate As Date = Nothing
        Dim DefMobileNo As String = Nothing
        Dim Bender As Boolean = Nothing
        Dim CS2 As String = Nothing
        Dim OTPNo As String = Nothing

        ' Company codes outside this list leave DefMobileNo empty, so the check after the block
        ' shows "Invalid Cell No" and nothing is sent.
        If UCase(Trim(compcode)) = "SRRV0" Or
          UCase(Trim(compcode)) = "SRR11" Or
          UCase(Trim(compcode)) = "SRRAQ" Or
          UCase(Trim(compcode)) = "SRRAR" Or
          UCase(Trim(compcode)) = "SRRA0" Or
          UCase(Trim(compcode)) = "SRRD0" Or
          UCase(Trim(compcode)) = "SRRB4" Or
          UCase(Trim(compcode)) = "SRRB5" Or
          UCase(Trim(compcode)) = "SRRR0" Or
          UCase(Trim(compcode)) = "SRRA4" Or
          UCase(Trim(compcode)) = "SRRE8" Or
          UCase(Trim(compcode)) = "SRRH0" Or
          UCase(Trim(compcode)) = "SRRI0" Or
          UCase(Trim(compcode)) = "SRRC8" Or
          UCase(Trim(compcode)) = "AEJ12" Or
          UCase(Trim(compcode)) = "SRRB8" Or
          UCase(Trim(compcode)) = "SRRC7" Or
          UCase(Trim(compcode)) = "SRRD4" Or
          UCase(Trim(compcode)) = "SRRC9" Or
          UCase(Trim(compcode)) = "SRRB1" Or
          UCase(Trim(compcode)) = "SRRC4" Or
          UCase(Trim(compcode)) = "SRRB7" Or
          UCase(Trim(compcode)) = "SRRB2" Or
          UCase(Trim(compcode)) = "SRRD8" Or
          UCase(Trim(compcode)) = "SRRE5" Or
          UCase(Trim(compcode)) = "SRRE1" Or
          UCase(Trim(compcode)) = "IIIII" Or
          UCase(Trim(compcode)) = "RRRRR" Or
          UCase(Trim(compcode)) = "JJJJJ" Or
          UCase(Trim(compcode)) = "SRRD9" Or
          UCase(Trim(compcode)) = "SRRB6" Or
          UCase(Trim(compcode)) = "SRRP0" Or
          UCase(Trim(compcode)) = "SRR83" Or
          UCase(Trim(compcode)) = "SRRL0" Or
          UCase(Trim(compcode)) = "SRRG0" Or
          UCase(Trim(compcode)) = "MMMMM" Or
          UCase(Trim(compcode)) = "IIIII" Or
          UCase(Trim(compcode)) = "RRRRR" Or
          UCase(Trim(compcode)) = "JJJJJ" Or
          UCase(Trim(compcode)) = "NNNNN" Or
          UCase(Trim(compcode)) = "SRRQ0" Or
          UCase(Trim(compcode)) = "SRRE0" Or
          UCase(Trim(compcode)) = "DDDDD" Then
            Bender = UCase(Trim(compcode)) = "SRR69" Or
                      UCase(Trim(compcode)) = "SRR70" Or
                      UCase(Trim(compcode)) = "SRR87" Or
                      UCase(Trim(compcode)) = "SRR88"
            If Bender = True Then
                DefMobileNo = "12345678901234567890"
            Else
                ' Each company code group maps to its own fixed receiving number, and any listed
                ' code not caught by an earlier group falls through to the last default.
                Bender = UCase(Trim(compcode)) = "SRR83" Or
                          UCase(Trim(compcode)) = "SRRL0" Or
                          UCase(Trim(compcode)) = "SRRA4" Or
                          UCase(Trim(compcode)) = "SRRE8" Or
                          UCase(Trim(compcode)) = "SRRH0" Or
                          UCase(Trim(compcode)) = "SRRI0" Or
                          UCase(Trim(compcode)) = "SRRC8"
                If Bender = True Then
                    DefMobileNo = "9000000001"
                Else
                    Bender = UCase(Trim(compcode)) = "SRRG0" Or
                              UCase(Trim(compcode)) = "AEJ12"
                    If Bender = True Then
                        DefMobileNo = "9000000002"
                    Else
                        Bender = UCase(Trim(compcode)) = "DDDDD" Or
                                  UCase(Trim(compcode)) = "SRR11"
                        If Bender = True Then
                            DefMobileNo = "9000000003"
                        Else
                            DefMobileNo = "9000000004"
                        End If
                    End If
                End If
            End If
        Else
            DefMobileNo = ""
        End If
        Bender = Trim(DefMobileNo) = ""
        If Bender = True Then
            MsgBox("Invalid Cell No")
            Exit Sub
        End If
        insdate = Now
        GenOTPno = NewOtpCode(6)
        OTPNo = GenOTPno
        Bender = Trim(OTPNo) = ""
        If Bender = True Then
            MsgBox("Kindly ReTry.")
            Exit Sub
        End If
        ' Rows still tagged with this node's OTHISS port are flagged sent and re-tagged with an
        ' extra S, so codes from earlier attempts no longer match the verification queries below.
        Str = "UpDate SMSTable Set Send='Y',PortNo='" & Trim(Node_ID) & "OTHISSS' " &
            "where Mobile='" & Trim(DefMobileNo) & "' and PortNo='" & Trim(Node_ID) & "OTHISS' "
        Bender = SKCREATE(Str, MainCon)
        If Bender = False Then
            MsgBox("Update Error Kindly ReTry")
            Exit Sub
        End If
        StrColumn = "Message"
        ' The message is Messages plus two spaces, "OTP : " and the code; the exact-match lookup
        ' before the success branch rebuilds this same string, so both must change together.
        StrSQL1 = "'" & Replace(Messages, "'", "''") & "  OTP : " & OTPNo & "'"
        StrColumn = StrColumn & ",INSERTDATE"
        ' The insert date comes from the bill date picker, not today, in dd/MMM/yyyy; both lookups
        ' filter on the same formatted value.
        StrSQL1 = StrSQL1 & ",'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "'"
        StrColumn = StrColumn & ",INSERTTIME"
        StrSQL1 = StrSQL1 & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
        StrColumn = StrColumn & ",SEND"
        StrSQL1 = StrSQL1 & ",'N'"
        StrColumn = StrColumn & ",PORTNO"
        StrSQL1 = StrSQL1 & ",'" & Trim(Node_ID) & "OTHISS'"
        StrColumn = StrColumn & ",Node_Id"
        StrSQL1 = StrSQL1 & ",'" & Trim(Node_ID) & "'"
        ' Both column names are added before their values, and the values follow in the same
        ' order, so CUSCODE gets the numeric 0 and Mobile gets the number.
        StrColumn = StrColumn & ",CUSCODE"
        StrColumn = StrColumn & ",Mobile"
        StrSQL1 = StrSQL1 & "," & 0 & ""
        StrSQL1 = StrSQL1 & ",'" & Trim(DefMobileNo) & "'"
        StrQuery = "insert into SMSTable(" & StrColumn & ") values (" & StrSQL1 & ")"
        Bender = SKCREATE(StrQuery, MainCon)
        If Bender = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "M.Sample")
            Exit Sub
        End If
        ' The same column list and values are written to LogReport on the TranCon connection; a
        ' failure here exits after the SMSTable row already exists.
        StrQuery = "insert into LogReport(" & StrColumn & ") values (" & StrSQL1 & ")"
        Bender = SKCREATE(StrQuery, TranCon)
        If Bender = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "M.Sample")
            Exit Sub
        End If
' Each wrong or not-yet-delivered code jumps back to this label, so the prompt repeats until a
' match or an empty entry.
OTPP1:
        MsgMessage = "Enter OTP " & AlertMsg
        MsgTitle = "M.Sample"
        FrmMsgBox.TxtInput.PasswordChar = "*"
        FrmMsgBox.TxtInput.Text = ""
        MsgShow = "3"
        FrmMsgBox.ShowDialog()
        ' FrmMsgBox is shared, so the password mask is cleared right after the dialog closes.
        FrmMsgBox.TxtInput.PasswordChar = Nothing
        ' An empty entry abandons the check without touching OTPPass.
        Bender = UCase(Trim(MsgReturn)) = ""
        If Bender = True Then
            MsgBox("Invalid OTP")
            Exit Sub
        End If
        CS2 = Trim(MsgReturn)
        ' A row for this message and date that is still unsent means the SMS has not gone out yet,
        ' so any entry is refused and the prompt is shown again.
        StrQuery = "Select * from SMSTable where Mobile='" & Trim(DefMobileNo) & "' " &
              " and Message like '" & Replace(Messages, "'", "''") & "%' and insertDate='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' and isnull(Send,'')<>'Y' and PortNo='" & Trim(Node_ID) & "OTHISS' "
        Rs = SKDATA(StrQuery, MainCon)
        Bender = Rs.Read
        Rs.Close()
        If Bender = True Then
            MsgBox("Invalid Code")
            GoTo OTPP1
        End If
        ' Success needs a sent row whose full message ends with the typed code; quotes in the
        ' input are doubled to keep the SQL literal intact.
        StrQuery = "Select * from SMSTable where Mobile='" & Trim(DefMobileNo) & "' " &
              "and insertDate='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") &
              "' and isnull(Send,'')='Y' and PortNo='" & Trim(Node_ID) & "OTHISS' " &
              "and Message='" & Replace(Messages, "'", "''") & "  OTP : " & Replace(Trim(CS2), "'", "''") & "'"
        Rs = SKDATA(StrQuery, MainCon)
        Bender = Rs.Read
        Rs.Close()
        If Bender = True Then
            OTPPass = True
            Exit Sub
        Else
            MsgBox("Invalid Code")
            GoTo OTPP1
        End If
    End Sub

    ''' <summary>
    ''' Builds a string of Digits decimal digits, one per accepted random 32-bit value; Digits of 0
    ''' or less returns an empty string.
    ''' </summary>
    Private Function NewOtpCode(ByVal Digits As Integer) As String
        ' Bounds 0 to 3 give the four bytes that ToUInt32 reads.
        Dim Bytes(3) As Byte
        Dim Code As New System.Text.StringBuilder
        Dim Rng As New System.Security.Cryptography.RNGCryptoServiceProvider
        Do While Code.Length < Digits
            Rng.GetBytes(Bytes)
            Dim N As UInteger = BitConverter.ToUInt32(Bytes, 0)
            ' 4294967290 is a multiple of 10, so keeping only values below it gives each digit the
            ' same chance; for example N = 4294967293 is skipped, while N = 123457 appends 7.
            If N < 4294967290UI Then Code.Append(CStr(N Mod 10UI))
        Loop
        Return Code.ToString
    End Function
End Class
