' Writes the selected agent's open house-collection savings accounts to a user-chosen fixed-width
' text file. It checks the agent and the SAVINGSCODE parameter, then copies the agent's rows from
' savtran and savtranl into a scratch table named with Node_ID. The account query sums amounts
' from that scratch table, so the table must be filled first. One header line comes first, then
' one line per account with its totals and a collection limit, after which the count is shown and
' the add handler runs.
Partial Public Class frmSavTransaction
    Inherits System.Windows.Forms.Form

    Private Sub SystemToMachineExport()
        Dim VSchemeName As String
        Dim vPName As String
        Dim VOPAmt As String
        Dim vagcode As String
        Dim MonthDate As Date
        Dim Varr As String
        Dim VAutoAmt As String
        Dim VAMT As String
        Dim sno As String
        Dim Tno As String
        Dim Tname As String
        Dim recno As String
        Dim ttlamt As String
        Dim recType As String
        Dim RestrictDate As Date
        Dim RestrictAmount As Double
        Dim DATFILE As String
        Dim Rs As SqlClient.SqlDataReader = Nothing
        Varr = ""
        If Val(agcode) <= 0 Or Trim(AgName) = "" Then MsgBox("Invalid AgentCode") : Exit Sub

        Varr = ""
        ' SAVINGSCODE becomes savCode, the customer code that filters both the staging query and
        ' the summed amounts.
        Varr = SKPARAMCONTROL("SAVINGSCODE", "ParamLong") : If Val(Varr) = 0 Then MsgBox("Please Set SAVINGSCODE in ParamControl") : Exit Sub
        savCode = Val(Varr)
        Varr = ""
        If SKSaveFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then Varr = SKSaveFileDialog.FileName : SKSaveFileDialog.Dispose()
        If Trim(Varr) = "" Then MsgBox("InValid File") : Exit Sub
        DATFILE = Trim(Varr)

        SKCLEAR("SKSavTranH" & Node_ID, RepTranCon)
        Varr = "select T.* into  " & RepTranDB & ".Dbo.SKSavTranH" & Node_ID & " from savtran T inner join SavMaster S on T.Savno=S.Savno and T.SchemeCode=S.SchemeCode" & _
        " where T.Cuscode=" & savCode & " and  isnull(T.de,'')<>'Y' and  isnull(S.de,'')<>'Y' and isnull(HouseCollection,'')='Y' and isnull(closed,'')<>'Y' and S.AgentCode=" & Val(agcode) & " union all select T.* from savtranl  T inner join SavMaster S on T.Savno=S.Savno and T.SchemeCode=S.SchemeCode" & _
        " where T.Cuscode=" & savCode & " and  isnull(T.de,'')<>'Y' and  isnull(S.de,'')<>'Y' and isnull(HouseCollection,'')='Y' and isnull(closed,'')<>'Y' and S.AgentCode=" & Val(agcode) & " "
        SKCREATE(Varr, TranCon)
        ' Takes the first and last day of the record date's month, e.g. mid-March gives 1 March
        ' and 31 March, which bound ColectedAmt.
        JoinDate = CDate("01/" & Format(DtpRecDate.Value, "MMM") & "/" & Format(DtpRecDate.Value, "yyyy"))
        MonthDate = DateAdd(DateInterval.Month, 1, JoinDate)
        MonthDate = DateAdd(DateInterval.Day, -1, MonthDate)
        RestrictAmount = SKPARAMCONTROL("SAVINGSAMTRESTRICTVALUE", "ParamDouble")
        ' The default is the day after the record date, so when SAVINGSAMTRESTRICTDATE is unset
        ' only accounts joined after the record date get a limit.
        RestrictDate = DateAdd(DateInterval.Day, 1, DtpRecDate.Value)
        Varr = SKPARAMCONTROL("SAVINGSAMTRESTRICTDATE", "ParamDate") : If Trim(Varr) <> "" Then RestrictDate = SKPARAMCONTROL("SAVINGSAMTRESTRICTDATE", "ParamDate")

        ' OPAmt sums all of the account's staged amounts, while ColectedAmt sums only those dated
        ' within the month.
        Rs = SKDATA("select (Select ShName from " & MAINDB & ".dbo.Scheme where schemecode=s.schemecode) SchemeName,(Select Cusname from " & MAINDB & ".dbo.Customer where cuscode=s.cuscode) PName,'" & Replace(Trim(AgName), "'", "''") & "' AgentName,isnull((select sum(isnull(amount,0)) from  " & RepTranDB & ".Dbo.SKSavTranH" & Node_ID & " where Cuscode=" & savCode & " and Savno=S.Savno and SchemeCode=S.SchemeCode),0) OPAmt," & _
        "isnull((select sum(isnull(amount,0)) from  " & RepTranDB & ".Dbo.SKSavTranH" & Node_ID & " where Cuscode=" & savCode & " and Savno=S.Savno and SchemeCode=S.SchemeCode and Recdate between '" & Format(JoinDate, "dd/MMM/yyyy") & "' and '" & Format(MonthDate, "dd/MMM/yyyy") & "' ),0) ColectedAmt,* from savmaster S " & _
        " where isnull(de,'')<>'Y' and isnull(HouseCollection,'')='Y' and isnull(closed,'')<>'Y' and s.AgentCode=" & Val(agcode) & " order by SavNo", TranCon)
        R = 0
        FileOpen(1, DATFILE, OpenMode.Output, OpenAccess.Write, OpenShare.LockWrite, Len(1))

        Do While Rs.Read
            ' The header is written only before the first account, so an empty result leaves a
            ' file with no lines.
            If R = 0 Then
                PrintLine(1, LSet(Trim(AgName), 24) & LSet(agcode, 5) & Format(Val(agcode), "#000000"))

            End If

            Tno = ""
            ' savno must contain a slash. For "0012/0005/7" the parts are 12, 5 (the next four
            ' characters) and the text from five characters after the slash, giving "12.5.7".
            Tno = Trim(Val(Trim(Mid(Trim(Rs!savno), 1, InStr(Trim(Rs!savno), "/") - 1))) & "." & _
                   Val(Trim(Mid(Trim(Rs!savno), InStr(Trim(Rs!savno), "/") + 1, 4))) & "." & _
                  Trim(Mid(Trim(Rs!savno), InStr(Trim(Rs!savno), "/") + 6)))
            sno = LSet(Trim(Tno), 16)
            VSchemeName = "" : VSchemeName = Trim(Rs!schemename & "")
            recno = LSet(Trim(VSchemeName), 15)
            vPName = "" : vPName = Trim(Rs!PName & "")
            Tname = LSet(Trim(vPName), 24)
            VAMT = Rs!OPAmt
            ttlamt = LSet(Val(Trim(VAMT)), 10)
            vagcode = Val(agcode)
            ' Tno is reused here to hold the agent code column.
            Tno = LSet(Trim(vagcode), 5)
            recType = LSet("050", 11)
            ' 999999999 is the limit when no restriction applies.
            VAutoAmt = "999999999"
            ' A limit applies only if the parameter is positive and the account's RestrictAmount
            ' flag isn't "N".
            If Val(RestrictAmount) > 0 And UCase(Trim(Rs!RestrictAmount & "")) <> "N" Then
                JoinDate = CDate(Format(Rs!JDate, "dd/MMM/yyyy"))
                If JoinDate >= RestrictDate Then
                    If (Val(RestrictAmount) - Val(Rs!ColectedAmt & "")) <= 0 Then
                        VAutoAmt = "1"
                    Else
                        VAutoAmt = Val(Val(RestrictAmount) - Val(Rs!ColectedAmt & "")) + 1
                    End If
                End If
            End If
            VOPAmt = LSet(VAutoAmt, 10)
            ' The column widths are 15 for the scheme, 16 for the account, 24 for the name, 5 for
            ' the agent, 10 for the total, 11 for the type and 10 for the limit.
            PrintLine(1, recno & sno & Tname & Tno & ttlamt & recType & VOPAmt)

            R = R + 1
        Loop
        FileClose(1)
        MsgBox(R & " Records Export Sucess")
        CmdAdd_Click(CmdAdd, E1)

    End Sub

End Class
