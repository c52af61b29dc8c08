' FillProduct responds to the active cell of the sales grid MsfSA, and it has two paths chosen by
' the current column. On column 80, when column 78 of that row is blank, it pops up the
' MsfSaProduct picker below the row, fills it with active SubProduct rows and numbers them. On
' column 88, it may first demand a supervisor password picked by compcode. It then copies the
' row's making, hallmark and wastage charges into the Txt boxes and shows FrameWastage. It also
' rebuilds LstSt from the LstStone rows linked to the row, and fills MsfWastage with master rates
' from HmMcWastage beside the row's own estimates. It relies on shared form state: MainStr,
' MainCon, Node_ID, compcode, the Msg* globals read by FrmMsgBox, Certificate, StrRateMode and
' SubProductWiseWastage.
Imports System.Data.SqlClient
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form


    Private Sub FillProduct()
        ' VB's And is not short-circuit, so both sides are always evaluated. Appending "" to the
        ' cell turns an empty or null cell into "" before Trim, so the blank test works on unset
        ' cells.
        If MsfSA.Col = 80 And Trim(MsfSA.Item(MsfSA.Row, 78) & "") = "" Then
            With MsfSaProduct
                Dim iCount As Integer
                Dim tAddValue As Integer = 0
                ' Column 77 sets how far down the picker sits, at 19 pixels per unit from a base
                ' of 142. For example, a value of 3 gives Top = 3*19+142 = 199. A blank or zero
                ' value is treated as 1 and gives 161.
                tAddValue = Val(MsfSA.Item(MsfSA.Row, 77) & "")
                If tAddValue = 0 Then tAddValue = 1
                .Top = (tAddValue * 19) + 142
                .Width = 550
                .Height = 225
                .Left = 135
                ' The size and position are applied before this check. A repeat call while the
                ' picker is open therefore only moves it and does not run the query again or reset
                ' the grid.
                If .Visible = True Then Exit Sub
                .Visible = True
                Dim con As New SqlConnection
                con.ConnectionString = MainStr
                Dim sql As String = ""
                ' The constant 0 column gives the grid an SNo slot, which the numbering loop below
                ' overwrites. SubCode is fetched only to be hidden as column 3.
                sql = "Select 0 SNo,SubShName Product,SubProName Description,SubCode From SubProduct "
                ' isnull maps a NULL Active to '', so products with no Active flag are listed too;
                ' only an explicit 'N' is excluded.
                sql = sql & " where isnull(Active,'')<>'N' "
                sql = sql & " order by SubShName"
                Dim da As New SqlDataAdapter(sql, con)
                Dim ds As New DataSet
                ' The table name carries the Node_ID suffix, and the binding below looks the table
                ' up by that same composed name, so the two strings must stay identical.
                da.Fill(ds, "SKSalProduct" & Node_ID)
                ' Clearing DataSource first drops the previous binding, so the grid rebuilds its
                ' columns from the new table rather than keeping the old layout.
                .DataSource = Nothing
                .DataSource = ds.Tables("SKSalProduct" & Node_ID)

                ' These widths and the hidden column 3 assume the query's column order: SNo,
                ' Product, Description, SubCode.
                .Cols(0).Width = 40
                .Cols(1).Width = 100
                .Cols(2).Width = 350
                .Cols(3).Visible = False
                .Refresh()
                iCount = 0
                ' Row 0 is left untouched, and each later row gets its own index as its number in
                ' column 0. For example, row 4 shows 4. With no products, Rows.Count - 1 is below
                ' 1 and the loop does not run.
                For iCount = 1 To .Rows.Count - 1
                    .Item(iCount, 0) = iCount
                Next iCount

                ' Focus moves to CboSASubName while the picker stays visible.
                CboSASubName.Focus()

            End With
        ElseIf MsfSA.Col = 88 Then

            ' Four groups of company codes each check against their own parameter key,
            ' SUPERVISORPASSWORD, SUPERVISORPASSWORD2, 3 or 4. Any compcode not listed skips the
            ' prompt entirely. Both sides of the check are upper-cased and the input is trimmed,
            ' so case and surrounding spaces are ignored.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                MsgMessage = "Enter Password for Rate Method"
                MsgTitle = "R.Anand"
                ' The same FrmMsgBox instance is shared, so the mask is set only for this prompt.
                ' The text is cleared so that a previous entry is not resubmitted, and the answer
                ' comes back through the MsgReturn global.
                FrmMsgBox.TxtInput.PasswordChar = "*"
                FrmMsgBox.TxtInput.Text = ""
                MsgShow = "3"
                FrmMsgBox.ShowDialog()
                ' The mask is removed right after the dialog closes, so later uses of FrmMsgBox
                ' show plain text.
                FrmMsgBox.TxtInput.PasswordChar = ""
                ' A mismatch leaves before any text box, list or grid is touched, so the wastage
                ' panel stays as it was.
                If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("SUPERVISORPASSWORD", "PARAMTEXT")) Then
                    MsgBox("Invalid Password")
                    Exit Sub
                End If
            ElseIf UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Then
                MsgMessage = "Enter Password for Rate Method"
                MsgTitle = "R.Anand"
                FrmMsgBox.TxtInput.PasswordChar = "*"
                FrmMsgBox.TxtInput.Text = ""
                MsgShow = "3"
                FrmMsgBox.ShowDialog()
                FrmMsgBox.TxtInput.PasswordChar = ""
                If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("SUPERVISORPASSWORD2", "PARAMTEXT")) Then
                    MsgBox("Invalid Password")
                    Exit Sub
                End If
            ElseIf UCase(Trim(compcode)) = "SRRB8" Then
                MsgMessage = "Enter Password for Rate Method"
                MsgTitle = "R.Anand"
                FrmMsgBox.TxtInput.PasswordChar = "*"
                FrmMsgBox.TxtInput.Text = ""
                MsgShow = "3"
                FrmMsgBox.ShowDialog()
                FrmMsgBox.TxtInput.PasswordChar = ""
                If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("SUPERVISORPASSWORD3", "PARAMTEXT")) Then
                    MsgBox("Invalid Password")
                    Exit Sub
                End If
            ElseIf UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "RRRRR" Then
                MsgMessage = "Enter Password for Rate Method"
                MsgTitle = "R.Anand"
                FrmMsgBox.TxtInput.PasswordChar = "*"
                FrmMsgBox.TxtInput.Text = ""
                MsgShow = "3"
                FrmMsgBox.ShowDialog()
                FrmMsgBox.TxtInput.PasswordChar = ""
                If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("SUPERVISORPASSWORD4", "PARAMTEXT")) Then
                    MsgBox("Invalid Password")
                    Exit Sub
                End If
            End If
            With MsfSA
                ' Columns 18 to 29 hold the row's charges in groups of four, in the order fix, gm,
                ' pcs, per: MC in 18 to 21, HM in 22 to 25 and wastage in 26 to 29. Val turns a
                ' blank cell into 0. These boxes later supply the Estimated column of MsfWastage.
                TxtMCfix.Text = Val(.Item(.Row, 18) & "")
                TxtMCgm.Text = Val(.Item(.Row, 19) & "")
                TxtMCpcs.Text = Val(.Item(.Row, 20) & "")
                TxtMCper.Text = Val(.Item(.Row, 21) & "")

                TxtHMfix.Text = Val(.Item(.Row, 22) & "")
                TxtHMgm.Text = Val(.Item(.Row, 23) & "")
                TxtHMpcs.Text = Val(.Item(.Row, 24) & "")
                TxtHMper.Text = Val(.Item(.Row, 25) & "")

                TxtWasFix.Text = Val(.Item(.Row, 26) & "")
                TxtWasgm.Text = Val(.Item(.Row, 27) & "")
                TxtWasPcs.Text = Val(.Item(.Row, 28) & "")
                TxtWasPer.Text = Val(.Item(.Row, 29) & "")

            End With
            ' Column 11 is expected to hold "name`code", and the product label is the text before
            ' the backtick. For example, "RING`42" gives InStr = 5, so Mid takes 4 characters and
            ' returns "RING". With no backtick, InStr returns 0 and Mid receives a length of -1,
            ' which throws.
            LblProduct.Text = Trim(Mid(Trim(MsfSA.Item(MsfSA.Row, 11) & ""), 1, InStr(Trim(MsfSA.Item(MsfSA.Row, 11) & ""), "`") - 1))
            With FrameWastage
                .Visible = True
                .Top = 2
                .Left = 1
                .Width = 1230
                .Height = 485
                .Refresh()
            End With
            With LstSt
                ' ListView.Clear removes both the items and the column headers. That is required
                ' here because every column is added again below; without it the headers would
                ' pile up on each call.
                .Clear()
                .Items.Clear()
                .Columns.Add("Rno", 25, HorizontalAlignment.Left)
                .Columns.Add("Tagno", 75, HorizontalAlignment.Right)
                .Columns.Add("Home", 25, HorizontalAlignment.Left)
                ' Procode and Subcode are given width 0, so they hold data without showing on
                ' screen.
                .Columns.Add("Procode", 0, HorizontalAlignment.Right)
                .Columns.Add("Subcode", 0, HorizontalAlignment.Right)
                .Columns.Add("Pcs", 50, HorizontalAlignment.Right)
                .Columns.Add("Weight", 75, HorizontalAlignment.Right)
                .Columns.Add("Rate", 75, HorizontalAlignment.Right)
                .Columns.Add("Amount", 75, HorizontalAlignment.Right)
                .Columns.Add("StProcode", 150, HorizontalAlignment.Right)
                .Columns.Add("StSubcode", 150, HorizontalAlignment.Right)
                .Columns.Add("SalesMan", 75, HorizontalAlignment.Right)
                .Columns.Add("StoneCalc", 75, HorizontalAlignment.Left)
                .Columns.Add("StoneLine", 75, HorizontalAlignment.Right)
                .Columns.Add("D/St", 40, HorizontalAlignment.Right)
                .Columns.Add("Category", 75, HorizontalAlignment.Left)
                .Columns.Add("TaxPer", 75, HorizontalAlignment.Right)
                .Columns.Add("Tax", 75, HorizontalAlignment.Right)
                .Columns.Add("Total", 75, HorizontalAlignment.Right)
                .Columns.Add("DiaStWt", 75, HorizontalAlignment.Right)
                .Columns.Add("DiaStWtCt", 75, HorizontalAlignment.Right)
                .Columns.Add("DiaStWtGM", 75, HorizontalAlignment.Right)
                .Columns.Add("Settings", 75, HorizontalAlignment.Right)


                .Columns.Add("SalesCode", 75, HorizontalAlignment.Right)
                .Columns.Add("SalesTaxCode", 75, HorizontalAlignment.Right)
                .Columns.Add("Counter", 75, HorizontalAlignment.Right)
                .Columns.Add("SizeCode", 75, HorizontalAlignment.Right)
                .Columns.Add("StSizeCode", 75, HorizontalAlignment.Right)
                .Columns.Add("TagType", 75, HorizontalAlignment.Right)
                .Columns.Add("StTagType", 75, HorizontalAlignment.Right)

                .Columns.Add("DealerTagID", 75, HorizontalAlignment.Right)
                .Columns.Add("OrderRemarks", 75, HorizontalAlignment.Right)
                .Columns.Add("Maker", 75, HorizontalAlignment.Right)
                .Columns.Add("Tag_No", 75, HorizontalAlignment.Left)
                .Columns.Add("Certificate", 75, HorizontalAlignment.Left)
                .Columns.Add("PC", 75, HorizontalAlignment.Left)

                Dim TagRowIndex As Integer
                ' A LstStone row is copied when its subitem 13 matches the sales row's column 13
                ' by numeric value. Because Val is used on both sides, "5" matches "5.0", and
                ' blank matches 0.
                For TagRowIndex = 0 To LstStone.Items.Count - 1
                    If Val(Trim(LstStone.Items(TagRowIndex).SubItems(13).Text) & "") = Val(MsfSA.Item(MsfSA.Row, 13) & "") Then
                        ' The new item's own text is its 1-based position in LstSt, and its
                        ' subitems are then appended in order.
                        .Items.Add(.Items.Count + 1)

                        ' The argument given to SubItems.Add is only placeholder text that .Text
                        ' replaces at once. The real mapping is: target subitems 1 to 18 take
                        ' source 1 to 18, source 19 and 20 are skipped, and target 19 to 36 take
                        ' source 21 to 38.
                        .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(LstStone.Items(TagRowIndex).SubItems(1).Text)
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Trim(LstStone.Items(TagRowIndex).SubItems(2).Text)
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = Trim(LstStone.Items(TagRowIndex).SubItems(3).Text)
                        .Items(.Items.Count - 1).SubItems.Add(3).Text = Trim(LstStone.Items(TagRowIndex).SubItems(4).Text)
                        .Items(.Items.Count - 1).SubItems.Add(4).Text = Trim(LstStone.Items(TagRowIndex).SubItems(5).Text)
                        .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(LstStone.Items(TagRowIndex).SubItems(6).Text)
                        .Items(.Items.Count - 1).SubItems.Add(6).Text = Trim(LstStone.Items(TagRowIndex).SubItems(7).Text)
                        .Items(.Items.Count - 1).SubItems.Add(7).Text = Trim(LstStone.Items(TagRowIndex).SubItems(8).Text)
                        .Items(.Items.Count - 1).SubItems.Add(8).Text = Trim(LstStone.Items(TagRowIndex).SubItems(9).Text)
                        .Items(.Items.Count - 1).SubItems.Add(9).Text = Trim(LstStone.Items(TagRowIndex).SubItems(10).Text)
                        .Items(.Items.Count - 1).SubItems.Add(10).Text = Trim(LstStone.Items(TagRowIndex).SubItems(11).Text)
                        .Items(.Items.Count - 1).SubItems.Add(11).Text = Trim(LstStone.Items(TagRowIndex).SubItems(12).Text)
                        .Items(.Items.Count - 1).SubItems.Add(12).Text = Trim(LstStone.Items(TagRowIndex).SubItems(13).Text)
                        .Items(.Items.Count - 1).SubItems.Add(13).Text = Trim(LstStone.Items(TagRowIndex).SubItems(14).Text)
                        .Items(.Items.Count - 1).SubItems.Add(14).Text = Trim(LstStone.Items(TagRowIndex).SubItems(15).Text)
                        .Items(.Items.Count - 1).SubItems.Add(15).Text = Trim(LstStone.Items(TagRowIndex).SubItems(16).Text)
                        .Items(.Items.Count - 1).SubItems.Add(16).Text = Trim(LstStone.Items(TagRowIndex).SubItems(17).Text)
                        .Items(.Items.Count - 1).SubItems.Add(17).Text = Trim(LstStone.Items(TagRowIndex).SubItems(18).Text)
                        .Items(.Items.Count - 1).SubItems.Add(18).Text = Trim(LstStone.Items(TagRowIndex).SubItems(21).Text)
                        .Items(.Items.Count - 1).SubItems.Add(19).Text = Trim(LstStone.Items(TagRowIndex).SubItems(22).Text)
                        .Items(.Items.Count - 1).SubItems.Add(20).Text = Trim(LstStone.Items(TagRowIndex).SubItems(23).Text)
                        .Items(.Items.Count - 1).SubItems.Add(21).Text = Trim(LstStone.Items(TagRowIndex).SubItems(24).Text)
                        .Items(.Items.Count - 1).SubItems.Add(22).Text = Trim(LstStone.Items(TagRowIndex).SubItems(25).Text)
                        .Items(.Items.Count - 1).SubItems.Add(23).Text = Trim(LstStone.Items(TagRowIndex).SubItems(26).Text)
                        .Items(.Items.Count - 1).SubItems.Add(24).Text = Trim(LstStone.Items(TagRowIndex).SubItems(27).Text)
                        .Items(.Items.Count - 1).SubItems.Add(25).Text = Trim(LstStone.Items(TagRowIndex).SubItems(28).Text)
                        .Items(.Items.Count - 1).SubItems.Add(26).Text = Trim(LstStone.Items(TagRowIndex).SubItems(29).Text)
                        .Items(.Items.Count - 1).SubItems.Add(27).Text = Trim(LstStone.Items(TagRowIndex).SubItems(30).Text)
                        .Items(.Items.Count - 1).SubItems.Add(28).Text = Trim(LstStone.Items(TagRowIndex).SubItems(31).Text)
                        .Items(.Items.Count - 1).SubItems.Add(29).Text = Trim(LstStone.Items(TagRowIndex).SubItems(32).Text)
                        .Items(.Items.Count - 1).SubItems.Add(30).Text = Trim(LstStone.Items(TagRowIndex).SubItems(33).Text)
                        .Items(.Items.Count - 1).SubItems.Add(31).Text = Trim(LstStone.Items(TagRowIndex).SubItems(34).Text)

                        .Items(.Items.Count - 1).SubItems.Add(32).Text = Trim(LstStone.Items(TagRowIndex).SubItems(35).Text)
                        .Items(.Items.Count - 1).SubItems.Add(33).Text = Trim(LstStone.Items(TagRowIndex).SubItems(36).Text)
                        .Items(.Items.Count - 1).SubItems.Add(34).Text = Trim(LstStone.Items(TagRowIndex).SubItems(37).Text)
                        .Items(.Items.Count - 1).SubItems.Add(35).Text = Trim(LstStone.Items(TagRowIndex).SubItems(38).Text)


                        ' Certificate is a shared variable set from source subitem 36 on every
                        ' match, so it ends with the value from the last matching row. When
                        ' nothing matches, it keeps whatever value it had before.
                        Certificate = Trim(LstStone.Items(TagRowIndex).SubItems(36).Text)

                    End If
                Next
            End With

            With MsfWastage
                ' The grid is reset to a single header row of three columns, and every data row
                ' below is appended after it, one at a time.
                .Clear()
                .Rows.Count = 1
                .Cols.Count = 3
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "Details"
                .Item(.Row, 1) = "Actual"
                .Item(.Row, 2) = "Estimated"
                ' StrRateMode is reset to False each time this panel is built.
                StrRateMode = False

                Dim StrCode As Double = 0
                Dim TmrRead As SqlDataReader
                ' The customer named FIXWASTAGE supplies the cuscode that keys the HmMcWastage
                ' rate master. If that customer is missing, nothing is added after the header, not
                ' even RatePerPcs.
                TmrRead = SKDATA("select * from customer with (nolock) where cusname='FIXWASTAGE'", MainCon)
                If TmrRead.Read Then
                    If Not IsDBNull(TmrRead("CusCode")) Then StrCode = Val(TmrRead("cuscode"))
                    ' A null or zero cuscode stops the build after the message, leaving MsfWastage
                    ' with only its header row.
                    If Val(StrCode) = 0 Then
                        MsgBox("Create First this Head FIXWASTAGE in AcHeadMaster ")
                        Exit Sub
                    End If
                    If SubProductWiseWastage = True Then
                        ' SubProductWiseWastage selects the key. When it is True, the subcode
                        ' after the backtick in column 11 is used; otherwise the procode after the
                        ' backtick in column 10 is used. For example, "RING`42" yields 42. The
                        ' weight in column 5 is formatted to three decimals (12.5 becomes 12.500)
                        ' and matched inclusively between FromWeight and ToWeight, and rows marked
                        ' de='Y' are excluded.
                        TmrRead = SKDATA("select * from HmMcWastage where isnull(de,'')<>'Y' and cuscode=" & Val(StrCode) & " and " & Format(Val(Trim(MsfSA.Item(MsfSA.Row, 5) & "")), "0.000") & " between fromweight and ToWeight and Subcode=" & Val(Mid(Trim(MsfSA.Item(MsfSA.Row, 11) & ""), InStr(Trim(MsfSA.Item(MsfSA.Row, 11) & ""), "`") + 1)) & " ", MainCon)
                    Else
                        TmrRead = SKDATA("select * from HmMcWastage where isnull(de,'')<>'Y' and cuscode=" & Val(StrCode) & " and " & Format(Val(Trim(MsfSA.Item(MsfSA.Row, 5) & "")), "0.000") & " between fromweight and ToWeight and Procode=" & Val(Mid(Trim(MsfSA.Item(MsfSA.Row, 10) & ""), InStr(Trim(MsfSA.Item(MsfSA.Row, 10) & ""), "`") + 1)) & " ", MainCon)
                    End If

                    ' Only the first matching master row is read. Both branches add the same 16
                    ' labels in the same order, so the row layout is fixed whether or not a master
                    ' rate was found.
                    If TmrRead.Read Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "Was %"
                        ' Actual comes from the master row, with a null field read as 0.
                        .Item(.Row, 1) = Val(TmrRead("WasPer") & "")
                        ' Estimated comes from the text box filled from the sales row, and a zero
                        ' value is shown as blank. For example, "0" shows "" while "8.5" shows
                        ' 8.5.
                        .Item(.Row, 2) = IIf(Val(TxtWasPer.Text) = 0, "", Val(TxtWasPer.Text))

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "Was_GM"
                        .Item(.Row, 1) = Val(TmrRead("WasGm") & "")
                        .Item(.Row, 2) = IIf(Val(TxtWasgm.Text) = 0, "", Val(TxtWasgm.Text))


                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "Was_Fix"
                        .Item(.Row, 1) = Val(TmrRead("WasFix") & "")
                        .Item(.Row, 2) = IIf(Val(TxtWasFix.Text) = 0, "", Val(TxtWasFix.Text))

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "Was_Pcs"
                        .Item(.Row, 1) = Val(TmrRead("WasPcs") & "")
                        .Item(.Row, 2) = IIf(Val(TxtWasPcs.Text) = 0, "", Val(TxtWasPcs.Text))


                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "MC %"
                        .Item(.Row, 1) = Val(TmrRead("McPer") & "")
                        .Item(.Row, 2) = IIf(Val(TxtMCper.Text) = 0, "", Val(TxtMCper.Text))

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "MC_GM"
                        .Item(.Row, 1) = Val(TmrRead("McGm") & "")
                        .Item(.Row, 2) = IIf(Val(TxtMCgm.Text) = 0, "", Val(TxtMCgm.Text))


                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "MC_Fix"
                        .Item(.Row, 1) = Val(TmrRead("McFix") & "")
                        .Item(.Row, 2) = IIf(Val(TxtMCfix.Text) = 0, "", Val(TxtMCfix.Text))

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "MC_Pcs"
                        .Item(.Row, 1) = Val(TmrRead("MCPcs") & "")
                        .Item(.Row, 2) = IIf(Val(TxtMCpcs.Text) = 0, "", Val(TxtMCpcs.Text))


                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "HM %"
                        .Item(.Row, 1) = Val(TmrRead("HMPer") & "")
                        .Item(.Row, 2) = IIf(Val(TxtHMper.Text) = 0, "", Val(TxtHMper.Text))

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "HM_GM"
                        .Item(.Row, 1) = Val(TmrRead("HMGM") & "")
                        .Item(.Row, 2) = IIf(Val(TxtHMgm.Text) = 0, "", Val(TxtHMgm.Text))


                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "HM_Fix"
                        .Item(.Row, 1) = Val(TmrRead("HMFix") & "")
                        .Item(.Row, 2) = IIf(Val(TxtHMfix.Text) = 0, "", Val(TxtHMfix.Text))

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "HM_Pcs"
                        .Item(.Row, 1) = Val(TmrRead("HMPCs") & "")
                        .Item(.Row, 2) = IIf(Val(TxtHMpcs.Text) = 0, "", Val(TxtHMpcs.Text))


                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "Rate"
                        .Item(.Row, 1) = Val(TmrRead("Rate") & "")
                        ' The three rate rows have only a master value; there is no estimate in
                        ' the sales row to set against them.
                        .Item(.Row, 2) = ""


                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "Rate %"
                        .Item(.Row, 1) = Val(TmrRead("RatePlusPer") & "")
                        .Item(.Row, 2) = ""

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "Rate Plus"
                        .Item(.Row, 1) = Val(TmrRead("RatePlus") & "")
                        .Item(.Row, 2) = ""

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "Market Rate"
                        ' Market Rate is taken from column 34 of the sales row and placed in both
                        ' columns, in this branch and in the no-match branch alike.
                        .Item(.Row, 1) = Val(MsfSA.Item(MsfSA.Row, 34) & "")
                        .Item(.Row, 2) = Val(MsfSA.Item(MsfSA.Row, 34) & "")

                    Else
                        ' No master row matched the weight band, so each label is added with blank
                        ' Actual and Estimated values. In this case the row's estimates are not
                        ' shown at all.
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "Was %"
                        .Item(.Row, 1) = ""
                        .Item(.Row, 2) = ""

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "Was_GM"
                        .Item(.Row, 1) = ""
                        .Item(.Row, 2) = ""


                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "Was_Fix"
                        .Item(.Row, 1) = ""
                        .Item(.Row, 2) = ""

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "Was_Pcs"
                        .Item(.Row, 1) = ""
                        .Item(.Row, 2) = ""


                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "MC %"
                        .Item(.Row, 1) = ""
                        .Item(.Row, 2) = ""

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "MC_GM"
                        .Item(.Row, 1) = ""
                        .Item(.Row, 2) = ""


                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "MC_Fix"
                        .Item(.Row, 1) = ""
                        .Item(.Row, 2) = ""

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "MC_Pcs"
                        .Item(.Row, 1) = ""
                        .Item(.Row, 2) = ""


                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "HM %"
                        .Item(.Row, 1) = ""
                        .Item(.Row, 2) = ""

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "HM_GM"
                        .Item(.Row, 1) = ""
                        .Item(.Row, 2) = ""


                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "HM_Fix"
                        .Item(.Row, 1) = ""
                        .Item(.Row, 2) = ""

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "HM_Pcs"
                        .Item(.Row, 1) = ""
                        .Item(.Row, 2) = ""


                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "Rate"
                        .Item(.Row, 1) = ""
                        .Item(.Row, 2) = ""


                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "Rate %"
                        .Item(.Row, 1) = ""
                        .Item(.Row, 2) = ""

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "Rate Plus"
                        .Item(.Row, 1) = ""
                        .Item(.Row, 2) = ""

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "Market Rate"
                        .Item(.Row, 1) = Val(MsfSA.Item(MsfSA.Row, 34) & "")
                        .Item(.Row, 2) = Val(MsfSA.Item(MsfSA.Row, 34) & "")

                    End If


                    ' RatePerPcs comes from column 14 and is added after either branch, so a built
                    ' grid always has 18 rows: the header, 16 labelled rows and this one.
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = "RatePerPcs"
                    .Item(.Row, 1) = Val(MsfSA.Item(MsfSA.Row, 14) & "")
                    .Item(.Row, 2) = Val(MsfSA.Item(MsfSA.Row, 14) & "")

                End If

            End With
        End If

    End Sub
End Class
