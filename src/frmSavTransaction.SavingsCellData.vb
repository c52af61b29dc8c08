' Copies savings data from the local databases to a separate remote database, for one company code
' only, over a connection built by rewriting the main connection string. First it sends each
' active scheme with the current gold or silver rate, then each agent. Next it stages one
' customer's transactions into a work table for this node. Last it writes one row for each open,
' unsent savings account to the remote master and marks that account sent locally. A failed scheme
' or agent delete, or a failed rate update, stops the run; a failed account insert reports only
' that account.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility
Partial Public Class frmSavTransaction
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Doubles every single quote so the text can sit inside a quoted SQL string literal; for
    ''' example it's becomes it''s.
    ''' </summary>
    Private Function SavSqlText(ByVal Value As String) As String
        Return Replace(Value, "'", "''")
    End Function

    Private Sub SavingsCellData()
        ' The comparison ignores case and surrounding spaces; any other company code leaves the
        ' method at once with nothing changed.
        If UCase(Trim(compcode)) <> "SOLRERA" Then
            Exit Sub
        End If
        Dim StrSave As String = ""


        Dim Da1 As SqlDataAdapter
        Dim dt1 As SqlDataReader
        Dim i As Integer
        Dim sno As String
        Dim Code As String
        Dim inc As String
        Dim cnt As String
        Dim amt As String
        Dim epoch As Date
        Dim totamt As String
        Dim J As String
        Dim A As String
        Dim totwt As String
        Dim conn As SqlConnection
        Dim Namtchit As String
        conn = New SqlConnection
        ' The remote connection string is built from MainStr by swapping server, database, user
        ' and password; the user and password are the SAVCELLDBUSER and SAVCELLDBPASSWORD
        ' settings. A part whose text does not occur in MainStr stays as it was.
        Namtchit = MainStr
        Namtchit = Replace(Namtchit, Trim(server), "chit-server.example")
        Namtchit = Replace(Namtchit, compcode & "MAIN", "solrera_chit")
        Namtchit = Replace(Namtchit, "=sa;", "=" & SKPARAMCONTROL("SAVCELLDBUSER", "PARAMTEXT") & ";")
        Namtchit = Replace(Namtchit, Trim(pass), SKPARAMCONTROL("SAVCELLDBPASSWORD", "PARAMTEXT"))

        conn.ConnectionString = Namtchit

        ' The gold and silver rates for the receipt date use the purities from settings and go
        ' into the text boxes; the scheme loop reads them back with Val, so a non-numeric box
        ' gives a rate of 0.
        TxtGRate.Text = bullion(Format(DtpRecDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGGOLDRATEPURITY", "PARAMDOUBLE")), "G")
        TxtSRate.Text = bullion(Format(DtpRecDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGSILVERRATEPURITY", "PARAMDOUBLE")), "S")


        dt1 = Nothing

        ' Each active scheme that is not deleted is removed from the remote table by code and
        ' inserted again, so repeated runs do not duplicate it.
        dt1 = SKDATA("Select * from Scheme where isnull(de,'')<>'Y' and isnull(active,'')<>'N' Order by SchemeCode", MainCon)
        Do While dt1.Read
            ' Only a failed delete stops the run; the result of the insert is not checked.
            If SKCREATE("Delete from SAVNEWSCH where schemecode=" & Val(dt1("Schemecode") & "") & "", conn) = True Then
                SKCREATE("insert into SAVNEWSCH(Schemename,schemecode) values('" & SavSqlText(Trim(dt1("Schemename") & "")) & "'," & Val(dt1("Schemecode") & "") & ")", conn)
            Else
                MsgBox("Error Transfer in Scheme Transfer")
                Exit Sub
            End If

            ' Metal G takes the gold rate and S the silver rate; any other metal leaves Rate unset
            ' on the new row.
            If UCase(Trim(dt1("Metal") & "")) = "G" Then
                If SKCREATE("UpDate SAVNEWSCH Set Rate=" & Val(TxtGRate.Text) & " where Schemecode=" & Val(dt1("Schemecode") & "") & "", conn) = True Then
                Else
                    MsgBox("Gold Rate UpDate Failure")
                    Exit Sub
                End If
            ElseIf UCase(Trim(dt1("Metal") & "")) = "S" Then
                If SKCREATE("UpDate SAVNEWSCH Set Rate=" & Val(TxtSRate.Text) & " where Schemecode=" & Val(dt1("Schemecode") & "") & "", conn) = True Then
                Else
                    MsgBox("Silver Rate UpDate Failure")
                    Exit Sub
                End If
            End If

        Loop

        ' Agents are copied the same way, delete by code and then insert, with the agent code
        ' becoming the introducer code.
        dt1 = SKDATA("Select * from AgentMaster where isnull(de,'')<>'Y' Order by AgentCode", MainCon)
        Do While dt1.Read
            If SKCREATE("Delete from SAVNEWINT where Introducercode=" & Val(dt1("Agentcode") & "") & "", conn) = True Then
                SKCREATE("insert into SAVNEWINT(Introducername,Introducercode) values('" & SavSqlText(Trim(dt1("Agentname") & "")) & "'," & Val(dt1("Agentcode") & "") & ")", conn)

            Else
                MsgBox("Error Transfer in AgentMaster Transfer")
                Exit Sub
            End If
        Loop

        Dim StrSptr As String = ""
        Namtchit = ""
        ' SAVINGSCODE gives the customer whose transactions are staged; zero or non-numeric stops
        ' here, after schemes and agents have already been sent.
        Namtchit = SKPARAMCONTROL("SAVINGSCODE", "ParamLong")
        If Val(Namtchit) = 0 Then
            MsgBox("Please Set SAVINGSCODE in ParamControl")
            Exit Sub
        Else
            savCode = Val(Namtchit)
            Namtchit = ""
        End If

        ' SELECT INTO below fails if its target table already exists, so this call on the same
        ' per-node name must come first.
        SKCLEAR("SKSavTranH" & Node_ID, RepTranCon)

        ' When ParamDate's month or year differs from the receipt date's, all CellData marks go back
        ' to N, so every member is sent again once a month.
        dt1 = SKDATA("Select * from ParamControl where ParamCode='SAVCELLDATALASTUPDATED' and month(ParamDate)=month('" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "') and year(ParamDate)=year('" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "') ", MainCon)
        ' If clearing the marks fails, the date is left unchanged, so the reset is tried again on
        ' the next run.
        If dt1.Read = False Then
            If SKCREATE("Update SavMaster Set CellData='N' ", TranCon) = False Then
                MsgBox("Data Updation Fail")
            Else
                If SKCREATE("Update ParamControl set ParamDate='" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "' where ParamCode='SAVCELLDATALASTUPDATED' ", MainCon) = False Then
                    MsgBox("Date UpDate Fail")
                End If
            End If
        Else
            If SKCREATE("Update ParamControl set ParamDate='" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "' where ParamCode='SAVCELLDATALASTUPDATED' ", MainCon) = False Then
                MsgBox("Date UpDate Fail")
            End If
        End If
        ' Copies into the work table the rows from both transaction tables for the SAVINGSCODE
        ' customer that belong to live, unsent accounts; union all keeps duplicate rows, and the
        ' first select's INTO sets the column layout.
        Namtchit = "select T.* into  " & RepTranDB & ".Dbo.SKSavTranH" & Node_ID & " from savtran T inner join SavMaster S on T.Savno=S.Savno and T.SchemeCode=S.SchemeCode where T.Cuscode=" & savCode & " and  isnull(T.de,'')<>'Y' and  isnull(S.de,'')<>'Y' and isnull(S.CellData,'')<>'Y' union all select T.* from savtranl  T inner join SavMaster S on T.Savno=S.Savno and T.SchemeCode=S.SchemeCode where T.Cuscode=" & savCode & " and  isnull(T.de,'')<>'Y' and  isnull(S.de,'')<>'Y' and isnull(S.CellData,'')<>'Y' "
        SKCREATE(Namtchit, TranCon)

        ' JoinDate becomes the first day of the receipt month and Bdate the last day, found by
        ' adding a month and stepping back a day; for a February receipt in a leap year the range
        ' ends on the 29th.
        JoinDate = "01/" & Format(DtpRecDate.Value, "MMM") & "/" & Format(DtpRecDate.Value, "yyyy")
        Dim Bdate As Date
        Bdate = DateAdd(DateInterval.Month, 1, JoinDate)
        Bdate = DateAdd(DateInterval.Day, -1, Bdate)
        Dim Restamt As Double = SKPARAMCONTROL("SAVINGSAMTRESTRICTVALUE", "ParamDouble")

        ' Restdate defaults to the day after the receipt date and is replaced when
        ' SAVINGSAMTRESTRICTDATE has a value; only accounts that joined on or after it get a
        ' limit.
        Dim Restdate As Date = DateAdd(DateInterval.Day, 1, DtpRecDate.Value)
        Namtchit = SKPARAMCONTROL("SAVINGSAMTRESTRICTDATE", "ParamDate")
        If Trim(Namtchit) <> "" Then
            Restdate = SKPARAMCONTROL("SAVINGSAMTRESTRICTDATE", "ParamDate")
        End If

        ' Returns one row for each live, unsent account, with customer details from the main
        ' database and four totals from the work table: amount, weight, count and the amount
        ' collected in the receipt month. The totals count only the SAVINGSCODE customer's rows,
        ' so other accounts get zeros through isnull.
        Namtchit = "select (Select Cusname from " & MAINDB & ".dbo.Customer where cuscode=s.cuscode) CusName"
        Namtchit = Namtchit & ",(Select Top 1 SOF from " & MAINDB & ".dbo.Customer where cuscode=S.Cuscode) SOF"
        Namtchit = Namtchit & ",(Select Top 1 COF from " & MAINDB & ".dbo.Customer where cuscode=S.Cuscode) COF,"
        Namtchit = Namtchit & " (Select Top 1 doorno from " & MAINDB & ".dbo.Customer where cuscode=S.Cuscode) Doorno"
        Namtchit = Namtchit & ",(Select Top 1 Area from " & MAINDB & ".dbo.Customer where cuscode=S.Cuscode) Area"
        Namtchit = Namtchit & ",(Select Top 1 City from " & MAINDB & ".dbo.Customer where cuscode=S.Cuscode) City,"
        Namtchit = Namtchit & " (Select Top 1 Add1 from " & MAINDB & ".dbo.Customer where cuscode=S.Cuscode) Add1"
        Namtchit = Namtchit & ",(Select Top 1 Add2 from " & MAINDB & ".dbo.Customer where cuscode=S.Cuscode) Add2"
        Namtchit = Namtchit & ",(Select Top 1 Pincode from " & MAINDB & ".dbo.Customer where cuscode=S.Cuscode) PinCode,"
        Namtchit = Namtchit & " (Select Top 1 Phone from " & MAINDB & ".dbo.Customer where cuscode=S.Cuscode) Phone"
        Namtchit = Namtchit & ",(Select Top 1 Cell from " & MAINDB & ".dbo.Customer where cuscode=S.Cuscode) Cell,"
        Namtchit = Namtchit & " isnull((select sum(isnull(amount,0)) from  " & RepTranDB & ".Dbo.SKSavTranH" & Node_ID & " where Cuscode=" & savCode & " and Savno=S.Savno and SchemeCode=S.SchemeCode),0) OPAmt,"
        Namtchit = Namtchit & " isnull((select sum(isnull(Weight,0)) from  " & RepTranDB & ".Dbo.SKSavTranH" & Node_ID & " where Cuscode=" & savCode & " and Savno=S.Savno and SchemeCode=S.SchemeCode),0) TotWt,"
        Namtchit = Namtchit & "isnull((select count(*) from  " & RepTranDB & ".Dbo.SKSavTranH" & Node_ID & " where Cuscode=" & savCode & " and Savno=S.Savno and SchemeCode=S.SchemeCode),0) Coun,isnull((select sum(isnull(amount,0)) from  " & RepTranDB & ".Dbo.SKSavTranH" & Node_ID & " where Cuscode=" & savCode & " and Savno=S.Savno and SchemeCode=S.SchemeCode and Recdate between '" & Format(JoinDate, "dd/MMM/yyyy") & "' and '" & Format(Bdate, "dd/MMM/yyyy") & "' ),0) ColectedAmt,* from savmaster S  where isnull(de,'')<>'Y' and isnull(CellData,'')<>'Y' order by SavNo"
        dt1 = SKDATA(Namtchit, TranCon)
        R = 0
        Code = ""
        sno = ""
        totamt = ""
        J = ""
        amt = ""
        inc = ""
        cnt = ""
        Do While dt1.Read

            Namtchit = ""
            Namtchit = Trim(dt1("savno") & "")
            sno = Trim(Namtchit)
            Namtchit = ""
            Namtchit = dt1("OPAmt")
            amt = LSet(Val(Trim(Namtchit)), 10)
            Namtchit = Val(dt1("agentcode") & "")
            inc = LSet("050", 11)
            ' The allowed value defaults to 999999999; with a positive limit, an account not
            ' marked N and a join on or after Restdate, it is the limit minus this month's
            ' collection plus one, and at least 1. For example, a limit of 5000 with 3000
            ' collected gives 2001, and with 6000 collected gives 1.
            Namtchit = "999999999"
            If Val(Restamt) > 0 And UCase(Trim(dt1("RestrictAmount") & "")) <> "N" Then
                JoinDate = Format(dt1("JDate"), "dd/MMM/yyyy")
                If JoinDate < Restdate Then
                Else
                    If Val(Restamt) - Val(dt1("ColectedAmt") & "") <= 0 Then
                        Namtchit = "1"
                    Else
                        Namtchit = Val(Val(Restamt) - Val(dt1("ColectedAmt") & "")) + 1
                    End If
                End If
            End If
            ' LSet pads the value to ten characters; Val later drops the padding and the value is
            ' written with two decimals as the amount column.
            cnt = LSet(Namtchit, 10)

            ' The remote row is always deleted first; a closed account gets no new row but is
            ' still marked sent, so it drops out remotely.
            If SKCREATE("Delete from SavNewMaster where savno='" & SavSqlText(Trim(dt1("savno") & "")) & "'", conn) = True Then
                If UCase(Trim(Trim(dt1("Closed") & ""))) = "Y" Then
                Else
                    ' StrColumn must keep the order of the insert's column list: text fields
                    ' quoted, codes as plain numbers, totals formatted.
                    StrColumn = "'" & SavSqlText(Trim(dt1("CusName") & "")) & "',"
                    StrColumn = StrColumn & "'" & SavSqlText(Trim(dt1("sof") & "")) & "',"
                    StrColumn = StrColumn & "'" & SavSqlText(Trim(dt1("cof") & "")) & "',"
                    StrColumn = StrColumn & "'" & SavSqlText(Trim(dt1("doorno") & "")) & "',"
                    StrColumn = StrColumn & "'" & SavSqlText(Trim(dt1("add1") & "")) & "',"
                    StrColumn = StrColumn & "'" & SavSqlText(Trim(dt1("add2") & "")) & "',"
                    StrColumn = StrColumn & "'" & SavSqlText(Trim(dt1("area") & "")) & "',"
                    StrColumn = StrColumn & "'" & SavSqlText(Trim(dt1("city") & "")) & "',"
                    StrColumn = StrColumn & "'" & SavSqlText(Trim(dt1("pincode") & "")) & "',"
                    StrColumn = StrColumn & "'" & SavSqlText(Trim(dt1("phone") & "")) & "',"
                    StrColumn = StrColumn & "'" & SavSqlText(Trim(dt1("cell") & "")) & "',"
                    StrColumn = StrColumn & "'" & SavSqlText(Trim(dt1("savno") & "")) & "',"
                    StrColumn = StrColumn & Val(Trim(dt1("schemecode") & "")) & ","
                    StrColumn = StrColumn & Val(Trim(dt1("AgentCode") & "")) & ","
                    StrColumn = StrColumn & Val(Trim(dt1("CusCode") & "")) & ","
                    StrColumn = StrColumn & Format(Val(cnt), "0.00") & ","
                    StrColumn = StrColumn & Format(Val(Trim(dt1("Opamt") & "")), "0.00") & ","
                    StrColumn = StrColumn & Val(Trim(dt1("Coun") & "")) & ","
                    StrColumn = StrColumn & Format(Val(Trim(dt1("TotWt") & "")), "0.000") & ""

                    ' On failure the jump to Exi skips the CellData mark, so the account is tried
                    ' again on the next run, and the loop goes on to the next account.
                    If SKCREATE("insert into savnewmaster(cusname,sof,cof,doorno,add1,add2,area,city,pincode,phone,cell,savno,schemecode,introducercode,customercode,amount,totamount,installment,TotWeight) values (" & StrColumn & ")", conn) = True Then
                    Else
                        GoTo Exi
                    End If
                End If
                ' Marks the account sent in the local master, reached through the main connection
                ' by qualifying the table with the database name.
                SKCREATE("UpDate " & TRANDB & ".Dbo.SavMaster Set CellData='Y' where savno='" & SavSqlText(Trim(dt1("savno") & "")) & "'", MainCon)
                GoTo NextRec
Exi:
                MsgBox("Error at " & Trim(dt1("SavNo") & ""))
NextRec:
            End If
            ' R counts every account read, whether it was sent, skipped or failed; a failed delete
            ' passes here with no message.
            R = R + 1
        Loop
        ' Shown at the end even when some accounts failed.
        MsgBox("UpDate Over")

    End Sub

End Class
