' Provides the purchase-cost tagging screen's new-entry, exit and tag-print steps, plus a set of
' pieces-halving updates. New entry clears the entry fields through emp and then sends focus to
' the lot or to the password box, depending on StrPass; exit sets StrPass to False again. Each
' UpDate routine runs one parameterised UPDATE on BackCon for a single subcode and shows a message
' when SKRun returns False. The bar tag lookup tries Taged, NonTaged, TagStone and NonTagStone in
' that order on TranCon. It prints a label from the first live row found, and compcode picks the
' label layout.
Imports System.Data.SqlClient

' Members the purchase-cost tagging screen calls: its new-entry and exit
' steps as the tagging screens have them, the tag-label print of the worn-out inward screen
' (FrmWornOutInWard) and the pieces-change updates of the internal transfer screen
' (FrmTagInternalTransfer), with the stone ones (TagStonePCUpDate, NonTagStonePCUpDate) on this
' screen's cost tables of the stones.
Partial Public Class frmTagedPCUpDate
    Inherits System.Windows.Forms.Form

    ' The operator password as typed, built up key by key by TxtOper_Pass_KeyDown.
    Dim Str_Names As String = ""
    ' avicap32: save the captured frame as a DIB file.
    Const WM_SAVEDIB As Integer = WM_CAP_FILE_SAVEDIB

    ''' <summary>A new tag entry: the entry fields and the stone list are cleared.</summary>
    Private Sub lblnew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblnew.Click
        EntMode = 1
        emp()
        ' StrPass is True once an operator has been accepted, and CmdExit_Click sets it back to
        ' False. So the first New after an exit sends focus to the password box, not the lot.
        If StrPass = True Then CboLot.Focus() Else TxtOper_Pass.Focus()
    End Sub

    ''' <summary>Clears the tag's values, charges and stones from the entry fields.</summary>
    Private Sub emp()
        ' Only text boxes and LstAdd are cleared here. The combo boxes for lot, product, branch,
        ' tag type and charge type keep their last values, so a new entry starts from the previous
        ' selections.
        TxtPcs.Text = "" : TxtGrsWt.Text = "" : TxtLessWt.Text = "" : TxtNetWt.Text = ""
        TxtRateId.Text = "" : TxtSalRate.Text = "" : TxtRemarks.Text = "" : TxtDealerTagID.Text = ""
        TxtPictName.Text = "" : TxtOrdRepNo.Text = "" : TxtOrdLine.Text = "" : TxtPurCost.Text = ""
        TxtWasPer.Text = "" : TxtWasgm.Text = "" : TxtWasFix.Text = "" : TxtWasPcs.Text = ""
        TxtMCper.Text = "" : TxtMCgm.Text = "" : TxtMCfix.Text = "" : TxtMCpcs.Text = ""
        TxtHMper.Text = "" : TxtHMgm.Text = "" : TxtHMfix.Text = "" : TxtHMpcs.Text = ""
        TxtStPcs.Text = "" : TxtStWt.Text = "" : TxtStRate.Text = "" : TxtStAmt.Text = ""
        TxtTotStWt.Text = "" : TxtTotStAmt.Text = "" : TxtTotDiaWt.Text = "" : TxtTotDiaAmt.Text = ""
        ' LstAdd holds the added stone and charge rows. The IGI handler finds its own row by the
        ' subcode in sub-item 9, so clearing the list here also drops any IGI row.
        LstAdd.Items.Clear()
    End Sub

    ''' <summary>Exit clears the operator and only minimizes the screen, as the other tagging screens do.</summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' Clearing StrPass and the typed password makes the next New ask for the password again.
        ' The form is only minimized, so its other field values stay as they were.
        StrPass = False
        TxtOper_Pass.Text = ""
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    ''' <summary>View does nothing on the tagging screens (the internal transfer's is empty too).</summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
    End Sub

    ''' <summary>
    ''' Halves Pieces in TagStonePC for every row of the given subcode that holds more than one
    ''' piece, so 6 becomes 3, and rows with 0 or 1 piece are left alone. Nothing stops repeat
    ''' calls, so each call halves again: 8, then 4, then 2. Failure shows only the message box, and
    ''' the caller gets no result.
    ''' </summary>
    Private Sub TagStonePCUpDate(ByVal SubCode As Integer)
        If SKRun("UpDate TagStonePC Set Pieces=Pieces/2 where Pieces>1 and Subcode=@SubCode", BackCon, "@SubCode", SubCode) = False Then
            MsgBox("Error TagStonePC Update, Kindly ReTry")
        End If
    End Sub

    ''' <summary>
    ''' Same halving as TagStonePCUpDate, for the given subcode's rows in NonTagStonePC, with the
    ''' same message-only failure.
    ''' </summary>
    Private Sub NonTagStonePCUpDate(ByVal SubCode As Integer)
        If SKRun("UpDate NonTagStonePC Set Pieces=Pieces/2 where Pieces>1 and Subcode=@SubCode", BackCon, "@SubCode", SubCode) = False Then
            MsgBox("Error NonTagStonePC Update, Kindly ReTry")
        End If
    End Sub

    ''' <summary>
    ''' Same halving on Taged: only rows of this subcode with more than one piece change, so 2
    ''' becomes 1 and 1 stays 1.
    ''' </summary>
    Private Sub TagUpDate(ByVal SubCode As Integer)
        If SKRun("UpDate Taged Set Pieces=Pieces/2 where Pieces>1 and Subcode=@SubCode", BackCon, "@SubCode", SubCode) = False Then
            MsgBox("Error Tag Update, Kindly ReTry")
        End If
    End Sub

    ''' <summary>
    ''' Same halving on NonTaged for the subcode. A failed SKRun only shows its message.
    ''' </summary>
    Private Sub NonTagUpDate(ByVal SubCode As Integer)
        If SKRun("UpDate NonTaged Set Pieces=Pieces/2 where Pieces>1 and Subcode=@SubCode", BackCon, "@SubCode", SubCode) = False Then
            MsgBox("Error NnoTag Update, Kindly ReTry")
        End If
    End Sub

    ''' <summary>
    ''' Same halving on Sales, limited to rows of this subcode with Pieces above 1.
    ''' </summary>
    Private Sub SalUpDate(ByVal SubCode As Integer)
        If SKRun("UpDate Sales Set Pieces=Pieces/2 where Pieces>1 and Subcode=@SubCode", BackCon, "@SubCode", SubCode) = False Then
            MsgBox("Error Sales Update, Kindly ReTry")
        End If
    End Sub

    ''' <summary>
    ''' Same halving on SalesStone for the subcode.
    ''' </summary>
    Private Sub SalStoneUpDate(ByVal SubCode As Integer)
        If SKRun("UpDate SalesStone Set Pieces=Pieces/2 where Pieces>1 and Subcode=@SubCode", BackCon, "@SubCode", SubCode) = False Then
            MsgBox("Error SalesStone Update, Kindly ReTry")
        End If
    End Sub

    ''' <summary>
    ''' Same halving on OthIssue for the subcode.
    ''' </summary>
    Private Sub OthUpDate(ByVal SubCode As Integer)
        If SKRun("UpDate OthIssue Set Pieces=Pieces/2 where Pieces>1 and Subcode=@SubCode", BackCon, "@SubCode", SubCode) = False Then
            MsgBox("Error OthIssue Update, Kindly ReTry")
        End If
    End Sub

    ''' <summary>
    ''' Same halving on OthIssueStone for the subcode.
    ''' </summary>
    Private Sub OthStoneUpDate(ByVal SubCode As Integer)
        If SKRun("UpDate OthIssueStone Set Pieces=Pieces/2 where Pieces>1 and Subcode=@SubCode", BackCon, "@SubCode", SubCode) = False Then
            MsgBox("Error OtherissueStone Update, Kindly ReTry")
        End If
    End Sub

    ''' <summary>
    ''' Same halving on InspTrans for the subcode.
    ''' </summary>
    Private Sub InspUpDate(ByVal SubCode As Integer)
        If SKRun("UpDate InspTrans Set Pieces=Pieces/2 where Pieces>1 and Subcode=@SubCode", BackCon, "@SubCode", SubCode) = False Then
            MsgBox("Error InspTrans Update, Kindly ReTry")
        End If
    End Sub

    ''' <summary>
    ''' Same halving on InspTransStone for the subcode.
    ''' </summary>
    Private Sub InspStoneUpDate(ByVal SubCode As Integer)
        If SKRun("UpDate InspTransStone Set Pieces=Pieces/2 where Pieces>1 and Subcode=@SubCode", BackCon, "@SubCode", SubCode) = False Then
            MsgBox("Error InspTransStone Update, Kindly ReTry")
        End If
    End Sub

    ''' <summary>
    ''' Enter on the bar tag number looks up the tag and prints its label. Other keys do nothing in
    ''' this handler.
    ''' </summary>
    Private Sub TxtBarTagNo_KeyDown(ByVal sender As Object, ByVal E As System.Windows.Forms.KeyEventArgs) Handles TxtBarTagNo.KeyDown
        If E.KeyCode = Keys.Enter Then
            ' The error handler is set only after Enter is seen, so failures in the lookup, the
            ' reader or any PrintLine all jump to ERR1.
            On Error GoTo ERR1
            Dim st As String = "", tab As Integer = 0
            Dim Rs As SqlDataReader
            ' tab counts which fallback query loads next: 0 loads NonTaged, 1 loads TagStone and 2
            ' loads NonTagStone. A miss after that ends with No Record Found.
            tab = 0
            ' Only live, unissued rows match: de is not 'Y' and IDate is empty. TotGrsWt and
            ' TotPcs net receipts against issues for the tag, so 10.5 g received and 2.0 g issued
            ' gives 8.5.
            st = "Select (select Top 1 SizeName from " & MAINDB & ".dbo.SizeMaster where sizecode=t.sizecode and isnull(SizeName,'')<>'NONE') SizeName," & _
                    "(select Top 1 ColourName from " & MAINDB & ".dbo.ColourMaster where Colourcode=t.Colourcode and isnull(ColourName,'')<>'NONE') ColourName," & _
                    " (select Top 1 Type from " & MAINDB & ".dbo.tagtype where tagtypecode=t.tagtype and isnull(Type,'')<>'NONE') TagTypeName," & _
                    "(select Top 1 SubProName from " & MAINDB & ".dbo.SubProduct where subcode=t.subcode) SubProName," & _
                    "isnull((select sum(case when reciss='R' then GrsWeight else - GrsWeight end) from Taged where tagid=t.tagid and isnull(de,'')<>'Y'),0) TotGrsWt," & _
                    "isnull((select sum(case when reciss='R' then Pieces else - Pieces end) from Taged where tagid=t.tagid and isnull(de,'')<>'Y'),0) TotPcs,* " & _
                    "from Taged T where isnull(de,'')<>'Y' and isnull(IDate,'')='' and TagId=@TagId"
TagWorn:
            ' SqlClient allows only one open reader per connection by default, so the previous
            ' table's reader is closed before the next query runs on TranCon. On the first pass Rs
            ' is still Nothing and is skipped.
            If Not Rs Is Nothing Then Rs.Close()
            Rs = SKReader(st, TranCon, "@TagId", Trim(TxtBarTagNo.Text))
            ' The first table with a matching row wins, so a tag present in both Taged and
            ' NonTaged prints from Taged.
            If Rs.Read Then GoTo PRINT_TAG

            If tab = 0 Then
                st = "Select (select Top 1 SizeName from " & MAINDB & ".dbo.SizeMaster where sizecode=t.sizecode and isnull(SizeName,'')<>'NONE') SizeName," & _
                    "(select Top 1 ColourName from " & MAINDB & ".dbo.ColourMaster where Colourcode=t.Colourcode and isnull(ColourName,'')<>'NONE') ColourName," & _
                    " (select Top 1 Type from " & MAINDB & ".dbo.tagtype where tagtypecode=t.tagtype and isnull(Type,'')<>'NONE') TagTypeName," & _
                    "(select Top 1 SubProName from " & MAINDB & ".dbo.SubProduct where subcode=t.subcode) SubProName," & _
                    "isnull((select sum(case when reciss='R' then GrsWeight else - GrsWeight end) from NonTaged where tagid=t.tagid and isnull(de,'')<>'Y'),0) TotGrsWt," & _
                    "isnull((select sum(case when reciss='R' then Pieces else - Pieces end) from NonTaged where tagid=t.tagid and isnull(de,'')<>'Y'),0) TotPcs,* " & _
                    "from NonTaged T where isnull(de,'')<>'Y' and isnull(IDate,'')='' and TagId=@TagId"
                ' The counter is raised before jumping back, so each table is queried once.
                ' Without the increment the same query would repeat without end.
                tab = tab + 1
                GoTo TagWorn
            ElseIf tab = 1 Then

                st = "Select (select Top 1 SizeName from " & MAINDB & ".dbo.SizeMaster where sizecode=t.sizecode and isnull(SizeName,'')<>'NONE') SizeName," & _
                    "(select Top 1 ColourName from " & MAINDB & ".dbo.ColourMaster where Colourcode=t.Colourcode and isnull(ColourName,'')<>'NONE') ColourName," & _
                    " (select Top 1 Type from " & MAINDB & ".dbo.tagtype where tagtypecode=t.tagtype and isnull(Type,'')<>'NONE') TagTypeName," & _
                    "(select Top 1 SubProName from " & MAINDB & ".dbo.SubProduct where subcode=t.subcode) SubProName," & _
                    "isnull((select sum(case when reciss='R' then GrsWeight else - GrsWeight end) from TagStone where tagid=t.tagid and isnull(de,'')<>'Y'),0) TotGrsWt," & _
                    "isnull((select sum(case when reciss='R' then Pieces else - Pieces end) from TagStone where tagid=t.tagid and isnull(de,'')<>'Y'),0) TotPcs,* " & _
                    "from TagStone T where isnull(de,'')<>'Y' and isnull(IDate,'')='' and TagId=@TagId"
                tab = tab + 1
                GoTo TagWorn
            ElseIf tab = 2 Then
                st = "Select (select Top 1 SizeName from " & MAINDB & ".dbo.SizeMaster where sizecode=t.sizecode and isnull(SizeName,'')<>'NONE') SizeName," & _
                    "(select Top 1 ColourName from " & MAINDB & ".dbo.ColourMaster where Colourcode=t.Colourcode and isnull(ColourName,'')<>'NONE') ColourName," & _
                    " (select Top 1 Type from " & MAINDB & ".dbo.tagtype where tagtypecode=t.tagtype and isnull(Type,'')<>'NONE') TagTypeName," & _
                    "(select Top 1 SubProName from " & MAINDB & ".dbo.SubProduct where subcode=t.subcode) SubProName," & _
                    "isnull((select sum(case when reciss='R' then GrsWeight else - GrsWeight end) from NonTagStone where tagid=t.tagid and isnull(de,'')<>'Y'),0) TotGrsWt," & _
                    "isnull((select sum(case when reciss='R' then Pieces else - Pieces end) from NonTagStone where tagid=t.tagid and isnull(de,'')<>'Y'),0) TotPcs,* " & _
                    "from NonTagStone T where isnull(de,'')<>'Y' and isnull(IDate,'')='' and TagId=@TagId"
                tab = tab + 1
                GoTo TagWorn
            Else
                ' Reached when the fourth table also returns no row, with tab at 3.
                MsgBox("No Record Found")
            End If

            ' Closes the last, empty reader before leaving.
            Rs.Close()
            Exit Sub
PRINT_TAG:
            ' There are two layouts. One code gets a label with a whole-number price and a pieces
            ' line; a fixed list of codes gets a two-decimal price and condensed remarks. For any
            ' other code nothing is printed and the reader is simply closed.
            If UCase(Trim(compcode)) = "SRR03" Then
                ' Every label line goes to file number 1 through PrintLine, so that file must be
                ' open when a tag is scanned. If it is not, the runtime error is caught at ERR1.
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
                If UCase(Trim(compcode)) = "SRR03" Then
                    PrintLine(1, "AD,45,5,1,1,0,0,NORTHWIND FABRICS")
                Else
                End If

                ' The tag id is upper-cased for the barcode line. The pieces shown on the next
                ' line are the TotPcs net of receipts and issues from the query, not the row's own
                ' Pieces.
                PrintLine(1, "BQ,24,45,1,7,84,0,1," & UCase(Trim(rs.Item("TAGId") & "")))
                PrintLine(1, "AC,220,130,1,1,0,0,Pcs :" & Val(rs.Item("TotPcs") & ""))
                ' Size and colour lines appear only when the lookups return a name. Names equal to
                ' NONE are filtered out in the query, so those print nothing.
                If Trim(rs.Item("SizeName") & "") <> "" Then
                    PrintLine(1, "AB,220,85,1,1,0,0,Size:" & UCase(Trim(rs.Item("SizeName") & "")))
                End If
                If Trim(rs.Item("ColourName") & "") <> "" Then
                    PrintLine(1, "AB,220,110,1,1,0,0," & UCase(Trim(rs.Item("ColourName") & "")))
                End If
                ' Format with "0" rounds the rate to a whole number, so 1249.6 prints as Rs.1250.
                PrintLine(1, "AE,220,40,1,1,0,0,Rs." & Format(Val(rs.Item("RateID") & ""), "0"))
                PrintLine(1, "AC,20,160,1,1,0,0," & UCase(Trim(rs.Item("SubProName") & "")))
                PrintLine(1, "E")
            Else
                ' compcode is trimmed and upper-cased before each comparison, so the stored case
                ' and padding make no difference.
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
                    ' Five of the listed codes print a header line, in three different texts. The
                    ' rest of the list prints no header.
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
                    ' Val of maker must equal 4.1 exactly to print the extra marker line. Any
                    ' other value, including an empty one read as 0, prints none.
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
                            LSTR = Mid(Trim(Remarks), 1, InStr(Trim(Remarks), "`") - 1) & "/"
                            Remarks = Mid(Trim(Remarks), InStr(Trim(Remarks), "`") + 1)
                            Remarks = Mid(Trim(Remarks), InStr(Trim(Remarks), "`") + 1)
                            sss = Mid(Trim(Remarks), 1, InStr(Trim(Remarks), "`") - 1)
                            ' An empty third field adds nothing, so "R12`x``22K`" prints
                            ' "R12//22K".
                            If Trim(sss) <> "" Then
                                ' A one-character field such as "9" is added whole, because taking
                                ' the last two characters needs at least two.
                                If Len(Trim(sss)) = 1 Then
                                    LSTR = LSTR & Trim(sss)
                                ElseIf Len(Trim(sss)) > 1 Then
                                    LSTR = LSTR & Mid(Trim(sss), Len(Trim(sss)) - 1)
                                Else
                                    LSTR = LSTR & Trim(sss)
                                End If
                            End If
                            Remarks = Mid(Trim(Remarks), InStr(Trim(Remarks), "`") + 1)
                            LSTR = LSTR & "/" & Mid(Trim(Remarks), 1, InStr(Trim(Remarks), "`") - 1)
                        End If
                    Else
                        LSTR = Remarks
                    End If

                    If Trim(rs.Item("ColourName") & "") <> "" Then
                        PrintLine(1, "AB,220,90,1,1,0,0," & UCase(Trim(rs.Item("ColourName") & "")))
                    End If
                    ' Empty remarks leave LSTR empty, and then no remarks line is printed.
                    If Trim(LSTR) <> "" Then
                        PrintLine(1, "AC,220,40,1,1,0,0," & Trim(LSTR))
                    End If

                    ' This layout keeps two decimals, so 1249.5 prints as Rs.1249.50.
                    PrintLine(1, "AF,20,115,1,1,0,0,Rs." & Format(Val(rs.Item("RateID") & ""), "0.00"))
                    PrintLine(1, "AB,20,165,1,1,0,0," & UCase(Trim(rs.Item("SubProName") & "")))
                    PrintLine(1, "E")


                End If

            End If

            Rs.Close()
            Exit Sub
' Any error in the lookup or the printing ends here. The description is shown to the user and
' then cleared.
ERR1:
            MsgBox(Err.Description)
            ' Depending on where the error struck, the reader may be open or still Nothing.
            ' Closing it frees TranCon for the next scan.
            If Not Rs Is Nothing Then Rs.Close()
            Err.Description = ""
        End If
    End Sub
End Class
