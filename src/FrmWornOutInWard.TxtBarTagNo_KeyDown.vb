' When Enter is pressed in the tag-number box, this looks up the typed tag in four stock tables in
' turn: Taged, NonTaged, TagStone, then NonTagStone. The first row that is not marked deleted and
' has no issue date is printed as a barcode label, written as printer command lines to file number
' 1. Every table gets the same query shape, which adds size, colour, tag-type and sub-product
' names from master tables in the MAINDB database and net gross-weight and piece totals for that
' tag. A counter and a GoTo back to TagWorn try each table only after the previous one returned no
' row. The label layout depends on compcode: one layout for SRR03, another for a fixed list of
' codes, and no output for any other code.
Imports System.Data.SqlClient
Partial Public Class FrmWornOutInWard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only the Enter key does anything, and other keys pass through untouched. File number 1 must
    ''' already be open for output, or the first PrintLine raises an error that is handled at ERR1.
    ''' </summary>
    Private Sub TxtBarTagNo_KeyDown(ByVal sender As Object, ByVal E As System.Windows.Forms.KeyEventArgs) Handles TxtBarTagNo.KeyDown
        If E.KeyCode = Keys.Enter Then
            On Error GoTo ERR1
            Dim st As String = "", tab As Integer = 0
            Dim Rs As SqlDataReader
            tab = 0
            ' The totals are net sums over the tag's rows that are not deleted, where reciss 'R'
            ' adds and any other value subtracts. For example, a receipt of 10 pieces and an issue
            ' of 3 give TotPcs 7. The typed tag is trimmed and its single quotes are doubled so
            ' the value stays inside the SQL string literal.
            st = "Select (select Top 1 SizeName from " & MAINDB & ".dbo.SizeMaster where sizecode=t.sizecode and isnull(SizeName,'')<>'NONE') SizeName," & _
                    "(select Top 1 ColourName from " & MAINDB & ".dbo.ColourMaster where Colourcode=t.Colourcode and isnull(ColourName,'')<>'NONE') ColourName," & _
                    " (select Top 1 Type from " & MAINDB & ".dbo.tagtype where tagtypecode=t.tagtype and isnull(Type,'')<>'NONE') TagTypeName," & _
                    "(select Top 1 SubProName from " & MAINDB & ".dbo.SubProduct where subcode=t.subcode) SubProName," & _
                    "isnull((select sum(case when reciss='R' then GrsWeight else - GrsWeight end) from Taged where tagid=t.tagid and isnull(de,'')<>'Y'),0) TotGrsWt," & _
                    "isnull((select sum(case when reciss='R' then Pieces else - Pieces end) from Taged where tagid=t.tagid and isnull(de,'')<>'Y'),0) TotPcs,* " & _
                    "from Taged T where isnull(de,'')<>'Y' and isnull(IDate,'')='' and TagId='" & Replace(Trim(TxtBarTagNo.Text), "'", "''") & "'"
