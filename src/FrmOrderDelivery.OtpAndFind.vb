' Sends a one-time code as queued SMS rows and then prompts until the user types a code that
' matches a row already marked as sent, and it also handles keys for the find combo box. OTP picks
' the phones from the company code and moves any earlier ORDELV rows for those phones to the
' ORDELVS port. It then generates the code, inserts one pending SMSTable row per phone plus a
' LogReport row, and loops over the prompt and two lookups. Success is reported only through
' OTPPass. The find handlers write the chosen text to FindResult and, for the SALES grid, into the
' current MsfSA cell.
Imports System.Data.SqlClient
Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' SendMessages is both the SMS text prefix and the key that the lookups match on. Only a
    ''' verified code sets OTPPass to True, and every other exit leaves it unchanged.
    ''' </summary>
    Private Sub OTP(ByVal AlertMsg As String, ByVal SendMessages As String)
        Dim SSQL As String = ""
        Dim SVALUES As String
        Dim Cell1 As String
        Dim Cell2 As String = ""
        Dim OTPNO As String
        Dim Rs_Message As SqlDataReader
        Dim InputOTP As String
        Dim OTP As String = Nothing
        ' Only the second branch fills Cell2, so only those company codes get a second SMS row and
        ' a two-number IN list.
        If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
            Cell1 = "9000000001"
        ElseIf UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" Or UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Then
            Cell1 = "9000000002"
            Cell2 = "9000000003"
        ElseIf UCase(Trim(conset.compcode)) = "SRRG0" Or UCase(Trim(conset.compcode)) = "AEJ12" Then
            Cell1 = "9000000004"
        ElseIf UCase(Trim(conset.compcode)) = "DDDDD" Or UCase(Trim(conset.compcode)) = "SRR11" Then
            Cell1 = "9000000005"
        Else
            Cell1 = "9000000001"
        End If
        If Trim(Cell1) = "" Then
            MsgBox("Invalid Cell No")
            Exit Sub
        End If
        ' Four random bytes become a UInt32, which is reduced mod 1000000 and zero-padded, e.g. 42
        ' gives "000042" and 4294967295 gives "967295".
        Dim OTPBytes(3) As Byte
        Using Rng As New System.Security.Cryptography.RNGCryptoServiceProvider
            Rng.GetBytes(OTPBytes)
        End Using
        OTP = Format(BitConverter.ToUInt32(OTPBytes, 0) Mod 1000000UI, "000000")
        OTPNO = OTP
        If Trim(OTP) = "" Then
            MsgBox("Kindly ReTry.")
            Exit Sub
        End If
        ' This moves every existing ORDELV row for these phones, sent or not, to the ORDELVS port,
        ' so the later lookups, which filter on ORDELV, only see rows from this request.
        If Not conset.SKCREATE("UpDate SMSTable Set Send='Y',PortNo='" & Trim(conset.Node_ID) & "ORDELVS' where Mobile in('" & Trim(Cell1) & "'" & IIf(Trim(Cell2) = "", "", ",'" & Trim(Cell2) & "'") & ") and PortNo='" & Trim(conset.Node_ID) & "ORDELV' ", conset.MainCon) Then
            MsgBox("Update Error Kindly ReTry")
            Exit Sub
        End If
        ' Columns and values are built in parallel, but the value for the last column, Mobile, is
        ' added per insert, so SVALUES deliberately ends one value short.
        SSQL = "Message"
        SVALUES = "'" & Replace(SendMessages, "'", "''") & "  OTP : " & OTPNO & "'"
        SSQL = SSQL & ",INSERTDATE"
        ' The lookups below use this same date format, so the stored and queried dates must agree.
        SVALUES = SVALUES & ",'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "'"
        SSQL = SSQL & ",INSERTTIME"
        ' Time parts are not zero-padded, e.g. 9:05:07 is stored as "9:5:7".
        SVALUES = SVALUES & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
        SSQL = SSQL & ",SEND"
        SVALUES = SVALUES & ",'N'"
        SSQL = SSQL & ",PORTNO"
        SVALUES = SVALUES & ",'" & Trim(conset.Node_ID) & "ORDELV'"
        SSQL = SSQL & ",Node_Id"
        SVALUES = SVALUES & ",'" & Trim(conset.Node_ID) & "'"
        SSQL = SSQL & ",CUSCODE"
        SSQL = SSQL & ",Mobile"
        SVALUES = SVALUES & "," & "0"
        If Not conset.SKCREATE("insert into SMSTable(" & SSQL & ") values (" & SVALUES & ",'" & Trim(Cell1) & "')", conset.MainCon) Then MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "S.Solsatro") : Exit Sub
        If Not Trim(Cell2) = "" Then
            If Not conset.SKCREATE("insert into SMSTable(" & SSQL & ") values (" & SVALUES & ",'" & Trim(Cell2) & "')", conset.MainCon) Then MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "S.Solsatro") : Exit Sub
        End If
        ' The log row goes through TranCon, not MainCon, and takes Cell2 as its Mobile value,
        ' or Cell1 for single-phone branches, where Cell2 is blank.
        If Not conset.SKCREATE("insert into LogReport(" & SSQL & ") values (" & SVALUES & ",'" & Trim(IIf(Trim(Cell2) = "", Cell1, Cell2)) & "')", conset.TranCon) Then MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "S.Solsatro") : Exit Sub
