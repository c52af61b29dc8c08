' Moves tagged and non-tagged stock rows, with their stone rows, for one branch up to a chosen
' date from an estimate database into the transaction database, then deletes them at the source
' and on the head-office connection. The button handler first builds StrEstimate, the table prefix
' for the source, from the company code, the ESTIMATECODE and ESTIMATESERVER parameters and
' TRANDB. It then runs the same insert-then-delete sequence for four tables in turn, sharing one
' branch number, one cut-off date and one billed-row filter.
Partial Public Class FrmDeleteTransaction
    Inherits System.Windows.Forms.Form

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Companies in this list may only run the move for branch 2, and their source tables are
        ' found through the estimate parameters.
        Dim IASCHECK As Boolean = (UCase(Trim(compcode)) = "IIIII") Or (UCase(Trim(compcode)) = "RRRRR") Or (UCase(Trim(compcode)) = "JJJJJ") Or (UCase(Trim(compcode)) = "SRR83") Or (UCase(Trim(compcode)) = "SRRG0") Or (UCase(Trim(compcode)) = "MMMMM") Or (UCase(Trim(compcode)) = "IIIII") Or (UCase(Trim(compcode)) = "RRRRR") Or (UCase(Trim(compcode)) = "JJJJJ") Or (UCase(Trim(compcode)) = "NNNNN") Or (UCase(Trim(compcode)) = "SRRQ0") Or (UCase(Trim(compcode)) = "SRRE0") Or (UCase(Trim(compcode)) = "DDDDD") Or (UCase(Trim(compcode)) = "KKKKK")
        Dim BlnSuccess As Boolean
        BlnSuccess = True
        If (IASCHECK) Then 'Carefull Changes Here... Make Sure DataBases and all...'
            ' The branch number is the text after the first backtick in CboBranch.Text, so
            ' "Main`2" gives 2; text with no backtick is read whole by Val.
            If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) <> 2 Then MsgBox("Invalid Branch Selection") : Exit Sub
            StrEstimate = "" : StrEstServer = "" : StrEstTranDB = ""
            StrEstimate = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Not Trim(StrEstimate) = "" Then
                ' The last four characters of TRANDB are appended to the estimate code; for TRANDB
                ' "ABCD0001" and code "EST" this gives "EST0001".
                StrEstTranDB = StrEstimate & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3)
                StrEstimate = StrEstimate & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            Else
                ' With no estimate code, the source is TRANDB itself.
                StrEstimate = TRANDB & ".Dbo."
                StrEstTranDB = TRANDB
            End If
            StrEstServer = Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText"))
            If Not Trim(StrEstServer) = "" Then
                ' A non-empty estimate server is put in brackets in front, making a four-part
                ' server.database.Dbo.table name.
                StrEstimate = "[" & StrEstServer & "]." & StrEstimate
            Else
                ' With no estimate server, StrEstimate stays a three-part name on the current
                ' server.
                StrEstServer = server
            End If
        Else
            ' This company code follows the same setup as above but must use branch 5.
            If UCase(Trim(compcode)) = "SRRL0" Then
                If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) <> 5 Then MsgBox("Invalid Branch Selection") : Exit Sub
                StrEstimate = "" : StrEstServer = "" : StrEstTranDB = ""
                StrEstimate = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
                If Not Trim(StrEstimate) = "" Then
                    StrEstTranDB = StrEstimate & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3)
                    StrEstimate = StrEstimate & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
                Else
                    StrEstimate = TRANDB & ".Dbo."
                    StrEstTranDB = TRANDB
                End If
                StrEstServer = Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText"))
                If Not Trim(StrEstServer) = "" Then
                    StrEstimate = "[" & StrEstServer & "]." & StrEstimate
                Else
                    StrEstServer = server
                End If
            Else
                ' All other companies read from TRANDB, and StrEstServer and StrEstTranDB keep
                ' whatever values they already held.
                StrEstimate = TRANDB & ".Dbo."
            End If
        End If
        ' This catches a branch of zero or less, for example text with no backtick whose start is
        ' not a number.
        If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) <= 0 Then MsgBox("Invalid Branch") : Exit Sub
        Dim StrBilled As String = " " & StrBilled & " "
        StrBilled = ""
        ' For these company codes only rows marked Transfered='Y' are moved; for every other code
        ' StrBilled stays empty and every row matching the branch and date is moved.
        If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
            StrBilled = StrBilled & " and isnull(Transfered,'')='Y' "
        ElseIf UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Then
            StrBilled = StrBilled & " and isnull(Transfered,'')='Y' "
        End If
        Dim Str As String
        ' FetchColADODB's result for the TRANDB table is used as both the insert and select column
        ' lists, so the source table needs columns of the same names.
        Str = FetchColADODB("Taged", "", TRANDB, server, 1)
        ' Rows with a null or empty IDate are skipped, and the cut-off date is written as a
        ' dd/MMM/yyyy literal.
        If SKCREATE("insert into Taged(" & Str & ") select " & Str & " from " & StrEstimate & "TAGED where isnull(IDate,'')<>'' and IDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & StrBilled & " AND Ibranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", TranCon) = False Then
            MsgBox("UpDate Failed")
            BlnSuccess = False
        ElseIf SKCREATE("Delete from " & StrEstimate & "TAGED where isnull(IDate,'')<>'' and IDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & StrBilled & " AND Ibranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", TranCon) = False Then
            MsgBox("UpDate Failed")
            BlnSuccess = False
        Else
            ' The head-office delete uses the same Transfered filter, so it removes only the rows
            ' for the branch up to the date that were moved.
            If SKCREATE("Delete from TAGED where isnull(IDate,'')<>'' and IDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & StrBilled & " AND Ibranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", HeadTranCon) = False Then
                MsgBox("UpDate Failed")
                BlnSuccess = False
            End If
        End If

        ' TagStone goes through the same three steps with the same IDate, billed and branch
        ' filters.
        Str = FetchColADODB("TagStone", "", TRANDB, server, 1)
        If SKCREATE("insert into TagStone(" & Str & ") select " & Str & " from " & StrEstimate & "TagStone where isnull(IDate,'')<>'' and IDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & StrBilled & " AND Ibranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", TranCon) = False Then
            MsgBox("UpDate Failed")
            BlnSuccess = False
        ElseIf SKCREATE("Delete from " & StrEstimate & "TagStone where isnull(IDate,'')<>'' and IDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & StrBilled & " AND Ibranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", TranCon) = False Then
            MsgBox("UpDate Failed")
            BlnSuccess = False
        Else
            If SKCREATE("Delete from TagStone where isnull(IDate,'')<>'' and IDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & StrBilled & " AND Ibranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", HeadTranCon) = False Then
                MsgBox("UpDate Failed")
                BlnSuccess = False
            End If
        End If

        ' NonTaged is filtered on RDate instead of IDate, and rows with an empty date are not
        ' excluded here.
        Str = FetchColADODB("NonTaged", "", TRANDB, server, 1)
        If SKCREATE("insert into NonTaged(" & Str & ") select " & Str & " from " & StrEstimate & "NonTaged where RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & StrBilled & " AND Ibranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", TranCon) = False Then
            MsgBox("UpDate Failed")
            BlnSuccess = False
        ElseIf SKCREATE("Delete from " & StrEstimate & "NonTaged where RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & StrBilled & " AND Ibranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", TranCon) = False Then
            MsgBox("UpDate Failed")
            BlnSuccess = False
        Else
            If SKCREATE("Delete from NonTaged where RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & StrBilled & " AND Ibranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", HeadTranCon) = False Then
                MsgBox("UpDate Failed")
                BlnSuccess = False
            End If
        End If

        ' NonTagStone uses the same RDate filter as NonTaged.
        Str = FetchColADODB("NonTagStone", "", TRANDB, server, 1)
        If SKCREATE("insert into NonTagStone(" & Str & ") select " & Str & " from " & StrEstimate & "NonTagStone where RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & StrBilled & " AND Ibranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", TranCon) = False Then
            MsgBox("UpDate Failed")
            BlnSuccess = False
        ElseIf SKCREATE("Delete from " & StrEstimate & "NonTagStone where RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & StrBilled & " AND Ibranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", TranCon) = False Then
            MsgBox("UpDate Failed")
            BlnSuccess = False
        Else
            If SKCREATE("Delete from NonTagStone where RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & StrBilled & " AND Ibranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", HeadTranCon) = False Then
                MsgBox("UpDate Failed")
                BlnSuccess = False
            End If
        End If

        ' A failure in one table shows a message but does not stop the later tables, so "Success"
        ' appears only if all twelve statements succeeded.
        If BlnSuccess Then MsgBox("Success")
    End Sub

End Class
