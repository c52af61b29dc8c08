' Prints an outstanding-bill statement for the customer chosen in CmbParty by writing a plain-text
' report and sending it to the printer through a batch file. OutPrint chooses one of two layouts
' from conset.PrintFormat: value 1 gives 66-column lines, and any other value gives 46-column
' lines. Both layouts print the company header, the customer's details read from the customer
' table, one row for each entry in Msf with a nonzero amount, and a balance line. The report file
' must be closed on file number 1 before the batch file is written on the same number. The batch
' file is then run without waiting, so the method returns before printing finishes.
Imports System.Data.SqlClient
Partial Public Class FrmOutStandingsTransfer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Msf supplies the date at Item(i, 0), the amount at Item(i, 5) and the bill reference at
    ''' Item(i, 7). Amounts are printed and totalled with their sign flipped.
    ''' </summary>
    Private Sub OutPrint()
        Dim Rs As SqlDataReader
        Dim nDb As Double
        Dim Wprn() As String
        Dim WStr As String = ""
        ' Wprn holds the fixed-width pieces that are joined into each printed line.
        ReDim Wprn(5)
        Dim dTTot As Double, i As Integer
        Dim dTTot1 As Double
        Dim iCount As Integer
        Dim dTot2 As Double, dTot1 As Double
        ' Val returns 0 for empty or non-numeric settings, so anything other than 1 takes the
        ' narrow layout.
        If Val(conset.PrintFormat) = 1 Then
            ' Output mode creates or empties the file, so each run replaces the previous report.
            FileOpen(1, conset.SKCurDir & "\OutStandPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            WStr = conset.COM
            ' The name is centred on a 48-column span by Space(24 - half its length), so a
            ' 10-character name gets 19 leading spaces. Escape sequences around the name switch
            ' the print mode and then switch it back.
            PrintLine(1, Space(Format(24 - (Len(Trim(WStr)) / 2), "0")) & Chr(27) & Chr(33) & " " & Trim(WStr) & Chr(27) & Chr(33) & Chr(2))
            ' Empty address parts are dropped. A non-empty add2 keeps its trailing comma.
            WStr = IIf(Trim(conset.add1) = "", "", conset.add1 & ", ") & IIf(Trim(conset.add2) = "", "", conset.add2 & ",")
            ' LSet pads or truncates to 40, so the right-hand column always starts at the same
            ' position.
            Wprn(0) = LSet(WStr, 40)
            Wprn(1) = LSet("Tin No: 00000000000", 25)
            PrintLine(1, Chr(27) & Chr(14) & Wprn(0) & Space(1) & Wprn(1))
            WStr = IIf(Trim(conset.area) = "", "", conset.area & ", ") & conset.city
            Wprn(0) = LSet(WStr, 40)
            Wprn(1) = LSet("Date  : " & Now.ToString("dd/MMM/yyyy"), 25)
            PrintLine(1, Wprn(0) & Space(1) & Wprn(1))
            Wprn(0) = LSet("PHONE: " & conset.phone, 40)
            ' Time parts are not zero-padded, so 9:05:03 prints as 9:5:3.
            Wprn(1) = LSet("Time  : " & Trim(Now.Hour & ":" & Now.Minute & ":" & Now.Second), 25)
            PrintLine(1, Wprn(0) & Space(1) & Wprn(1))
            ' The customer code is the text after the backtick in CmbParty, so "RAVI STORES`105"
            ' selects CusCode 105. Val makes only a number reach the query. Without a backtick,
            ' InStr returns 0 and the whole text is passed to Val.
            Rs = conset.SKDATA("Select * from customer where CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))), conset.MainCon)
            ' If no customer row matches, the details block is skipped and only the separator
            ' lines print.
            If Rs.Read = True Then
                WStr = "------------------------------------------------------------------"
                PrintLine(1, WStr)
                ' Appending "" turns a DBNull field into an empty string, so the blank check skips
                ' missing fields.
                WStr = Rs("cuscode") & ""
                If Trim(WStr) <> "" Then
                    WStr = LSet(Trim(WStr), 65)
                    PrintLine(1, WStr)
                End If
                WStr = Rs("cusname") & ""
                If Trim(WStr) <> "" Then
                    WStr = LSet(Trim(WStr), 65)
                    PrintLine(1, WStr)
                End If
                ' When both parts are empty, Trim removes the joining space and the line is
                ' skipped.
                WStr = Rs("doorno") & " " & Rs("add1") & ""
                If Trim(WStr) <> "" Then
                    WStr = LSet(Trim(WStr), 65)
                    PrintLine(1, WStr)
                End If
                WStr = Rs("add2") & ""
                If Trim(WStr) <> "" Then
                    WStr = LSet(Trim(WStr), 65)
                    PrintLine(1, WStr)
                End If
                WStr = Rs("add3") & ""
                If Trim(WStr) <> "" Then
                    WStr = LSet(Trim(WStr), 65)
                    PrintLine(1, WStr)
                End If
                WStr = Rs("area") & ""
                If Trim(WStr) <> "" Then
                    WStr = LSet(Trim(WStr), 65)
                    PrintLine(1, WStr)
                End If
                ' City and pincode are joined with no separator in this layout.
                WStr = Rs("city") & "" & Rs("pincode") & ""
                If Trim(WStr) <> "" Then
                    WStr = LSet(Trim(WStr), 65)
                    PrintLine(1, WStr)
                End If
                WStr = Rs("phone") & " " & Rs("cell") & ""
                If Trim(WStr) <> "" Then
                    WStr = LSet(Trim(WStr), 65)
                    PrintLine(1, WStr)
                End If
            End If
            Rs.Close()
            WStr = "------------------------------------------------------------------"
            PrintLine(1, WStr)
            WStr = "OutStanding Print"
            ' The title is preceded by half of the 49 spare columns, rounded by Format to a whole
            ' count.
            WStr = Space(Format((66 - Len(WStr)) / 2, "0")) & WStr
            PrintLine(1, WStr)
            WStr = "------------------------------------------------------------------"
            PrintLine(1, WStr)
            ' Column widths 14+11+24+1+16 add up to 66, matching the separator lines.
            Wprn(0) = LSet("Date", 14)
            Wprn(1) = LSet("BillNo", 11)
            Wprn(2) = LSet("Details", 24)
            Wprn(3) = RSet("", 1)
            Wprn(4) = RSet("Amount", 16)
            WStr = Wprn(0) & Wprn(1) & Wprn(2) & Wprn(3) & Wprn(4)
            PrintLine(1, WStr)
            WStr = "------------------------------------------------------------------"
            PrintLine(1, WStr)
            i = 0
            dTTot = 0.0
            dTot1 = 0.0
            With Msf
                ' The loop starts at index 1, so index 0 is never printed.
                For i = 1 To .Rows.Count - 1
                    Wprn(0) = LSet(Trim(CStr(.Item(i, 0))), 14)
                    If InStr(Trim(.Item(i, 7)), "-") > 0 Then
                        ' With a hyphen, the bill number is the part before the first hyphen,
                        ' taken from its 8th character. For example, "SA00000123-5" gives
                        ' "SA00000123", and from character 8 that is "123".
                        Wprn(1) = LSet(Trim(Mid(Mid(Trim(.Item(i, 7)), 1, InStr(Trim(.Item(i, 7)), "-") - 1), 8)), 11)
                    Else
                        Wprn(1) = LSet(Trim(.Item(i, 7)), 11)
                    End If
                    ' Entries whose amount is zero or non-numeric are neither printed nor
                    ' totalled.
                    If Val(Trim(.Item(i, 5))) <> 0 Then
                        ' The first two letters of the reference pick the label, ignoring case, so
                        ' "SA00000123-5" prints SALES. Any other prefix prints as the two letters
                        ' themselves.
                        If UCase(Trim(Mid(Trim(.Item(i, 7)), 1, 2))) = "SA" Then
                            Wprn(2) = LSet("SALES", 24)
                        ElseIf UCase(Trim(Mid(Trim(.Item(i, 7)), 1, 2))) = "SR" Then
                            Wprn(2) = LSet("SALES RETURN", 24)
                        ElseIf UCase(Trim(Mid(Trim(.Item(i, 7)), 1, 2))) = "PU" Then
                            Wprn(2) = LSet("PURCHASE", 24)
                        ElseIf UCase(Trim(Mid(Trim(.Item(i, 7)), 1, 2))) = "PR" Then
                            Wprn(2) = LSet("PURCHASE RETURN", 24)
                        Else
                            Wprn(2) = LSet(UCase(Trim(Mid(Trim(.Item(i, 7)), 1, 2))), 24)
                        End If
                        ' The amount is negated before it is summed, so a grid value of 250 adds
                        ' -250 to the total.
                        dTTot = dTTot + Val(Val(Trim(.Item(i, 5))) * (-1))
                        Wprn(3) = RSet("", 1)
                        ' The amount is printed as "-250.00", right-aligned in 16 columns.
                        Wprn(4) = RSet(Format(Val(Trim(.Item(i, 5)) * (-1)), "0.00"), 16)
                        WStr = Wprn(0) & Wprn(1) & Wprn(2) & Wprn(3) & Wprn(4)
                        PrintLine(1, WStr)
                    End If
                Next
            End With
            ' dTot1 stays 0, so the balance is the negated sum. The balance block is omitted when
            ' entries cancel out, for example a 500 sale and a 500 sales return.
            If Val(dTTot) - Val(dTot1) <> 0 Then
                WStr = "------------------------------------------------------------------"
                PrintLine(1, WStr)
                Wprn(0) = LSet("Balance", 14)
                Wprn(1) = LSet("", 11)
                Wprn(2) = RSet("", 24)
                Wprn(3) = RSet("", 1)
                Wprn(4) = RSet(Format(Val(dTTot) - Val(dTot1), "0.00"), 16)
                WStr = Wprn(0) & Wprn(1) & Wprn(2) & Wprn(3) & Wprn(4)
                PrintLine(1, WStr)
                WStr = "------------------------------------------------------------------"
                PrintLine(1, WStr)
            End If

            ' Three blank lines and a dot line pad the end of the report before the closing escape
            ' sequence.
            PrintLine(1, " ")
            PrintLine(1, " ")
            PrintLine(1, " ")
            PrintLine(1, ".")
            PrintLine(1, Chr(27) & Chr(105))


            ' The report file must be closed here, because file number 1 is reused for the batch
            ' file below.
            FileClose(1)
        Else
            FileOpen(1, conset.SKCurDir & "\OutStandPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            WStr = conset.COM
            ' Names of up to 20 characters are centred in 22 columns, so a 10-character name gets
            ' 6 spaces. Longer names print unpadded.
            If Len(WStr) <= 20 Then
                PrintLine(1, Chr(27) & Chr(33) & " " & Space((22 - Len(WStr)) / 2) & WStr & Chr(27) & Chr(33) & Chr(1))
            Else
                PrintLine(1, Chr(27) & Chr(33) & " " & WStr & Chr(27) & Chr(33) & Chr(1))
            End If
            WStr = IIf(Trim(conset.add1) = "", "", conset.add1 & ", ") & IIf(Trim(conset.add2) = "", "", conset.add2 & ",")
            ' Widths 26+20 fill the 46 columns exactly, with no gap between the two parts.
            Wprn(0) = LSet(WStr, 26)
            Wprn(1) = LSet("Tin No: 00000000000", 20)
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & Wprn(0) & Wprn(1))
            WStr = IIf(Trim(conset.area) = "", "", conset.area & ", ") & conset.city
            Wprn(0) = LSet(WStr, 26)
            Wprn(1) = LSet("Date  : " & Now.ToString("dd/MMM/yyyy"), 20)
            PrintLine(1, Wprn(0) & Wprn(1))
            Wprn(0) = LSet("PHONE: " & conset.phone, 26)
            Wprn(1) = LSet("Time  : " & Trim(Now.Hour & ":" & Now.Minute & ":" & Now.Second), 20)
            PrintLine(1, Wprn(0) & Wprn(1))
            Rs = conset.SKDATA("Select * from customer where CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))), conset.MainCon)
            If Rs.Read = True Then
                WStr = "----------------------------------------------"
                PrintLine(1, WStr)
                WStr = Rs("cuscode") & ""
                If Trim(WStr) <> "" Then
                    ' This layout passes the code through Val, so "00105" prints as 105.
                    WStr = LSet(Val(Trim(WStr)), 46)
                    PrintLine(1, WStr)
                End If
                WStr = Rs("cusname") & ""
                If Trim(WStr) <> "" Then
                    WStr = LSet(Trim(WStr), 46)
                    PrintLine(1, WStr)
                End If
                WStr = Rs("doorno") & " " & Rs("add1") & ""
                If Trim(WStr) <> "" Then
                    WStr = LSet(Trim(WStr), 46)
                    PrintLine(1, WStr)
                End If
                WStr = Rs("add2") & ""
                If Trim(WStr) <> "" Then
                    WStr = LSet(Trim(WStr), 46)
                    PrintLine(1, WStr)
                End If
                WStr = Rs("add3") & ""
                If Trim(WStr) <> "" Then
                    WStr = LSet(Trim(WStr), 46)
                    PrintLine(1, WStr)
                End If
                WStr = Rs("area") & ""
                If Trim(WStr) <> "" Then
                    WStr = LSet(Trim(WStr), 46)
                    PrintLine(1, WStr)
                End If
                ' The hyphen is added only when pincode is non-empty, giving "CITY-600001" or just
                ' "CITY".
                WStr = Rs("city") & IIf(Trim(Rs("pincode") & "") = "", "", "-") & Rs("pincode") & ""
                If Trim(WStr) <> "" Then
                    WStr = LSet(Trim(WStr), 46)
                    PrintLine(1, WStr)
                End If
                WStr = Rs("phone") & " " & Rs("cell") & ""
                If Trim(WStr) <> "" Then
                    WStr = LSet(Trim(WStr), 46)
                    PrintLine(1, WStr)
                End If
            End If
            Rs.Close()
            WStr = "----------------------------------------------"
            PrintLine(1, WStr)
            WStr = "OutStanding Print"
            ' The title is preceded by half of the 29 spare columns, rounded by Format.
            WStr = Space(Format((46 - Len(WStr)) / 2, "0")) & WStr
            PrintLine(1, WStr)
            WStr = "----------------------------------------------"
            PrintLine(1, WStr)
            ' Column widths 12+9+13+1+11 add up to 46, matching the separator lines.
            Wprn(0) = LSet("Date", 12)
            Wprn(1) = LSet("BillNo", 9)
            Wprn(2) = LSet("Details", 13)
            Wprn(3) = RSet("", 1)
            Wprn(4) = RSet("Amount", 11)
            WStr = Wprn(0) & Wprn(1) & Wprn(2) & Wprn(3) & Wprn(4)
            PrintLine(1, WStr)
            WStr = "----------------------------------------------"
            PrintLine(1, WStr)
            ' nDb stays 0, so this balance is the negated sum, as in the wide layout.
            iCount = 0
            dTTot1 = 0.0
            nDb = 0.0
            With Msf
                For iCount = 1 To .Rows.Count - 1
                    Wprn(0) = LSet(Trim(CStr(.Item(iCount, 0))), 12)
                    If InStr(Trim(.Item(iCount, 7)), "-") > 0 Then
                        ' This uses the same bill-number rule as the wide layout, truncated to 9
                        ' columns.
                        Wprn(1) = LSet(Trim(Mid(Mid(Trim(.Item(iCount, 7)), 1, InStr(Trim(.Item(iCount, 7)), "-") - 1), 8)), 9)
                    Else
                        Wprn(1) = LSet(Trim(.Item(iCount, 7)), 9)
                    End If
                    If Val(Trim(.Item(iCount, 5))) <> 0 Then
                        If UCase(Trim(Mid(Trim(.Item(iCount, 7)), 1, 2))) = "SA" Then
                            ' Labels are cut to 13 columns, so PURCHASE RETURN prints as "PURCHASE
                            ' RETU".
                            Wprn(2) = LSet("SALES", 13)
                        ElseIf UCase(Trim(Mid(Trim(.Item(iCount, 7)), 1, 2))) = "SR" Then
                            Wprn(2) = LSet("SALES RETURN", 13)
                        ElseIf UCase(Trim(Mid(Trim(.Item(iCount, 7)), 1, 2))) = "PU" Then
                            Wprn(2) = LSet("PURCHASE", 13)
                        ElseIf UCase(Trim(Mid(Trim(.Item(iCount, 7)), 1, 2))) = "PR" Then
                            Wprn(2) = LSet("PURCHASE RETURN", 13)
                        Else
                            Wprn(2) = LSet(UCase(Trim(Mid(Trim(.Item(iCount, 7)), 1, 2))), 13)
                        End If
                        dTTot1 = dTTot1 + Val(Val(Trim(.Item(iCount, 5))) * (-1))
                        Wprn(3) = RSet("", 1)
                        ' The negated amount is right-aligned in 11 columns.
                        Wprn(4) = RSet(Format(Val(Trim(.Item(iCount, 5)) * (-1)), "0.00"), 11)
                        WStr = Wprn(0) & Wprn(1) & Wprn(2) & Wprn(3) & Wprn(4)
                        PrintLine(1, WStr)
                    End If
                Next
            End With
            ' The balance block is skipped when the negated sum is zero.
            If Val(dTTot1) - Val(nDb) <> 0 Then
                WStr = "----------------------------------------------"
                PrintLine(1, WStr)
                Wprn(0) = LSet("Balance", 12)
                Wprn(1) = LSet("", 9)
                Wprn(2) = RSet("", 13)
                Wprn(3) = RSet("", 1)
                Wprn(4) = RSet(Format(Val(dTTot1) - Val(nDb), "0.00"), 11)
                WStr = Wprn(0) & Wprn(1) & Wprn(2) & Wprn(3) & Wprn(4)
                PrintLine(1, WStr)
                WStr = "----------------------------------------------"
                PrintLine(1, WStr)
            End If
            PrintLine(1, " ")
            PrintLine(1, " ")
            PrintLine(1, " ")
            PrintLine(1, ".")
            PrintLine(1, Chr(27) & Chr(105))


            FileClose(1)
        End If
        ' Dir returns an empty string when the batch file is missing, so it is written only once.
        ' An existing batch file is reused as it stands.
        If Dir(conset.SKCurDir & "\OutStandPrint.Bat") = "" Then
            FileOpen(1, conset.SKCurDir & "\OutStandPrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            ' The batch file copies the report text to the PRN device with type and then exits.
            PrintLine(1, "type """ & conset.SKCurDir & "\OutStandPrint.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' The path is quoted so it survives spaces. Wait is False, so Shell returns immediately
        ' and printing continues in the minimized window.
        Call Shell("""" & conset.SKCurDir & "\OutStandPrint.Bat""", AppWinStyle.MinimizedFocus, False)
    End Sub

End Class
