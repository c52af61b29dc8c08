' Prints an outstanding statement for the party selected in CmbParty by writing a plain-text
' report to OutStandPrint.txt under SKCurDir and then running a batch file that sends it to the
' printer. PrintFormat picks one of two layouts: 66 columns or 46 columns. Both layouts follow the
' same steps. They print the firm header from the COM, add1, add2, area, city and phone values,
' then the customer's details read through SKDATA on MainCon. Next come one line per non-zero row
' of the Msf grid and an optional balance line. File number 1 is used for the report and again for
' the batch file, so the report must be closed first.
Partial Public Class FrmOutStandingsInternalTransfer
    Inherits System.Windows.Forms.Form

    Private Sub OutPrint()
        Dim CusRs As System.Data.SqlClient.SqlDataReader
        Dim i As Integer
        Dim Prnstr As String = ""
        Dim dblDb As Double
        Dim dblCr As Double
        Dim FormattedText(5) As String

        Try
        ' A value of 1 selects the 66-column layout; any other value falls through to the
        ' 46-column layout in the Else branch.
        If Val(PrintFormat) = 1 Then
            ' OpenMode.Output recreates the file, so each print replaces the previous report
            ' rather than appending to it.
            FileOpen(1, SKCurDir & "\OutStandPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            Prnstr = COM
            ' The company name is centred by padding with 24 minus half its length, rounded by
            ' Format; a 20-character name gets 14 spaces. The bytes starting with Chr(27) are
            ' printer control sequences written through unchanged.
            PrintLine(1, Space(Format((24 - (Len(Trim(Prnstr)) / 2)), "0")) & Chr(27) & "!" & " " & Trim(Prnstr) & Chr(27) & "!" & Chr(2))
            ' An empty address part is left out, and each non-empty part is followed by a comma.
            Prnstr = IIf(Trim(add1) = "", "", add1 & ", ") & IIf(Trim(add2) = "", "", add2 & ",")
            ' LSet pads or cuts each half to a fixed width (40 + 1 space + 25 = 66), so the
            ' right-hand column lines up with the 66-dash rules below.
            FormattedText(0) = LSet(Prnstr, 40)
            FormattedText(1) = LSet("Tin No: 12345678901", 25)
            PrintLine(1, Chr(27) & Chr(14) & FormattedText(0) & Space(1) & FormattedText(1))


            Prnstr = IIf((Trim(area)) = "", "", area & ", ") & city
            FormattedText(0) = LSet(Prnstr, 40)
            FormattedText(1) = LSet("Date  : " & Now.ToString("dd/MMM/yyyy"), 25)
            PrintLine(1, FormattedText(0) & Space(1) & FormattedText(1))

            FormattedText(0) = LSet("PHONE: " & phone, 40)
            ' Hour, minute and second are not zero-padded, so 9:05:07 prints as 9:5:7.
            FormattedText(1) = LSet("Time  : " & Trim(Now.Hour & ":" & Now.Minute & ":" & Now.Second), 25)
            PrintLine(1, FormattedText(0) & Space(1) & FormattedText(1))
            ' The customer code is whatever follows the first backtick in the combo text, so
            ' "ABC`105" looks up code 105. Without a backtick InStr gives 0 and the whole text
            ' goes to Val. Val turns the text into a number, so it reads only leading digits and
            ' gives 0 when there are none.
            CusRs = SKDATA("Select * from customer where CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)
            ' Only the first matching customer row is printed. With no match the customer block is
            ' skipped, but the reader is still closed below.
            If CusRs.Read Then
                Prnstr = "------------------------------------------------------------------"
                PrintLine(1, Prnstr)
                ' Appending "" turns a DBNull column into an empty string, so the Trim test skips
                ' blank fields instead of printing empty lines.
                Prnstr = CusRs("cuscode") & ""
                If Trim(Prnstr) <> "" Then
                    Prnstr = LSet(Trim(Prnstr), 65)
                    PrintLine(1, Prnstr)
                End If
                Prnstr = CusRs("cusname") & ""
                If Trim(Prnstr) <> "" Then
                    Prnstr = LSet(Trim(Prnstr), 65)
                    PrintLine(1, Prnstr)
                End If
                ' The joining space is removed by Trim when both door number and add1 are blank,
                ' so the line is then skipped.
                Prnstr = CusRs("doorno") & " " & CusRs("add1") & ""
                If Trim(Prnstr) <> "" Then
                    Prnstr = LSet(Trim(Prnstr), 65)
                    PrintLine(1, Prnstr)
                End If
                Prnstr = CusRs("add2") & ""
                If Trim(Prnstr) <> "" Then
                    Prnstr = LSet(Trim(Prnstr), 65)
                    PrintLine(1, Prnstr)
                End If

                Prnstr = CusRs("add3") & ""
                If Trim(Prnstr) <> "" Then
                    Prnstr = LSet(Trim(Prnstr), 65)
                    PrintLine(1, Prnstr)
                End If

                Prnstr = CusRs("area") & ""
                If Trim(Prnstr) <> "" Then
                    Prnstr = LSet(Trim(Prnstr), 65)
                    PrintLine(1, Prnstr)
                End If

                Prnstr = CusRs("city") & "" & CusRs("pincode") & ""
                If Trim(Prnstr) <> "" Then
                    Prnstr = LSet(Trim(Prnstr), 65)
                    PrintLine(1, Prnstr)
                End If

                Prnstr = CusRs("phone") & " " & CusRs("cell") & ""
                If Trim(Prnstr) <> "" Then
                    Prnstr = LSet(Trim(Prnstr), 65)
                    PrintLine(1, Prnstr)
                End If
            End If
            CusRs.Close()

            Prnstr = "------------------------------------------------------------------"
            PrintLine(1, Prnstr)
            Prnstr = "OutStanding Print"
            ' (66 - 17) / 2 = 24.5, which Format rounds to a whole number of leading spaces to
            ' centre the title.
            Prnstr = Space(Format((66 - Len(Prnstr)) / 2, "0")) & Prnstr
            PrintLine(1, Prnstr)
            Prnstr = "------------------------------------------------------------------"
            PrintLine(1, Prnstr)

            ' The column widths 14 + 11 + 24 + 1 + 16 add up to the 66-character rule width.
            FormattedText(0) = LSet("Date", 14)
            FormattedText(1) = LSet("BillNo", 11)
            FormattedText(2) = LSet("Details", 24)
            FormattedText(3) = RSet("", 1)
            FormattedText(4) = RSet("Amount", 16)

            Prnstr = FormattedText(0) & FormattedText(1) & FormattedText(2) & FormattedText(3) & FormattedText(4)
            PrintLine(1, Prnstr)
            Prnstr = "------------------------------------------------------------------"
            PrintLine(1, Prnstr)
            i = 0
            dblDb = 0
            dblCr = 0
            With Msf
                ' Row 0 is the grid header, so data starts at row 1. Column 0 gives the date,
                ' column 7 the bill reference and column 5 the amount.
                For i = 1 To .Rows.Count - 1
                    FormattedText(0) = LSet(Trim(.Item(i, 0)), 14)
                    If InStr(Trim(.Item(i, 7)), "-") > 0 Then
                        ' For a reference containing a dash, only the text before the first dash
                        ' is kept, from its 8th character on. "SA00001234-1" becomes "234".
                        FormattedText(1) = LSet(Trim(Mid(Mid(Trim(.Item(i, 7)), 1, InStr(Trim(.Item(i, 7)), "-") - 1), 8)), 11)
                    Else
                        FormattedText(1) = LSet(Trim(.Item(i, 7)), 11)
                    End If

                    ' Rows whose amount is zero or non-numeric print nothing and add nothing to
                    ' the total.
                    If Val(Trim(.Item(i, 5))) <> 0 Then
                        ' The first two characters of the bill reference choose the label; an
                        ' unknown prefix is printed as those two letters.
                        If UCase(Trim(Mid(Trim(.Item(i, 7)), 1, 2))) = "SA" Then
                            FormattedText(2) = LSet("SALES", 24)
                        ElseIf UCase(Trim(Mid(Trim(.Item(i, 7)), 1, 2))) = "SR" Then
                            FormattedText(2) = LSet("SALES RETURN", 24)
                        ElseIf UCase(Trim(Mid(Trim(.Item(i, 7)), 1, 2))) = "PU" Then
                            FormattedText(2) = LSet("PURCHASE", 24)
                        ElseIf UCase(Trim(Mid(Trim(.Item(i, 7)), 1, 2))) = "PR" Then
                            FormattedText(2) = LSet("PURCHASE RETURN", 24)
                        Else
                            FormattedText(2) = LSet(UCase(Trim(Mid(Trim(.Item(i, 7)), 1, 2))), 24)
                        End If

                        ' The grid amount is negated before it is summed and printed, so -1500
                        ' prints as 1500.00 and adds 1500. dblCr stays zero, so the balance equals
                        ' this running sum.
                        dblDb = dblDb + Val(Val(Trim(.Item(i, 5))) * -1)
                        FormattedText(3) = RSet("", 1)
                        FormattedText(4) = RSet(Format(Val(Trim(.Item(i, 5)) * -1), "0.00"), 16)
                        Prnstr = FormattedText(0) & FormattedText(1) & FormattedText(2) & FormattedText(3) & FormattedText(4)
                        PrintLine(1, Prnstr)
                    End If
                Next
            End With

            ' The balance block appears only for a non-zero total; rows of 1500 and -1500 cancel
            ' and print no balance.
            If Val(dblDb) - Val(dblCr) <> 0 Then
                Prnstr = "------------------------------------------------------------------"
                PrintLine(1, Prnstr)
                FormattedText(0) = LSet("Balance", 14)
                FormattedText(1) = LSet("", 11)
                FormattedText(2) = RSet("", 24)
                FormattedText(3) = RSet("", 1)
                FormattedText(4) = RSet(Format(Val(dblDb) - Val(dblCr), "0.00"), 16)
                Prnstr = FormattedText(0) & FormattedText(1) & FormattedText(2) & FormattedText(3) & FormattedText(4)
                PrintLine(1, Prnstr)
                Prnstr = "------------------------------------------------------------------"
                PrintLine(1, Prnstr)
            End If

            ' Three blank lines, a dot and a final control sequence end every report.
            PrintLine(1, " ")
            PrintLine(1, " ")
            PrintLine(1, " ")
            PrintLine(1, ".")
            PrintLine(1, Chr(27) & Chr(105))
        Else

            FileOpen(1, SKCurDir & "\OutStandPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            Prnstr = COM
            ' Names of up to 20 characters are centred within 22 positions. A 14-character name
            ' gets 4 leading spaces; longer names are printed without padding.
            If Len(Prnstr) <= 20 Then
                PrintLine(1, Chr(27) & "!" & " " & Space((22 - Len(Prnstr)) / 2) & Prnstr & Chr(27) & "!" & Chr(1))
            Else
                PrintLine(1, Chr(27) & "!" & " " & Prnstr & Chr(27) & "!" & Chr(1))
            End If
            Prnstr = IIf(Trim(add1) = "", "", add1 & ", ") & IIf(Trim(add2) = "", "", add2 & ",")
            FormattedText(0) = LSet(Prnstr, 26)
            FormattedText(1) = LSet("Tin No: 12345678901", 20)
            ' 26 + 20 = 46, which matches the narrower dash rules of this layout.
            PrintLine(1, Chr(27) & "!" & Chr(14) & FormattedText(0) & FormattedText(1))
            Prnstr = IIf((Trim(area)) = "", "", area & ", ") & city
            FormattedText(0) = LSet(Prnstr, 26)
            FormattedText(1) = LSet("Date  : " & Now.ToString("dd/MMM/yyyy"), 20)
            PrintLine(1, FormattedText(0) & FormattedText(1))
            FormattedText(0) = LSet("PHONE: " & phone, 26)
            FormattedText(1) = LSet("Time  : " & Trim(Now.Hour & ":" & Now.Minute & ":" & Now.Second), 20)
            PrintLine(1, FormattedText(0) & FormattedText(1))
            CusRs = SKDATA("Select * from customer where CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)
            If CusRs.Read Then
                Prnstr = "----------------------------------------------"
                PrintLine(1, Prnstr)
                Prnstr = CusRs("cuscode") & ""
                If Trim(Prnstr) <> "" Then
                    ' Unlike the wide layout, the code goes through Val here, so leading zeros are
                    ' dropped ("00105" prints as 105).
                    Prnstr = LSet(Val(Trim(Prnstr)), 46)
                    PrintLine(1, Prnstr)
                End If
                Prnstr = CusRs("cusname") & ""
                If Trim(Prnstr) <> "" Then
                    Prnstr = LSet(Trim(Prnstr), 46)
                    PrintLine(1, Prnstr)
                End If
                Prnstr = CusRs("doorno") & " " & CusRs("add1") & ""
                If Trim(Prnstr) <> "" Then
                    Prnstr = LSet(Trim(Prnstr), 46)
                    PrintLine(1, Prnstr)
                End If
                Prnstr = CusRs("add2") & ""
                If Trim(Prnstr) <> "" Then
                    Prnstr = LSet(Trim(Prnstr), 46)
                    PrintLine(1, Prnstr)
                End If
                Prnstr = CusRs("add3") & ""
                If Trim(Prnstr) <> "" Then
                    Prnstr = LSet(Trim(Prnstr), 46)
                    PrintLine(1, Prnstr)
                End If
                Prnstr = CusRs("area") & ""
                If Trim(Prnstr) <> "" Then
                    Prnstr = LSet(Trim(Prnstr), 46)
                    PrintLine(1, Prnstr)
                End If
                ' A hyphen is inserted between city and pincode only when the pincode is
                ' non-blank.
                Prnstr = CusRs("city") & IIf(Trim(CusRs("pincode") & "") = "", "", "-") & CusRs("pincode") & ""
                If Trim(Prnstr) <> "" Then
                    Prnstr = LSet(Trim(Prnstr), 46)
                    PrintLine(1, Prnstr)
                End If

                Prnstr = CusRs("phone") & " " & CusRs("cell") & ""
                If Trim(Prnstr) <> "" Then
                    Prnstr = LSet(Trim(Prnstr), 46)
                    PrintLine(1, Prnstr)
                End If
            End If
            CusRs.Close()
            Prnstr = "----------------------------------------------"
            PrintLine(1, Prnstr)
            Prnstr = "OutStanding Print"
            Prnstr = Space(Format((46 - Len(Prnstr)) / 2, "0")) & Prnstr
            PrintLine(1, Prnstr)
            Prnstr = "----------------------------------------------"
            PrintLine(1, Prnstr)

            ' The widths 12 + 9 + 13 + 1 + 11 add up to 46.
            FormattedText(0) = LSet("Date", 12)
            FormattedText(1) = LSet("BillNo", 9)
            FormattedText(2) = LSet("Details", 13)
            FormattedText(3) = RSet("", 1)
            FormattedText(4) = RSet("Amount", 11)

            Prnstr = FormattedText(0) & FormattedText(1) & FormattedText(2) & FormattedText(3) & FormattedText(4)
            PrintLine(1, Prnstr)
            Prnstr = "----------------------------------------------"
            PrintLine(1, Prnstr)
            Dim lngI As Integer
            lngI = 0
            dblDb = 0
            dblCr = 0
            With Msf
                ' Same row logic as the wide layout, with narrower columns.
                For lngI = 1 To .Rows.Count - 1
                    FormattedText(0) = LSet(Trim(.Item(lngI, 0)), 12)
                    If InStr(Trim(.Item(lngI, 7)), "-") > 0 Then
                        FormattedText(1) = LSet(Trim(Mid(Mid(Trim(.Item(lngI, 7)), 1, InStr(Trim(.Item(lngI, 7)), "-") - 1), 8)), 9)
                    Else
                        FormattedText(1) = LSet(Trim(.Item(lngI, 7)), 9)
                    End If

                    If Val(Trim(.Item(lngI, 5))) <> 0 Then
                        If UCase(Trim(Mid(Trim(.Item(lngI, 7)), 1, 2))) = "SA" Then
                            FormattedText(2) = LSet("SALES", 13)
                        ElseIf UCase(Trim(Mid(Trim(.Item(lngI, 7)), 1, 2))) = "SR" Then
                            FormattedText(2) = LSet("SALES RETURN", 13)
                        ElseIf UCase(Trim(Mid(Trim(.Item(lngI, 7)), 1, 2))) = "PU" Then
                            FormattedText(2) = LSet("PURCHASE", 13)
                        ElseIf UCase(Trim(Mid(Trim(.Item(lngI, 7)), 1, 2))) = "PR" Then
                            FormattedText(2) = LSet("PURCHASE RETURN", 13)
                        Else
                            ' LSet cuts labels to 13 characters, so "PURCHASE RETURN" prints as
                            ' "PURCHASE RETU".
                            FormattedText(2) = LSet(UCase(Trim(Mid(Trim(.Item(lngI, 7)), 1, 2))), 13)
                        End If


                        dblDb = dblDb + Val(Val(Trim(.Item(lngI, 5))) * -1)

                        FormattedText(3) = RSet("", 1)
                        FormattedText(4) = RSet(Format(Val(Trim(.Item(lngI, 5)) * -1), "0.00"), 11)
                        Prnstr = FormattedText(0) & FormattedText(1) & FormattedText(2) & FormattedText(3) & FormattedText(4)
                        PrintLine(1, Prnstr)
                    End If
                Next
            End With

            If Val(dblDb) - Val(dblCr) <> 0 Then
                Prnstr = "----------------------------------------------"
                PrintLine(1, Prnstr)
                FormattedText(0) = LSet("Balance", 12)
                FormattedText(1) = LSet("", 9)
                FormattedText(2) = RSet("", 13)
                FormattedText(3) = RSet("", 1)
                FormattedText(4) = RSet(Format(Val(dblDb) - Val(dblCr), "0.00"), 11)
                Prnstr = FormattedText(0) & FormattedText(1) & FormattedText(2) & FormattedText(3) & FormattedText(4)
                PrintLine(1, Prnstr)
                Prnstr = "----------------------------------------------"
                PrintLine(1, Prnstr)
            End If

            PrintLine(1, " ")
            PrintLine(1, " ")
            PrintLine(1, " ")
            PrintLine(1, ".")
            PrintLine(1, Chr(27) & Chr(105))
        End If
        Finally
            ' Closing in Finally frees file number 1 even when a step above throws. An exception
            ' still leaves the method here, so the batch file is then neither written nor run.
            FileClose(1)
        End Try
        ' The batch file is written only when it does not exist yet. An existing one is reused as
        ' is, keeping the report path written when it was created.
        If Dir(SKCurDir & "\OutStandPrint.Bat") = "" Then
            FileOpen(1, SKCurDir & "\OutStandPrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            ' The batch copies the report text to the Prn device with the type command.
            PrintLine(1, "type """ & SKCurDir & "\OutStandPrint.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' Shell starts the batch and returns without waiting for printing to finish.
        Shell("""" & SKCurDir & "\OutStandPrint.Bat""")
    End Sub
End Class
