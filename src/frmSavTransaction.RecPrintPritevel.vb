' Prints a chit receipt for one savings transaction on a text-mode printer. It reads five
' label:value lines from Print.txt to identify the receipt, then looks up the matching SavTran row
' and its customer. From that row it writes a page of printer text to sksav.txt. A batch file
' copies that page to the Prn device. The body runs inside a Do loop so that error 55 (file
' already open) closes channel 1 and retries from the start; any other error ends the loop and is
' shown to the user.
Imports System.Data.SqlClient

Partial Public Class frmSavTransaction
    Inherits System.Windows.Forms.Form

    Private Sub RecPrintPritevel()
        With DataGrid
            Do
                On Error GoTo ERR1
                Dim cmdTmp As SqlClient.SqlCommand
                Dim rsTmp As SqlClient.SqlDataReader
                rsTmp = Nothing

                Dim SqlStr, recno As String

                Dim I As Integer
                Dim lineno As Integer = 0
                Dim name, no, add1, add2, add3, add4 As String

                Dim recBillNo As Double

                SqlStr = ""
                recBillNo = 0
                recno = ""

                Dim TotAmt As Double = 0
                Dim recissno As Double
                Dim recdate As Date
                Dim yearcontrol As String

                recissno = 0
                recno = ""
                yearcontrol = ""
                recdate = Nothing
                TotAmt = 0
                name = ""
                no = ""
                add1 = ""
                add2 = ""
                add3 = ""
                add4 = ""

                ' Print.txt must hold the values in a fixed order: bill no, receipt/issue no,
                ' RecIss code, year control, date. Only the text after the first colon is used, so
                ' "Bill No:125" yields "125". A line with no colon is taken whole and usually
                ' makes CDbl fail.
                FileOpen(1, SKCurDir & "\Print.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
                Dim si As Integer
                si = 0
                Do While Not (EOF(1))
                    si = si + 1
                    ap = LineInput(1)
                    If si = 1 Then
                        recBillNo = CDbl(Mid(ap, InStr(1, ap, ":") + 1))
                    ElseIf si = 2 Then
                        recissno = CDbl(Mid(ap, InStr(1, ap, ":") + 1))
                    ElseIf si = 3 Then
                        recno = Mid(ap, InStr(1, ap, ":") + 1)
                    ElseIf si = 4 Then
                        yearcontrol = Mid(ap, InStr(1, ap, ":") + 1)

                    ElseIf si = 5 Then
                        recdate = CDate(Mid(ap, InStr(1, ap, ":") + 1))
                        ' Formatting the date and parsing it again drops any time of day, so the
                        ' date can be matched exactly against recdate.
                        recdate = CDate(recdate.ToString("dd/MMM/yyyy"))
                    End If
                Loop
                FileClose(1)

                ' The TotWt and TotAmt columns add up weight and amount across SavTran and
                ' SavTranL for the same customer, savings number and scheme, up to this receipt's
                ' date. Rows flagged de='Y' are skipped.
                SqlStr = "select s.cusname,s.add1,s.area,s.city,isnull((select OperName from " & MAINDB & ".dbo.operator where oper_code=d.upstaff),'') PName," & _
                "isnull((select schemeName from " & MAINDB & ".dbo.scheme where schemecode=d.schemecode),'') SchemeName," & _
                "isnull((select sum(isnull(Weight,0)) from SavTran where isnull(de,'')<>'Y' and Cuscode=" & savCode & " and Savno=d.Savno and SchemeCode=d.SchemeCode and recdate<=d.recdate),0)+" & _
                "isnull((select sum(isnull(Weight,0)) from SavTranL where isnull(de,'')<>'Y' and Cuscode=" & savCode & " and Savno=d.Savno and SchemeCode=d.SchemeCode and recdate<=d.recdate),0) TotWt," & _
                "isnull((select sum(isnull(Amount,0)) from SavTran where isnull(de,'')<>'Y' and Cuscode=" & savCode & " and Savno=d.Savno and SchemeCode=d.SchemeCode and recdate<=d.recdate),0)+" & _
                "isnull((select sum(isnull(Amount,0)) from SavTranL where isnull(de,'')<>'Y' and Cuscode=" & savCode & " and Savno=d.Savno and SchemeCode=d.SchemeCode and recdate<=d.recdate),0) TotAmt,* from SavTran D inner join " & MAINDB & ".dbo.customer s on s.cuscode=d.tcuscode where refno=" & Val(recBillNo) & " and RecIssNo=" & Val(recissno) & " and RecIss=@RecIss and yearcontrol=@YearControl and isnull(d.de,'')<>'Y' and recdate=@RecDate"
                cmdTmp = New SqlClient.SqlCommand(SqlStr, TranCon)
                cmdTmp.Parameters.AddWithValue("@RecIss", Trim(recno))
                cmdTmp.Parameters.AddWithValue("@YearControl", Trim(yearcontrol))
                ' The date is sent as an invariant-culture string so the month abbreviation is
                ' English whatever the machine's culture.
                cmdTmp.Parameters.AddWithValue("@RecDate", recdate.ToString("dd/MMM/yyyy", System.Globalization.CultureInfo.InvariantCulture))
                ' The connection is closed first so that Open does not fail on a connection that
                ' is already open.
                If cmdTmp.Connection.State <> ConnectionState.Closed Then
                    cmdTmp.Connection.Close()
                End If
                cmdTmp.Connection.Open()
                rsTmp = cmdTmp.ExecuteReader
                ' Only the first matching row is printed. If there is no match, the loop exits
                ' without writing the page or starting the batch file.
                If rsTmp.Read = True Then
                    FileOpen(1, SKCurDir & "\sksav.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                    ' Raw printer control sequences are written ahead of the receipt text.
                    PrintLine(1, Chr(27) & "C#")
                    PrintLine(1, "@")
                    PrintLine(1, Chr(27) & "jZ")
                    PrintLine(1, Chr(27) & "jZ")
                    PrintLine(1, Chr(27) & "jZ")
                    PrintLine(1, Chr(27) & "jZ")
                    PrintLine(1, Chr(27) & "jZ")
                    PrintLine(1, "")
                    PrintLine(1, Chr(18) & Space(5) & LSet(rsTmp("recissno"), 15) & Space(21) & Format(rsTmp("recdate"), "dd/MMM/yyyy"))
                    PrintLine(1, "")
                    PrintLine(1, "")
                    ' Listed company codes get a four-line letterhead, and all others get a title
                    ' plus three blank lines. Both branches print four lines, so the text below
                    ' stays at the same page position.
                    If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Then
                        PrintLine(1, Chr(14) & Space(7) & "PRITEVEL SILKS" & Chr(18))
                        PrintLine(1, Space(9) & "12/345 SAMPLE MAIN ROAD, EXAMPLETOWN-01")
                        PrintLine(1, Space(7) & "TIN : 00000000000 CST : 0000000/01.01.00")
                        PrintLine(1, Space(22) & "A.C No : 149")
                    Else
                        PrintLine(1, Chr(14) & Space(13) & "PRITEVEL" & Chr(18))
                        PrintLine(1, "")
                        PrintLine(1, "")
                        PrintLine(1, "")
                    End If
                    For i1 As Integer = 0 To 1
                        lineno = lineno + 1
                        PrintLine(1, "")
                    Next
                    PrintLine(1, Space(20) & "CHIT RECEIPTS")
                    PrintLine(1, "")
                    PrintLine(1, "")
                    Dim custname As String = LSet(rsTmp("cusname") & "", 30)
                    PrintLine(1, "")
                    PrintLine(1, "")
                    PrintLine(1, "")

                    Dim amt(5) As String

                    PrintLine(1, Space(5) & custname)

                    ' The amount column starts at character 38: 5 spaces, a 28-wide label and 5
                    ' more spaces. An amount of 500 prints as "   500.00".
                    amt(0) = RSet("", 5)
                    amt(1) = RSet(Format(Val(rsTmp("AMOUNT") & ""), "0.00"), 9)
                    PrintLine(1, Space(5) & LSet("Cust No : " & Trim(rsTmp("savno") & ""), 28) & amt(0) & amt(1))
                    PrintLine(1, Space(5) & LSet("Inst.No : " & Trim(rsTmp("no_ins") & ""), 28))
                    For i = 2 To 10
                        PrintLine(1, "")
                    Next


                    ' The 33-wide label plus 5 spaces also puts the total at character 38, so it
                    ' lines up under the amount above.
                    PrintLine(1, RSet("Total Amount :   ", 33) & Space(5) & RSet(Format(Val(rsTmp("AMOUNT") & ""), "0.00"), 9))


                    ' A form feed ejects the page.
                    PrintLine(1, Chr(12))
                    FileClose(1)

                Else
                    Exit Do
                End If
                ' The batch file is created only when it is missing, and later runs reuse it.
                If Dir(SKCurDir & "\SKSav.Bat", FileAttribute.Normal) = "" Then
                    FileOpen(1, SKCurDir & "\SKSav.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
                    PrintLine(1, "type """ & SKCurDir & "\SKSAV.txt"">Prn")
                    PrintLine(1, "Exit")
                    FileClose(1)
                End If
                ' Shell returns without waiting for the batch file, so printing goes on in the
                ' background.
                Shell("""" & SKCurDir & "\SKSav.Bat""")

' Control also reaches this label after a normal print. Err.Number is then 0, so the loop exits.
ERR1:
                If Err.Number = 55 Then
                    FileClose(1)
                Else
                    Exit Do
                End If
            Loop
            ' Shows the description of the error that ended the loop, if there is one.
            If Err.Description <> "" Then
                MsgBox(Err.Description)
            End If
        End With

    End Sub
End Class
