' Prints a savings chit receipt on a text-mode printer, using the receipt keys that an earlier
' step wrote to Print.txt. RecPrintPritevel reads those keys, queries the matching SavTran row
' joined to its customer, and writes the receipt with printer control codes to sksav.txt. A batch
' file then copies that text to the printer port. The file handle number 1 is reused for each file
' in turn, so each open must be closed before the next.
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Management
Imports System.Windows.Forms
Imports System.Windows.Forms.DataVisualization.Charting

Partial Public Class frmSavNewSavings
    Inherits System.Windows.Forms.Form

    Private Sub RecPrintPritevel()
        On Error GoTo ErrHand

        Dim PrnCmd As String
        Dim v, i As Integer
        Dim lnCur As Double
        Dim cname As String
        Dim Rs As SqlDataReader
        Dim Oldiss As Double
        Dim PDate As Date
        Dim RecIss As String
        Dim cmd As SqlCommand
        Dim Ref As Double
        PrnCmd = "" : Ref = 0 : RecIss = "" : cname = ""
        PDate = Nothing : Oldiss = 0
        RecIss = "" : cname = ""
        Dim add1 As String
        Dim area As String
        Dim city As String
        Dim ucname As String
        add1 = "" : area = "" : city = "" : ucname = ""
        ' Print.txt must hold at least five lines in a fixed order, each read as the text after
        ' its first colon. For example, "Ref:125" gives "125". A line with no colon makes InStr
        ' return 0, so Mid starts at 1 and keeps the whole line.
        FileOpen(1, SKCurDir & "\Print.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        v = 0
        Do While Not EOF(1)
            v = v + 1
            ap = LineInput(1)
            If v = 1 Then Ref = Mid(ap, InStr(1, ap, ":") + 1)
            If v = 2 Then lnCur = Mid(ap, InStr(1, ap, ":") + 1)
            If v = 3 Then RecIss = Mid(ap, InStr(1, ap, ":") + 1)
            If v = 4 Then cname = Mid(ap, InStr(1, ap, ":") + 1)
            ' Passing the date through a dd/MMM/yyyy string drops any time part, so it can match
            ' recdate in the query as a date-only literal.
            If v = 5 Then PDate = CDate(CDate(Mid(ap, InStr(1, ap, ":") + 1)).ToString("dd/MMM/yyyy"))
        Loop
        FileClose(1)

        ' TotWt and TotAmt add the non-deleted weights and amounts from both SavTran and SavTranL.
        ' Each sum covers the same customer, savings number and scheme, up to and including this
        ' receipt's date. RecIss and YearControl are bound as parameters, while the other filters
        ' are built into the text.
        PrnCmd = "select s.cusname,s.add1,s.area,s.city,isnull((select OperName from " & MAINDB & ".dbo.operator where oper_code=d.upstaff),'') PName,isnull((select schemeName from " & MAINDB & ".dbo.scheme where schemecode=d.schemecode),'') SchemeName,isnull((select sum(isnull(Weight,0)) from SavTran where isnull(de,'')<>'Y' and Cuscode=" & savCode & " and Savno=d.Savno and SchemeCode=d.SchemeCode and recdate<=d.recdate),0)+isnull((select sum(isnull(Weight,0)) from SavTranL where isnull(de,'')<>'Y' and Cuscode=" & savCode & " and Savno=d.Savno and SchemeCode=d.SchemeCode and recdate<=d.recdate),0) TotWt,isnull((select sum(isnull(Amount,0)) from SavTran where isnull(de,'')<>'Y' and Cuscode=" & savCode & " and Savno=d.Savno and SchemeCode=d.SchemeCode and recdate<=d.recdate),0)+isnull((select sum(isnull(Amount,0)) from SavTranL where isnull(de,'')<>'Y' and Cuscode=" & savCode & " and Savno=d.Savno and SchemeCode=d.SchemeCode and recdate<=d.recdate),0) TotAmt,* from SavTran D inner join " & MAINDB & ".dbo.customer s on s.cuscode=d.tcuscode where refno=" & Val(Ref) & " and RecIssNo=" & Val(lnCur) & " and RecIss=@RecIss and yearcontrol=@YearControl and isnull(d.de,'')<>'Y' and recdate='" & PDate.ToString("dd/MMM/yyyy") & "'"

        cmd = New SqlCommand(PrnCmd, TranCon)
        cmd.Parameters.AddWithValue("@RecIss", Trim(RecIss))
        cmd.Parameters.AddWithValue("@YearControl", Trim(cname))
        ' Closing any connection left open means Open below never fails because TranCon is already
        ' open.
        If cmd.Connection.State <> ConnectionState.Closed Then cmd.Connection.Close()
        cmd.Connection.Open()
        Rs = cmd.ExecuteReader
        Dim ss As String
        ' Only the first matching row is printed. With no row, control jumps to ErrHand with no
        ' error set, so nothing is printed and no message is shown.
        If Rs.Read Then
            FileOpen(1, SKCurDir & "\sksav.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, Chr(27) & "C#")
            PrintLine(1, "@")
            PrintLine(1, Chr(27) & "jZ")
            PrintLine(1, Chr(27) & "jZ")
            PrintLine(1, Chr(27) & "jZ")
            PrintLine(1, Chr(27) & "jZ")
            PrintLine(1, Chr(27) & "jZ")
            PrintLine(1, "")
            PrintLine(1, Chr(18) & Space(5) & LSet(Rs!recissno, 15) & Space(21) & Format(Rs!recdate, "dd/MMM/yyyy"))
            PrintLine(1, "")
            PrintLine(1, "")
            ' The header block depends on the company code: one fixed header for the first group,
            ' a centred address block for SRR99 and SRRAA, and a short name for all others.
            If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or UCase(Trim(compcode)) = "SRR09" Then
                PrintLine(1, Chr(14) & Space(7) & "SAMPLE TEXTILES" & Chr(18))
                PrintLine(1, Space(9) & "12/34 MAIN ROAD, SAMPLE CITY-1")
                PrintLine(1, Space(7) & "TIN : 00000000000 CST : 0000000/01.01.91")
                PrintLine(1, Space(22) & "A.C No : 149")
            ElseIf UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Then
                ucname = "SAMPLE"
                PrintLine(1, Chr(27) & "! " & Space(Format((20 - Len(Trim(ucname))) / 2, "0")) & Trim(ucname) & Chr(27) & "!" & Chr(2))
                ucname = "1,2, Main Road,"
                ' Each line is centred in 42 columns by padding with half the spare width. For
                ' example, "Phone : 0000 0000000" is 20 characters, so (42 - 20) / 2 gives 11
                ' spaces.
                PrintLine(1, Chr(27) & Chr(14) & Space(Format((42 - Len(Trim(ucname))) / 2, "0")) & Trim(ucname))
                ucname = "Opp The Market,"
                PrintLine(1, Chr(27) & Chr(14) & Space(Format((42 - Len(Trim(ucname))) / 2, "0")) & Trim(ucname))
                ucname = "Sample Nagar, Sample City - 1."
                PrintLine(1, Chr(27) & Chr(14) & Space(Format((42 - Len(Trim(ucname))) / 2, "0")) & Trim(ucname))
                ucname = "Phone : 0000 0000000"
                PrintLine(1, Chr(27) & Chr(14) & Space(Format((42 - Len(Trim(ucname))) / 2, "0")) & Trim(ucname))
                ucname = "GST.NO : 00XXXXX0000X0XX"
                PrintLine(1, Chr(27) & Chr(14) & Space(Format((42 - Len(Trim(ucname))) / 2, "0")) & Trim(ucname))

            Else
                PrintLine(1, Chr(14) & Space(13) & "SAMPLE" & Chr(18))
                PrintLine(1, "")
                PrintLine(1, "")
                PrintLine(1, "")
            End If
            For i = 0 To 1 Step +1
                PrintLine(1, "")
            Next
            PrintLine(1, Space(20) & "CHIT RECEIPTS")
            PrintLine(1, "")
            PrintLine(1, "")


            ' cname now holds the customer name, padded or cut to 30 characters, instead of the
            ' year-control value it held for the query.
            cname = LSet(Rs.Item("cusname") & "", 30)
            PrintLine(1, "")
            PrintLine(1, "")
            PrintLine(1, "")
            Dim str(5), outputstr As String
            PrintLine(1, Space(5) & cname)
            str(0) = RSet("", 5)
            ' The amount is right-aligned in 9 characters, so 1500 prints as "  1500.00". A null
            ' amount becomes 0.00 through the & "" and Val.
            str(1) = RSet(Format(Val(Rs("AMOUNT") & ""), "0.00"), 9)
            PrintLine(1, Space(5) & LSet("Cust No : " & Trim(Rs("savno") & ""), 28) & str(0) & str(1))
            PrintLine(1, Space(5) & LSet("Inst.No : " & Trim(Rs("no_ins") & ""), 28))
            For i = 2 To 10
                PrintLine(1, "")
            Next i
            PrintLine(1, RSet("Total Amount :   ", 33) & Space(5) & RSet(Format(Val(Rs("AMOUNT") & ""), "0.00"), 9))
            PrintLine(1, Chr(12))
            FileClose(1)
        Else
            GoTo ErrHand
        End If

        ' The batch file is written only when it does not already exist, so an existing copy is
        ' reused unchanged.
        If Dir(SKCurDir & "\SKSav.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, SKCurDir & "\SKSav.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type """ & SKCurDir & "\SKSAV.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' Shell starts the batch and returns without waiting for printing to finish. Execution
        ' then falls through into ErrHand.
        Shell("""" & SKCurDir & "\SKSav.Bat""")


' Both the success and failure paths reach this label, so the reader is closed either way.
ErrHand:
        If Not Rs Is Nothing Then Rs.Close()
        ' An error with a description is shown to the user, and file handle 1 is closed in both
        ' error branches.
        If Err.Number = 55 Then
            FileClose(1)
        ElseIf Err.Description <> "" Then
            MsgBox(Err.Description)
            FileClose(1)
        End If

    End Sub
End Class
