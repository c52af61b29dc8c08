' When a tag has been loaded into the entry fields, it is added to the MsfTransfer grid with its
' source and destination product and sub-product codes; the totals are then recomputed and the tag
' field is reset for the next entry. Combo entries are read as "Name`Code" text: the code is the
' number after the backtick and NamePart keeps the text before it. The stone-entry key handlers
' move focus from field to field. OrderNos fills MsfOrder with pending job orders for the source
' sub-product. TxtBarTagNo_KeyDown searches four tag tables in turn and writes a label through
' file number 1, which must already be open. TagExist links the handlers: a line is added only
' while it is True, and both adding a line and lblnew reset it.
Imports System.Data.SqlClient

' Handlers and routines the internal transfer screen calls. The order list
' (OrderNos) is the purchase-cost tagging screen's, the tag-label print (TxtBarTagNo_KeyDown) the
' worn-out inward screen's; the stone-entry steps follow the delivery challan's; the transfer line
' (CboSubProductTo_KeyDown) fills MsfTransfer in the layout CmdAdd_Click gives it and save reads.
Partial Public Class FrmTagInternalTransfer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter puts the loaded tag on the transfer list, to the chosen sub-product; F1 lists the
    ''' sub-products.
    ''' </summary>
    Private Sub CboSubProductTo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubProductTo.KeyDown
        ' F1 reloads the combo with active sub-products only and assigns the filled control back
        ' to CboSubProductTo; any other key except Enter does nothing.
        If e.KeyCode = Keys.F1 Then
            CboSubProductTo = FillComboBox1(CboSubProductTo, "select SubProName Name,Subcode Code from SubProduct where isnull(active,'')<>'N' order by SubProName", MainCon, "", 1)
            Exit Sub
        End If
        If e.KeyCode <> Keys.Enter Then Exit Sub
        ' The code is the number after the backtick, so "BANGLE`14" gives InStr 7, Mid from 8
        ' gives "14", and the result is 14. Text with no backtick is read whole and usually gives
        ' 0, which the next line rejects.
        Dim ToSubCode As Integer = Val(Trim(Mid(CboSubProductTo.Text, InStr(Trim(CboSubProductTo.Text), "`") + 1)))
        If ToSubCode <= 0 Then MsgBox("Invalid SubProduct Name To") : CboSubProductTo.Focus() : Exit Sub
        ' Only a tag that TxtTagNo loaded (open, in stock) can go on the list.
        If TagExist = False Or Trim(TxtTagNo.Text) = "" Then MsgBox("Invalid TagNo") : TxtTagNo.Focus() : Exit Sub
        Dim ToProCode As Integer = 0
        ' The destination product code is taken from the sub-product row, so each grid line
        ' carries both product and sub-product codes for both sides.
        Dim Cmd As New SqlCommand("select Procode from SubProduct where SubCode=@SubCode", MainCon)
        Cmd.Parameters.AddWithValue("@SubCode", ToSubCode)
        If MainCon.State <> ConnectionState.Open Then MainCon.Open()
        ' If no row matches, ExecuteScalar returns Nothing, Nothing & "" is an empty string, and
        ' Val gives 0, so an unknown sub-product is rejected just below.
        ToProCode = Val(Cmd.ExecuteScalar() & "")
        If ToProCode <= 0 Then MsgBox("Invalid SubProduct Name To") : CboSubProductTo.Focus() : Exit Sub
        ' Column layout: 0 serial, 1 tag, 2 and 3 from/to sub-product names, 4 pieces, 5 to 7
        ' gross/less/net weight, 8 rate, 9 and 10 source product and sub-product codes, 11 and 12
        ' destination codes, 13 branch code.
        With MsfTransfer
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            ' The serial is the row index itself, so it matches the row's position in the grid.
            .Item(.Row, 0) = .Row
            .Item(.Row, 1) = UCase(Trim(TxtTagNo.Text))
            .Item(.Row, 2) = NamePart(CboSubProName.Text)
            .Item(.Row, 3) = NamePart(CboSubProductTo.Text)
            .Item(.Row, 4) = Val(TxtPcs.Text)
            ' Weights are stored as text with three decimals and the rate with two, so "12.5"
            ' becomes "12.500" and "1200" becomes "1200.00"; TransferTotals reads them back with
            ' Val.
            .Item(.Row, 5) = Format(Val(TxtGrsWt.Text), "0.000")
            .Item(.Row, 6) = Format(Val(TxtLessWt.Text), "0.000")
            .Item(.Row, 7) = Format(Val(TxtNetWt.Text), "0.000")
            .Item(.Row, 8) = Format(Val(TxtRateId.Text), "0.00")
            .Item(.Row, 9) = Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)))
            .Item(.Row, 10) = Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
            .Item(.Row, 11) = ToProCode
            .Item(.Row, 12) = ToSubCode
            .Item(.Row, 13) = Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
        End With
        ' Totals are rebuilt from the whole grid, not incremented, so they stay correct however
        ' the rows got there.
        TransferTotals()
        ' Clearing TagExist and the tag number means the same tag cannot be added again until a
        ' tag is loaded afresh.
        TagExist = False
        TxtTagNo.Text = ""
        TxtTagNo.Focus()
    End Sub

    ''' <summary>The name before the backtick of a "Name`Code" entry.</summary>
    Private Function NamePart(ByVal Text As String) As String
        ' "CHAIN`7" has its backtick at 6, so Mid(1, 5) returns "CHAIN"; text with no backtick is
        ' returned trimmed as it is.
        If InStr(Text, "`") > 0 Then Return Trim(Mid(Text, 1, InStr(Text, "`") - 1))
        Return Trim(Text)
    End Function

    ''' <summary>Line count and the pieces, weight and rate totals of the transfer list.</summary>
    Private Sub TransferTotals()
        ' Every total starts at zero and is summed over all data rows on each call.
        Dim Pcs As Double = 0, Grs As Double = 0, Less As Double = 0, Net As Double = 0, Rate As Double = 0, Lines As Integer = 0
        With MsfTransfer
            ' Rows start at 1, and any row whose tag column is blank is skipped. Two lines with
            ' gross 10.000 and 5.250 give a line count of 2 and a gross total of 15.250.
            For I As Integer = 1 To .Rows.Count - 1
                If Trim(.Item(I, 1) & "") <> "" Then
                    Lines = Lines + 1
                    Pcs = Pcs + Val(.Item(I, 4) & "")
                    Grs = Grs + Val(.Item(I, 5) & "")
                    Less = Less + Val(.Item(I, 6) & "")
                    Net = Net + Val(.Item(I, 7) & "")
                    Rate = Rate + Val(.Item(I, 8) & "")
                End If
            Next
        End With
        ' Pieces and the line count are shown unformatted; weights are shown with three decimals
        ' and the rate sum with two.
        TxtRnoTot.Text = Lines
        TxtPcsTot.Text = Pcs
        TxtGrsWtTot.Text = Format(Grs, "0.000")
        TxtLessWtTot.Text = Format(Less, "0.000")
        TxtNetWtTot.Text = Format(Net, "0.000")
        TxtRateIDTot.Text = Format(Rate, "0.00")
    End Sub

    ''' <summary>A new tag entry: the entry fields are cleared; the transfer list stays.</summary>
    Private Sub lblnew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblnew.Click
        emp()
        EntMode = 1
        DataFind = False
        ' With TagExist False, the Enter handler on CboSubProductTo refuses to add a line until a
        ' tag is loaded again.
        TagExist = False
        TxtTagNo.Focus()
    End Sub

    ''' <summary>Clears the tag's values, charges and stones from the entry fields.</summary>
    Private Sub emp()
        TxtPcs.Text = "" : TxtGrsWt.Text = "" : TxtLessWt.Text = "" : TxtNetWt.Text = ""
        TxtRateId.Text = "" : TxtSalRate.Text = "" : TxtRemarks.Text = "" : TxtDealerTagID.Text = ""
        TxtPictName.Text = "" : TxtOrdRepNo.Text = "" : TxtOrdLine.Text = ""
        TxtWasPer.Text = "" : TxtWasgm.Text = "" : TxtWasFix.Text = "" : TxtWasPcs.Text = ""
        TxtMCper.Text = "" : TxtMCgm.Text = "" : TxtMCfix.Text = "" : TxtMCpcs.Text = ""
        TxtHMper.Text = "" : TxtHMgm.Text = "" : TxtHMfix.Text = "" : TxtHMpcs.Text = ""
        TxtStPcs.Text = "" : TxtStWt.Text = "" : TxtStRate.Text = "" : TxtStAmt.Text = ""
        ' LstAdd is emptied together with the text fields, so no values left over from the
        ' previous tag remain.
        LstAdd.Items.Clear()
    End Sub

    Private Sub CboStSubcode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStSubcode.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' The list holds active sub-products whose metal is D or T and whose procode is the
            ' code read from CboStProcode. If no stone product has been chosen, the parameter is
            ' 0.
            CboStSubcode = SKFillCombo1(CboStSubcode, "select SubProName Name,Subcode Code from SubProduct where isnull(active,'')<>'N' and isnull(metal,'') in ('D','T') and procode=@Procode order by SubProName", MainCon, "", 1, "@Procode", Val(Trim(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))))
        ElseIf e.KeyCode = Keys.Enter Then
            ' Enter moves on only when a stone sub-product has been entered; if it is blank, the
            ' user is warned and focus stays.
            If Trim(CboStSubcode.Text) = "" Then
                MsgBox("Fill Ston Sub ProName")
            Else
                CboStTagType.Focus()
            End If
        End If
    End Sub

    Private Sub CboPCW_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPCW.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A blank unit keeps focus on the combo; Enter moves to the stone pieces only after a
            ' choice is made.
            If Trim(CboPCW.Text) = "" Then Exit Sub
            TxtStPcs.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 always rebuilds the same three unit choices, clearing any earlier items so none
            ' repeat.
            With CboPCW
                .Items.Clear()
                .Items.Add("PIECES")
                .Items.Add("GRAM")
                .Items.Add("CARAT")
            End With
        End If
    End Sub

    Private Sub TxtStPcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStPcs.KeyDown
        ' Enter moves from stone pieces to stone weight, continuing the field-by-field entry
        ' order.
        If e.KeyCode = Keys.Enter Then
            TxtStWt.Focus()
        End If
    End Sub

    Private Sub OrderNos(ByVal StrDB As String)

        ' A blank name means the current transaction database. Otherwise four characters of TRANDB
        ' from position 6 are appended: with StrDB "ORD" and TRANDB "TRNDB2425", the result is
        ' "ORD2425".
        If Trim(StrDB) = "" Then
            StrDB = TRANDB
        Else
            StrDB = StrDB & Mid(TRANDB, 6, 4)
        End If

        ' The grid is placed at a fixed size and position on every call, even when it is already
        ' showing.
        With MsfOrder
            .Top = 204
            .Width = 910
            .Height = 320
            .Left = 91
            ' A call made while the grid is visible keeps the rows it already shows and does not
            ' query again.
            If .Visible = True Then Exit Sub
            .Visible = True
            ' A separate connection is built from TranStr. SqlDataAdapter.Fill opens and closes it
            ' itself, so it is never left open here.
            Dim cn As SqlConnection : Dim da As SqlDataAdapter : Dim ds As DataSet
            cn = New SqlConnection
            cn.ConnectionString = TranStr
            Dim strSqlQuery As String = ""
            ' Orders are read from StrDB's JewelOrder, while the product names, short name and
            ' category are looked up by sub-code in MAINDB's SubProduct and Product tables.
            strSqlQuery = "Select 0 SNo,'' Sele,convert(varchar,RDate,103) OrderDate,OrderNo,RecIssno BillNo,StoneLine,(select top 1 SubSHName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Product,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Description,SubCode,Pieces,Weight,LessWeight DustWt,NetWeight,Remarks Work,convert(varchar,SDueDate,103) DueDates,SDueDate,(select top 1 Category from " & MAINDB & ".Dbo.Product where Procode=(select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) Category,Metal,Procode,RefNo,YearControl,Branch,RDate From " & StrDB & ".Dbo.JewelOrder D "
            ' Rows must have an order number starting with JO, not be marked deleted, and have no
            ' SRDate. For the listed company codes the SIDate test is dropped; for every other
            ' code, SIDate must be set. Only orders for the source sub-product in CboSubProName
            ' are returned.
            strSqlQuery = strSqlQuery & " where isnull(OrderNo,'') Like 'JO%' and  isnull(de,'')<>'Y' and isnull(SRDate,'')='' " & IIf(UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7", "", " and isnull(SIDate,'')<>'' ") & " and SubCode=@SubCode"
            ' Orders are listed oldest first by RDate, then by bill number.
            strSqlQuery = strSqlQuery & " order by RDate,RecIssNo"
            da = New SqlDataAdapter(strSqlQuery, cn)
            da.SelectCommand.Parameters.AddWithValue("@SubCode", Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))))
            ds = New DataSet
            da.Fill(ds, "SKOrdProduct" & Node_ID)
            .DataSource = Nothing
            .DataSource = ds.Tables("SKOrdProduct" & Node_ID)
            ' Widths go by column position, so the select order matters. 0 is the serial and 1
            ' Sele, 3 OrderNo, 5 StoneLine and 8 SubCode are hidden; 2, 4, 6, 7 and 9 to 14 are
            ' shown, and from 15 on (SDueDate onward) all are hidden.
            .Cols(0).Width = 40
            .Cols(1).Visible = False
            .Cols(2).Width = 75
            .Cols(3).Visible = False
            .Cols(4).Width = 100
            .Cols(5).Visible = False
            .Cols(6).Width = 75
            .Cols(7).Width = 250
            .Cols(8).Visible = False
            .Cols(9).Width = 75
            .Cols(10).Width = 75
            .Cols(11).Width = 75
            .Cols(12).Width = 75
            .Cols(13).Width = 200
            .Cols(14).Width = 75
            .Refresh()
            Dim i As Integer = 0
            For i = 15 To .Cols.Count - 1
                .Cols(i).Visible = False
            Next
            ' The SNo column comes back as 0 from the query and is overwritten with 1 to n by row
            ' position.
            For i = 1 To .Rows.Count - 1
                .Item(i, 0) = i
            Next
            .Focus()
        End With
    End Sub

    Private Sub TxtBarTagNo_KeyDown(ByVal sender As Object, ByVal E As System.Windows.Forms.KeyEventArgs) Handles TxtBarTagNo.KeyDown
        If E.KeyCode = Keys.Enter Then
            On Error GoTo ERR1
            ' The counter tab selects the next table to search: Taged first, then NonTaged,
            ' TagStone and NonTagStone. After the fourth miss the user is told no record was
            ' found.
            Dim st As String = "", tab As Integer = 0
            Dim Rs As SqlDataReader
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
            ' Each pass closes the previous reader before the query in st runs again, so TranCon
            ' never holds two open readers at once.
            If Not Rs Is Nothing Then Rs.Close()
            Rs = SKReader(st, TranCon, "@TagId", Trim(TxtBarTagNo.Text))
            ' The first table holding a live row for the tag number decides what is printed; later
            ' tables are not searched.
            If Rs.Read Then GoTo PRINT_TAG

            If tab = 0 Then
                ' Same columns as the Taged query, with the net weight and pieces summed from
                ' NonTaged instead.
                st = "Select (select Top 1 SizeName from " & MAINDB & ".dbo.SizeMaster where sizecode=t.sizecode and isnull(SizeName,'')<>'NONE') SizeName," & _
                    "(select Top 1 ColourName from " & MAINDB & ".dbo.ColourMaster where Colourcode=t.Colourcode and isnull(ColourName,'')<>'NONE') ColourName," & _
                    " (select Top 1 Type from " & MAINDB & ".dbo.tagtype where tagtypecode=t.tagtype and isnull(Type,'')<>'NONE') TagTypeName," & _
                    "(select Top 1 SubProName from " & MAINDB & ".dbo.SubProduct where subcode=t.subcode) SubProName," & _
                    "isnull((select sum(case when reciss='R' then GrsWeight else - GrsWeight end) from NonTaged where tagid=t.tagid and isnull(de,'')<>'Y'),0) TotGrsWt," & _
                    "isnull((select sum(case when reciss='R' then Pieces else - Pieces end) from NonTaged where tagid=t.tagid and isnull(de,'')<>'Y'),0) TotPcs,* " & _
                    "from NonTaged T where isnull(de,'')<>'Y' and isnull(IDate,'')='' and TagId=@TagId"
                tab = tab + 1
                GoTo TagWorn
            ElseIf tab = 1 Then

                ' Same columns again, with TagStone as both the row source and the table whose
                ' receipts and issues are netted.
                st = "Select (select Top 1 SizeName from " & MAINDB & ".dbo.SizeMaster where sizecode=t.sizecode and isnull(SizeName,'')<>'NONE') SizeName," & _
                    "(select Top 1 ColourName from " & MAINDB & ".dbo.ColourMaster where Colourcode=t.Colourcode and isnull(ColourName,'')<>'NONE') ColourName," & _
                    " (select Top 1 Type from " & MAINDB & ".dbo.tagtype where tagtypecode=t.tagtype and isnull(Type,'')<>'NONE') TagTypeName," & _
                    "(select Top 1 SubProName from " & MAINDB & ".dbo.SubProduct where subcode=t.subcode) SubProName," & _
                    "isnull((select sum(case when reciss='R' then GrsWeight else - GrsWeight end) from TagStone where tagid=t.tagid and isnull(de,'')<>'Y'),0) TotGrsWt," & _
                    "isnull((select sum(case when reciss='R' then Pieces else - Pieces end) from TagStone where tagid=t.tagid and isnull(de,'')<>'Y'),0) TotPcs,* " & _
                    "from TagStone T where isnull(de,'')<>'Y' and isnull(IDate,'')='' and TagId=@TagId"
                Rs = SKReader(st, TranCon, "@TagId", Trim(TxtBarTagNo.Text))
                tab = tab + 1
                GoTo TagWorn
            ElseIf tab = 2 Then
                ' Last table tried. If it also misses, tab becomes 3 and the next pass falls to
                ' the not-found message.
                st = "Select (select Top 1 SizeName from " & MAINDB & ".dbo.SizeMaster where sizecode=t.sizecode and isnull(SizeName,'')<>'NONE') SizeName," & _
                    "(select Top 1 ColourName from " & MAINDB & ".dbo.ColourMaster where Colourcode=t.Colourcode and isnull(ColourName,'')<>'NONE') ColourName," & _
                    " (select Top 1 Type from " & MAINDB & ".dbo.tagtype where tagtypecode=t.tagtype and isnull(Type,'')<>'NONE') TagTypeName," & _
                    "(select Top 1 SubProName from " & MAINDB & ".dbo.SubProduct where subcode=t.subcode) SubProName," & _
                    "isnull((select sum(case when reciss='R' then GrsWeight else - GrsWeight end) from NonTagStone where tagid=t.tagid and isnull(de,'')<>'Y'),0) TotGrsWt," & _
                    "isnull((select sum(case when reciss='R' then Pieces else - Pieces end) from NonTagStone where tagid=t.tagid and isnull(de,'')<>'Y'),0) TotPcs,* " & _
                    "from NonTagStone T where isnull(de,'')<>'Y' and isnull(IDate,'')='' and TagId=@TagId"
                Rs = SKReader(st, TranCon, "@TagId", Trim(TxtBarTagNo.Text))
                tab = tab + 1
                GoTo TagWorn
            Else
                MsgBox("No Record Found")
            End If

            ' Reached only after all four tables miss; the reader from the last attempt is closed.
            Rs.Close()
            Exit Sub