ReEnterOTP:
        ' The mask is cleared after the dialog because FrmMsgBox is shared with other prompts.
        conset.MsgMessage = "Enter OTP " & AlertMsg
        conset.MsgTitle = "S.Solsatro"
        FrmMsgBox.TxtInput.PasswordChar = "*"
        FrmMsgBox.TxtInput.Text = ""
        conset.MsgShow = "3"
        FrmMsgBox.ShowDialog()
        FrmMsgBox.TxtInput.PasswordChar = ""
        ' Blank input cancels without setting OTPPass.
        If UCase(Trim(conset.MsgReturn)) = "" Then
            MsgBox("Invalid OTP")
            Exit Sub
        End If
        InputOTP = Trim(conset.MsgReturn)
CheckOTP:
        ' Any of this request's rows not yet marked Send='Y' means delivery is pending, so input
        ' is rejected. With two phones, both rows must be sent first.
        Rs_Message = conset.SKDATA("Select * from SMSTable where Mobile in('" & Trim(Cell1) & "'" & IIf(Trim(Cell2) = "", "", ",'" & Trim(Cell2) & "'") & ") and Message like '" & Replace(SendMessages, "'", "''") & "%' and insertDate='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' and isnull(Send,'')<>'Y' and PortNo='" & Trim(conset.Node_ID) & "ORDELV' ", conset.MainCon)
        If Rs_Message.Read Then
            MsgBox("Invalid Code")
            GoTo ReEnterOTP
        End If
        ' The typed code is checked by exact equality against the stored Message, including the
        ' two spaces before "OTP :" from the insert.
        Rs_Message = conset.SKDATA("Select * from SMSTable where Mobile in('" & Trim(Cell1) & "'" & IIf(Trim(Cell2) = "", "", ",'" & Trim(Cell2) & "'") & ") and insertDate='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' and isnull(Send,'')='Y' and PortNo='" & Trim(conset.Node_ID) & "ORDELV' and Message='" & Replace(SendMessages, "'", "''") & "  OTP : " & Replace(Trim(InputOTP), "'", "''") & "'", conset.MainCon)
        If Rs_Message.Read Then
            OTPPass = True
            Exit Sub
        Else
            MsgBox("Invalid Code")
            GoTo ReEnterOTP
        End If
    End Sub

    Private Sub CboFind_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFind.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboFind_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboFind.KeyDown
        ' Escape clears FindResult so callers see no selection.
        If e.KeyCode = Keys.Escape Then ' For Close Panel
            FindResult = ""
            PanelFind.Visible = False
            If SalesManCodeGrid = "SALES" Then
                MsfSA.Row = MsfSA.Row : MsfSA.Col = MsfSA.Col : MsfSA.Focus()
            End If
        ElseIf e.KeyCode = Keys.Enter Then
            FindResult = CboFind.Text
            PanelFind.Visible = False
            If SalesManCodeGrid = "SALES" Then
                ' This takes the text after the first backtick, and if there is none, InStr
                ' returns 0 and Mid returns the whole text.
                MsfSA.Item(MsfSA.Row, MsfSA.Col) = Trim(Mid(CboFind.Text, InStr(CboFind.Text, "`") + 1))
                MsfSA.Row = MsfSA.Row : MsfSA.Col = MsfSA.Col : MsfSA.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' This pairs with CboFind_Enter, passing 0 where Enter passes 1.
    ''' </summary>
    Private Sub CboFind_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFind.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