TagWorn:
            ' The previous reader is closed before the next query runs on the same connection,
            ' because SqlClient allows one open reader per connection unless multiple active
            ' result sets are enabled. On the first pass Rs is still Nothing, so nothing is
            ' closed.
            If Not Rs Is Nothing Then Rs.Close()
            Rs = SKDATA(st, TranCon)
            ' PRINT_TAG reads only the current row, so if several rows share the tag only the
            ' first one returned is labelled.
            If Rs.Read Then GoTo PRINT_TAG

            ' tab picks the next fallback table: 0 means NonTaged, 1 means TagStone, 2 means
            ' NonTagStone, and 3 means give up. Each branch increments tab before jumping back, so
            ' at most four queries run.
            If tab = 0 Then
                st = "Select (select Top 1 SizeName from " & MAINDB & ".dbo.SizeMaster where sizecode=t.sizecode and isnull(SizeName,'')<>'NONE') SizeName," & _
                    "(select Top 1 ColourName from " & MAINDB & ".dbo.ColourMaster where Colourcode=t.Colourcode and isnull(ColourName,'')<>'NONE') ColourName," & _
                    " (select Top 1 Type from " & MAINDB & ".dbo.tagtype where tagtypecode=t.tagtype and isnull(Type,'')<>'NONE') TagTypeName," & _
                    "(select Top 1 SubProName from " & MAINDB & ".dbo.SubProduct where subcode=t.subcode) SubProName," & _
                    "isnull((select sum(case when reciss='R' then GrsWeight else - GrsWeight end) from NonTaged where tagid=t.tagid and isnull(de,'')<>'Y'),0) TotGrsWt," & _
                    "isnull((select sum(case when reciss='R' then Pieces else - Pieces end) from NonTaged where tagid=t.tagid and isnull(de,'')<>'Y'),0) TotPcs,* " & _
                    "from NonTaged T where isnull(de,'')<>'Y' and isnull(IDate,'')='' and TagId='" & Replace(Trim(TxtBarTagNo.Text), "'", "''") & "'"
                tab = tab + 1
                GoTo TagWorn
            ElseIf tab = 1 Then

                st = "Select (select Top 1 SizeName from " & MAINDB & ".dbo.SizeMaster where sizecode=t.sizecode and isnull(SizeName,'')<>'NONE') SizeName," & _
                    "(select Top 1 ColourName from " & MAINDB & ".dbo.ColourMaster where Colourcode=t.Colourcode and isnull(ColourName,'')<>'NONE') ColourName," & _
                    " (select Top 1 Type from " & MAINDB & ".dbo.tagtype where tagtypecode=t.tagtype and isnull(Type,'')<>'NONE') TagTypeName," & _
                    "(select Top 1 SubProName from " & MAINDB & ".dbo.SubProduct where subcode=t.subcode) SubProName," & _
                    "isnull((select sum(case when reciss='R' then GrsWeight else - GrsWeight end) from TagStone where tagid=t.tagid and isnull(de,'')<>'Y'),0) TotGrsWt," & _
                    "isnull((select sum(case when reciss='R' then Pieces else - Pieces end) from TagStone where tagid=t.tagid and isnull(de,'')<>'Y'),0) TotPcs,* " & _
                    "from TagStone T where isnull(de,'')<>'Y' and isnull(IDate,'')='' and TagId='" & Replace(Trim(TxtBarTagNo.Text), "'", "''") & "'"
                tab = tab + 1
                GoTo TagWorn
            ElseIf tab = 2 Then
                st = "Select (select Top 1 SizeName from " & MAINDB & ".dbo.SizeMaster where sizecode=t.sizecode and isnull(SizeName,'')<>'NONE') SizeName," & _
                    "(select Top 1 ColourName from " & MAINDB & ".dbo.ColourMaster where Colourcode=t.Colourcode and isnull(ColourName,'')<>'NONE') ColourName," & _
                    " (select Top 1 Type from " & MAINDB & ".dbo.tagtype where tagtypecode=t.tagtype and isnull(Type,'')<>'NONE') TagTypeName," & _
                    "(select Top 1 SubProName from " & MAINDB & ".dbo.SubProduct where subcode=t.subcode) SubProName," & _
                    "isnull((select sum(case when reciss='R' then GrsWeight else - GrsWeight end) from NonTagStone where tagid=t.tagid and isnull(de,'')<>'Y'),0) TotGrsWt," & _
                    "isnull((select sum(case when reciss='R' then Pieces else - Pieces end) from NonTagStone where tagid=t.tagid and isnull(de,'')<>'Y'),0) TotPcs,* " & _
                    "from NonTagStone T where isnull(de,'')<>'Y' and isnull(IDate,'')='' and TagId='" & Replace(Trim(TxtBarTagNo.Text), "'", "''") & "'"
                tab = tab + 1
                GoTo TagWorn
            Else
                ' After the fourth table has also returned no row, the message is shown and
                ' control falls through to close the reader.
                MsgBox("No Record Found")
            End If

            Rs.Close()
            Exit Sub
