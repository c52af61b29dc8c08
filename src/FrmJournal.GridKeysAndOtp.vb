' Drives keyboard data entry in the journal grid and an OTP confirmation step sent through
' SMSTable. In the grid, Enter moves across the columns of a row. It fills customer details and
' the outstanding balance from the customer and Outstanding tables, and calc() recomputes after
' rows change. OTP() queues a six-digit code in SMSTable and LogReport, then prompts until a sent
' message matching the typed code is found. On success it sets OTPPass to True.
Imports System.Data.SqlClient
Partial Public Class FrmJournal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' F3 appends a row, Delete removes the current one, and Enter acts according to the current
    ''' column.
    ''' </summary>
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        With Msf
            If e.KeyCode = Keys.F3 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Col = 1
                .Focus()
            ElseIf e.KeyCode = Keys.Delete Then
                ' Removing a row changes totals, so calc() runs right after.
                .Rows.Remove(.Row)
                calc()
            ElseIf e.KeyCode = Keys.Enter Then
                If .Col = 6 Then
                    calc()
                    .Col = 7 : .Focus()
                ElseIf .Col = 5 Then
                    Dim Rs As SqlDataReader
                    ' The balance shown here uses the customer code in column 14, and only when
                    ' column 11 holds exactly this value.
                    If Val(.Item(.Row, 11) & "") = 429.00004 Then
                        TxtCusBalance.Text = ""
                        ' The balance adds 'R' amounts and subtracts all others, skipping rows
                        ' flagged de='Y'. For example, R 500 and I 200 give 300.00. With no rows
                        ' the SUM is NULL, which Val turns into 0.00.
                        Rs = conset.SKDATA("Select sum(case when RecIss='R' then Amount else -Amount end) Amount from Outstanding where CusCode=" & Val(.Item(.Row, 14) & "") & " and isnull(de,'')<>'Y'", conset.TranCon)
                        If Rs.Read Then
                            TxtCusBalance.Text = Format(Val(Rs("Amount") & ""), "0.00")
                        End If
                        Rs.Close()
                    End If
                    .Col = 6 : .Focus()
                ElseIf .Col = 2 Then
                    Dim Rs As SqlDataReader

                    ' A blank short name skips the lookup and moves to the Cell column, so a
                    ' customer can be found either way.
                    If Not Trim(.Item(.Row, 2) & "") = "" Then
                        Rs = conset.SKDATA("Select * from customer where Oper_ShName='" & Replace(Trim(.Item(.Row, 2) & ""), "'", "''") & "' and isnull(de,'')<>'Y'", conset.MainCon)
                        If Rs.Read Then
                            ' A match fills cell, name and customer code (column 12). Column 12
                            ' then feeds the balance query.
                            .Item(.Row, 3) = Trim(Rs("Cell") & "")
                            .Item(.Row, 4) = Trim(Rs("CusName") & "")
                            .Item(.Row, 12) = Val(Rs("Cuscode") & "")
                            Rs.Close()
                            TxtCusBalance.Text = ""
                            Rs = conset.SKDATA("Select sum(case when RecIss='R' then Amount else -Amount end) Amount from Outstanding where CusCode=" & Val(.Item(.Row, 12) & "") & " and isnull(de,'')<>'Y'", conset.TranCon)
                            If Rs.Read Then
                                TxtCusBalance.Text = Format(Val(Rs("Amount") & ""), "0.00")
                            End If
                            Rs.Close()
                            .Col = 5 : .Focus()
                        Else
                            ' The reader is closed on both branches before anything else uses the
                            ' connection.
                            Rs.Close()
                            MsgBox("Invalid Customer ID")
                        End If
                    Else
                        .Col = 3 : .Focus()
                    End If
                ElseIf .Col = 3 Then
                    Dim Rs As SqlDataReader
                    ' This mirrors the column 2 lookup, but keys on Cell and fills the short name
                    ' instead.
                    If Not Trim(.Item(.Row, 3) & "") = "" Then
                        Rs = conset.SKDATA("Select * from customer where Cell='" & Replace(Trim(.Item(.Row, 3) & ""), "'", "''") & "' and isnull(de,'')<>'Y'", conset.MainCon)
                        If Rs.Read Then
                            .Item(.Row, 2) = Trim(Rs("Oper_ShName") & "")
                            .Item(.Row, 4) = Trim(Rs("CusName") & "")
                            .Item(.Row, 12) = Val(Rs("Cuscode") & "")
                            Rs.Close()
                            TxtCusBalance.Text = ""
                            Rs = conset.SKDATA("Select sum(case when RecIss='R' then Amount else -Amount end) Amount from Outstanding where CusCode=" & Val(.Item(.Row, 12) & "") & " and isnull(de,'')<>'Y'", conset.TranCon)
                            If Rs.Read Then
                                TxtCusBalance.Text = Format(Val(Rs("Amount") & ""), "0.00")
                            End If
                            Rs.Close()
                            .Col = 5 : .Focus()
                        Else
                            Rs.Close()
                            MsgBox("Invalid Cell")
                        End If
                    Else
                        ' A blank Cell keeps focus on column 3, so a row cannot move on without
                        ' one of the two keys.
                        .Col = 3 : .Focus()
                    End If
                ' Column 1 jumps to column 2 only for this column 11 value; otherwise Enter does
                ' nothing here.
                ElseIf .Col = 1 And Val(Msf.Item(Msf.Row, 11) & "") = 547.00004 Then
                    Msf.Col = 2 : Msf.Focus()
                ElseIf .Col = 7 Then
                    ' Enter on the last column wraps to column 1 of the next row, adding a row
                    ' when on the last one.
                    If .Row = .Rows.Count - 1 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                    Else
                        .Row = .Row + 1
                    End If
                    calc()
                    .Col = 1 : .Focus()
                End If
            End If
        End With
    End Sub
    Private Sub OTP()
        Dim App_OTP As String = ""
        Dim EMS_Code As String = Nothing
        Dim Rs As SqlDataReader
        Dim SMSMsg As String
        Dim ValidateID As String
        Dim OTPFlag As String
        Dim mobile As String = "12345678901234567890"
        If Trim(mobile) = "" Then
            MsgBox("Invalid Cell No")
            Exit Sub
        End If
        ' Four random bytes make one UInt32, reduced modulo 1,000,000 and zero-padded. For
        ' example, 4294967295 gives "967295" and 42 gives "000042".
        Dim OtpBytes(3) As Byte
        Using Rng As New System.Security.Cryptography.RNGCryptoServiceProvider()
            Rng.GetBytes(OtpBytes)
        End Using
        EMS_Code = Format(BitConverter.ToUInt32(OtpBytes, 0) Mod 1000000UI, "000000")
        OTPFlag = EMS_Code
        If Trim(OTPFlag) = "" Then
            MsgBox("Kindly ReTry.")
            Exit Sub
        End If
        App_Journal_No = Trim(TxtRecIssNo.Text)
        If RadioModify.Checked = True Then
            App_OTP = "[Edit] "
        Else
            App_OTP = "[New] "
        End If
        ' CboBank.Text must contain a backquote. With none, InStr returns 0 and Mid receives a
        ' length of -1, which raises an error.
        App_OTP = App_OTP & Trim(Mid(Trim(CboBank.Text), 1, InStr(Trim(CboBank.Text), "`") - 1)) & " Amount : " & Format(Val((TxtAmount.Text)), "0.00") & " App_Journal_No : " & Trim(App_Journal_No)
        ' Earlier pending rows for this mobile are marked sent and moved to the "JOURNALS" port.
        ' Only the row inserted next then carries the "JOURNAL" port.
        If conset.SKCREATE("UpDate SMSTable Set Send='Y',PortNo='" & Trim(conset.Node_ID) & "JOURNALS' where Mobile='" & Trim(mobile) & "' and PortNo='" & Trim(conset.Node_ID) & "JOURNAL' ", conset.MainCon) = False Then
            MsgBox("Update Error Kindly ReTry") : Exit Sub
        End If

        StrColumn = "Message"
        ' The stored message is the summary, two spaces, "OTP : " and the code. The verification
        ' query rebuilds exactly this text.
        SMSMsg = "'" & Replace(App_OTP, "'", "''") & "  OTP : " & OTPFlag & "'"
        StrColumn = StrColumn & ",INSERTDATE"
        SMSMsg = SMSMsg & ",'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "'"
        StrColumn = StrColumn & ",INSERTTIME"
        ' Time parts are not zero-padded, so 9:05:03 is stored as "9:5:3".
        SMSMsg = SMSMsg & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
        StrColumn = StrColumn & ",SEND"
        SMSMsg = SMSMsg & ",'N'"
        StrColumn = StrColumn & ",PORTNO"
        SMSMsg = SMSMsg & ",'" & Trim(conset.Node_ID) & "JOURNAL'"
        StrColumn = StrColumn & ",Node_Id"
        SMSMsg = SMSMsg & ",'" & Trim(conset.Node_ID) & "'"
        StrColumn = StrColumn & ",CUSCODE"
        ' CUSCODE and Mobile are appended together, so the values 0 and the mobile below must
        ' follow in that same order.
        StrColumn = StrColumn & ",Mobile"
        SMSMsg = SMSMsg & ",0"
        SMSMsg = SMSMsg & ",'" & Trim(mobile) & "'"

        If conset.SKCREATE("insert into SMSTable(" & StrColumn & ") values (" & SMSMsg & ")", conset.MainCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "S.Solsatro") : Exit Sub
        End If
        ' The same column and value lists are written to LogReport on the transaction connection.
        If conset.SKCREATE("insert into LogReport(" & StrColumn & ") values (" & SMSMsg & ")", conset.TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "S.Solsatro")
            Exit Sub

        End If