PRINT_TAG:
            ' The layout depends on compcode: one code gets this layout and the listed group gets
            ' the second. For any other code nothing is printed, but the reader is still closed.
            If UCase(Trim(compcode)) = "SRR03" Then
                ' Each layout opens with the same fixed setup lines, followed by its field lines;
                ' the last line written for a label is "E".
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

                ' The fields are the tag id, net pieces (TotPcs), size and colour (printed only
                ' when non-blank), the rate and the sub-product name.
                PrintLine(1, "BQ,24,45,1,7,84,0,1," & UCase(Trim(rs.Item("TAGId") & "")))
                PrintLine(1, "AC,220,130,1,1,0,0,Pcs :" & Val(rs.Item("TotPcs") & ""))
                If Trim(rs.Item("SizeName") & "") <> "" Then
                    PrintLine(1, "AB,220,85,1,1,0,0,Size:" & UCase(Trim(rs.Item("SizeName") & "")))
                End If
                If Trim(rs.Item("ColourName") & "") <> "" Then
                    PrintLine(1, "AB,220,110,1,1,0,0," & UCase(Trim(rs.Item("ColourName") & "")))
                End If
                ' The rate is rounded to a whole number here, so 1249.7 prints as "Rs.1250".
                PrintLine(1, "AE,220,40,1,1,0,0,Rs." & Format(Val(rs.Item("RateID") & ""), "0"))
                PrintLine(1, "AC,20,160,1,1,0,0," & UCase(Trim(rs.Item("SubProName") & "")))
                PrintLine(1, "E")
            Else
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
                    ' The banner line depends on the code. Three codes share one banner, two
                    ' others have their own, and the rest of the group print none.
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

                    ' This layout uses a different barcode field value and moves size and colour
                    ' up compared with the first layout.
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
                        ' With at least four backticks present, each InStr below finds one, so
                        ' none of the Mid calls gets a negative length.
                        If Trim(Remarks) <> "" Then
                            LSTR = Mid(Trim(Remarks), 1, InStr(Trim(Remarks), "`") - 1) & "/"
                            Remarks = Mid(Trim(Remarks), InStr(Trim(Remarks), "`") + 1)
                            Remarks = Mid(Trim(Remarks), InStr(Trim(Remarks), "`") + 1)
                            sss = Mid(Trim(Remarks), 1, InStr(Trim(Remarks), "`") - 1)
                            ' A blank third field adds nothing between the slashes: "A`b``22K`"
                            ' prints as "A//22K".
                            If Trim(sss) <> "" Then
                                If Len(Trim(sss)) = 1 Then
                                    LSTR = LSTR & Trim(sss)
                                ElseIf Len(Trim(sss)) > 1 Then
                                    ' Mid from Len - 1 returns the last two characters, so "4567"
                                    ' gives "67".
                                    LSTR = LSTR & Mid(Trim(sss), Len(Trim(sss)) - 1)
                                Else
                                    LSTR = LSTR & Trim(sss)
                                End If
                            End If
                            Remarks = Mid(Trim(Remarks), InStr(Trim(Remarks), "`") + 1)
                            LSTR = LSTR & "/" & Mid(Trim(Remarks), 1, InStr(Trim(Remarks), "`") - 1)
                        End If
                    Else
                        ' With fewer than four backticks the whole remark is printed, and a blank
                        ' remark prints no line.
                        LSTR = Remarks
                    End If

                    If Trim(rs.Item("ColourName") & "") <> "" Then
                        PrintLine(1, "AB,220,90,1,1,0,0," & UCase(Trim(rs.Item("ColourName") & "")))
                    End If
                    If Trim(LSTR) <> "" Then
                        PrintLine(1, "AC,220,40,1,1,0,0," & Trim(LSTR))
                    End If

                    ' This layout keeps two decimals on the rate, so 1249.5 prints as
                    ' "Rs.1249.50".
                    PrintLine(1, "AF,20,115,1,1,0,0,Rs." & Format(Val(rs.Item("RateID") & ""), "0.00"))
                    PrintLine(1, "AB,20,165,1,1,0,0," & UCase(Trim(rs.Item("SubProName") & "")))
                    PrintLine(1, "E")


                End If

            End If

            ' Closing the reader after a printed label frees TranCon for the next scan.
            Rs.Close()
            Exit Sub
' Any error in the lookup or the printing ends here. The description is shown to the user and
' then cleared.
ERR1:
            MsgBox(Err.Description)
            ' The reader may not have been opened yet when the error happened, so it is closed
            ' only if it exists.
            If Not Rs Is Nothing Then Rs.Close()
            Err.Description = ""
        End If
    End Sub
End Class
