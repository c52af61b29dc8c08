' Prints the savings report held in the LstAll list view page by page. Each savings number forms
' its own group, and each group ends with a fixed closing message and the customer's mailing
' address read from the database. Each PrintPage call resumes from form-level state. Currow is the
' next list row, LineCount is the vertical position counted in 20-unit lines, and PrintAdd and
' PrintAdd1 ask for a page that holds only an address. The page totals and running totals carry
' credit and debit sums between calls. A row whose SubItems(9) reads ZZZZZ starts a new group, and
' its savings number, kept in StrSavNoP, selects the address drawn when that group closes. A page
' ends when more than 52 lines are used or when a group closes, and e.HasMorePages becomes False
' only after the last group's address is drawn.
Imports System.Data.SqlClient
Partial Public Class FrmSavNameWiseReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once per printed page, and what it draws depends on the flags and counters left by the
    ''' previous call. If PrintAdd is set, it draws only an address page. If PrintAdd1 is set, it
    ''' draws only the final address. Otherwise it draws a report header and data rows from Currow
    ''' onward, stopping at the page limit or at the next group row. Every exit that can set
    ''' e.HasMorePages to True also leaves Currow, LineCount and the flags ready for the next call.
    ''' </summary>
    Private Sub SKPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint.PrintPage
        Dim I As Integer
        Dim J As Integer
        Dim Str, Line As String
        Dim RLine As String = ""
        ' Page totals start at zero on every call, so "Current Page Total" covers only the rows
        ' drawn in this call. The running totals are not reset here; they are cleared only where a
        ' group starts or ends.
        camt = 0 'Current Page Total
        CWt = 0
        DAmt = 0
        DWt = 0
        ' TxtFont's font is replaced on each page before the closing message lines are drawn with
        ' it. The report rows use TxtAmount's font instead.
        TxtFont.Font = New System.Drawing.Font("Bamini", 14)
        Dim rs As SqlDataReader = Nothing
        Dim adds As String = ""
        Dim LSF As String
        ' Every .Items and .Columns reference below reads from LstAll, so the printout shows the
        ' list's text as displayed, not values fetched again.
        With LstAll
            ' PrintAdd is set by an earlier call when a group's closing message filled its page
            ' and no room was left for the address. This call therefore prints only that address
            ' and then asks for another page.
            If PrintAdd = True Then
                LineCount = 0
                ' With LineCount at 0 this loop runs 41 times, leaving LineCount at 41. The
                ' address therefore starts at y = 41 * 20 = 820, near the foot of the page.
                For J = LineCount To 40
                    LineCount += 1
                Next J

                ' Finds the first SavMaster row for StrSavNoP whose de column is not 'Y' (a null
                ' de counts as not 'Y'). From that row's Cuscode it reads the Customer record, and
                ' from its AgentCode it reads AgentName and Cell from AgentMaster. Replace doubles
                ' each apostrophe so the number stays within one quoted literal. SavMaster is
                ' qualified with the database name held in TRANDB.
                rs = SKDATA("select *,(Select top 1 AgentName from AgentMaster where AgentCode=(select top 1 AgentCode from " & TRANDB & ".Dbo.SavMaster S where SavNo='" & Replace(Trim(StrSavNoP), "'", "''") & "' and isnull(de,'')<>'Y' )) AgentName,(Select top 1 Cell from AgentMaster where AgentCode=(select top 1 AgentCode from " & TRANDB & ".Dbo.SavMaster S where SavNo='" & Replace(Trim(StrSavNoP), "'", "''") & "' and isnull(de,'')<>'Y' )) AgentCell from Customer where cuscode=(select top 1 Cuscode from " & TRANDB & ".Dbo.SavMaster S where SavNo='" & Replace(Trim(StrSavNoP), "'", "''") & "' and isnull(de,'')<>'Y' )", MainCon)
                ' When no customer row matches, nothing is drawn, but the page is still emitted
                ' and PrintAdd is still cleared below.
                If rs.Read = True Then
                    adds = "To"
                    If Trim(adds) <> "" Then
                        ' Each line is drawn at x = 0 and y = LineCount * 20, and LineCount
                        ' advances only when something is drawn. Blank fields therefore leave no
                        ' gap, and Space(12) indents the whole address block.
                        e.Graphics.DrawString(Space(12) & adds, CmdOk.Font, Brushes.Black, 0, (LineCount * 20))
                        LineCount += 1
                    End If
                    Line = Space(12)
                    ' Concatenating a null column with "" gives "", so a DBNull field becomes an
                    ' empty string rather than being assigned to a String directly. Any field that
                    ' trims to empty is skipped.
                    adds = IIf((rs("CusName") & "") = "", "", rs("CusName"))
                    If Trim(adds) <> "" Then
                        e.Graphics.DrawString(Space(12) & adds, CmdOk.Font, Brushes.Black, 0, (LineCount * 20))
                        LineCount += 1
                    End If
                    adds = ""
                    adds = IIf((rs("sof") & "") = "", "", rs("sof"))
                    If Trim(adds) <> "" Then
                        e.Graphics.DrawString(Space(12) & adds, CmdOk.Font, Brushes.Black, 0, (LineCount * 20))
                        LineCount += 1
                    End If
                    adds = ""
                    adds = IIf((rs("cof") & "") = "", "", rs("cof"))
                    If Trim(adds) <> "" Then
                        e.Graphics.DrawString(Space(12) & adds, CmdOk.Font, Brushes.Black, 0, (LineCount * 20))
                        LineCount += 1
                    End If
                    Line = ""
                    adds = ""
                    ' The door number is not drawn by itself; it is held in Line and prefixed to
                    ' add1. If add1 is blank, the door number does not appear.
                    adds = IIf((rs("doorno") & "") = "", "", rs("doorno"))
                    If Trim(adds) <> "" Then
                        Line = adds
                    End If
                    adds = ""
                    adds = IIf((rs("add1") & "") = "", "", rs("add1"))
                    If Trim(adds) <> "" Then
                        ' With doorno "12" and add1 "Main Road", this draws "12, Main Road". With
                        ' no door number, it draws just "Main Road".
                        adds = Line & IIf(Trim(Line) = "", "", ", ") & adds
                        e.Graphics.DrawString(Space(12) & adds, CmdOk.Font, Brushes.Black, 0, (LineCount * 20))
                        LineCount += 1
                    End If
                    adds = ""
                    adds = IIf((rs("add2") & "") = "", "", rs("add2"))
                    If Trim(adds) <> "" Then
                        e.Graphics.DrawString(Space(12) & adds, CmdOk.Font, Brushes.Black, 0, (LineCount * 20))
                        LineCount += 1
                    End If
                    adds = ""
                    adds = IIf((rs("add3") & "") = "", "", rs("add3"))
                    If Trim(adds) <> "" Then
                        e.Graphics.DrawString(Space(12) & adds, CmdOk.Font, Brushes.Black, 0, (LineCount * 20))
                        LineCount += 1
                    End If

                    adds = ""
                    adds = IIf((rs("area") & "") = "", "", rs("area"))
                    If Trim(adds) <> "" Then
                        e.Graphics.DrawString(Space(12) & adds, CmdOk.Font, Brushes.Black, 0, (LineCount * 20))
                        LineCount += 1
                    End If
                    adds = ""
                    ' The three spaces are always present, so the Trim test drops the line only
                    ' when both city and pincode are empty. With only a pincode, the line is the
                    ' spaces followed by the pincode.
                    adds = IIf((rs("city") & "") = "", "", rs("city")) & "   " & IIf((rs("pincode") & "") = "", "", rs("pincode"))
                    If Trim(adds) <> "" Then
                        e.Graphics.DrawString(Space(12) & adds, CmdOk.Font, Brushes.Black, 0, (LineCount * 20))
                        LineCount += 1
                    End If
                    adds = ""
                    adds = IIf((rs("phone") & "") = "", "", rs("phone"))
                    If Trim(adds) <> "" Then
                        e.Graphics.DrawString(Space(12) & adds, CmdOk.Font, Brushes.Black, 0, (LineCount * 20))
                        LineCount += 1
                    End If
                    adds = ""
                    adds = IIf((rs("cell") & "") = "", "", rs("cell"))
                    If Trim(adds) <> "" Then
                        e.Graphics.DrawString(Space(12) & "Cell : " & adds, CmdOk.Font, Brushes.Black, 0, (LineCount * 20))
                        LineCount += 1
                    End If

                    ' Leaves one empty line between the customer's details and the agent line.
                    LineCount += 1
                    adds = ""
                    ' " Cell : " and the agent's cell number are appended only when AgentCell has
                    ' a value. An agent with a cell number but no name still gets a line.
                    adds = IIf((rs("AgentName") & "") = "", "", rs("AgentName")) & IIf((rs("Agentcell") & "") = "", "", " Cell : " & rs("Agentcell"))
                    If Trim(adds) <> "" Then
                        e.Graphics.DrawString(Space(12) & "Agent Name : " & adds, CmdOk.Font, Brushes.Black, 0, (LineCount * 20))
                        LineCount += 1
                    End If
                    adds = ""

                End If
                ' The reader is closed before any other query runs on MainCon.
                rs.Close()


                ' Clearing PrintAdd sends the next call into the normal report path. Currow was
                ' already left at the group row that must start the next page.
                PrintAdd = False
                e.HasMorePages = True
            Else
                ' PrintAdd1 is set only after the last group's closing message used too much of a
                ' page. The whole listing is then skipped, and control falls through to the final
                ' address block after this If.
                If PrintAdd1 = True Then
                Else
                    ' A ZZZZZ row marks the start of a group. Its savings number is kept in
                    ' StrSavNoP for the closing address, and the page number and running totals
                    ' restart for the new group. On a continuation page Currow points at an
                    ' ordinary row, so these values carry on.
                    If Trim(.Items(Currow).SubItems(9).Text) = "ZZZZZ" Then
                        StrSavNoP = Trim(.Items(Currow).SubItems(1).Text)
                        PagNo = 0
                        CTotAmt = 0 'Running Page Total
                        CTotWt = 0
                        DTotAmt = 0
                        DTotWt = 0
                    End If
                    ' Because PagNo is reset only at a group row, page numbers count within one
                    ' savings number, not across the whole print job.
                    PagNo += 1
                    LineCount = 0
                    I = Val(60 - Len(Trim(COM) & " SAVINGS")) / 2
                    Str = Space(I) & Trim(COM) & " SAVINGS"
                    ' The title and the group line use Label9's font, so they can differ from the
                    ' column text.
                    e.Graphics.DrawString(Str, Label9.Font, Brushes.Black, 0, (LineCount * 20))
                    Str = ""
                    LineCount += 1
                    e.Graphics.DrawString("", CmdOk.Font, Brushes.Black, 0, (LineCount * 20))
                    LineCount += 1
                    ' The company address lines come from form-level fields. Each one that is
                    ' blank is skipped without using a line.
                    If Trim(add1) <> "" Then
                        e.Graphics.DrawString(Trim(add1), CmdOk.Font, Brushes.Black, 0, (LineCount * 20))
                        LineCount += 1
                    End If
                    If Trim(add2) <> "" Then
                        e.Graphics.DrawString(Trim(add2), CmdOk.Font, Brushes.Black, 0, (LineCount * 20))
                        LineCount += 1
                    End If
                    If Trim(area) <> "" Then
                        e.Graphics.DrawString(Trim(area), CmdOk.Font, Brushes.Black, 0, (LineCount * 20))
                        LineCount += 1
                    End If
                    If Trim(city) <> "" Then
                        e.Graphics.DrawString(Trim(city), CmdOk.Font, Brushes.Black, 0, (LineCount * 20))
                        LineCount += 1
                    End If
                    If Trim(phone) <> "" Then
                        e.Graphics.DrawString(Trim(phone), CmdOk.Font, Brushes.Black, 0, (LineCount * 20))
                        LineCount += 1
                    End If
                    ' The title is pushed right by 45 spaces. LineCount then advances by 2, which
                    ' leaves an empty line under the title.
                    e.Graphics.DrawString(Space(45) & "SavName Wise REPORT", Label9.Font, Brushes.Black, 0, (LineCount * 20))
                    LineCount += 2
                    ' Both dates are first turned into dd/MMM/yyyy text, and Format with an empty
                    ' pattern leaves that text as it is. The page number follows 55 spaces to the
                    ' right.
                    e.Graphics.DrawString("DATE From " & Format(DtpFrDate.Value.ToString("dd/MMM/yyyy"), "") & " To " & Format(DtpToDate.Value.ToString("dd/MMM/yyyy"), "") & Space(55) & "Page : " & PagNo, CmdOk.Font, Brushes.Black, 0, (LineCount * 20))
                    LineCount += 1
                    ' On the first page of a group, prints the savings number (padded to 11) and
                    ' the row's SubItems(2) text (padded to 80) as a heading. Currow then moves
                    ' past the ZZZZZ row so the loop below starts at the group's first data row.
                    If Trim(.Items(Currow).SubItems(9).Text) = "ZZZZZ" Then
                        Str = Microsoft.VisualBasic.LSet(.Items(Currow).SubItems(1).Text, 11)
                        Str = Str & Space(5) & Microsoft.VisualBasic.LSet(.Items(Currow).SubItems(2).Text, 80)
                        e.Graphics.DrawString(Str, Label9.Font, Brushes.Black, 0, (LineCount * 20))
                        LineCount += 1
                        Currow = Currow + 1
                    End If
                    ' RLine is empty, so this only moves the position down one line before and
                    ' after the column headings.
                    e.Graphics.DrawString(RLine, TxtAmount.Font, Brushes.Black, 0, (LineCount * 20))
                    LineCount += 1
                    ' Draws a heading line with "Credit" starting at character 55 and "Debit" at
                    ' character 82, above the two amount and weight pairs of the column titles.
                    ' LSet pads on the right and RSet pads on the left, and both cut text that is
                    ' longer than the given width.
                    Str = ""
                    Str = Str & Microsoft.VisualBasic.LSet("", 11)
                    Str = Str & Space(1) & Microsoft.VisualBasic.LSet("", 20)
                    Str = Str & Space(1) & Microsoft.VisualBasic.RSet("", 8)
                    Str = Str & Space(1) & Microsoft.VisualBasic.RSet("", 12)
                    Str = Str & Space(1) & Microsoft.VisualBasic.LSet("Credit", 16)
                    Str = Str & Space(1) & Microsoft.VisualBasic.RSet("", 9)
                    Str = Str & Space(1) & Microsoft.VisualBasic.LSet("Debit", 19)
                    Str = Str & Space(1) & Microsoft.VisualBasic.RSet("", 4)
                    Str = Str & Space(1) & Microsoft.VisualBasic.LSet("", 14)
                    Str = Str & Space(1) & Microsoft.VisualBasic.LSet("", 10)
                    Str = Str & Space(1) & Microsoft.VisualBasic.RSet("", 8)


                    e.Graphics.DrawString(Str, TxtAmount.Font, Brushes.Black, 0, (LineCount * 20))
                    LineCount += 1
                    Str = ""
                    ' The column titles take their text from the list view's column headers. Only
                    ' the two amount and weight pairs use fixed words, and columns 11 to 13 are
                    ' left out. The widths match the data rows below.
                    Str = Str & Microsoft.VisualBasic.LSet(.Columns(1).Text, 11)
                    Str = Str & Space(1) & Microsoft.VisualBasic.LSet(.Columns(2).Text, 20)
                    Str = Str & Space(1) & Microsoft.VisualBasic.RSet(.Columns(3).Text, 8)
                    Str = Str & Space(1) & Microsoft.VisualBasic.RSet("    Amount", 14)
                    Str = Str & Space(1) & Microsoft.VisualBasic.RSet("    Weight", 10)
                    Str = Str & Space(1) & Microsoft.VisualBasic.RSet("    Amount", 14)
                    Str = Str & Space(1) & Microsoft.VisualBasic.RSet("    Weight", 10)
                    Str = Str & Space(1) & Microsoft.VisualBasic.RSet(.Columns(8).Text, 4)
                    Str = Str & Space(1) & Microsoft.VisualBasic.LSet(.Columns(9).Text, 14)
                    Str = Str & Space(1) & Microsoft.VisualBasic.LSet(.Columns(10).Text, 10)
                    Str = Str & Space(1) & Microsoft.VisualBasic.RSet(.Columns(14).Text, 8)
                    e.Graphics.DrawString(Str, TxtAmount.Font, Brushes.Black, 0, (LineCount * 20))
                    LineCount += 1
                    e.Graphics.DrawString(RLine, TxtAmount.Font, Brushes.Black, 0, (LineCount * 20))
                    LineCount += 1
                    ' Stops at Count - 2, so the last item in the list is never drawn as a row or
                    ' added to the totals. The loop also ends early at the next group row or when
                    ' the page fills.
                    For I = Currow To .Items.Count - 2
                        ' Reaching the next group row means the current group is finished. The
                        ' group closes with its message and address, and the next page begins at
                        ' row I.
                        If Trim(.Items(I).SubItems(9).Text) = "ZZZZZ" Then
                            ' Draws the fixed closing message lines in TxtFont, exactly as
                            ' written. The two dates inserted are the report's from and to dates
                            ' in dd-MM-yyyy form.
                            Str = "md;GilaPh>;"
                            e.Graphics.DrawString(Str, TxtFont.Font, Brushes.Black, 0, (LineCount * 20))
                            LineCount += 1
                            Str = " ehq;fs; jq;fSila Nrkpg;Gf; fzf;fpd; " & Format(DtpFrDate.Value, "dd-MM-yyyy") & " Kjy; " & Format(DtpToDate.Value, "dd-MM-yyyy") & " "
                            e.Graphics.DrawString(Str, TxtFont.Font, Brushes.Black, 0, (LineCount * 20))
                            LineCount += 1

                            Str = "tiu cs;s tpguj;ij ,j;Jld; ,izj;Js;Nshk;. rhpghh;j;Jf; "
                            e.Graphics.DrawString(Str, TxtFont.Font, Brushes.Black, 0, (LineCount * 20))
                            LineCount += 1
                            Str = "nfhs;sTk;."
                            e.Graphics.DrawString(Str, TxtFont.Font, Brushes.Black, 0, (LineCount * 20))
                            LineCount += 1
                            Str = ""
                            e.Graphics.DrawString(Str, TxtFont.Font, Brushes.Black, 0, (LineCount * 20))
                            LineCount += 1
                            Str = " NkYk; jq;fs; fzf;if rhpghh;j;j gpd; VNjDk; tpLgl;bUe;jhy; "
                            e.Graphics.DrawString(Str, TxtFont.Font, Brushes.Black, 0, (LineCount * 20))
                            LineCount += 1
                            Str = "filia NehpNyh my;yJ njhiyNgrp %yNkh njhlh;G nfhs;sTk;."
                            e.Graphics.DrawString(Str, TxtFont.Font, Brushes.Black, 0, (LineCount * 20))
                            LineCount += 1
                            Str = ""
                            e.Graphics.DrawString(Str, TxtFont.Font, Brushes.Black, 0, (LineCount * 20))
                            LineCount += 1
                            Str = " njhlh;G nfhs;s Ntz;ba vz; : 0123-4567890."
                            e.Graphics.DrawString(Str, TxtFont.Font, Brushes.Black, 0, (LineCount * 20))
                            LineCount += 1
                            Str = ""
                            e.Graphics.DrawString(Str, TxtFont.Font, Brushes.Black, 0, (LineCount * 20))
                            LineCount += 1
                            Str = " ed;wp>"
                            e.Graphics.DrawString(Str, TxtFont.Font, Brushes.Black, 0, (LineCount * 20))
                            LineCount += 1
                            Str = vbTab & vbTab & vbTab & vbTab & vbTab & "        ,g;gbf;F" & vbTab
                            e.Graphics.DrawString(Str, TxtFont.Font, Brushes.Black, 0, (LineCount * 20))
                            LineCount += 1
                            Str = "                      NkNd[h;> md;id [{ty;yh;];."
                            e.Graphics.DrawString(Str, TxtFont.Font, Brushes.Black, 0, (LineCount * 20))
                            LineCount += 1
                            If (LineCount + 15) >= 52 Then
                                e.HasMorePages = True
                                LineCount = 0
                                PrintAdd = True
                                ' Currow stays on the ZZZZZ row. After the address-only page, the
                                ' next call finds that row, starts the new group and resets its
                                ' page number.
                                Currow = I
                                ' All totals are cleared here so nothing from the finished group
                                ' carries into the address page or the next group.
                                camt = 0
                                CWt = 0
                                CTotAmt = 0
                                CTotWt = 0
                                DAmt = 0
                                DWt = 0
                                DTotAmt = 0
                                DTotWt = 0
                                ' Ends the page without reaching the address below. PrintAdd makes
                                ' the next call print it.
                                Return
                            End If
                            For J = LineCount To 40
                                LineCount += 1
                            Next J

                            ' StrSavNoP still holds the savings number of the group just finished.
                            ' It is replaced only when the next call reads the new ZZZZZ row. The
                            ' lines drawn follow the same order as the address-only page above.
                            rs = SKDATA("select *,(Select top 1 AgentName from AgentMaster where AgentCode=(select top 1 AgentCode from " & TRANDB & ".Dbo.SavMaster S where SavNo='" & Replace(Trim(StrSavNoP), "'", "''") & "' and isnull(de,'')<>'Y' )) AgentName,(Select top 1 Cell from AgentMaster where AgentCode=(select top 1 AgentCode from " & TRANDB & ".Dbo.SavMaster S where SavNo='" & Replace(Trim(StrSavNoP), "'", "''") & "' and isnull(de,'')<>'Y' )) AgentCell from Customer where cuscode=(select top 1 Cuscode from " & TRANDB & ".Dbo.SavMaster S where SavNo='" & Replace(Trim(StrSavNoP), "'", "''") & "' and isnull(de,'')<>'Y' )", MainCon)
                            If rs.Read = True Then
                                adds = "To"
                                If Trim(adds) <> "" Then
                                    e.Graphics.DrawString(Space(12) & adds, CmdOk.Font, Brushes.Black, 0, (LineCount * 20))
                                    LineCount += 1
                                End If

                                Line = Space(12)
                                adds = IIf((rs("CusName") & "") = "", "", rs("CusName"))
                                If Trim(adds) <> "" Then
                                    e.Graphics.DrawString(Space(12) & adds, CmdOk.Font, Brushes.Black, 0, (LineCount * 20))
                                    LineCount += 1
                                End If
                                adds = ""
                                adds = IIf((rs("sof") & "") = "", "", rs("sof"))
                                If Trim(adds) <> "" Then
                                    e.Graphics.DrawString(Space(12) & adds, CmdOk.Font, Brushes.Black, 0, (LineCount * 20))
                                    LineCount += 1
                                End If
                                adds = ""
                                adds = IIf((rs("cof") & "") = "", "", rs("cof"))
                                If Trim(adds) <> "" Then
                                    e.Graphics.DrawString(Space(12) & adds, CmdOk.Font, Brushes.Black, 0, (LineCount * 20))
                                    LineCount += 1
                                End If

                                Line = ""
                                adds = ""
                                adds = IIf((rs("doorno") & "") = "", "", rs("doorno"))
                                If Trim(adds) <> "" Then
                                    Line = adds
                                End If
                                adds = ""
                                adds = IIf((rs("add1") & "") = "", "", rs("add1"))
                                If Trim(adds) <> "" Then
                                    adds = Line & IIf(Trim(Line) = "", "", ", ") & adds
                                    e.Graphics.DrawString(Space(12) & adds, CmdOk.Font, Brushes.Black, 0, (LineCount * 20))
                                    LineCount += 1
                                End If

                                adds = ""
                                adds = IIf((rs("add2") & "") = "", "", rs("add2"))
                                If Trim(adds) <> "" Then
                                    e.Graphics.DrawString(Space(12) & adds, CmdOk.Font, Brushes.Black, 0, (LineCount * 20))
                                    LineCount += 1
                                End If
                                adds = ""
                                adds = IIf((rs("add3") & "") = "", "", rs("add3"))
                                If Trim(adds) <> "" Then
                                    e.Graphics.DrawString(Space(12) & adds, CmdOk.Font, Brushes.Black, 0, (LineCount * 20))
                                    LineCount += 1
                                End If

                                adds = ""
                                adds = IIf((rs("area") & "") = "", "", rs("area"))
                                If Trim(adds) <> "" Then
                                    e.Graphics.DrawString(Space(12) & adds, CmdOk.Font, Brushes.Black, 0, (LineCount * 20))
                                    LineCount += 1
                                End If
                                adds = ""
                                adds = IIf((rs("city") & "") = "", "", rs("city")) & "   " & IIf((rs("pincode") & "") = "", "", rs("pincode"))
                                If Trim(adds) <> "" Then
                                    e.Graphics.DrawString(Space(12) & adds, CmdOk.Font, Brushes.Black, 0, (LineCount * 20))
                                    LineCount += 1
                                End If
                                adds = ""
                                adds = IIf((rs("phone") & "") = "", "", rs("phone"))
                                If Trim(adds) <> "" Then
                                    e.Graphics.DrawString(Space(12) & adds, CmdOk.Font, Brushes.Black, 0, (LineCount * 20))
                                    LineCount += 1
                                End If
                                adds = ""
                                adds = IIf((rs("cell") & "") = "", "", rs("cell"))
                                If Trim(adds) <> "" Then
                                    e.Graphics.DrawString(Space(12) & "Cell : " & adds, CmdOk.Font, Brushes.Black, 0, (LineCount * 20))
                                    LineCount += 1
                                End If

                                LineCount += 1
                                adds = ""
                                adds = IIf((rs("AgentName") & "") = "", "", rs("AgentName")) & IIf((rs("Agentcell") & "") = "", "", " Cell : " & rs("Agentcell"))
                                If Trim(adds) <> "" Then
                                    e.Graphics.DrawString(Space(12) & "Agent Name : " & adds, CmdOk.Font, Brushes.Black, 0, (LineCount * 20))
                                    LineCount += 1
                                End If
                                adds = ""

                            End If
                            ' Clearing PrintAdd guards against an earlier address-only request
                            ' sending the next call down that path again.
                            rs.Close()
                            PrintAdd = False
                            e.HasMorePages = True
                            ' The next page starts at the group row, so it resets the page number
                            ' and prints the new group's heading.
                            Currow = I
                            camt = 0
                            CWt = 0
                            CTotAmt = 0
                            CTotWt = 0
                            DAmt = 0
                            DWt = 0
                            DTotAmt = 0
                            DTotWt = 0
                            Return
                        End If
                        ' A data row is 133 characters: eleven fields of widths 11, 20, 8, 14, 10,
                        ' 14, 10, 4, 14, 10 and 8, separated by single spaces. The columns line up
                        ' only when every character of TxtAmount's font has the same width.
                        Str = ""
                        Str = Str & Microsoft.VisualBasic.LSet(.Items(I).SubItems(1).Text, 11)
                        Str = Str & Space(1) & Microsoft.VisualBasic.LSet(.Items(I).SubItems(2).Text, 20)
                        Str = Str & Space(1) & Microsoft.VisualBasic.RSet(.Items(I).SubItems(3).Text, 8)
                        Str = Str & Space(1) & Microsoft.VisualBasic.RSet(.Items(I).SubItems(4).Text, 14)
                        Str = Str & Space(1) & Microsoft.VisualBasic.RSet(.Items(I).SubItems(5).Text, 10)
                        Str = Str & Space(1) & Microsoft.VisualBasic.RSet(.Items(I).SubItems(6).Text, 14)
                        Str = Str & Space(1) & Microsoft.VisualBasic.RSet(.Items(I).SubItems(7).Text, 10)
                        Str = Str & Space(1) & Microsoft.VisualBasic.RSet(.Items(I).SubItems(8).Text, 4)
                        Str = Str & Space(1) & Microsoft.VisualBasic.LSet(.Items(I).SubItems(9).Text, 14)
                        Str = Str & Space(1) & Microsoft.VisualBasic.LSet(.Items(I).SubItems(10).Text, 10)
                        Str = Str & Space(1) & Microsoft.VisualBasic.RSet(.Items(I).SubItems(14).Text, 8)
                        e.Graphics.DrawString(Str, TxtAmount.Font, Brushes.Black, 0, (LineCount * 20))
                        LineCount += 1

                        ' When ChkAddress is ticked, each row is followed by one line with that
                        ' customer's address. The customer is looked up by the row's own savings
                        ' number, not by StrSavNoP.
                        If ChkAddress.Checked = True Then
                            ' This query is built in the same way as the closing address query,
                            ' but it does not read the agent. A row whose number matches no active
                            ' SavMaster record gets no address line.
                            rs = SKDATA("select * from Customer where cuscode=(select top 1 Cuscode from " & TRANDB & ".Dbo.SavMaster S where SavNo='" & Replace(Trim(.Items(I).SubItems(1).Text), "'", "''") & "' and isnull(de,'')<>'Y' )", MainCon)
                            R = 0
                            If rs.Read = True Then
                                Str = Space(12)
                                ' Starts the line with the 12-space indent and adds sof with no
                                ' separator. Every later non-empty field is then appended after ",
                                ' ".
                                LSF = IIf((rs("sof") & "") = "", "", rs("sof"))
                                If Trim(LSF) <> "" Then
                                    Str = Str & LSF
                                End If
                                LSF = ""
                                LSF = IIf((rs("cof") & "") = "", "", rs("cof"))
                                If Trim(LSF) <> "" Then
                                    Str = Str & ", " & LSF
                                End If

                                LSF = ""
                                LSF = IIf((rs("doorno") & "") = "", "", rs("doorno"))
                                If Trim(LSF) <> "" Then
                                    Str = Str & ", " & LSF
                                End If

                                LSF = ""
                                LSF = IIf((rs("add1") & "") = "", "", rs("add1"))
                                If Trim(LSF) <> "" Then
                                    Str = Str & ", " & LSF
                                End If

                                LSF = ""
                                LSF = IIf((rs("add2") & "") = "", "", rs("add2"))
                                If Trim(LSF) <> "" Then
                                    Str = Str & ", " & LSF
                                End If

                                LSF = ""
                                LSF = IIf((rs("add3") & "") = "", "", rs("add3"))
                                If Trim(LSF) <> "" Then
                                    Str = Str & ", " & LSF
                                End If

                                LSF = ""
                                LSF = IIf((rs("area") & "") = "", "", rs("area"))
                                If Trim(LSF) <> "" Then
                                    Str = Str & ", " & LSF
                                End If

                                LSF = ""
                                LSF = IIf((rs("city") & "") = "", "", rs("city")) & "   " & IIf((rs("pincode") & "") = "", "", rs("pincode"))
                                If Trim(LSF) <> "" Then
                                    Str = Str & ", " & LSF
                                End If

                                LSF = ""
                                LSF = IIf((rs("phone") & "") = "", "", rs("phone"))
                                If Trim(LSF) <> "" Then
                                    Str = Str & ", " & LSF
                                End If
                                LSF = ""
                                LSF = IIf((rs("cell") & "") = "", "", rs("cell"))
                                If Trim(LSF) <> "" Then
                                    Str = Str & ", " & LSF
                                End If

                                ' This line is not cut to a width, so a long address can run past
                                ' the right edge of the page.
                                e.Graphics.DrawString(Str, TxtAmount.Font, Brushes.Black, 0, (LineCount * 20))
                                LineCount += 1
                            End If
                            ' The reader is closed on every row, whether or not a record was
                            ' found, before the next query runs.
                            rs.Close()
                        End If

                        ' Only rows whose first column reads as a non-zero number are added to the
                        ' totals. Val reads up to the first character it cannot parse, so
                        ' "1,250.00" adds 1 and a blank cell adds 0.
                        If Val(.Items(I).SubItems(0).Text) <> 0 Then
                            ' Columns 4 and 5 are the credit amount and weight, and columns 6 and
                            ' 7 are the debit pair. Each value is added to both the page total and
                            ' the running total.
                            camt = camt + Val(.Items(I).SubItems(4).Text)
                            CWt = CWt + Val(.Items(I).SubItems(5).Text)
                            CTotAmt = CTotAmt + Val(.Items(I).SubItems(4).Text)
                            CTotWt = CTotWt + Val(.Items(I).SubItems(5).Text)
                            DAmt = DAmt + Val(.Items(I).SubItems(6).Text)
                            DWt = DWt + Val(.Items(I).SubItems(7).Text)
                            DTotAmt = DTotAmt + Val(.Items(I).SubItems(6).Text)
                            DTotWt = DTotWt + Val(.Items(I).SubItems(7).Text)
                        End If
                        ' The test runs only after a whole row, and its address line if any, has
                        ' been drawn. A page therefore ends at the first row that pushes LineCount
                        ' past 52, that is, below y = 1040.
                        If LineCount > 52 Then
                            ' The next page resumes after the row just drawn, and that row's
                            ' amounts are already counted in both totals.
                            Currow = I + 1
                            e.Graphics.DrawString(RLine, TxtAmount.Font, Brushes.Black, 0, (LineCount * 20))
                            LineCount += 1
                            Str = ""
                            Str = Str & Microsoft.VisualBasic.RSet(" ", 11)
                            ' The 11-character blank plus a space and the 28-character label place
                            ' the credit amount at character 41.
                            Str = Str & Space(1) & Microsoft.VisualBasic.LSet("Current Page Total", 28)
                            ' Amounts are shown with two decimals (1234.5 becomes 1234.50) and
                            ' weights with three (12.3 becomes 12.300).
                            Str = Str & Space(1) & Microsoft.VisualBasic.RSet(Format(Val(camt), "0.00"), 14)
                            Str = Str & Space(1) & Microsoft.VisualBasic.RSet(Format(Val(CWt), "0.000"), 10)
                            ' Ten spaces come before the debit amount, compared with one space
                            ' before the other figures.
                            Str = Str & Space(10) & Microsoft.VisualBasic.RSet(Format(Val(DAmt), "0.00"), 14)
                            Str = Str & Space(1) & Microsoft.VisualBasic.RSet(Format(Val(DWt), "0.000"), 10)
                            Str = Str & Space(1) & Microsoft.VisualBasic.LSet(" ", 12)
                            e.Graphics.DrawString(Str, TxtAmount.Font, Brushes.Black, 0, (LineCount * 20))
                            LineCount += 1
                            ' Only the page totals are cleared. The running totals carry to the
                            ' next page of the same group, until a ZZZZZ row or the end of the
                            ' group resets them.
                            camt = 0
                            CWt = 0
                            DAmt = 0
                            DWt = 0
                            Str = ""
                            Str = Str & Microsoft.VisualBasic.RSet(" ", 11)
                            Str = Str & Space(1) & Microsoft.VisualBasic.LSet("Running Page Total", 28)
                            Str = Str & Space(1) & Microsoft.VisualBasic.RSet(Format(Val(CTotAmt), "0.00"), 14)
                            Str = Str & Space(1) & Microsoft.VisualBasic.RSet(Format(Val(CTotWt), "0.000"), 10)
                            Str = Str & Space(10) & Microsoft.VisualBasic.RSet(Format(Val(DTotAmt), "0.00"), 14)
                            Str = Str & Space(1) & Microsoft.VisualBasic.RSet(Format(Val(DTotWt), "0.000"), 10)
                            Str = Str & Space(1) & Microsoft.VisualBasic.LSet(" ", 12)
                            e.Graphics.DrawString(Str, TxtAmount.Font, Brushes.Black, 0, (LineCount * 20))
                            LineCount += 1
                            e.Graphics.DrawString(RLine, TxtAmount.Font, Brushes.Black, 0, (LineCount * 20))
                            LineCount += 1
                            ' Leaves PrintAdd and PrintAdd1 unchanged, so the next call prints a
                            ' normal header and continues from Currow.
                            e.HasMorePages = True
                            Return
                        End If
                    Next I
                    ' Reached when the loop has run through the list's second-to-last item. Only
                    ' the current page total is printed here; no running total line follows.
                    e.Graphics.DrawString(RLine, TxtAmount.Font, Brushes.Black, 0, (LineCount * 20))
                    LineCount += 1
                    Str = ""
                    Str = Str & Microsoft.VisualBasic.RSet(" ", 11)
                    Str = Str & Space(1) & Microsoft.VisualBasic.LSet("Current Page Total", 28)
                    Str = Str & Space(1) & Microsoft.VisualBasic.RSet(Format(Val(camt), "0.00"), 14)
                    Str = Str & Space(1) & Microsoft.VisualBasic.RSet(Format(Val(CWt), "0.000"), 10)
                    Str = Str & Space(10) & Microsoft.VisualBasic.RSet(Format(Val(DAmt), "0.00"), 14)
                    Str = Str & Space(1) & Microsoft.VisualBasic.RSet(Format(Val(DWt), "0.000"), 10)
                    Str = Str & Space(1) & Microsoft.VisualBasic.LSet(" ", 12)
                    e.Graphics.DrawString(Str, TxtAmount.Font, Brushes.Black, 0, (LineCount * 20))
                    LineCount += 1

                    ' Every total is cleared once the last group's totals are drawn, so a new
                    ' print job starts from zero.
                    camt = 0
                    CWt = 0
                    CTotAmt = 0
                    CTotWt = 0
                    DAmt = 0
                    DWt = 0
                    DTotAmt = 0
                    DTotWt = 0

                    ' The last group gets the same closing message as the earlier groups, except
                    ' that the dates line has no trailing space.
                    Str = "md;GilaPh>;"
                    e.Graphics.DrawString(Str, TxtFont.Font, Brushes.Black, 0, (LineCount * 20))
                    LineCount += 1
                    Str = " ehq;fs; jq;fSila Nrkpg;Gf; fzf;fpd; " & Format(DtpFrDate.Value, "dd-MM-yyyy") & " Kjy; " & Format(DtpToDate.Value, "dd-MM-yyyy")
                    e.Graphics.DrawString(Str, TxtFont.Font, Brushes.Black, 0, (LineCount * 20))
                    LineCount += 1

                    Str = "tiu cs;s tpguj;ij ,j;Jld; ,izj;Js;Nshk;. rhpghh;j;Jf; "
                    e.Graphics.DrawString(Str, TxtFont.Font, Brushes.Black, 0, (LineCount * 20))
                    LineCount += 1
                    Str = "nfhs;sTk;."
                    e.Graphics.DrawString(Str, TxtFont.Font, Brushes.Black, 0, (LineCount * 20))
                    LineCount += 1
                    Str = ""
                    e.Graphics.DrawString(Str, TxtFont.Font, Brushes.Black, 0, (LineCount * 20))
                    LineCount += 1
                    Str = " NkYk; jq;fs; fzf;if rhpghh;j;j gpd; VNjDk; tpLgl;bUe;jhy; "
                    e.Graphics.DrawString(Str, TxtFont.Font, Brushes.Black, 0, (LineCount * 20))
                    LineCount += 1
                    Str = "filia NehpNyh my;yJ njhiyNgrp %yNkh njhlh;G nfhs;sTk;."
                    e.Graphics.DrawString(Str, TxtFont.Font, Brushes.Black, 0, (LineCount * 20))
                    LineCount += 1
                    Str = ""
                    e.Graphics.DrawString(Str, TxtFont.Font, Brushes.Black, 0, (LineCount * 20))
                    LineCount += 1
                    Str = " njhlh;G nfhs;s Ntz;ba vz; : 0123-4567890."
                    e.Graphics.DrawString(Str, TxtFont.Font, Brushes.Black, 0, (LineCount * 20))
                    LineCount += 1
                    Str = ""
                    e.Graphics.DrawString(Str, TxtFont.Font, Brushes.Black, 0, (LineCount * 20))
                    LineCount += 1
                    Str = " ed;wp>"
                    e.Graphics.DrawString(Str, TxtFont.Font, Brushes.Black, 0, (LineCount * 20))
                    LineCount += 1
                    Str = vbTab & vbTab & vbTab & vbTab & vbTab & "        ,g;gbf;F" & vbTab
                    e.Graphics.DrawString(Str, TxtFont.Font, Brushes.Black, 0, (LineCount * 20))
                    LineCount += 1
                    Str = "                      NkNd[h;> md;id [{ty;yh;];."
                    e.Graphics.DrawString(Str, TxtFont.Font, Brushes.Black, 0, (LineCount * 20))
                    LineCount += 1
                    ' The same test as for the earlier groups: the final address stays on this
                    ' page only if LineCount is 36 or less.
                    If (LineCount + 15) >= 52 Then
                        e.HasMorePages = True
                        LineCount = 0
                        ' PrintAdd1 routes the next call straight to the final address. The last
                        ' group's StrSavNoP is still held, so that address belongs to it.
                        PrintAdd1 = True
                        Return
                    End If
                End If

                ' When the fit test passed, LineCount is at most 36 and becomes 41. On a page
                ' reached through PrintAdd1, the count starts from the value set before the If,
                ' and the loop does not run once it is past 40.
                For J = LineCount To 40
                    LineCount += 1
                Next J

                ' Prints the final address for StrSavNoP in the same layout as the other address
                ' blocks.
                rs = SKDATA("select *,(Select top 1 AgentName from AgentMaster where AgentCode=(select top 1 AgentCode from " & TRANDB & ".Dbo.SavMaster S where SavNo='" & Replace(Trim(StrSavNoP), "'", "''") & "' and isnull(de,'')<>'Y' )) AgentName,(Select top 1 Cell from AgentMaster where AgentCode=(select top 1 AgentCode from " & TRANDB & ".Dbo.SavMaster S where SavNo='" & Replace(Trim(StrSavNoP), "'", "''") & "' and isnull(de,'')<>'Y' )) AgentCell from Customer where cuscode=(select top 1 Cuscode from " & TRANDB & ".Dbo.SavMaster S where SavNo='" & Replace(Trim(StrSavNoP), "'", "''") & "' and isnull(de,'')<>'Y' )", MainCon)
                If rs.Read = True Then
                    adds = "To"
                    If Trim(adds) <> "" Then
                        e.Graphics.DrawString(Space(12) & adds, CmdOk.Font, Brushes.Black, 0, (LineCount * 20))
                        LineCount += 1
                    End If
                    Line = Space(12)
                    adds = IIf((rs("CusName") & "") = "", "", rs("CusName"))
                    If Trim(adds) <> "" Then
                        e.Graphics.DrawString(Space(12) & adds, CmdOk.Font, Brushes.Black, 0, (LineCount * 20))
                        LineCount += 1
                    End If
                    adds = ""
                    adds = IIf((rs("sof") & "") = "", "", rs("sof"))
                    If Trim(adds) <> "" Then
                        e.Graphics.DrawString(Space(12) & adds, CmdOk.Font, Brushes.Black, 0, (LineCount * 20))
                        LineCount += 1
                    End If
                    adds = ""
                    adds = IIf((rs("cof") & "") = "", "", rs("cof"))
                    If Trim(adds) <> "" Then
                        e.Graphics.DrawString(Space(12) & adds, CmdOk.Font, Brushes.Black, 0, (LineCount * 20))
                        LineCount += 1
                    End If

                    Line = ""
                    adds = ""
                    adds = IIf((rs("doorno") & "") = "", "", rs("doorno"))
                    If Trim(adds) <> "" Then
                        Line = adds
                    End If
                    adds = ""
                    adds = IIf((rs("add1") & "") = "", "", rs("add1"))
                    If Trim(adds) <> "" Then
                        adds = Line & IIf(Trim(Line) = "", "", ", ") & adds
                        e.Graphics.DrawString(Space(12) & adds, CmdOk.Font, Brushes.Black, 0, (LineCount * 20))
                        LineCount += 1
                    End If

                    adds = ""
                    adds = IIf((rs("add2") & "") = "", "", rs("add2"))
                    If Trim(adds) <> "" Then
                        e.Graphics.DrawString(Space(12) & adds, CmdOk.Font, Brushes.Black, 0, (LineCount * 20))
                        LineCount += 1
                    End If
                    adds = ""
                    adds = IIf((rs("add3") & "") = "", "", rs("add3"))
                    If Trim(adds) <> "" Then
                        e.Graphics.DrawString(Space(12) & adds, CmdOk.Font, Brushes.Black, 0, (LineCount * 20))
                        LineCount += 1
                    End If

                    adds = ""
                    adds = IIf((rs("area") & "") = "", "", rs("area"))
                    If Trim(adds) <> "" Then
                        e.Graphics.DrawString(Space(12) & adds, CmdOk.Font, Brushes.Black, 0, (LineCount * 20))
                        LineCount += 1
                    End If
                    adds = ""
                    adds = IIf((rs("city") & "") = "", "", rs("city")) & "   " & IIf((rs("pincode") & "") = "", "", rs("pincode"))
                    If Trim(adds) <> "" Then
                        e.Graphics.DrawString(Space(12) & adds, CmdOk.Font, Brushes.Black, 0, (LineCount * 20))
                        LineCount += 1
                    End If
                    adds = ""
                    adds = IIf((rs("phone") & "") = "", "", rs("phone"))
                    If Trim(adds) <> "" Then
                        e.Graphics.DrawString(Space(12) & adds, CmdOk.Font, Brushes.Black, 0, (LineCount * 20))
                        LineCount += 1
                    End If
                    adds = ""
                    adds = IIf((rs("cell") & "") = "", "", rs("cell"))
                    If Trim(adds) <> "" Then
                        e.Graphics.DrawString(Space(12) & "Cell : " & adds, CmdOk.Font, Brushes.Black, 0, (LineCount * 20))
                        LineCount += 1
                    End If
                    LineCount += 1
                    adds = ""
                    adds = IIf((rs("AgentName") & "") = "", "", rs("AgentName")) & IIf((rs("Agentcell") & "") = "", "", " Cell : " & rs("Agentcell"))
                    If Trim(adds) <> "" Then
                        e.Graphics.DrawString(Space(12) & "Agent Name : " & adds, CmdOk.Font, Brushes.Black, 0, (LineCount * 20))
                        LineCount += 1
                    End If
                    adds = ""
                End If
                rs.Close()

                ' Ends the print job after the final address. None of the earlier exits set
                ' e.HasMorePages to False.
                e.HasMorePages = False
            End If
        End With

    End Sub

End Class
