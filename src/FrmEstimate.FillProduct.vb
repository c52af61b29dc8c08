' FillProduct responds to the current cell of the MsfSA estimate grid and does one of two things.
' When column 80 is current and column 78 of that row is blank, it loads active sub-products into
' the MsfSaProduct grid and shows it as a pick list below the row. When column 88 is current, it
' may first ask for a password chosen by company code. It then copies the row's making-charge,
' hallmark and wastage figures into text boxes, opens FrameWastage, and copies the row's stones
' from LstStone into LstSt. Finally it builds MsfWastage, which sets the slab values from
' HmMcWastage against the row's own figures. State is shared through conset (connection string,
' company code, message-box fields), the form's controls and the form-level fields StrRateMode and
' Certificate.
Imports System.Data.SqlClient
Partial Public Class FrmEstimate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only columns 80 and 88 of MsfSA trigger any work. For every other column the method returns
    ''' without touching the form.
    ''' </summary>
    Private Sub FillProduct()
        Dim Cn As SqlConnection
        Dim DataAdapter As SqlDataAdapter
        Dim Ds As DataSet
        Dim i As Integer, ii As Integer, j As Integer, k As Integer, S As String
        Dim Rs As SqlDataReader
        Dim FixedWasPer As Double
        Dim SKSalProduct As C1.Win.C1FlexGrid.C1FlexGrid
        Dim BinLen As Integer
        Dim SKCategory As C1.Win.C1FlexGrid.C1FlexGrid
        Dim PnlLstView As Panel
        Dim LstView As ListView
        Dim vI As Integer
        Dim MsfWast As C1.Win.C1FlexGrid.C1FlexGrid
        Dim Ar() As String


        ' The product list opens only while column 78 of the row is still blank. Once that cell
        ' holds a value, clicking column 80 does nothing.
        If MsfSA.Col = 80 And Trim(MsfSA(MsfSA.Row, 78) & "") = "" Then
            SKSalProduct = MsfSaProduct
            j = 0 : BinLen = 0
            ' Column 77 sets how far down the pick list is placed. Val of a blank or non-numeric
            ' cell gives 0, which is forced to 1. For example, 3 gives Top = 3*19+142 = 199, and a
            ' blank cell gives 1*19+142 = 161.
            BinLen = Val(MsfSA(MsfSA.Row, 77) & "")
            If BinLen = 0 Then
                BinLen = 1
            End If
            SKSalProduct.Top = BinLen * 19 + 142
            SKSalProduct.Width = 550 '200
            SKSalProduct.Height = 225 '230
            SKSalProduct.Left = 135 '540
            ' The position is updated before this check, so a second trigger while the list is
            ' visible only moves it. It does not query again or reset the numbering.
            If SKSalProduct.Visible = True Then Exit Sub
            SKSalProduct.Visible = True

            ' A new connection is opened for this one query. It is closed and disposed right after
            ' Fill, and the grid binds to the disconnected DataSet.
            Cn = New SqlClient.SqlConnection
            Cn.ConnectionString = conset.MainStr
            Cn.Open()

            S = ""
            ' The first column is a constant 0 that acts as a placeholder for the serial number
            ' written below. Rows whose Active flag is NULL count as active because of isnull, and
            ' only 'N' excludes a row.
            S = "Select 0 SNo,SubShName Product,SubProName Description,SubCode From SubProduct "
            S = S + " where isnull(Active,'')<>'N' "
            S = S + " order by SubShName"
            DataAdapter = New SqlClient.SqlDataAdapter(S, Cn)
            Ds = New DataSet
            ' The DataTable name carries the node suffix. The lookup at the DataSource line must
            ' use the same expression, or it returns Nothing.
            DataAdapter.Fill(Ds, "SKSalProduct" + conset.Node_ID)
            Cn.Close()
            Cn.Dispose()
            ' Clearing DataSource first makes the grid drop the previous binding's columns before
            ' the new table is attached.
            SKSalProduct.DataSource = Nothing

            SKSalProduct.DataSource = Ds.Tables("SKSalProduct" + conset.Node_ID)
            ' Column indexes follow the SELECT order: SNo, Product, Description, SubCode. SubCode
            ' is hidden but stays in the grid so selection code can still read it.
            SKSalProduct.Cols(0).Width = 40
            SKSalProduct.Cols(1).Width = 100
            SKSalProduct.Cols(2).Width = 350
            SKSalProduct.Cols(3).Visible = False
            SKSalProduct.Refresh()
            'Sno
            i = 0
            ' Row 0 is the header, so numbering starts at grid row 1. With three products, rows 1
            ' to 3 get 1, 2 and 3. An empty result leaves the loop body unrun.
            For i = 1 To SKSalProduct.Rows.Count - 1
                SKSalProduct(i, 0) = i
            Next
            ' Focus moves to the sub-product combo while the grid stays visible. Only the local
            ' reference is cleared; the MsfSaProduct control itself is untouched.
            CboSASubName.Focus()
            SKSalProduct = Nothing
        ElseIf MsfSA.Col = 88 Then

            'fixed wastage
            If UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "SRR83" Then
                ' Company codes are compared after Trim and UCase. Each group checks the typed
                ' text against its own ESTIMATERATEMETHODPASSWORD parameter, also compared
                ' case-insensitively. A mismatch exits before any panel or grid changes. Companies
                ' not listed in any group skip the prompt entirely.
                conset.MsgMessage = "Enter Password for Rate Method"
                conset.MsgTitle = "R.Mohan"
                FrmMsgBox.TxtInput.PasswordChar = "*"
                FrmMsgBox.TxtInput.Text = ""
                ' The dialog is modal. The typed text comes back in conset.MsgReturn, which the
                ' check below reads.
                conset.MsgShow = "3"
                FrmMsgBox.ShowDialog()
                ' FrmMsgBox is shared with other prompts, so the mask is removed once the dialog
                ' closes. Otherwise later text prompts would show asterisks.
                FrmMsgBox.TxtInput.PasswordChar = ""
                If UCase(Trim(conset.MsgReturn)) <> UCase(conset.SKPARAMCONTROL("ESTIMATERATEMETHODPASSWORD", "PARAMTEXT")) Then
                    MsgBox("Invalid Password")
                    Exit Sub
                End If
            ElseIf UCase(Trim(conset.compcode)) = "SRRB8" Or UCase(Trim(conset.compcode)) = "SRRC7" Or UCase(Trim(conset.compcode)) = "SRRD4" Or UCase(Trim(conset.compcode)) = "SRRC9" Then

                conset.MsgMessage = "Enter Password for Rate Method"
                conset.MsgTitle = "R.Mohan"
                FrmMsgBox.TxtInput.PasswordChar = "*"
                FrmMsgBox.TxtInput.Text = ""
                conset.MsgShow = "3"
                FrmMsgBox.ShowDialog()
                FrmMsgBox.TxtInput.PasswordChar = ""
                ' Within this group, SRRC7 and SRRD4 are checked against PASSWORD2. SRRB8 and
                ' SRRC9 are checked against PASSWORD3.
                If UCase(Trim(conset.compcode)) = "SRRC7" Or UCase(Trim(conset.compcode)) = "SRRD4" Then
                    If UCase(Trim(conset.MsgReturn)) <> UCase(conset.SKPARAMCONTROL("ESTIMATERATEMETHODPASSWORD2", "PARAMTEXT")) Then
                        MsgBox("Invalid Password")
                        Exit Sub
                    End If
                Else
                    If UCase(Trim(conset.MsgReturn)) <> UCase(conset.SKPARAMCONTROL("ESTIMATERATEMETHODPASSWORD3", "PARAMTEXT")) Then
                        MsgBox("Invalid Password")
                        Exit Sub
                    End If
                End If
            ElseIf UCase(Trim(conset.compcode)) = "SRRE5" Or UCase(Trim(conset.compcode)) = "RRRRR" Then
                ' This group is checked against PASSWORD4. It follows the same prompt sequence as
                ' the groups above.
                conset.MsgMessage = "Enter Password for Rate Method"
                conset.MsgTitle = "R.Mohan"
                FrmMsgBox.TxtInput.PasswordChar = "*"
                FrmMsgBox.TxtInput.Text = ""
                conset.MsgShow = "3"
                FrmMsgBox.ShowDialog()
                FrmMsgBox.TxtInput.PasswordChar = ""
                If UCase(Trim(conset.MsgReturn)) <> UCase(conset.SKPARAMCONTROL("ESTIMATERATEMETHODPASSWORD4", "PARAMTEXT")) Then
                    MsgBox("Invalid Password")
                    Exit Sub
                End If
            End If

            'MCFix
            With MsfSA
                ' Columns 18 to 21 hold the MC figures, 22 to 25 the HM figures, 26 to 29 the
                ' wastage figures, and 72 the maker. Each goes through Val, so a blank or
                ' non-numeric cell shows as 0. These text boxes later supply the Estimated column
                ' of MsfWastage.
                TxtMCfix.Text = Val(.Item(.Row, 18) & "")
                'MCGm
                TxtMCgm.Text = Val(.Item(.Row, 19) & "")
                'MCPcs
                TxtMCpcs.Text = Val(.Item(.Row, 20) & "")
                'MCPer
                TxtMCper.Text = Val(.Item(.Row, 21) & "")
                'HMFix
                TxtHMfix.Text = Val(.Item(.Row, 22) & "")
                'HMGm
                TxtHMgm.Text = Val(.Item(.Row, 23) & "")
                'HMPcs
                TxtHMpcs.Text = Val(.Item(.Row, 24) & "")
                'HMPer
                TxtHMper.Text = Val(.Item(.Row, 25) & "")
                'WasFix
                TxtWasFix.Text = Val(.Item(.Row, 26) & "")
                'WasGm
                TxtWasgm.Text = Val(.Item(.Row, 27) & "")
                'WasPcs
                TxtWasPcs.Text = Val(.Item(.Row, 28) & "")
                'WasPer
                TxtWasPer.Text = Val(.Item(.Row, 29) & "")
                'Maker
                TxtMaker.Text = Val(.Item(.Row, 72) & "")
            End With
            'Product
            LblProduct.Text = Trim(Split(Trim(MsfSA(MsfSA.Row, 11) & ""), "`")(0))

            ' The panel is shown and sized before any database lookup. It therefore stays open
            ' even if the FIXWASTAGE check below exits early.
            PnlLstView = FrameWastage
            PnlLstView.Visible = True
            PnlLstView.Top = 2
            PnlLstView.Left = 1
            PnlLstView.Width = 1230  '611
            PnlLstView.Height = 485  '47
            PnlLstView.Refresh()
            PnlLstView = Nothing

            'Add Stone Details
            LstView = LstSt
            ' Clear removes both items and column headers. Rebuilding all headers on each open
            ' keeps repeated opens from stacking duplicate columns.
            LstView.Clear()
            LstView.Items.Clear()
            LstView.Columns.Add("Rno", 25, HorizontalAlignment.Left)
            LstView.Columns.Add("Tagno", 75, HorizontalAlignment.Right)
            LstView.Columns.Add("Home", 25, HorizontalAlignment.Left)
            ' Zero-width columns keep Procode and Subcode in each row without showing them.
            LstView.Columns.Add("Procode", 0, HorizontalAlignment.Right)
            LstView.Columns.Add("Subcode", 0, HorizontalAlignment.Right)
            LstView.Columns.Add("Pcs", 50, HorizontalAlignment.Right)
            LstView.Columns.Add("Weight", 75, HorizontalAlignment.Right)
            LstView.Columns.Add("Rate", 75, HorizontalAlignment.Right)
            LstView.Columns.Add("Amount", 75, HorizontalAlignment.Right)
            LstView.Columns.Add("StProcode", 150, HorizontalAlignment.Right)
            LstView.Columns.Add("StSubcode", 150, HorizontalAlignment.Right)
            LstView.Columns.Add("SalesMan", 75, HorizontalAlignment.Right)
            LstView.Columns.Add("StoneCalc", 75, HorizontalAlignment.Left)
            LstView.Columns.Add("StoneLine", 75, HorizontalAlignment.Right)
            LstView.Columns.Add("D/St", 40, HorizontalAlignment.Right)
            LstView.Columns.Add("Category", 75, HorizontalAlignment.Left)
            LstView.Columns.Add("TaxPer", 75, HorizontalAlignment.Right)
            LstView.Columns.Add("Tax", 75, HorizontalAlignment.Right)
            LstView.Columns.Add("Total", 75, HorizontalAlignment.Right)
            LstView.Columns.Add("DiaStWt", 75, HorizontalAlignment.Right)
            LstView.Columns.Add("DiaStWtCt", 75, HorizontalAlignment.Right)
            LstView.Columns.Add("DiaStWtGM", 75, HorizontalAlignment.Right)
            LstView.Columns.Add("Settings", 75, HorizontalAlignment.Right)

            LstView.Columns.Add("SalesCode", 75, HorizontalAlignment.Right)
            LstView.Columns.Add("SalesTaxCode", 75, HorizontalAlignment.Right)
            LstView.Columns.Add("Counter", 75, HorizontalAlignment.Right)
            LstView.Columns.Add("SizeCode", 75, HorizontalAlignment.Right)
            LstView.Columns.Add("StSizeCode", 75, HorizontalAlignment.Right)
            LstView.Columns.Add("TagType", 75, HorizontalAlignment.Right)
            LstView.Columns.Add("StTagType", 75, HorizontalAlignment.Right)
            LstView.Columns.Add("DealerTagID", 75, HorizontalAlignment.Right)
            LstView.Columns.Add("OrderRemarks", 75, HorizontalAlignment.Right)
            LstView.Columns.Add("Maker", 75, HorizontalAlignment.Right)
            LstView.Columns.Add("Tag_No", 75, HorizontalAlignment.Left)
            LstView.Columns.Add("Certificate", 75, HorizontalAlignment.Left)
            LstView.Columns.Add("PC", 75, HorizontalAlignment.Left)

            ' Stones are selected by comparing LstStone subitem 13 with column 13 of the current
            ' MsfSA row, both converted with Val. As a result, "5" and "5.0" match, and a blank
            ' key matches stones whose key is blank or 0. Every LstStone row must have at least 39
            ' subitems, because indexes up to 38 are read.
            For i = 0 To LstStone.Items.Count - 1

                'Assing Value ListStone TO Listview Design
                If Val(Trim(LstStone.Items.Item(i).SubItems(13).Text) & "") = Val(MsfSA(MsfSA.Row, 13) & "") Then
                    'Add Stone To ListStoneWith Priview Design
                    ii = LstView.Items.Count + 1
                    ' The item text is a running number starting at 1 for the first matching
                    ' stone. Each SubItems.Add(n) creates a subitem whose text n is at once
                    ' replaced by the source value, so the argument never shows. Source subitems 1
                    ' to 18 land at the same positions, and 21 to 38 land at 19 to 36. Source
                    ' subitems 19 and 20 are not copied.
                    LstView.Items.Add(ii)
                    'SNo
                    LstView.Items(LstView.Items.Count - 1).SubItems.Add(0).Text = Trim(LstStone.Items.Item(i).SubItems(1).Text)
                    'tag no
                    LstView.Items(LstView.Items.Count - 1).SubItems.Add(1).Text = Trim(LstStone.Items.Item(i).SubItems(2).Text)
                    'Home
                    LstView.Items(LstView.Items.Count - 1).SubItems.Add(2).Text = Trim(LstStone.Items.Item(i).SubItems(3).Text)
                    'procode
                    LstView.Items(LstView.Items.Count - 1).SubItems.Add(3).Text = Trim(LstStone.Items.Item(i).SubItems(4).Text)
                    'subcoe
                    LstView.Items(LstView.Items.Count - 1).SubItems.Add(4).Text = Trim(LstStone.Items.Item(i).SubItems(5).Text)
                    'Pcs
                    LstView.Items(LstView.Items.Count - 1).SubItems.Add(5).Text = Trim(LstStone.Items.Item(i).SubItems(6).Text)
                    'Weight
                    LstView.Items(LstView.Items.Count - 1).SubItems.Add(6).Text = Trim(LstStone.Items.Item(i).SubItems(7).Text)
                    'Rate
                    LstView.Items(LstView.Items.Count - 1).SubItems.Add(7).Text = Trim(LstStone.Items.Item(i).SubItems(8).Text)
                    'Amount
                    LstView.Items(LstView.Items.Count - 1).SubItems.Add(8).Text = Trim(LstStone.Items.Item(i).SubItems(9).Text)
                    'STprodCDE
                    LstView.Items(LstView.Items.Count - 1).SubItems.Add(9).Text = Trim(LstStone.Items.Item(i).SubItems(10).Text)
                    'STsubCde
                    LstView.Items(LstView.Items.Count - 1).SubItems.Add(10).Text = Trim(LstStone.Items.Item(i).SubItems(11).Text)
                    'SalesMan
                    LstView.Items(LstView.Items.Count - 1).SubItems.Add(11).Text = Trim(LstStone.Items.Item(i).SubItems(12).Text)
                    'StoneCalc
                    LstView.Items(LstView.Items.Count - 1).SubItems.Add(12).Text = Trim(LstStone.Items.Item(i).SubItems(13).Text)
                    'StringsSlNo
                    LstView.Items(LstView.Items.Count - 1).SubItems.Add(13).Text = Trim(LstStone.Items.Item(i).SubItems(14).Text)
                    '0/S
                    LstView.Items(LstView.Items.Count - 1).SubItems.Add(14).Text = Trim(LstStone.Items.Item(i).SubItems(15).Text)

                    'Category
                    LstView.Items(LstView.Items.Count - 1).SubItems.Add(15).Text = Trim(LstStone.Items.Item(i).SubItems(16).Text)
                    'TaxPer
                    LstView.Items(LstView.Items.Count - 1).SubItems.Add(16).Text = Trim(LstStone.Items.Item(i).SubItems(17).Text)
                    'Tax
                    LstView.Items(LstView.Items.Count - 1).SubItems.Add(17).Text = Trim(LstStone.Items.Item(i).SubItems(18).Text)
                    'Total
                    LstView.Items(LstView.Items.Count - 1).SubItems.Add(18).Text = Trim(LstStone.Items.Item(i).SubItems(21).Text)

                    'DiaStWt
                    LstView.Items(LstView.Items.Count - 1).SubItems.Add(19).Text = Trim(LstStone.Items.Item(i).SubItems(22).Text)
                    'DiaStWtCt
                    LstView.Items(LstView.Items.Count - 1).SubItems.Add(20).Text = Trim(LstStone.Items.Item(i).SubItems(23).Text)
                    'DiaStWtGM
                    LstView.Items(LstView.Items.Count - 1).SubItems.Add(21).Text = Trim(LstStone.Items.Item(i).SubItems(24).Text)
                    'Settings
                    LstView.Items(LstView.Items.Count - 1).SubItems.Add(22).Text = Trim(LstStone.Items.Item(i).SubItems(25).Text)

                    'SalesCode
                    LstView.Items(LstView.Items.Count - 1).SubItems.Add(23).Text = Trim(LstStone.Items.Item(i).SubItems(26).Text)
                    'SalesTaxCode
                    LstView.Items(LstView.Items.Count - 1).SubItems.Add(24).Text = Trim(LstStone.Items.Item(i).SubItems(27).Text)
                    'Counter
                    LstView.Items(LstView.Items.Count - 1).SubItems.Add(25).Text = Trim(LstStone.Items.Item(i).SubItems(28).Text)
                    'SizeCode
                    LstView.Items(LstView.Items.Count - 1).SubItems.Add(26).Text = Trim(LstStone.Items.Item(i).SubItems(29).Text)
                    'StSizeCode
                    LstView.Items(LstView.Items.Count - 1).SubItems.Add(27).Text = Trim(LstStone.Items.Item(i).SubItems(30).Text)
                    'TagType
                    LstView.Items(LstView.Items.Count - 1).SubItems.Add(28).Text = Trim(LstStone.Items.Item(i).SubItems(31).Text)
                    'StTagType
                    LstView.Items(LstView.Items.Count - 1).SubItems.Add(29).Text = Trim(LstStone.Items.Item(i).SubItems(32).Text)
                    'DealerTagID
                    LstView.Items(LstView.Items.Count - 1).SubItems.Add(30).Text = Trim(LstStone.Items.Item(i).SubItems(33).Text)
                    'OrderRemarks
                    LstView.Items(LstView.Items.Count - 1).SubItems.Add(31).Text = Trim(LstStone.Items.Item(i).SubItems(34).Text)
                    'Maker
                    LstView.Items(LstView.Items.Count - 1).SubItems.Add(32).Text = Trim(LstStone.Items.Item(i).SubItems(35).Text)
                    'Tag_No
                    LstView.Items(LstView.Items.Count - 1).SubItems.Add(33).Text = Trim(LstStone.Items.Item(i).SubItems(36).Text)
                    'Certificate
                    LstView.Items(LstView.Items.Count - 1).SubItems.Add(34).Text = Trim(LstStone.Items.Item(i).SubItems(37).Text)
                    'PC
                    LstView.Items(LstView.Items.Count - 1).SubItems.Add(35).Text = Trim(LstStone.Items.Item(i).SubItems(38).Text)
                    Certificate = Trim(LstStone.Items.Item(i).SubItems(36).Text)
                End If
            Next
            LstView = Nothing

            'Wastage
            MsfWast = MsfWastage
            ' The grid is reset to a single header row of three columns. Each later block appends
            ' one row by raising Rows.Count, then points Row at the new last row so the three cell
            ' writes target it.
            MsfWast.Clear()
            MsfWast.Rows.Count = 1
            MsfWast.Cols.Count = 3
            MsfWast.Row = MsfWast.Rows.Count - 1
            MsfWast(MsfWast.Row, 0) = "Details"
            MsfWast(MsfWast.Row, 1) = "Actual"
            MsfWast(MsfWast.Row, 2) = "Estimated"
            ' StrRateMode is a form-level flag. It is reset to False each time the wastage panel
            ' opens.
            StrRateMode = False

            'Fixed Was Per
            FixedWasPer = 0
            ' The CusCode of the customer named FIXWASTAGE is used as the key into HmMcWastage. If
            ' that customer is not found, Read is False and everything below is skipped, so
            ' MsfWastage keeps only its header row.
            Rs = conset.SKDATA("select * from customer with (nolock) where cusname='FIXWASTAGE'", conset.MainCon)
            If Rs.Read = True Then
                If Not Rs("CusCode") Is DBNull.Value Then
                    FixedWasPer = Val(Rs("cuscode"))
                End If

                ' A found FIXWASTAGE record with a NULL or zero CusCode stops here with a message.
                ' The panel and stone list filled above stay as they are.
                If Val(FixedWasPer) = 0 Then
                    MsgBox("Create First this Head FIXWASTAGE in AcHeadMaster ")
                    Exit Sub
                End If

                ' SubProductWiseWastage decides whether the slab is matched on the sub-product
                ' code (column 11) or the product code (column 10). The code is the text after the
                ' backtick: "RING`45" gives InStr 5, Mid from 6 gives "45", and Val gives 45.
                ' Without a backtick, InStr is 0 and Mid takes the whole cell. The weight in
                ' column 5 is formatted to three decimals, so 12.5 becomes 12.500. It is matched
                ' with BETWEEN, which includes both FromWeight and ToWeight.
                If SubProductWiseWastage Then
                    Rs = conset.SKDATA("select * from HmMcWastage where isnull(de,'')<>'Y' and cuscode=" & Val(FixedWasPer) & " and " & CStr(Format(Val(Trim(MsfSA(MsfSA.Row, 5) & "")), "0.000")) & " between fromweight and ToWeight and Subcode=" & Val(Mid(Trim(MsfSA(MsfSA.Row, 11) & ""), InStr(Trim(MsfSA(MsfSA.Row, 11) & ""), "`") + 1)) & " ", conset.MainCon)
                Else
                    Rs = conset.SKDATA("select * from HmMcWastage where isnull(de,'')<>'Y' and cuscode=" & Val(FixedWasPer) & " and " & CStr(Format(Val(Trim(MsfSA(MsfSA.Row, 5) & "")), "0.000")) & " between fromweight and ToWeight and Procode=" & Val(Mid(Trim(MsfSA(MsfSA.Row, 10) & ""), InStr(Trim(MsfSA(MsfSA.Row, 10) & ""), "`") + 1)) & " ", conset.MainCon)
                End If

                ' Only the first matching slab row is used. The Actual column takes the slab
                ' value. The Estimated column takes the matching text box, or stays blank when
                ' that box is 0, so "0" shows empty and "8" shows 8.
                If Rs.Read = True Then
                    'FixedRate
                    MsfWast.Rows.Count = MsfWast.Rows.Count + 1
                    MsfWast.Row = MsfWast.Rows.Count - 1
                    MsfWast(MsfWast.Row, 0) = "Was %"
                    MsfWast(MsfWast.Row, 1) = Val(Rs("WasPer") & "")
                    MsfWast(MsfWast.Row, 2) = IIf(Val(TxtWasPer.Text & "") = 0, "", Val(TxtWasPer.Text & ""))

                    MsfWast.Rows.Count = MsfWast.Rows.Count + 1
                    MsfWast.Row = MsfWast.Rows.Count - 1
                    MsfWast(MsfWast.Row, 0) = "Was_GM"
                    MsfWast(MsfWast.Row, 1) = Val(Rs("WasGm") & "")
                    MsfWast(MsfWast.Row, 2) = IIf(Val(TxtWasgm.Text & "") = 0, "", Val(TxtWasgm.Text & ""))

                    MsfWast.Rows.Count = MsfWast.Rows.Count + 1
                    MsfWast.Row = MsfWast.Rows.Count - 1
                    MsfWast(MsfWast.Row, 0) = "Was_Fix"
                    MsfWast(MsfWast.Row, 1) = Val(Rs("WasFix") & "")
                    MsfWast(MsfWast.Row, 2) = IIf(Val(TxtWasFix.Text & "") = 0, "", Val(TxtWasFix.Text & ""))

                    MsfWast.Rows.Count = MsfWast.Rows.Count + 1
                    MsfWast.Row = MsfWast.Rows.Count - 1
                    MsfWast(MsfWast.Row, 0) = "Was_Pcs"
                    MsfWast(MsfWast.Row, 1) = Val(Rs("WasPcs") & "")
                    MsfWast(MsfWast.Row, 2) = IIf(Val(TxtWasPcs.Text & "") = 0, "", Val(TxtWasPcs.Text & ""))

                    MsfWast.Rows.Count = MsfWast.Rows.Count + 1
                    MsfWast.Row = MsfWast.Rows.Count - 1
                    MsfWast(MsfWast.Row, 0) = "MC %"
                    MsfWast(MsfWast.Row, 1) = Val(Rs("McPer") & "")
                    MsfWast(MsfWast.Row, 2) = IIf(Val(TxtMCper.Text & "") = 0, "", Val(TxtMCper.Text & ""))

                    MsfWast.Rows.Count = MsfWast.Rows.Count + 1
                    MsfWast.Row = MsfWast.Rows.Count - 1
                    MsfWast(MsfWast.Row, 0) = "MC_GM"
                    MsfWast(MsfWast.Row, 1) = Val(Rs("McGm") & "")
                    MsfWast(MsfWast.Row, 2) = IIf(Val(TxtMCgm.Text & "") = 0, "", Val(TxtMCgm.Text & ""))

                    MsfWast.Rows.Count = MsfWast.Rows.Count + 1
                    MsfWast.Row = MsfWast.Rows.Count - 1
                    MsfWast(MsfWast.Row, 0) = "MC_Fix"
                    MsfWast(MsfWast.Row, 1) = Val(Rs("McFix") & "")
                    MsfWast(MsfWast.Row, 2) = IIf(Val(TxtMCfix.Text & "") = 0, "", Val(TxtMCfix.Text & ""))

                    MsfWast.Rows.Count = MsfWast.Rows.Count + 1
                    MsfWast.Row = MsfWast.Rows.Count - 1
                    MsfWast(MsfWast.Row, 0) = "MC_Pcs"
                    MsfWast(MsfWast.Row, 1) = Val(Rs("MCPcs") & "")
                    MsfWast(MsfWast.Row, 2) = IIf(Val(TxtMCpcs.Text & "") = 0, "", Val(TxtMCpcs.Text & ""))

                    MsfWast.Rows.Count = MsfWast.Rows.Count + 1
                    MsfWast.Row = MsfWast.Rows.Count - 1
                    MsfWast(MsfWast.Row, 0) = "HM %"
                    MsfWast(MsfWast.Row, 1) = Val(Rs("HMPer") & "")
                    MsfWast(MsfWast.Row, 2) = IIf(Val(TxtHMper.Text & "") = 0, "", Val(TxtHMper.Text & ""))

                    MsfWast.Rows.Count = MsfWast.Rows.Count + 1
                    MsfWast.Row = MsfWast.Rows.Count - 1
                    MsfWast(MsfWast.Row, 0) = "HM_GM"
                    MsfWast(MsfWast.Row, 1) = Val(Rs("HMGM") & "")
                    MsfWast(MsfWast.Row, 2) = IIf(Val(TxtHMgm.Text & "") = 0, "", Val(TxtHMgm.Text & ""))

                    MsfWast.Rows.Count = MsfWast.Rows.Count + 1
                    MsfWast.Row = MsfWast.Rows.Count - 1
                    MsfWast(MsfWast.Row, 0) = "HM_Fix"
                    MsfWast(MsfWast.Row, 1) = Val(Rs("HMFix") & "")
                    MsfWast(MsfWast.Row, 2) = IIf(Val(TxtHMfix.Text & "") = 0, "", Val(TxtHMfix.Text & ""))

                    MsfWast.Rows.Count = MsfWast.Rows.Count + 1
                    MsfWast.Row = MsfWast.Rows.Count - 1
                    MsfWast(MsfWast.Row, 0) = "HM_Pcs"
                    MsfWast(MsfWast.Row, 1) = Val(Rs("HMPCs") & "")
                    MsfWast(MsfWast.Row, 2) = IIf(Val(TxtHMpcs.Text & "") = 0, "", Val(TxtHMpcs.Text & ""))

                    ' The three rate rows have a slab value only; their Estimated cell is always
                    ' left blank.
                    MsfWast.Rows.Count = MsfWast.Rows.Count + 1
                    MsfWast.Row = MsfWast.Rows.Count - 1
                    MsfWast(MsfWast.Row, 0) = "Rate"
                    MsfWast(MsfWast.Row, 1) = Val(Rs("Rate") & "")
                    MsfWast(MsfWast.Row, 2) = ""

                    MsfWast.Rows.Count = MsfWast.Rows.Count + 1
                    MsfWast.Row = MsfWast.Rows.Count - 1
                    MsfWast(MsfWast.Row, 0) = "Rate %"
                    MsfWast(MsfWast.Row, 1) = Val(Rs("RatePlusPer") & "")
                    MsfWast(MsfWast.Row, 2) = ""

                    MsfWast.Rows.Count = MsfWast.Rows.Count + 1
                    MsfWast.Row = MsfWast.Rows.Count - 1
                    MsfWast(MsfWast.Row, 0) = "Rate Plus"
                    MsfWast(MsfWast.Row, 1) = Val(Rs("RatePlus") & "")
                    MsfWast(MsfWast.Row, 2) = ""

                    ' Market Rate comes from column 34 of the current row and appears in both
                    ' Actual and Estimated.
                    MsfWast.Rows.Count = MsfWast.Rows.Count + 1
                    MsfWast.Row = MsfWast.Rows.Count - 1
                    MsfWast(MsfWast.Row, 0) = "Market Rate"
                    MsfWast(MsfWast.Row, 1) = Val(MsfSA(MsfSA.Row, 34) & "")
                    MsfWast(MsfWast.Row, 2) = Val(MsfSA(MsfSA.Row, 34) & "")
                Else
                    ' Without a matching slab, the same sixteen labels are written with blank
                    ' cells, so the grid layout matches the found case. Here the Estimated column
                    ' stays blank even when the text boxes hold values. Only Market Rate is
                    ' filled.
                    MsfWast.Rows.Count = MsfWast.Rows.Count + 1
                    MsfWast.Row = MsfWast.Rows.Count - 1
                    MsfWast(MsfWast.Row, 0) = "Was %"
                    MsfWast(MsfWast.Row, 1) = ""
                    MsfWast(MsfWast.Row, 2) = ""

                    MsfWast.Rows.Count = MsfWast.Rows.Count + 1
                    MsfWast.Row = MsfWast.Rows.Count - 1
                    MsfWast(MsfWast.Row, 0) = "Was_GM"
                    MsfWast(MsfWast.Row, 1) = ""
                    MsfWast(MsfWast.Row, 2) = ""

                    MsfWast.Rows.Count = MsfWast.Rows.Count + 1
                    MsfWast.Row = MsfWast.Rows.Count - 1
                    MsfWast(MsfWast.Row, 0) = "Was_Fix"
                    MsfWast(MsfWast.Row, 1) = ""
                    MsfWast(MsfWast.Row, 2) = ""

                    MsfWast.Rows.Count = MsfWast.Rows.Count + 1
                    MsfWast.Row = MsfWast.Rows.Count - 1
                    MsfWast(MsfWast.Row, 0) = "Was_Pcs"
                    MsfWast(MsfWast.Row, 1) = ""
                    MsfWast(MsfWast.Row, 2) = ""

                    MsfWast.Rows.Count = MsfWast.Rows.Count + 1
                    MsfWast.Row = MsfWast.Rows.Count - 1
                    MsfWast(MsfWast.Row, 0) = "MC %"
                    MsfWast(MsfWast.Row, 1) = ""
                    MsfWast(MsfWast.Row, 2) = ""

                    MsfWast.Rows.Count = MsfWast.Rows.Count + 1
                    MsfWast.Row = MsfWast.Rows.Count - 1
                    MsfWast(MsfWast.Row, 0) = "MC_GM"
                    MsfWast(MsfWast.Row, 1) = ""
                    MsfWast(MsfWast.Row, 2) = ""

                    MsfWast.Rows.Count = MsfWast.Rows.Count + 1
                    MsfWast.Row = MsfWast.Rows.Count - 1
                    MsfWast(MsfWast.Row, 0) = "MC_Fix"
                    MsfWast(MsfWast.Row, 1) = ""
                    MsfWast(MsfWast.Row, 2) = ""

                    MsfWast.Rows.Count = MsfWast.Rows.Count + 1
                    MsfWast.Row = MsfWast.Rows.Count - 1
                    MsfWast(MsfWast.Row, 0) = "MC_Pcs"
                    MsfWast(MsfWast.Row, 1) = ""
                    MsfWast(MsfWast.Row, 2) = ""


                    MsfWast.Rows.Count = MsfWast.Rows.Count + 1
                    MsfWast.Row = MsfWast.Rows.Count - 1
                    MsfWast(MsfWast.Row, 0) = "HM %"
                    MsfWast(MsfWast.Row, 1) = ""
                    MsfWast(MsfWast.Row, 2) = ""

                    MsfWast.Rows.Count = MsfWast.Rows.Count + 1
                    MsfWast.Row = MsfWast.Rows.Count - 1
                    MsfWast(MsfWast.Row, 0) = "HM_GM"
                    MsfWast(MsfWast.Row, 1) = ""
                    MsfWast(MsfWast.Row, 2) = ""

                    MsfWast.Rows.Count = MsfWast.Rows.Count + 1
                    MsfWast.Row = MsfWast.Rows.Count - 1
                    MsfWast(MsfWast.Row, 0) = "HM_Fix"
                    MsfWast(MsfWast.Row, 1) = ""
                    MsfWast(MsfWast.Row, 2) = ""

                    MsfWast.Rows.Count = MsfWast.Rows.Count + 1
                    MsfWast.Row = MsfWast.Rows.Count - 1
                    MsfWast(MsfWast.Row, 0) = "HM_Pcs"
                    MsfWast(MsfWast.Row, 1) = ""
                    MsfWast(MsfWast.Row, 2) = ""

                    MsfWast.Rows.Count = MsfWast.Rows.Count + 1
                    MsfWast.Row = MsfWast.Rows.Count - 1
                    MsfWast(MsfWast.Row, 0) = "Rate"
                    MsfWast(MsfWast.Row, 1) = ""
                    MsfWast(MsfWast.Row, 2) = ""

                    MsfWast.Rows.Count = MsfWast.Rows.Count + 1
                    MsfWast.Row = MsfWast.Rows.Count - 1
                    MsfWast(MsfWast.Row, 0) = "Rate %"
                    MsfWast(MsfWast.Row, 1) = ""
                    MsfWast(MsfWast.Row, 2) = ""

                    MsfWast.Rows.Count = MsfWast.Rows.Count + 1
                    MsfWast.Row = MsfWast.Rows.Count - 1
                    MsfWast(MsfWast.Row, 0) = "Rate Plus"
                    MsfWast(MsfWast.Row, 1) = ""
                    MsfWast(MsfWast.Row, 2) = ""


                    MsfWast.Rows.Count = MsfWast.Rows.Count + 1
                    MsfWast.Row = MsfWast.Rows.Count - 1
                    MsfWast(MsfWast.Row, 0) = "Market Rate"
                    MsfWast(MsfWast.Row, 1) = Val(MsfSA(MsfSA.Row, 34) & "")
                    MsfWast(MsfWast.Row, 2) = Val(MsfSA(MsfSA.Row, 34) & "")

                End If

                ' Rate/Pcs from column 14 is appended whenever FIXWASTAGE was found, with or
                ' without a matching slab. This gives seventeen data rows below the header.
                MsfWast.Rows.Count = MsfWast.Rows.Count + 1
                MsfWast.Row = MsfWast.Rows.Count - 1
                MsfWast(MsfWast.Row, 0) = "Rate/Pcs"
                MsfWast(MsfWast.Row, 1) = Val(MsfSA(MsfSA.Row, 14) & "")
                MsfWast(MsfWast.Row, 2) = Val(MsfSA(MsfSA.Row, 14) & "")

            End If
            ' Only the local reference is released. MsfWastage keeps the rows built above for the
            ' rest of the form to read.
            MsfWast = Nothing
        End If
    End Sub
End Class