' The prompt repeats until a match is found; only an empty entry leaves without setting OTPPass.
TryAgain:
        MsgMessage = "Enter OTP"
        MsgTitle = "S.Solsatro"
        FrmMsgBox.TxtInput.PasswordChar = "*"c
        FrmMsgBox.TxtInput.Text = ""
        MsgShow = "3"
        FrmMsgBox.ShowDialog()
        FrmMsgBox.TxtInput.PasswordChar = ""
        If UCase(Trim(MsgReturn)) = "" Then
            MsgBox("Invalid OTP") : Exit Sub
        End If
        ValidateID = Trim(MsgReturn)
        ' While the queued message for this summary is still unsent, any code is refused and the
        ' user is asked again.
        Rs = conset.SKDATA("Select * from SMSTable where Mobile='" & Trim(mobile) & "'  and Message like '" & Replace(App_OTP, "'", "''") & "%' and insertDate='" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and isnull(Send,'')<>'Y' and PortNo='" & Trim(conset.Node_ID) & "JOURNAL' ", conset.MainCon)
        If Rs.Read Then
            Rs.Close()
            MsgBox("Invalid Code") : GoTo TryAgain
        End If
        Rs.Close()
        ' Success needs a sent row whose full message equals the summary plus the typed code.
        ' Quotes in the input are doubled.
        Rs = conset.SKDATA("Select * from SMSTable where Mobile='" & Trim(mobile) & "' and insertDate='" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and isnull(Send,'')='Y' and PortNo='" & Trim(conset.Node_ID) & "JOURNAL' and Message='" & Replace(App_OTP, "'", "''") & "  OTP : " & Replace(Trim(ValidateID), "'", "''") & "'", conset.MainCon)
        If Rs.Read Then
            Rs.Close()
            OTPPass = True : Exit Sub
        End If
        Rs.Close()
        MsgBox("Invalid Code") : GoTo TryAgain
    End Sub


End Class
