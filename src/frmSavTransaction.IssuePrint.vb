' Prints a savings issue slip for the transaction named in Print.txt and handles focus on the
' savings-number combo. ISSPrint takes the reference number, issue number, type code, year and
' date from Print.txt. It queries SavTran joined to the customer table for that entry, writes the
' first matching row as fixed-width text with printer control sequences into sksav.txt, then runs
' SKSav.Bat to send the file to Prn. File number 1 is reused for each file, so every FileOpen is
' closed before the next one opens.
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports System.IO.File
Imports System.Drawing.Printing
Imports C1.Win.C1FlexGrid


Imports System.Resources


Partial Public Class frmSavTransaction
    Inherits System.Windows.Forms.Form

    Private Sub ISSPrint(ByVal RefNo)
        Dim rsprint As SqlDataReader = Nothing
        Dim str As String = ""
        Dim Ref, issno As Double
        Dim recdate As Date
        Dim table As String
        Dim Ryear As String
        Dim cmdprint As SqlCommand
        Dim oldcusname, link, metal, voucherbala, NarrText As String
        Dim oldRef As Double
        Ref = 0
        table = ""
        Ryear = ""
        recdate = Nothing
        oldRef = 0
        table = ""
        Ryear = ""
        oldcusname = ""
        link = ""
        metal = ""
        voucherbala = ""
        NarrText = ""
        FileOpen(1, SKCurDir + "\" & "Print.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        Dim a As Integer = 0
        ' Only the first five lines are used, in this order: reference, issue number, type code,
        ' year, date. Each value is the text after the first colon; for "RefNo:125", InStr returns
        ' 6 and Mid starts at 7, giving "125". A line with no colon yields the whole line.
        Do Until EOF(1) = True
            a = a + 1
            ap = LineInput(1)
            If a = 1 Then
                Ref = CDbl(Mid(ap, InStr(1, ap, ":") + 1))
            ElseIf a = 2 Then
                issno = CDbl(Mid(ap, InStr(1, ap, ":") + 1))
            ElseIf a = 3 Then
                table = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf a = 4 Then
                Ryear = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf a = 5 Then
                Dim recdat As Date
                recdat = CDate(Mid(ap, InStr(1, ap, ":") + 1))
                ' Formatting to dd/MMM/yyyy and parsing back drops any time part, so the date
                ' matches the string comparison in the query.
                recdate = CDate(recdat.ToString("dd/MMM/yyyy"))
            End If
        Loop
        FileClose(1)
        ' Reference and issue number are concatenated into the SQL, while the type code and year
        ' are bound as parameters. Rows whose de flag is 'Y' are excluded.
        str = "select s.cusname,s.add1,s.area,s.city,isnull((select OperName from " & MAINDB & ".dbo.operator where oper_code=d.upstaff),'') PName,* from SavTran D inner join " & MAINDB & ".dbo.customer s on s.cuscode=d.cuscode where refno=" & Val(Ref) & " and RecIssNo=" & Val(issno) & " and RecIss=@RecIss and yearcontrol=@Ryear and isnull(d.de,'')<>'Y' and recdate='" & recdate.ToString("dd/MMM/yyyy") & "'"
        cmdprint = New SqlCommand(str, TranCon)
        cmdprint.Parameters.AddWithValue("@RecIss", Trim(table))
        cmdprint.Parameters.AddWithValue("@Ryear", Trim(Ryear))
        ' The shared connection is closed first if open, so Open below never runs on an already
        ' open connection.
        If cmdprint.Connection.State <> ConnectionState.Closed Then cmdprint.Connection.Close()
        cmdprint.Connection.Open()
        rsprint = cmdprint.ExecuteReader
        ' Only the first matching row is printed. When nothing matches, sksav.txt is not
        ' rewritten, and the batch below still sends whatever it already holds.
        If rsprint.Read = True Then
            FileOpen(1, SKCurDir + "\" & "sksav.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, (Chr(27) & Chr(15)))
            PrintLine(1, (Chr(27) & "j" & Chr(180)))
            PrintLine(1, (Chr(27) & "jZ"))
            PrintLine(1, (Chr(27) & "j" & Chr(180)))
            PrintLine(1, (Chr(27) & "jZ"))
            Dim Bno As String
            Dim Bdate As String
            Dim billno As String
            Dim amount As String
            Dim totamt As String
            Dim RecNo As String
            Dim slipno As String
            Dim opername As String
            Dim nodeid As String
            Dim cusname, Encode As String
            Dim amtwords As String

            ' LSet pads or cuts each value to a fixed column width; recissno 42 becomes "42" plus
            ' eight spaces. RSet on totamt right-aligns the amount in 12 columns.
            Bno = LSet(rsprint("recissno"), 10)
            Bdate = LSet(Format(rsprint("recdate"), "dd/MMM/yyyy"), 12)
            billno = LSet(rsprint("savno"), 15)
            amount = LSet(rsprint("AMOUNT"), 12)
            cusname = LSet(rsprint("cusname") & "", 30)
            totamt = RSet(rsprint("amount"), 12)
            slipno = LSet(rsprint("cashCountercode"), 15)
            opername = LSet(rsprint("UPSTAFF"), 20)
            nodeid = LSet(rsprint("node_id"), 20)
            PrintLine(1, Chr(18))
            PrintLine(1, "")
            PrintLine(1, "")
            PrintLine(1, "")
            PrintLine(1, (Chr(27) & "G" & "        " & Bno & "                              " & Bdate & "        " & Bno & Chr(27) & "H" & Chr(27) & "W" & Chr(1) & Chr(27) & "W" & Chr(0)))
            ' cusname is already exactly 30 characters, so this Space call adds nothing.
            PrintLine(1, ("        " & Chr(27) & "W" & Chr(0) & cusname & Space(30 - Len(cusname)) & Chr(27) & "G" & Chr(27) & "W" & Chr(0) & Bdate & Chr(27) & "H" & Chr(27) & "W" & Chr(0)))
            PrintLine(1, "")

            ' The address parts are joined without separators and then padded or cut to 60
            ' characters.
            Encode = LSet(rsprint("doorno") & "" & rsprint("add1") & "" & rsprint("area") & "" & rsprint("city") & "", 60)
            PrintLine(1, (Chr(27) & "G" & "        " & Encode & Space(60 - Len(Encode)) & billno & Chr(27) & "H" & Chr(27) & "W" & Chr(1) & Chr(27) & "W" & Chr(0)))

            amtwords = LSet("amount)", 49)
            ' RecNo is printed trimmed on the next line but keeps its 10-character padding further
            ' down.
            RecNo = LSet(Val(rsprint("no_ins")), 10)
            PrintLine(1, ("        " & billno & "           " & Trim(RecNo) & "            " & amount & "        " & cusname & Chr(27) & "W" & Chr(1) & Chr(27) & "W" & Chr(0)))

            amtwords = Space(30)
            PrintLine(1, (Chr(27) & "G" & "        (" & amtwords & Chr(27) & "H" & "          " & RecNo & Chr(27) & "W" & Chr(0)))
            PrintLine(1, (Chr(27) & "G" & Space(68) & "" & Chr(27) & "H" & "" & rsprint("cashcountercode") & "" + "       " & "" & amount & "" + Chr(27) + "W" & Chr(0) & ""))
            PrintLine(1, "")
            PrintLine(1, "")
            PrintLine(1, "")
            PrintLine(1, "")
            PrintLine(1, "")
            PrintLine(1, "")
            PrintLine(1, "")
            PrintLine(1, "")
            PrintLine(1, "")
            PrintLine(1, "")
            PrintLine(1, "")
            PrintLine(1, "")
            FileClose(1)
        End If
        ' The batch file is written only when absent, so an existing SKSav.Bat is run unchanged.
        If Dir(SKCurDir & "\SKSav.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, SKCurDir + "\" & "SKSav.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type """ & SKCurDir & "\SKSAV.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' Shell starts the batch and returns without waiting for printing to finish.
        Shell("""" & SKCurDir & "\SKSav.Bat""", AppWinStyle.MinimizedFocus)
    End Sub

    Private Sub CboSavNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSavNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboSavNo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSavNo.GotFocus
        ' For company code SRR69, the combo gets focus without the automatic F4 keystroke that
        ' opens its drop-down list.
        If UCase(Trim(compcode)) = "SRR69" Then Exit Sub
        System.Windows.Forms.SendKeys.Send("{f4}")
    End Sub

End Class