PRINT_TAG:
            ' compcode is trimmed and upper-cased before every comparison, so a value such as "
            ' srr03 " also matches.
            If UCase(Trim(compcode)) = "SRR03" Then
                ' The same setup command lines are repeated in the second layout below.
                PrintLine(1, "^Q25,3")
                PrintLine(1, "^W50")
                PrintLine(1, "^H10")
                PrintLine(1, "^P1")
                PrintLine(1, "^S4")
                PrintLine(1, "^AT")
                PrintLine(1, "^C1")
                PrintLine(1, "^R0")
                PrintLine(1, "~Q+0")
                PrintLine(1, "^O0")
                PrintLine(1, "^D0")
                PrintLine(1, "^E12")
                PrintLine(1, "~R200")
                PrintLine(1, "^L")
                PrintLine(1, "Dy2-Me-dd")
                PrintLine(1, "Th:m:s")
                ' This inner test is always true inside the SRR03 branch, so this layout always
                ' prints its header line.
                If UCase(Trim(compcode)) = "SRR03" Then
                    PrintLine(1, "AD,45,5,1,1,0,0,NORTHWIND FABRICS")
                Else
                End If

                ' Appending "" turns a database null into an empty string before Trim and UCase,
                ' and the same pattern is used for every field read below.
                PrintLine(1, "BQ,24,45,1,7,84,0,1," & UCase(Trim(rs.Item("TAGId") & "")))
                PrintLine(1, "AC,220,130,1,1,0,0,Pcs :" & Val(rs.Item("TotPcs") & ""))
                If Trim(rs.Item("SizeName") & "") <> "" Then
                    PrintLine(1, "AB,220,85,1,1,0,0,Size:" & UCase(Trim(rs.Item("SizeName") & "")))
                End If
                If Trim(rs.Item("ColourName") & "") <> "" Then
                    PrintLine(1, "AB,220,110,1,1,0,0," & UCase(Trim(rs.Item("ColourName") & "")))
                End If
                ' The "0" format prints the rate as a whole number, while the second layout uses
                ' "0.00". A rate of 499 therefore prints as Rs.499 here and as Rs.499.00 there.
                PrintLine(1, "AE,220,40,1,1,0,0,Rs." & Format(Val(rs.Item("RateID") & ""), "0"))
                PrintLine(1, "AC,20,160,1,1,0,0," & UCase(Trim(rs.Item("SubProName") & "")))
                PrintLine(1, "E")
            Else
                ' A compcode that is neither SRR03 nor in this list prints nothing, but the reader
                ' is still closed after the If.
                If UCase(Trim(compcode)) = "SRR04" Or UCase(Trim(compcode)) = "SRR12" Or UCase(Trim(compcode)) = "SRR57" Or UCase(Trim(compcode)) = "SRR67" Or UCase(Trim(compcode)) = "SRR05" _
                    Or UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRR99" _
                    Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" _
                    Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" _
                    Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" _
                    Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Then
                    PrintLine(1, "^Q25,3")
                    PrintLine(1, "^W50")
                    PrintLine(1, "^H10")
                    PrintLine(1, "^P1")
                    PrintLine(1, "^S4")
                    PrintLine(1, "^AT")
                    PrintLine(1, "^C1")
                    PrintLine(1, "^R0")
                    PrintLine(1, "~Q+0")
                    PrintLine(1, "^O0")
                    PrintLine(1, "^D0")
                    PrintLine(1, "^E12")
                    PrintLine(1, "~R200")
                    PrintLine(1, "^L")
                    PrintLine(1, "Dy2-Me-dd")
                    PrintLine(1, "Th:m:s")
                    ' Only SRR04, SRR12, SRR67, SRR57 and SRR05 get a header line; the other codes
                    ' in the list print their labels without one.
                    If UCase(Trim(compcode)) = "SRR04" Or UCase(Trim(compcode)) = "SRR12" Or UCase(Trim(compcode)) = "SRR67" Then
                        PrintLine(1, "AD,45,5,1,1,0,0,RIVERSIDE APPAREL")
                    Else
                        If UCase(Trim(compcode)) = "SRR57" Then
                            PrintLine(1, "AD,45,5,1,1,0,0,   HILLTOP WEAR")
                        Else
                            If UCase(Trim(compcode)) = "SRR05" Then
                                PrintLine(1, "AD,45,5,1,1,0,0,   LAKEVIEW FASHION")
                            End If
                        End If
                    End If
                    ' Val returns a Double, and text that is not numeric gives 0, so only a maker
                    ' value that parses exactly to 4.1 adds this line.
                    If Val(rs.Item("maker") & "") = 4.1 Then
                        PrintLine(1, "AA,25,25,1,1,0,0,GK")
                    End If

                    PrintLine(1, "BQ,24,45,1,7,50,0,1," & UCase(Trim(rs.Item("TAGId") & "")))
                    If Trim(rs.Item("SizeName") & "") <> "" Then
                        PrintLine(1, "AB,220,65,1,1,0,0,Size:" & UCase(Trim(rs.Item("SizeName") & "")))
                    End If
                    Dim Remarks As String = "", LSTR As String = "", sss As String = ""
                    Remarks = Trim(rs.Item("Remarks") & "")
                    ' Remarks holding at least four backticks are read as backtick-terminated
                    ' fields and shown as field1/last two characters of field3/field4, with field2
                    ' dropped. For example, "R12`abc`4567`22K`" prints "R12/67/22K". Remarks with
                    ' fewer backticks are printed whole.
                    If Len(Trim(Remarks)) - Len(Replace(Trim(Remarks), "`", "")) >= 4 Then
                        If Trim(Remarks) <> "" Then
                            ' The first field, up to the first backtick, becomes the start of the
                            ' label text, followed by a slash.
                            LSTR = Mid(Trim(Remarks), 1, InStr(Trim(Remarks), "`") - 1) & "/"
                            ' This step and the next cut past the first and second backticks,
                            ' which drops field1 and field2 from Remarks.
                            Remarks = Mid(Trim(Remarks), InStr(Trim(Remarks), "`") + 1)
                            Remarks = Mid(Trim(Remarks), InStr(Trim(Remarks), "`") + 1)
                            sss = Mid(Trim(Remarks), 1, InStr(Trim(Remarks), "`") - 1)
                            If Trim(sss) <> "" Then
                                ' A one-character third field is kept whole, and a longer one
                                ' keeps its last two characters. For example, "AB12" gives Mid
                                ' from position 3, which is "12".
                                If Len(Trim(sss)) = 1 Then
                                    LSTR = LSTR & Trim(sss)
                                ElseIf Len(Trim(sss)) > 1 Then
                                    LSTR = LSTR & Mid(Trim(sss), Len(Trim(sss)) - 1)
                                Else
                                    LSTR = LSTR & Trim(sss)
                                End If
                            End If
                            ' Cutting past the third backtick leaves field4 at the front of
                            ' Remarks, and only the text up to the fourth backtick is appended.
                            Remarks = Mid(Trim(Remarks), InStr(Trim(Remarks), "`") + 1)
                            LSTR = LSTR & "/" & Mid(Trim(Remarks), 1, InStr(Trim(Remarks), "`") - 1)
                        End If
                    Else
                        ' Remarks with fewer backticks, including an empty value, are copied
                        ' unchanged; an empty result is then skipped by the test below.
                        LSTR = Remarks
                    End If

                    If Trim(rs.Item("ColourName") & "") <> "" Then
                        PrintLine(1, "AB,220,90,1,1,0,0," & UCase(Trim(rs.Item("ColourName") & "")))
                    End If
                    If Trim(LSTR) <> "" Then
                        PrintLine(1, "AC,220,40,1,1,0,0," & Trim(LSTR))
                    End If

                    PrintLine(1, "AF,20,115,1,1,0,0,Rs." & Format(Val(rs.Item("RateID") & ""), "0.00"))
                    PrintLine(1, "AB,20,165,1,1,0,0," & UCase(Trim(rs.Item("SubProName") & "")))
                    PrintLine(1, "E")


                End If

            End If

            ' Both layouts end here, as does the case where compcode matched neither, and the open
            ' reader is closed before leaving.
            Rs.Close()
            Exit Sub
' Any error in the lookup or the printing ends here. The description is shown to the user and
' then cleared.
ERR1:
            MsgBox(Err.Description)
            ' Rs is still Nothing if the error came before the first SKDATA call returned, which
            ' is why the close is guarded.
            If Not Rs Is Nothing Then Rs.Close()
            ' Clearing the description means that text from this failure is not still held in Err
            ' afterwards.
            Err.Description = ""
        End If
    End Sub
End Class
