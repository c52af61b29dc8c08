' Looks up a tag and prints its label, and splits one unsold tag into several new tags of the same
' lot line. TxtTagNo_KeyDown loads the tag into the entry fields, the stone list LstAdd and the
' E-prefixed form fields, then puts the focus on MsfSplitWeight, which SplitGrid lays out. save
' turns the grid's current row into a new Taged row in one transaction. When StoneAdd is set, the
' stones go to that new tag, the old tag is retired and its figures are taken off the lot line.
' The three charge-combo handlers are also called from code, so that a loaded charge shows the
' right box.
Imports System.Data.SqlClient

' Routines and handlers the barcode split screen calls: the charge-type
' steps, the tag-label print, the new-entry and clear steps and the tag lookup, as the barcode
' generation screen (frmTaged) has them, and the split grid and the save of each split row.
Partial Public Class frmTagSplit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter hides all four wastage boxes and shows only the one that matches the combo. Loaded
    ''' tags use this to reveal the box before its value is written. Trim and UCase let " gm" pick
    ''' the GM box.
    ''' </summary>
    Private Sub CboWas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboWas.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtWasFix.Visible = False
            TxtWasgm.Visible = False
            TxtWasPcs.Visible = False
            TxtWasPer.Visible = False
            ' The order of the tests does not matter here, because each combo text matches at most
            ' one branch.
            If UCase(Trim(CboWas.Text)) = "%" Then
                TxtWasPer.Visible = True
                TxtWasPer.Focus()
            ElseIf UCase(Trim(CboWas.Text)) = "GM" Then
                TxtWasgm.Visible = True
                TxtWasgm.Focus()
            ElseIf UCase(Trim(CboWas.Text)) = "FIX" Then
                TxtWasFix.Visible = True
                TxtWasFix.Focus()
            ElseIf UCase(Trim(CboWas.Text)) = "PCS" Then
                TxtWasPcs.Visible = True
                TxtWasPcs.Focus()
            ElseIf UCase(Trim(CboWas.Text)) = "NO" Then
                ' NO needs no figure, so it goes straight on to the making charge, the next combo
                ' in the chain.
                CboMC.Focus()
            Else
                MsgBox("Invalid Selecion")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the wastage combo, for the hallmark charge. It is the last combo of the
    ''' chain wastage, making, hallmark.
    ''' </summary>
    Private Sub CboHm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboHm.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtHMfix.Visible = False
            TxtHMgm.Visible = False
            TxtHMpcs.Visible = False
            TxtHMper.Visible = False

            If UCase(Trim(CboHm.Text)) = "%" Then
                TxtHMper.Visible = True
                TxtHMper.Focus()
            ElseIf UCase(Trim(CboHm.Text)) = "GM" Then
                TxtHMgm.Visible = True
                TxtHMgm.Focus()
            ElseIf UCase(Trim(CboHm.Text)) = "FIX" Then
                TxtHMfix.Visible = True
                TxtHMfix.Focus()
            ElseIf UCase(Trim(CboHm.Text)) = "PCS" Then
                TxtHMpcs.Visible = True
                TxtHMpcs.Focus()
            ElseIf UCase(Trim(CboHm.Text)) = "NO" Then
                ' With no hallmark charge, the entry moves on to the remarks, after the last
                ' charge combo.
                TxtRemarks.Focus()
            Else
                MsgBox("Invalid Selecion")
            End If

        End If
    End Sub

    ''' <summary>
    ''' Making-charge counterpart of CboWas_KeyDown: the four MC boxes are hidden and the chosen one
    ''' is shown and focused.
    ''' </summary>
    Private Sub CboMC_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMC.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtMCfix.Visible = False
            TxtMCgm.Visible = False
            TxtMCpcs.Visible = False
            TxtMCper.Visible = False


            If UCase(Trim(CboMC.Text)) = "%" Then
                TxtMCper.Visible = True
                TxtMCper.Focus()
            ElseIf UCase(Trim(CboMC.Text)) = "GM" Then
                TxtMCgm.Visible = True
                TxtMCgm.Focus()
            ElseIf UCase(Trim(CboMC.Text)) = "FIX" Then
                TxtMCfix.Visible = True
                TxtMCfix.Focus()
            ElseIf UCase(Trim(CboMC.Text)) = "PCS" Then
                TxtMCpcs.Visible = True
                TxtMCpcs.Focus()
            ElseIf UCase(Trim(CboMC.Text)) = "NO" Then
                ' NO skips the making-charge figure and moves on to the hallmark combo.
                CboHm.Focus()
            Else
                MsgBox("Invalid Selecion")
            End If

        End If
    End Sub

    ''' <summary>
    ''' Enter finds the tag in up to four tables and sends a label for it to file number 1. The
    ''' label layout depends on the company code. Any runtime error jumps to ERR1.
    ''' </summary>
    Private Sub TxtBarTagNo_KeyDown(ByVal sender As Object, ByVal E As System.Windows.Forms.KeyEventArgs) Handles TxtBarTagNo.KeyDown
        If E.KeyCode = Keys.Enter Then
            ' The handler uses unstructured error handling, so a failed query or a file number 1
            ' that is not open both land at ERR1 instead of throwing.
            On Error GoTo ERR1
            Dim st As String = "", tab As Integer = 0
            Dim Rs As SqlDataReader
            ' tab counts the tables already tried: 0 for Taged, 1 for NonTaged, 2 for TagStone, 3
            ' for NonTagStone.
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
' Each pass through this label closes the previous table's reader before it queries the next table
' with the same TagId.
TagWorn:
            If Not Rs Is Nothing Then Rs.Close()
            Rs = SKReader(st, TranCon, "@TagId", Trim(TxtBarTagNo.Text))
            ' The first table with a live, unissued row for the tag wins, and the reader stays
            ' open on that row for the label code.
            If Rs.Read Then GoTo PRINT_TAG

            ' Taged had no match, so the same query is retried on NonTaged, and tab moves on so
            ' the next miss goes to TagStone.
            If tab = 0 Then
                st = "Select (select Top 1 SizeName from " & MAINDB & ".dbo.SizeMaster where sizecode=t.sizecode and isnull(SizeName,'')<>'NONE') SizeName," & _
                    "(select Top 1 ColourName from " & MAINDB & ".dbo.ColourMaster where Colourcode=t.Colourcode and isnull(ColourName,'')<>'NONE') ColourName," & _
                    " (select Top 1 Type from " & MAINDB & ".dbo.tagtype where tagtypecode=t.tagtype and isnull(Type,'')<>'NONE') TagTypeName," & _
                    "(select Top 1 SubProName from " & MAINDB & ".dbo.SubProduct where subcode=t.subcode) SubProName," & _
                    "isnull((select sum(case when reciss='R' then GrsWeight else - GrsWeight end) from NonTaged where tagid=t.tagid and isnull(de,'')<>'Y'),0) TotGrsWt," & _
                    "isnull((select sum(case when reciss='R' then Pieces else - Pieces end) from NonTaged where tagid=t.tagid and isnull(de,'')<>'Y'),0) TotPcs,* " & _
                    "from NonTaged T where isnull(de,'')<>'Y' and isnull(IDate,'')='' and TagId=@TagId"
                ' After the increment, GoTo runs the new query through the same reader logic.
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
                ' Reached only after all four tables have missed, which means tab has reached 3.
                MsgBox("No Record Found")
            End If

            Rs.Close()
            Exit Sub
' From here on, every field comes from the matched row in Rs. Which table it came from makes no
' difference, because all four queries return the same computed columns plus *.
PRINT_TAG:
            ' One company code gets this layout. The codes listed below get a second one, and any
            ' other code prints nothing and just closes the reader.
            If UCase(Trim(compcode)) = "SRR03" Then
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

                ' The barcode line carries the TagId in upper case. The piece count comes from the
                ' net TotPcs, not the row's own Pieces.
                PrintLine(1, "BQ,24,45,1,7,84,0,1," & UCase(Trim(rs.Item("TAGId") & "")))
                PrintLine(1, "AC,220,130,1,1,0,0,Pcs :" & Val(rs.Item("TotPcs") & ""))
                If Trim(rs.Item("SizeName") & "") <> "" Then
                    PrintLine(1, "AB,220,85,1,1,0,0,Size:" & UCase(Trim(rs.Item("SizeName") & "")))
                End If
                If Trim(rs.Item("ColourName") & "") <> "" Then
                    PrintLine(1, "AB,220,110,1,1,0,0," & UCase(Trim(rs.Item("ColourName") & "")))
                End If
                ' In this layout RateID is printed rounded to a whole number, so 1234.6 shows as
                ' 1235.
                PrintLine(1, "AE,220,40,1,1,0,0,Rs." & Format(Val(rs.Item("RateID") & ""), "0"))
                PrintLine(1, "AC,20,160,1,1,0,0," & UCase(Trim(rs.Item("SubProName") & "")))
                PrintLine(1, "E")
            Else
                ' Every code in this list shares the second label layout. Only some of them add a
                ' heading line, chosen by the nested tests below.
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
                    ' Listed codes with no heading branch here print the label without a heading
                    ' line.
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
                    If Val(rs.Item("maker") & "") = 4.1 Then
                        PrintLine(1, "AA,25,25,1,1,0,0,GK")
                    End If

                    PrintLine(1, "BQ,24,45,1,7,50,0,1," & UCase(Trim(rs.Item("TAGId") & "")))
                    If Trim(rs.Item("SizeName") & "") <> "" Then
                        PrintLine(1, "AB,220,65,1,1,0,0,Size:" & UCase(Trim(rs.Item("SizeName") & "")))
                    End If
                    ' LSTR holds the text printed for the remarks. sss holds the third backtick
                    ' field while it is cut down.
                    Dim Remarks As String = "", LSTR As String = "", sss As String = ""
                    Remarks = Trim(rs.Item("Remarks") & "")
                    ' Remarks holding at least four backticks are read as backtick-terminated
                    ' fields and shown as field1/last two characters of field3/field4, with field2
                    ' dropped. For example, "R12`abc`4567`22K`" prints "R12/67/22K". Remarks with
                    ' fewer backticks are printed whole.
                    If Len(Trim(Remarks)) - Len(Replace(Trim(Remarks), "`", "")) >= 4 Then
                        If Trim(Remarks) <> "" Then
                            ' The text before the first backtick becomes the first part of LSTR.
                            ' The next two Mid calls step past the first and second fields.
                            LSTR = Mid(Trim(Remarks), 1, InStr(Trim(Remarks), "`") - 1) & "/"
                            Remarks = Mid(Trim(Remarks), InStr(Trim(Remarks), "`") + 1)
                            Remarks = Mid(Trim(Remarks), InStr(Trim(Remarks), "`") + 1)
                            sss = Mid(Trim(Remarks), 1, InStr(Trim(Remarks), "`") - 1)
                            If Trim(sss) <> "" Then
                                If Len(Trim(sss)) = 1 Then
                                    LSTR = LSTR & Trim(sss)
                                ElseIf Len(Trim(sss)) > 1 Then
                                    ' For a field longer than one character, Mid from Len-1 keeps
                                    ' the last two characters, so "4567" gives "67".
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
                    ' Empty remarks print no line. The piece count used in the first layout is
                    ' left out of this one.
                    If Trim(LSTR) <> "" Then
                        PrintLine(1, "AC,220,40,1,1,0,0," & Trim(LSTR))
                    End If

                    ' Unlike the first layout, RateID is printed with two decimals here, for
                    ' example 1234.6 as "1234.60".
                    PrintLine(1, "AF,20,115,1,1,0,0,Rs." & Format(Val(rs.Item("RateID") & ""), "0.00"))
                    PrintLine(1, "AB,20,165,1,1,0,0," & UCase(Trim(rs.Item("SubProName") & "")))
                    PrintLine(1, "E")


                End If

            End If

            ' A normal finish closes the reader on the matched row and leaves before the error
            ' block.
            Rs.Close()
            Exit Sub
' Any error in the lookup or the printing ends here. The description is shown to the user and
' then cleared.
ERR1:
            ' Err.Description already carries the runtime message. Rs is only closed when a reader
            ' was opened before the failure.
            MsgBox(Err.Description)
            If Not Rs Is Nothing Then Rs.Close()
            Err.Description = ""
        End If
    End Sub

    ''' <summary>
    ''' Starts a fresh split entry. The fields and the split grid are emptied by emp, and the focus
    ''' goes to the lot if a password has been accepted (StrPass), else to the password box.
    ''' </summary>
    Private Sub lblnew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblnew.Click
        EntMode = 1
        emp()
        If StrPass = True Then CboLot.Focus() Else TxtOper_Pass.Focus()
    End Sub

    ''' <summary>
    ''' Clears every quantity, rate, charge and stone field together with the stone list, then
    ''' rebuilds the empty split grid. This way nothing from a previous tag carries into the next
    ''' save.
    ''' </summary>
    Private Sub emp()
        TxtPcs.Text = "" : TxtGrsWt.Text = "" : TxtLessWt.Text = "" : TxtNetWt.Text = ""
        TxtRateId.Text = "" : TxtSalRate.Text = "" : TxtRemarks.Text = "" : TxtDealerTagID.Text = ""
        TxtPictName.Text = "" : TxtOrdRepNo.Text = "" : TxtOrdLine.Text = "" : TxtPurCost.Text = ""
        TxtWasPer.Text = "" : TxtWasgm.Text = "" : TxtWasFix.Text = "" : TxtWasPcs.Text = ""
        TxtMCper.Text = "" : TxtMCgm.Text = "" : TxtMCfix.Text = "" : TxtMCpcs.Text = ""
        TxtHMper.Text = "" : TxtHMgm.Text = "" : TxtHMfix.Text = "" : TxtHMpcs.Text = ""
        TxtStPcs.Text = "" : TxtStWt.Text = "" : TxtStRate.Text = "" : TxtStAmt.Text = ""
        TxtTotStWt.Text = "" : TxtTotStAmt.Text = "" : TxtTotDiaWt.Text = "" : TxtTotDiaAmt.Text = ""
        LstAdd.Items.Clear()
        ' SplitGrid also clears the grid, so any split rows typed for the previous tag are dropped
        ' here.
        SplitGrid()
    End Sub

    ''' <summary>
    ''' F1 or Enter loads the tag to split, as barcode generation loads a tag to edit (its lot
    ''' line, product, weights, charges and stones), and readies the split grid for the new tags.
    ''' </summary>
    Private Sub TxtTagNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTagNo.KeyDown
        ' A tag found here sets EntMode 2, which later sends the focus into the split grid. A tag
        ' that is sold, on approval or missing ends with EntMode 1.
        If e.KeyCode = Keys.F1 Or e.KeyCode = Keys.Enter Then
            ' The new-entry step runs first so the screen starts empty. Everything after it fills
            ' in the found tag's values.
            EntMode = 2 : CmdAdd_Click(CmdAdd, SKClick)

            Dim Adors As SqlDataReader
            ' Only a live tag that is neither sold (IDate) nor out on approval (OIdate) can be
            ' split.
            Adors = SKReader("Select * from Taged where Tagid=@Tagid and isnull(idate,'')='' and isnull(OIdate,'')='' and isnull(de,'')<>'Y' ", TranCon, "@Tagid", Trim(TxtTagNo.Text))
            If Adors.Read Then
                Flag = Trim(Adors("Flag") & "")

                CboLot.Text = Trim(Adors("lotno") & "")
                lblRno.Text = Val(Trim(Adors("lotintlineset") & ""))
                EntMode = 2
                ' The lot number and its line (lblRno) are set before the lot's own Enter handler
                ' runs, so that handler sees the tag's lot line.
                CboLot_KeyDown(CboLot, E1)
            End If
            ' The same row is read a second time after the lot step, so the product, weights and
            ' charges below are written last.
            Adors = SKReader("Select * from Taged where Tagid=@Tagid and isnull(idate,'')='' and isnull(OIdate,'')='' and isnull(de,'')<>'Y' ", TranCon, "@Tagid", Trim(TxtTagNo.Text))
            If Adors.Read Then
                DtpDate.Value = Format(Adors("RDate"), "dd/MMM/yyyy")
                ' Each master combo is filled with just the tag's one matching row and that row is
                ' selected. A code of 0 leaves the combo as it was.
                If Val(Adors("Branch") & "") > 0 Then CboBranch = SKFillCombo(CboBranch, "select Branch Name,BranchCode Code from Branch with (nolock) where Branchcode=@Branchcode", MainCon, "", "@Branchcode", Val(Adors("Branch") & "")) : CboBranch.Text = CboBranch.Items(0)
                If Val(Adors("Counter") & "") > 0 Then CboPCounter = SKFillCombo(CboPCounter, "select counter Name,CounterCode Code from PCounter with (nolock) where counterCode=@CounterCode", MainCon, "", "@CounterCode", Val(Adors("Counter") & "")) : CboPCounter.Text = CboPCounter.Items(0)

                If Val(Adors("ProCode") & "") > 0 Then CboProName = SKFillCombo1(CboProName, "select Proname Name,Procode Code from Product with (nolock) where isnull(active,'')<>'N' and ProCode=@ProCode", MainCon, "", 1, "@ProCode", Val(Adors("ProCode") & "")) : CboProName.Text = CboProName.Items(0)
                If Val(Adors("Subcode") & "") > 0 Then CboSubProName = SKFillCombo1(CboSubProName, "select SubProName Name,Subcode Code from SubProduct with (nolock) where isnull(active,'')<>'N' and Subcode=@Subcode", MainCon, "", 1, "@Subcode", Val(Adors("Subcode") & "")) : CboSubProName.Text = CboSubProName.Items(0)
                If Val(Adors("TagType") & "") > 0 Then CboTagType = SKFillCombo1(CboTagType, "select Type Name,TagTypecode Code from Tagtype with (nolock) where TagTypeCode=@TagTypeCode", MainCon, "", 1, "@TagTypeCode", Val(Adors("TagType") & "")) : CboTagType.Text = CboTagType.Items(0)

                ' OpenCloseSet O and C map to OPEN and CLOSE, and anything else shows NONE. save
                ' stores the first letter of the text back.
                If UCase(Trim(Adors("OpenCloseSet") & "")) = "O" Then
                    CboSettings.Text = "OPEN"
                ElseIf UCase(Trim(Adors("OpenCloseSet") & "")) = "C" Then
                    CboSettings.Text = "CLOSE"
                Else
                    CboSettings.Text = "NONE"
                End If
                If UCase(Trim(Adors("Certificate") & "")) = "Y" Then
                    CboCertificate.Text = "YES"
                Else
                    CboCertificate.Text = "NO"
                End If
                ' Size is filled with the name only, not the name and code. save later looks the
                ' size code up again from this name.
                If Val(Adors("SizeCode") & "") > 0 Then CboSize = SKFillComboNormal(CboSize, "select SizeName Name from SizeMaster with (nolock) where sizecode=@Sizecode", MainCon, "", "@Sizecode", Val(Adors("sizecode") & "")) : If CboSize.Items.Count >= 1 Then CboSize.Text = CboSize.Items(0)
                If Val(Adors("Maker") & "") > 0 Then
                    CboDesiner = SKFillCombo1(CboDesiner, "Select CusName Name,CusCode Code from customer with (nolock) where cuscode =@Cuscode", MainCon, "", 1, "@Cuscode", Val(Adors("Maker") & ""))
                    If CboDesiner.Items.Count > 0 Then
                        CboDesiner.Text = CboDesiner.Items(0)
                    End If
                End If
                TxtRateId.Text = Trim(Adors("rateid") & "")
                TxtOrdRepNo.Text = Trim(Adors("OrderRepairNo") & "")
                TxtOrdLine.Text = Val(Trim(Adors("StoneLine") & ""))
                TxtPcs.Text = Trim(Adors("pieces") & "")
                TxtSalRate.Text = Trim(Adors("Rate") & "")
                TxtGrsWt.Text = Trim(Adors("grsweight") & "")
                TxtNetWt.Text = Trim(Adors("netweight") & "")
                TxtLessWt.Text = Trim(Adors("lessweight") & "")
                TxtPictName.Text = Trim(Adors("Pictpath") & "")
                TxtDealerTagID.Text = Trim(Adors("DealerTagID") & "")
                TxtRemarks.Text = Trim(Adors("Remarks") & "")
                ' The first nonzero of percent, pieces, fixed and gram picks the wastage type, in
                ' that order. A row holding both wasper and wasfix shows only the percent.
                If Val(Adors("wasper") & "") <> 0 Then
                    CboWas.Text = "%"
                    CboWas_KeyDown(CboWas, E1)

                    TxtWasPer.Text = Val(Adors("wasper") & "")
                ElseIf Val(Adors("waspcs") & "") <> 0 Then
                    CboWas.Text = "PCS"
                    CboWas_KeyDown(CboWas, E1)
                    TxtWasPcs.Text = Val(Adors("waspcs") & "")
                ElseIf Val(Adors("wasfix") & "") <> 0 Then
                    CboWas.Text = "FIX"
                    CboWas_KeyDown(CboWas, E1)
                    TxtWasFix.Text = Val(Adors("wasfix") & "")
                ElseIf Val(Adors("wasgm") & "") <> 0 Then
                    CboWas.Text = "GM"
                    CboWas_KeyDown(CboWas, E1)
                    TxtWasgm.Text = Val(Adors("wasgm") & "")
                Else
                    CboWas.Text = "NONE"
                    CboWas_KeyDown(CboWas, E1)
                End If
                ' Same priority for the making charge. The combo handler runs before the value so
                ' the matching box is visible when it is filled.
                If Val(Adors("mcper") & "") <> 0 Then
                    CboMC.Text = "%"
                    CboMC_KeyDown(CboMC, E1)
                    TxtMCper.Text = Val(Adors("mcper") & "")
                ElseIf Val(Adors("mcpcs") & "") <> 0 Then
                    CboMC.Text = "PCS"
                    CboMC_KeyDown(CboMC, E1)
                    TxtMCpcs.Text = Val(Adors("mcpcs") & "")
                ElseIf Val(Adors("mcfix") & "") <> 0 Then
                    CboMC.Text = "FIX"
                    CboMC_KeyDown(CboMC, E1)
                    TxtMCfix.Text = Val(Adors("mcfix") & "")
                ElseIf Val(Adors("mcgm") & "") <> 0 Then
                    CboMC.Text = "GM"
                    CboMC_KeyDown(CboMC, E1)
                    TxtMCgm.Text = Val(Adors("mcgm") & "")
                Else
                    CboMC.Text = "NONE"
                    CboMC_KeyDown(CboMC, E1)
                End If
                ' Same priority for the hallmark charge, so hmper wins over hmpcs, hmfix and hmgm.
                If Val(Adors("hmper") & "") <> 0 Then
                    CboHm.Text = "%"
                    CboHm_KeyDown(CboHm, E1)
                    TxtHMper.Text = Val(Adors("hmper") & "")
                ElseIf Val(Adors("hmpcs") & "") <> 0 Then
                    CboHm.Text = "PCS"
                    CboHm_KeyDown(CboHm, E1)
                    TxtHMpcs.Text = Val(Adors("hmpcs") & "")
                ElseIf Val(Adors("hmfix") & "") <> 0 Then
                    CboHm.Text = "FIX"
                    CboHm_KeyDown(CboHm, E1)
                    TxtHMfix.Text = Val(Adors("hmfix") & "")
                ElseIf Val(Adors("hmgm") & "") <> 0 Then
                    CboHm.Text = "GM"
                    CboHm_KeyDown(CboHm, E1)
                    TxtHMgm.Text = Val(Adors("hmgm") & "")
                Else
                    CboHm.Text = "NONE"
                    CboHm_KeyDown(CboHm, E1)
                End If

                lblRno.Text = Val(Trim(Adors("lotintlineset") & ""))
                Dim PictName As String
                PictName = Trim(Adors("PictPath") & "")
                ' The default picture is loaded first. It is replaced only when the tag's picture
                ' file exists in the folder named in TxtPictPath.
                PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                If Trim(PictName) <> "" Then
                    ' Dir returns an empty string when the file is missing, and then the default
                    ' image stays.
                    If Dir(Trim(TxtPictPath.Text) & "\" & Trim(PictName), FileAttribute.Normal) <> "" Then
                        PhotoPicture.Load(Trim(TxtPictPath.Text) & "/" & Trim(PictName))
                    Else
                        PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                    End If
                Else
                    PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                End If

                ' These E fields keep the old tag's figures. save subtracts the pieces, weights
                ' and RateID from the lot line when it saves the first split row, and the other E
                ' fields are set here as well.
                EPcS = Val(TxtPcs.Text)
                ETotDiaPcs = Val(Adors("diamondpcs") & "")
                ETotStPcs = Val(Adors("stonepcs") & "")
                EGrsWt = Val(Adors("GrsWeight") & "")
                ENetWt = Val(Adors("NetWeight") & "")
                ERateId = Val(Adors("RateId") & "")
                ERno = Val(Adors("rno") & "")

                ETotStWtCt = Val(Adors("stnwtct") & "")
                ETotDiaWtCt = Val(Adors("diawtct") & "")

                ETotStWtGm = Val(Adors("stnwtgm") & "")
                ETotDiaWtGm = Val(Adors("diawtgm") & "")

                ETotStWtTot = Val(Adors("stnwt") & "")
                ETotDiaWtTot = Val(Adors("diawt") & "")

                ETotStWt = Val(Adors("stonewt") & "")
                ETotStAmt = Val(Adors("stoneamt") & "")
                ETotDiaWt = Val(Adors("diamondwt") & "")
                ETotDiaAmt = Val(Adors("diamondamt") & "")

                ' The tag's live, unissued stones are listed with product and subproduct names,
                ' and each stone becomes one row of LstAdd.
                Adors = SKReader("Select (select top 1 ProName from " & MAINDB & ".Dbo.Product with (nolock) where procode=T.StoneProcode) StProName,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct with (nolock) where procode=T.StoneProcode and subcode=T.StoneSubCode) StSubProName,* from TagStone T where Tagid=@Tagid and isnull(idate,'')='' and isnull(OIdate,'')=''  and isnull(de,'')<>'Y' ", TranCon, "@Tagid", Trim(TxtTagNo.Text))
                Do While Adors.Read
                    With LstAdd.Items
                        .Add(.Count + 1)
                        ' The number passed to SubItems.Add is only initial text that is
                        ' overwritten at once. Because subitem 0 is the row number, the name lands
                        ' at index 1 and the last value at 15. save reads the stones back by these
                        ' same indexes.
                        .Item(.Count - 1).SubItems.Add(0).Text = Trim(Adors("StProname") & "") & "`" & Val(Trim(Adors("Stoneprocode") & ""))
                        .Item(.Count - 1).SubItems.Add(1).Text = Trim(Adors("StSubProname") & "") & "`" & Val(Trim(Adors("Stonesubcode") & ""))
                        .Item(.Count - 1).SubItems.Add(2).Text = Val(Adors("Pieces") & "")
                        .Item(.Count - 1).SubItems.Add(3).Text = Format(Val(Adors("GrsWeight") & ""), "0.000")
                        .Item(.Count - 1).SubItems.Add(4).Text = Format(Val(Adors("Rate") & ""), "0.00")
                        .Item(.Count - 1).SubItems.Add(5).Text = Trim(Adors("pcg") & "")
                        .Item(.Count - 1).SubItems.Add(6).Text = Format(Val(Adors("Amount") & ""), "0.00")
                        .Item(.Count - 1).SubItems.Add(7).Text = Val(Adors("StoneProcode") & "")
                        .Item(.Count - 1).SubItems.Add(8).Text = Val(Adors("StoneSubCode") & "")
                        .Item(.Count - 1).SubItems.Add(9).Text = Trim(Adors("DiaStone") & "")
                        .Item(.Count - 1).SubItems.Add(10).Text = Val(Adors("StTagType") & "")
                        .Item(.Count - 1).SubItems.Add(11).Text = Val(Adors("StSizeCode") & "")
                        .Item(.Count - 1).SubItems.Add(12).Text = Val(Adors("DiaStnWt") & "")
                        .Item(.Count - 1).SubItems.Add(13).Text = Val(Adors("DiaStnWtCt") & "")
                        .Item(.Count - 1).SubItems.Add(14).Text = Val(Adors("DiaStnWtGM") & "")
                    End With
                Loop
                ' Calc runs over the loaded figures, then EntMode is set back to 2 in case any of
                ' the handlers called above changed it.
                Call Calc() : EntMode = 2

            Else
                EntMode = 1
                ' With no live row found, the latest sale of the tag is reported first, newest
                ' IDate on top.
                Adors = SKReader("Select * from Taged where Tagid=@Tagid and isnull(idate,'')<>'' and isnull(de,'')<>'Y' Order by IDate Desc", TranCon, "@Tagid", Trim(TxtTagNo.Text))
                If Adors.Read Then
                    MsgBox("This TagNo Already Sold At " & Format(Adors("IDate"), "dd/MMM/yyyy") & " BillNo : " & Val(Adors("RecIssNo") & ""))
                Else
                    ' If the tag was never sold, the latest approval issue is reported. Only when
                    ' both checks find nothing is the tag reported as missing.
                    Adors = SKReader("Select * from Taged where Tagid=@Tagid and isnull(OIdate,'')<>'' and isnull(de,'')<>'Y' Order by OIDate Desc", TranCon, "@Tagid", Trim(TxtTagNo.Text))
                    If Adors.Read Then
                        MsgBox("This TagNo Already Approval Issue At " & Format(Adors("OIDate"), "dd/MMM/yyyy") & " BillNo : " & Val(Adors("RecIssNo") & ""))
                    Else
                        MsgBox("No Record Found")
                    End If
                End If
            End If

            ' A loaded tag sends the focus to the first cell of the first data row of the split
            ' grid, ready for the first new tag's pieces.
            If EntMode = 2 Then MsfSplitWeight.Row = 1 : MsfSplitWeight.Col = 1 : MsfSplitWeight.Focus()
        End If
    End Sub

    ''' <summary>The split grid, empty: a row for each new tag, with its pieces, gross, less and net weight.</summary>
    Private Sub SplitGrid()
        ' The grid is rebuilt each time: column 0 holds the row number and columns 1 to 4 hold
        ' pieces, gross, less and net weight.
        With MsfSplitWeight
            .Clear()
            .Cols.Count = 5
            ' Eleven rows give a header and ten split rows, numbered 1 to 10 by the loop below.
            .Rows.Count = 11
            .Item(0, 0) = "S.No" : .Item(0, 1) = "Pieces" : .Item(0, 2) = "GrsWeight" : .Item(0, 3) = "LessWeight" : .Item(0, 4) = "NetWeight"
            For i As Integer = 1 To .Rows.Count - 1
                .Item(i, 0) = i
            Next
            .AllowEditing = True
        End With
    End Sub

    ''' <summary>
    ''' Saves the split grid's current row as a new tag of the loaded tag's lot line, product and
    ''' charges, numbered on from the product's TagNo counter as barcode generation numbers it.
    ''' The first row (StoneAdd) takes the tag's stones and retires the tag itself (its rows marked
    ''' deleted, DelReason SPLIT); the lot line's completed figures move by the new tag's pieces and
    ''' weights, less the old tag's on the first row. Sets Saved, SavNos (the new TagID) and adds
    ''' it to SavNosS.
    ''' </summary>
    Private Sub save()
        ' Only the current grid row is saved. Each call creates one new tag.
        Dim r As Integer = MsfSplitWeight.Row
        Dim Pcs As Double = Val(MsfSplitWeight.Item(r, 1) & ""), Grs As Double = Val(MsfSplitWeight.Item(r, 2) & "")
        ' Net is always worked out as gross minus less, so 6.250 gross and 0.500 less gives 5.750.
        ' Whatever was typed in the grid's net column is not read here.
        Dim Less As Double = Val(MsfSplitWeight.Item(r, 3) & ""), Net As Double = Grs - Less
        Dim ProCode As Integer = CodePart(CboProName.Text), SubCode As Integer = CodePart(CboSubProName.Text)
        Dim Branch As Integer = CodePart(CboBranch.Text), OldTag As String = UCase(Trim(TxtTagNo.Text))
        Dim SizeCode As Integer = 0, TagPre As String = "", TagNo As Double = 0, TagId As String = ""
        Dim Con As New SqlConnection(TranStr), MCon As New SqlConnection(MainStr), Tr As SqlTransaction = Nothing
        Try
            MCon.Open()
            ' Runs on the main database: the size code for the combo's size name (0 when none
            ' matches), and the product's tag prefix and last tag number.
            Dim Look As New SqlCommand("select isnull((select top 1 SizeCode from SizeMaster where SizeName=@SizeName),0),isnull(TagPre,''),isnull(TagNo,0) from Product where ProCode=@ProCode", MCon)
            Look.Parameters.AddWithValue("@SizeName", Trim(CboSize.Text))
            Look.Parameters.AddWithValue("@ProCode", ProCode)
            Dim Rd As SqlDataReader = Look.ExecuteReader()
            ' Tag numbers start above 100000. A stored TagNo of 0 becomes 100000, so the first
            ' candidate tried is prefix plus 100001.
            If Rd.Read Then SizeCode = Rd(0) : TagPre = UCase(Trim(Rd(1))) : TagNo = Math.Max(100000, Val(Rd(2) & ""))
            Rd.Close()
            Con.Open()
            ' The BControl counter, the retirement of the old tag, the new rows and the lot update
            ' all share this transaction on the transaction connection.
            Tr = Con.BeginTransaction()
            ' The stock reference is the stored RefNo plus one. An empty BControl leaves RefNo at
            ' 1 and YearControl blank.
            Dim Cmd As New SqlCommand("select isnull(RefNo,0)+1,isnull(YearControl,'') from BControl", Con, Tr)
            Rd = Cmd.ExecuteReader()
            Dim RefNo As Double = 1, YearControl As String = ""
            If Rd.Read Then RefNo = Rd(0) : YearControl = Rd(1)
            Rd.Close()
            ' The new RefNo is written back before the tag rows, and the same number goes into the
            ' new tag's Stockrefno.
            Cmd.CommandText = "update BControl set RefNo=@RefNo"
            Cmd.Parameters.AddWithValue("@RefNo", RefNo)
            Cmd.ExecuteNonQuery()
            Dim Now1 As Date = Now, UpTime As String = Now1.Hour & ":" & Now1.Minute & ":" & Now1.Second
            ' Only when StoneAdd is set: the old tag's live, unissued rows of this lot line are
            ' marked deleted with reason SPLIT and the staff, date and time.
            If StoneAdd Then
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@TagId", OldTag)
                Cmd.Parameters.AddWithValue("@LotNo", Val(CboLot.Text))
                Cmd.Parameters.AddWithValue("@Line", Val(lblRno.Text))
                Cmd.Parameters.AddWithValue("@Staff", Val(lblUserCode.Text))
                Cmd.Parameters.AddWithValue("@Today", Now1.Date)
                Cmd.Parameters.AddWithValue("@Time", UpTime)
                For Each T As String In New String() {"Taged", "TagStone"}
                    ' Both the tag row and its stone rows are retired, so the old TagId no longer
                    ' matches the live-row lookups.
                    Cmd.CommandText = "update " & T & " set Transfered='',Edi='R',De='Y',DelReason='SPLIT',DeStaff=@Staff,DeDated=@Today,DeTime=@Time where TagId=@TagId and isnull(idate,'')='' and isnull(de,'')<>'Y' and isnull(LotNo,0)=@LotNo and isnull(Lotintlineset,0)=@Line"
                    Cmd.ExecuteNonQuery()
                Next
            End If
            ' Numbers are tried in turn until no live row in Taged, TagStone, NonTaged or
            ' NonTagStone uses prefix plus number. If 100001 and 100002 are taken, the tag becomes
            ' prefix plus 100003.
            Do
                TagNo += 1
                TagId = TagPre & TagNo
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@TagId", TagId)
                ' The union counts live rows in all four tables. A count of 0 ends the loop with
                ' that TagId.
                Cmd.CommandText = "select count(*) from (select TagId from Taged where TagId=@TagId and isnull(de,'')<>'Y' union all select TagId from TagStone where TagId=@TagId and isnull(de,'')<>'Y' union all select TagId from NonTaged where TagId=@TagId and isnull(de,'')<>'Y' union all select TagId from NonTagStone where TagId=@TagId and isnull(de,'')<>'Y') T"
            Loop Until Val(Cmd.ExecuteScalar() & "") = 0
            ' The product keeps the last number used, so the next save starts counting after it.
            Dim Pro As New SqlCommand("update Product set TagNo=@TagNo where ProCode=@ProCode", MCon)
            Pro.Parameters.AddWithValue("@TagNo", TagNo)
            Pro.Parameters.AddWithValue("@ProCode", ProCode)
            Pro.ExecuteNonQuery()
            ' Stones is 1 when StoneAdd is set and 0 otherwise. It is used as a multiplier, so
            ' stone totals and the old tag's figures count only on that row.
            Dim Stones As Integer = IIf(StoneAdd, 1, 0)
            ' The new tag takes the loaded tag's lot line, product, counter, designer and charges,
            ' with the grid row's pieces and weights. OpenCloseSet and Certificate keep just the
            ' first letter of their combo text.
            SKInsertRow(Cmd, "Taged", New Dictionary(Of String, Object) From {
                {"RDate", DtpDate.Value.Date}, {"Maker", CodePart(CboDesiner.Text)}, {"GrsWeight", Grs}, {"NetWeight", Net},
                {"LessWeight", Less}, {"Pieces", Pcs}, {"Rate", Val(TxtSalRate.Text)}, {"MCFix", Val(TxtMCfix.Text)}, {"MCGm", Val(TxtMCgm.Text)},
                {"MCPcs", Val(TxtMCpcs.Text)}, {"MCPer", Val(TxtMCper.Text)}, {"HMFix", Val(TxtHMfix.Text)}, {"HMGm", Val(TxtHMgm.Text)},
                {"HMPcs", Val(TxtHMpcs.Text)}, {"HMPer", Val(TxtHMper.Text)}, {"WasFix", Val(TxtWasFix.Text)}, {"WasGm", Val(TxtWasgm.Text)},
                {"WasPcs", Val(TxtWasPcs.Text)}, {"WasPer", Val(TxtWasPer.Text)}, {"RateID", Val(TxtRateId.Text)},
                {"Counter", CodePart(CboPCounter.Text)}, {"TagType", CodePart(CboTagType.Text)}, {"UpStaff", Val(lblUserCode.Text)},
                {"Edi", "N"}, {"de", "N"}, {"Transfered", ""}, {"StoneAmt", Stones * Val(TxtTotStAmt.Text)}, {"DiamondAmt", Stones * Val(TxtTotDiaAmt.Text)},
                {"StoneWt", Stones * Val(TxtTotStWt.Text)}, {"DiamondWt", Stones * Val(TxtTotDiaWt.Text)}, {"StonePcs", Stones * Val(TxtTotStPcs.Text)},
                {"DiamondPcs", Stones * Val(TxtTotDiaPcs.Text)}, {"LotNo", Val(CboLot.Text)}, {"Lotintlineset", Val(lblRno.Text)},
                {"OrderRepairNo", UCase(Trim(TxtOrdRepNo.Text))}, {"StoneLine", Val(TxtOrdLine.Text)}, {"Node_Id", Node_ID},
                {"Branch", Branch}, {"StockBranchTo", Branch}, {"Procode", ProCode}, {"SubCode", SubCode}, {"SizeCode", SizeCode},
                {"OpenCloseSet", UCase(Mid(Trim(CboSettings.Text), 1, 1))}, {"Certificate", UCase(Mid(Trim(CboCertificate.Text), 1, 1))},
                {"Flag", Trim(Flag)}, {"reciss", "R"}, {"Remarks", Trim(TxtRemarks.Text)}, {"StockDate", DtpDate.Value.Date},
                {"StockTime", UpTime}, {"StockBranch", Branch}, {"Stockrefno", RefNo}, {"StockYearControl", YearControl},
                {"CompCode", UCase(Trim(compcode))}, {"TagId", TagId}, {"TagNo", TagNo}, {"DealerTagID", Trim(TxtDealerTagID.Text)},
                {"PictPath", TagId & "_" & Branch & Format(DtpDate.Value, "ddMMyyyy") & ".Jpg"}})
            If StoneAdd Then
                ' Every listed stone is copied under the new TagId, reading the subitem indexes
                ' that TxtTagNo_KeyDown filled.
                For Each It As ListViewItem In LstAdd.Items
                    ' Pieces is subitem 3 because subitem 0 is the row number and subitem 1 the
                    ' stone product name.
                    SKInsertRow(Cmd, "TagStone", New Dictionary(Of String, Object) From {
                        {"RDate", DtpDate.Value.Date}, {"Maker", CodePart(CboDesiner.Text)}, {"Pieces", Val(It.SubItems(3).Text)},
                        {"GrsWeight", Val(It.SubItems(4).Text)}, {"Rate", Val(It.SubItems(5).Text)}, {"PCG", Trim(It.SubItems(6).Text)},
                        {"Amount", Val(It.SubItems(7).Text)}, {"StoneProcode", Val(It.SubItems(8).Text)}, {"StoneSubCode", Val(It.SubItems(9).Text)},
                        {"DiaStone", Trim(It.SubItems(10).Text)}, {"StTagType", Val(It.SubItems(11).Text)}, {"StSizeCode", Val(It.SubItems(12).Text)},
                        {"DiaStnWt", Val(It.SubItems(13).Text)}, {"DiaStnWtCt", Val(It.SubItems(14).Text)}, {"DiaStnWtGM", Val(It.SubItems(15).Text)},
                        {"Counter", CodePart(CboPCounter.Text)}, {"TagType", CodePart(CboTagType.Text)}, {"UpStaff", Val(lblUserCode.Text)},
                        {"Node_Id", Node_ID}, {"Edi", "N"}, {"de", "N"}, {"Transfered", ""}, {"LotNo", Val(CboLot.Text)},
                        {"LotIntLineSet", Val(lblRno.Text)}, {"Branch", Branch}, {"StockBranchTo", Branch}, {"Procode", ProCode},
                        {"SubCode", SubCode}, {"SizeCode", SizeCode}, {"TagID", TagId}, {"Flag", Trim(Flag)}, {"RecIss", "R"}, {"TagNo", TagNo}})
                Next
            End If
            ' The lot line's completed figures: the new tag's, less the old tag's on the first row
            ' (its stones go over whole to the first new tag).
            Cmd.Parameters.Clear()
            ' Splitting a 10 g, 3-piece tag into 6 g and 4 g: the first row adds 6-10 = -4 g and
            ' 2-3 = -1 piece, the second adds +4 g and 1 piece, so the lot line ends with 0 g and
            ' 0 pieces of change.
            Cmd.Parameters.AddWithValue("@Pcs", Pcs - Stones * EPcS)
            Cmd.Parameters.AddWithValue("@Grs", Grs - Stones * EGrsWt)
            Cmd.Parameters.AddWithValue("@Net", Net - Stones * ENetWt)
            ' The amount is RateID times pieces. On the stone row the old tag's RateID times its
            ' pieces is taken off.
            Cmd.Parameters.AddWithValue("@Amt", Val(TxtRateId.Text) * Pcs - Stones * ERateId * EPcS)
            Cmd.Parameters.AddWithValue("@LotNo", Val(CboLot.Text))
            Cmd.Parameters.AddWithValue("@Line", Val(lblRno.Text))
            ' Lot's completed pieces, weights and amount move by these differences. isnull treats
            ' a missing total as 0.
            Cmd.CommandText = "update Lot set Transfered='',CPiece=isnull(CPiece,0)+@Pcs,CGrsWeight=isnull(CGrsWeight,0)+@Grs,CNetWeight=isnull(CNetWeight,0)+@Net,CAmount=isnull(CAmount,0)+@Amt where LotNo=@LotNo and IntLineSet=@Line"
            Cmd.ExecuteNonQuery()
            Tr.Commit()
        Catch ex As Exception
            ' Any failure rolls back the transaction and shows the message. Exit Sub then skips
            ' the Saved and SavNos updates below.
            If Tr IsNot Nothing AndAlso Tr.Connection IsNot Nothing Then Tr.Rollback()
            MsgBox(ex.Message)
            Exit Sub
        Finally
            Con.Close()
            MCon.Close()
        End Try
        ' Reached only after a commit. SavNos holds the latest new TagId.
        Saved = True
        SavNos = TagId
        ' SavNosS builds a comma list of the new tags, for example A100001 and then
        ' A100001,A100002.
        SavNosS = SavNosS & IIf(SavNosS = "", "", ",") & TagId
    End Sub
End Class
