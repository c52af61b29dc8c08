' Prints a savings issue slip. ISSPrint reads five "label:value" lines from Print.txt in SKCurDir
' and uses them as query parameters to find a SavTran row joined with its customer. If a row is
' found, it writes that row to sksav.txt as a fixed-column layout with Epson ESC/P control codes.
' It then runs SKSav.Bat, which sends that file to the PRN device. The combo box handlers react
' when CboSavNo is entered or gets focus.
Imports System.Data.SqlClient

Partial Public Class FrmSavClosing
    Inherits System.Windows.Forms.Form

#Region "FuncReceiptPrint"
    Private Sub ISSPrint(ByVal RefNo As Object)
        Dim MRefNo, MRecNo As Double
        Dim MRecDate As Date
        Dim MrecIss As String
        Dim RecPhNo As String
        Dim RAdvEmpNames As String
        Dim reccc As SqlDataReader = Nothing
        Dim savno, savdate, SchemeNo, cusid, CashCounter, m, D, Address, Words, NoIns As String
        Dim PCon As SqlCommand
        Dim sql As String = ""
        MRefNo = 0
        MrecIss = ""
        Dim MYearcontrol As String = ""
        MRecDate = Nothing
        MrecIss = ""
        MYearcontrol = ""
        ' Print.txt lines are positional: reference number, receipt number, issue type, year
        ' control, then date. Each value is the text after the first colon; lines after the fifth
        ' are ignored.
        FileOpen(1, SKCurDir & "\Print.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
        Dim Reccount As Integer = 0
        Do While Not EOF(1)
            Reccount = Reccount + 1
            ap = LineInput(1)
            If Reccount = 1 Then
                ' For "RefNo:125", InStr gives 6 and Mid returns "125", which becomes the Double
                ' 125. A line with no colon gives InStr 0, so the whole line is taken.
                MRefNo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf Reccount = 2 Then
                MRecNo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf Reccount = 3 Then
                MrecIss = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf Reccount = 4 Then
                MYearcontrol = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf Reccount = 5 Then
                ' Formatting to dd/MMM/yyyy and parsing back drops any time of day, so only the
                ' calendar date is matched.
                MRecDate = CDate(CDate(Mid(ap, InStr(1, ap, ":") + 1)).ToString("dd/MMM/yyyy"))
            End If
        Loop
        FileClose(1)
        ' Rows flagged with de = 'Y' are excluded. The operator name falls back to an empty string
        ' when no operator matches upstaff.
        sql = "select s.cusname,s.add1,s.area,s.city,isnull((select OperName from " & MAINDB & ".dbo.operator where oper_code=d.upstaff),'') PName,* " & _
        "from SavTran D inner join " & MAINDB & ".dbo.customer s on s.cuscode=d.cuscode " & _
        "where refno=@RefNo and RecIssNo=@RecIssNo and RecIss=@RecIss" & _
        " and yearcontrol=@YearControl and isnull(d.de,'')<>'Y' and recdate=@RecDate"

        PCon = New SqlClient.SqlCommand(sql, TranCon)
        PCon.Parameters.AddWithValue("@RefNo", Val(MRefNo))
        PCon.Parameters.AddWithValue("@RecIssNo", Val(MRecNo))
        PCon.Parameters.AddWithValue("@RecIss", Trim(MrecIss))
        PCon.Parameters.AddWithValue("@YearControl", Trim(MYearcontrol))
        ' The date is sent as dd/MMM/yyyy text, so SQL Server converts it when comparing with
        ' recdate.
        PCon.Parameters.AddWithValue("@RecDate", MRecDate.ToString("dd/MMM/yyyy"))
        ' TranCon is shared, so it is closed if open and reopened before the query runs.
        If PCon.Connection.State <> ConnectionState.Closed Then PCon.Connection.Close()
        PCon.Connection.Open()
        PCon.ExecuteNonQuery()
        reccc = PCon.ExecuteReader
        ' Only the first matching row is printed. With no match, sksav.txt is not rewritten, but
        ' the batch step below still runs.
        If reccc.Read = True Then
            FileOpen(1, SKCurDir & "\sksav.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            ' ESC/P codes: ESC j n feeds the paper back n/180 inch, ESC G/H turn bold on/off, ESC
            ' W 1/0 switch double width, and Chr(18) ends condensed mode.
            PrintLine(1, Chr(27) & Chr(15))
            PrintLine(1, Chr(27) & "j" & Chr(180))
            PrintLine(1, Chr(27) & "jZ")
            PrintLine(1, Chr(27) & "j" & Chr(180))
            PrintLine(1, Chr(27) & "jZ")

            ' LSet pads or cuts each value to a fixed width so the columns line up. For example,
            ' receipt 42 becomes "42" followed by 8 spaces.
            savno = LSet(reccc.Item("recissno"), 10)
            savdate = LSet(Format(reccc.Item("recdate"), "dd/MMM/yyyy"), 12)
            SchemeNo = LSet(reccc.Item("savno"), 15)
            m = LSet(reccc.Item("AMOUNT"), 12)
            D = LSet(reccc.Item("cusname") & "", 30)
            cusid = RSet(reccc.Item("amount"), 12)
            CashCounter = LSet(reccc.Item("cashCountercode"), 15)
            RecPhNo = LSet(reccc.Item("UPSTAFF"), 20)
            RAdvEmpNames = LSet(reccc.Item("node_id"), 20)
            PrintLine(1, Chr(18))
            PrintLine(1, "")
            PrintLine(1, "")
            PrintLine(1, "")
            PrintLine(1, Chr(27) + "G        " + savno + "                              " + savdate + "        " + savno + Chr(27) + "H" + Chr(27) + "W" + Chr(1) + Chr(27) + "W" + Chr(0))
            ' D is already 30 characters wide, so the Space call adds nothing.
            PrintLine(1, "        " + Chr(27) + "W" + Chr(0) + D & Space(30 - Len(D)) + Chr(27) + "G" + Chr(27) + "W" + Chr(0) + savdate + Chr(27) + "H" + Chr(27) + "W" + Chr(0))
            PrintLine(1, "")
            ' The door number and address parts are joined with no separator and then cut to 60
            ' characters.
            Address = LSet(reccc.Item("doorno") & "" & reccc.Item("add1") & "" & reccc.Item("area") & "" & reccc.Item("city") & "", 60)
            PrintLine(1, Chr(27) + "G        " + Address & Space(60 - Len(Address)) + SchemeNo & Chr(27) + "H" + Chr(27) + "W" + Chr(1) + Chr(27) + "W" + Chr(0))
            Words = LSet("amount)", 49)
            NoIns = LSet(Val(reccc.Item("no_ins")), 10)

            PrintLine(1, "        " + SchemeNo + "           " + Trim(NoIns) + "            " + m + "        " + D + Chr(27) + "W" + Chr(1) + Chr(27) + "W" + Chr(0))
            Words = Space(30)
            PrintLine(1, Chr(27) + "G        (" + Words + Chr(27) + "H          " + NoIns + Chr(27) + "W" + Chr(0))
            PrintLine(1, Chr(27) & "G" & Space(68) & Chr(27) & "H" & reccc.Item("cashcountercode") & "       " & m & Chr(27) & "W"c & Chr(0))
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
        reccc.Close()
        PCon.Connection.Close()
        ' The batch file is created only when it is missing; an existing SKSav.Bat is used as it
        ' is.
        If Dir(SKCurDir & "\SKSav.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, SKCurDir & "\SKSav.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            PrintLine(1, "type """ & SKCurDir & "\SKSAV.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' Shell starts the batch without waiting, so the print runs after this method returns.
        Shell("""" & SKCurDir & "\SKSav.Bat""", AppWinStyle.MinimizedFocus)
    End Sub
#End Region

    Private Sub CboSavNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSavNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboSavNo_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles CboSavNo.GotFocus
        ' Sending F4 opens the combo's drop-down list as soon as it gets focus.
        SendKeys.Send("{f4}")
    End Sub
End Class
