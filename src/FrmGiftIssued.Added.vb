' Runs the gift issue screen: savings accounts are picked into one list, gift items (tag or
' non-tag products priced by rate, pieces and weight) into another, and saving posts both in one
' transaction. Load sets the layout and calls the Add button, which empties the lists and refills
' the branch, counter, project and scheme lists. Enter moves the user along branch, counter,
' project and scheme, then through product, pieces, rate and amount. Each gift added is checked
' against the savings total kept by SavCalc, and GiftCalc keeps the gift totals. Most checks
' depend on the shared company code, the receipt date and the selected combo entries.
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
' Members of the gift issue screen, as the gift issue screen FrmGiftIssueT, which has the same
' controls, has them.
Partial Public Class FrmGiftIssued
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sizes the form, reads the screen parameters, lays out the savings list and then starts a new
    ''' entry through the Add button, so the combos and receipt date are ready before the user
    ''' types.
    ''' </summary>
    Private Sub FrmGiftIssued_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1020
        Me.Height = 650
        ' KeyPreview lets the form see keys before the focused control does.
        Me.KeyPreview = True
        ' The timer runs the licence check in SkTimer_Tick for as long as the screen is open.
        SkTimer.Enabled = True
        SchemeSelect = False
        ' Scheme filtering of the savings list is off unless this parameter is exactly "Y";
        ' CboScheme_KeyDown reads the flag.
        If SKPARAMCONTROL("SCHEMESELECT", "PARAMTEXT") = "Y" Then SchemeSelect = True
        ' The instalment rows of a savings account are posted under this customer code.
        savCode = Val(SKPARAMCONTROL("SAVINGSCODE", "ParamLong"))
        ' The picture path is kept in a shared field; the photo box always starts with the fixed
        ' image under the program folder.
        PICTPATH = SKPARAMCONTROL("PICTUREPATH", "PARAMTEXT")
        PhotoPicture.Load(SKCurDir & "\sksun.jpg")
        ' Row layout as CboSavNo_KeyDown adds it: serial, savings number, amount, scheme, customer.
        With LstSavings
            .Items.Clear() : .Clear()
            .Columns.Add("No", 35, HorizontalAlignment.Right)
            .Columns.Add("Sav_No", 110, HorizontalAlignment.Left)
            .Columns.Add("Amount", 75, HorizontalAlignment.Right)
            ' Scheme and CusCode have zero width, so they are hidden but still hold the values
            ' SaveTran reads as SubItems(3) and SubItems(4).
            .Columns.Add("Scheme", 0, HorizontalAlignment.Right)
            .Columns.Add("CusCode", 0, HorizontalAlignment.Right)
        End With
        ' Both view dates start on the server's date, so a first View shows that day's issues.
        DtpFrDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        DtpToDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        CmdAdd.PerformClick()
    End Sub

    ''' <summary>
    ''' A new gift issue: the lists, totals and entry boxes are emptied, the receipt date is the
    ''' latest date session of project 1, and the branch, cash counter, project and scheme lists
    ''' are filled again with their first entries chosen.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        ' EntMode is set to 1 here and to 3 by View.
        Dim Rs As SqlDataReader
        EntMode = 1
        Msf.Visible = False
        cls()
        LstSavings.Items.Clear()
        LstGift.Items.Clear()
        LstAdd.Items.Clear() : LstAdd.Clear()
        TxtSavAmount.Text = "" : TxtSavGiftValue.Text = "" : TxtSavQty.Text = ""
        TxtGiftQty.Text = "" : TxtTotGiftValue.Text = "" : TxtTotWt.Text = ""
        TxtNo_Ins.Text = ""
        CboSavNo.Items.Clear() : CboSavNo.Text = ""
        Rs = SKDATA("Select Max(CurDate) Dates from DateSession where projectcode=1", TranCon)
        ' The "& """ turns a NULL maximum into an empty string, so an empty DateSession table
        ' takes the failure branch.
        If Rs.Read AndAlso Trim(Rs.Item("Dates") & "") <> "" Then
            DtpRecDate.Value = Format(Rs.Item("Dates"), "dd/MMM/yyyy")
            Rs.Close()
        Else
            Rs.Close()
            ' Without a date session the screen cannot date a receipt, so it closes instead of
            ' staying open.
            MsgBox("Date Session Failed") : Me.Close() : Exit Sub
        End If
        ' Combo entries come back as "Name`Code", and the rest of the screen reads the code after
        ' the backtick, e.g. "Main`3" gives InStr 5, Mid from 6 gives "3", Val gives 3.
        CboBranch = SKFillCombo(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode in(select BranchCode from .dbo.Branch with (nolock) where compcode=@CompCode) order by BranchCode", MainCon, "", "@CompCode", Trim(compcode))
        CboCashCounter = SKFillCombo(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id=@Node_ID", MainCon, "", "@Node_ID", Trim(Node_ID))
        cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project with (nolock) where isnull(Active,'')<>'N' Order By ProjectCode", MainCon, "")
        CboScheme = FillComboBox(CboScheme, "select SchemeName Name,SchemeCode Code from Scheme where isnull(Active,'')<>'N' order by isnull(SchemeOrder,0),SchemeName", MainCon, "")
        ' With no active rows a list stays empty, and the later Val of its text is 0, which
        ' SaveTran refuses.
        If CboBranch.Items.Count >= 1 Then CboBranch.Text = CboBranch.Items(0)
        If CboCashCounter.Items.Count >= 1 Then CboCashCounter.Text = CboCashCounter.Items(0)
        If cboProject.Items.Count >= 1 Then cboProject.Text = cboProject.Items(0)
        If CboScheme.Items.Count >= 1 Then CboScheme.Text = CboScheme.Items(0)
        CboBranch.Focus()
    End Sub

    ''' <summary>
    ''' Clears the entry boxes of the gift being typed; the lists and totals are left alone.
    ''' </summary>
    Private Sub cls()
        TxtAmount.Text = ""
        TxtPieces.Text = ""
        TxtNo_Ins.Text = ""
        TxtRate.Text = ""
    End Sub

    ''' <summary>
    ''' Sets the colour late bound, so any control with a BackColor works: pattern 1 gives white for
    ''' the focused field, any other value the light blue for a field that has been left.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = System.Drawing.Color.White
        Else
            Str.backcolor = System.Drawing.Color.FromArgb(CType(204, Integer), CType(225, Integer), CType(255, Integer))
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the savings totals from the list each time instead of adjusting them. The count is
    ''' the last index plus one, and the value sums column 2 (amount), e.g. rows of 500 and 750 give
    ''' a quantity of 2 and a value of 1250.
    ''' </summary>
    Private Sub SavCalc()
        Dim Lst As ListView
        Dim CNT As Integer
        Lst = LstSavings
        TxtSavGiftValue.Text = ""
        TxtSavQty.Text = ""
        ' On an empty list the loop does not run, and both boxes stay blank, which Val reads as 0.
        For CNT = 0 To Lst.Items.Count - 1
            TxtSavQty.Text = CNT + 1
            TxtSavGiftValue.Text = Val(TxtSavGiftValue.Text) + Val(Lst.Items(CNT).SubItems(2).Text)
        Next CNT
        Lst = Nothing
    End Sub

    ''' <summary>
    ''' Rebuilds the gift totals from LstGift: column 5 pieces, column 7 amount and column 10
    ''' weight, following the order in which TxtAmount_KeyDown adds them. These totals feed the
    ''' limits checked before each new gift.
    ''' </summary>
    Private Sub GiftCalc()
        Dim Lst As ListView
        Dim CNT As Integer
        Lst = LstGift
        TxtGiftQty.Text = ""
        TxtTotGiftValue.Text = ""
        TxtTotWt.Text = ""
        For CNT = 0 To Lst.Items.Count - 1
            TxtGiftQty.Text = Val(TxtGiftQty.Text) + Val(Lst.Items(CNT).SubItems(5).Text)
            TxtTotGiftValue.Text = Val(TxtTotGiftValue.Text) + Val(Lst.Items(CNT).SubItems(7).Text)
            TxtTotWt.Text = Val(TxtTotWt.Text) + Val(Lst.Items(CNT).SubItems(10).Text)
        Next CNT
        Lst = Nothing
    End Sub

    ''' <summary>
    ''' Shows the gift transactions of the chosen branch between the two view dates in the Msf grid,
    ''' one row per gift or, with Summary ticked, one row per scheme, date, issue type and branch,
    ''' with a TOTAL row in both cases.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim SSQL As String
        Dim RsTemp As DataSet
        Dim cnt As Integer
        Dim obj As C1.Win.C1FlexGrid.C1FlexGrid
        ' A user code of 0 or non-numeric text on the main form stops the view.
        If Val(Trim(frmSKSUNMAIN.lblusercode.Text)) = 0 Then
            MsgBox("Invalid User")
            Exit Sub
        End If
        SSQL = ""
        EntMode = 3
        Dim ConAdapter As SqlDataAdapter
        Dim Con As New SqlConnection
        Con.ConnectionString = TranStr
        Con.Open()
        ' Both query forms have a second select with Sno 999 that sums pieces, weight and amount
        ' over the same filter; ordering by Sno first puts that TOTAL row after the Sno 0 rows.
        If ChkSummary.Checked = False Then
            ' The dates go in with no time part. BETWEEN includes both ends.
            SSQL = "select TranDate,SavNo,Procode,(select SubProName from " & MAINDB & ".dbo.SubProduct where subcode=G.SubCode and Procode=G.Procode) SubProName" & _
                   ",TagId,SubCode,No_Ins,Remarks,(select SchemeName from " & MAINDB & ".dbo.Scheme where schemecode=G.Schemecode) SchemeName" & _
                   ",Pieces,GrsWeight,Rate,Amount,(select Branch from " & MAINDB & ".dbo.Branch where Branchcode=G.Branch) BranchName,RefNo" & _
                   ",RecIssNo,YearControl,RecIss,CusCode,Node_Id,0 Sno,Branch from gifttrans g where isnull(de,'')<>'Y' and Trandate between @FrDate and @ToDate "
            ' The branch filter is added to both halves of the union, so the total covers the same
            ' rows as the detail.
            SSQL = SSQL & " and Branch=@Branch"
            SSQL = SSQL & " union all select Null TranDate,Null SavNo,Null Procode,'TOTAL' SubProName,Null TagId,Null SubCode,Null No_Ins" & _
                   ",Null Remarks,Null SchemeName" & _
                   ",sum(Pieces) Pieces,sum(GrsWeight) GrsWeight,Null Rate,sum(Amount) Amount,Null BranchName,Null RefNo" & _
                   ",Null RecIssNo,Null YearControl,Null RecIss,Null CusCode,Null Node_Id,999 Sno,Null Branch from gifttrans g where isnull(de,'')<>'Y' and Trandate between @FrDate and @ToDate "
            SSQL = SSQL & " and Branch=@Branch"
            SSQL = SSQL & " Order By Sno,TranDate,RecIssNo "
        Else
            SSQL = "select TranDate,Null SavNo,Null Procode,Null SubProName,Null TagId,Null SubCode,Null No_Ins" & _
                   ",Null Remarks,(select SchemeName from " & MAINDB & ".dbo.Scheme where schemecode=G.Schemecode) SchemeName" & _
                   ",sum(Pieces) Pieces,sum(GrsWeight) GrsWeight,Null Rate,sum(Amount) Amount,(select Branch from " & MAINDB & ".dbo.Branch where Branchcode=G.Branch) BranchName" & _
                   ",Null RefNo" & _
                   ",Null RecIssNo,Null YearControl,RecIss,Null CusCode,Null Node_Id,0 Sno,Branch from gifttrans g where isnull(de,'')<>'Y' and Trandate between @FrDate and @ToDate "
            SSQL = SSQL & " and Branch=@Branch"
            ' In the summary the grouping sets the rows. Detail fields are selected as Null, and
            ' the scheme and branch names are looked up from the grouped codes.
            SSQL = SSQL & " group by schemecode,TranDate,RecIss,Branch"
            SSQL = SSQL & " union all select Null TranDate,Null SavNo,Null Procode,'TOTAL' SubProName,Null TagId,Null SubCode,Null No_Ins" & _
                   ",Null Remarks,Null SchemeName" & _
                   ",sum(Pieces) Pieces,sum(GrsWeight) GrsWeight,Null Rate,sum(Amount) Amount,Null BranchName,Null RefNo" & _
                   ",Null RecIssNo,Null YearControl,Null RecIss,Null CusCode,Null Node_Id,999 Sno,Null Branch from gifttrans g where isnull(de,'')<>'Y' and Trandate between @FrDate and @ToDate "
            SSQL = SSQL & " and Branch=@Branch"
            SSQL = SSQL & " Order By Sno,TranDate,RecIssNo "
        End If
        ConAdapter = New SqlDataAdapter(SSQL, Con)
        ' Passing .Date drops the time of the picker, so a range of one day matches rows stored on
        ' that date with no time.
        ConAdapter.SelectCommand.Parameters.AddWithValue("@FrDate", DtpFrDate.Value.Date)
        ConAdapter.SelectCommand.Parameters.AddWithValue("@ToDate", DtpToDate.Value.Date)
        ' The branch code is taken from the text after the backtick of the branch combo, the same
        ' as everywhere on the screen.
        ConAdapter.SelectCommand.Parameters.AddWithValue("@Branch", Val(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
        RsTemp = New DataSet
        ' The table is named with the node id and read back by that name below.
        ConAdapter.Fill(RsTemp, "SKGiftTranT" & Node_ID)
        Con.Close()
        obj = Msf
        With obj
            .Visible = True
            .Left = 6
            .Top = 50
            .Height = 550
            .Width = 1000
            ' Clearing DataSource first makes the grid rebind, so the columns are rebuilt from the
            ' new table.
            .DataSource = Nothing
            .DataSource = RsTemp.Tables("SKGiftTranT" & Node_ID)
            .Refresh()
            .Cols(0).Width = 100
            .Cols(1).Visible = False
            .Cols(2).Visible = False
            .Cols(3).Visible = False
            .Cols(4).Visible = False
            .Cols(5).Visible = False
            .Cols(6).Width = 70
            .Cols(7).Width = 250
            .Cols(8).Width = 150
            .Cols(9).Width = 50
            ' Every column from 14 to the last is hidden, so the issue numbers and codes stay in
            ' the data but off screen.
            For cnt = 14 To .Cols.Count - 1
                .Cols(cnt).Visible = False
            Next
            .Focus()
        End With
        obj = Nothing
        Exit Sub
    End Sub

    ''' <summary>
    ''' On Enter, looks up the chosen gift sub product. If it has a fixed rate, that rate is used;
    ''' otherwise RateGet prices it by metal. Pieces then starts at 1.
    ''' </summary>
    Private Sub CmbSubProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbSubProduct.KeyDown

        If e.KeyCode = Keys.Enter Then
            ' Text with no backtick or a code of 0 is refused before the database is read.
            If Val(Mid(CmbSubProduct.Text, InStr(Trim(CmbSubProduct.Text), "`") + 1)) = 0 Then MsgBox("Invalid SubProduct") : Exit Sub
            Dim cmd As SqlDataReader = SKReader("select * from subproduct where subcode=@SubCode", MainCon, "@SubCode", Val(Mid(CmbSubProduct.Text, InStr(Trim(CmbSubProduct.Text), "`") + 1)))
            If cmd.Read Then
                ' A NULL rate becomes 0 through the empty string, which sends the price to
                ' RateGet.
                TxtRate.Text = Val(cmd("Rate") & "")
                If Val(TxtRate.Text) = 0 Then
                    RateGet()
                End If
                TxtPieces.Text = 1
                TxtPieces.Focus()
            Else
                MsgBox("Invalid Gift Product")
            End If

        End If
    End Sub

    ''' <summary>
    ''' Prices the chosen sub product from its metal. It walks Product, ProductGroup, StockGroup,
    ''' StockType and Metal to find the stock type, then asks bullionJewel for the selling rate on
    ''' the receipt date.
    ''' </summary>
    Private Sub RateGet()
        Dim SqlStr As String = ""
        Dim Metal As String = ""
        Dim CategoryName As String = ""
        Dim Metal_Code As Integer
        Dim StockType As Integer
        Dim proCode As Integer
        Dim Purity As Integer
        Dim Tax As Double = 0
        Dim DaimondPercent As Double = 0
        Dim cmd As SqlDataReader
        Metal_Code = 0
        Metal = ""
        StockType = 0
        proCode = 0
        Purity = 0
        CategoryName = ""
        Tax = 0
        DaimondPercent = 0
        ' Each nested "top 1" subquery climbs one level from the sub product's ProCode, so a
        ' missing link at any level gives NULL for that column and the default set above is kept.
        SqlStr = "Select " & _
        "(Select top 1 StockTypeCode from stockgroup where StockGroupCode=" & _
        "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode=" & _
        "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode)))StockTypeCode," & _
        "(select top 1 MetalCode from Metal where metal_code=" & _
        "(select top 1 Metal_Code from StockType where StockTypeCode=" & _
        "(Select top 1 StockTypeCode from stockgroup where StockGroupCode=" & _
        "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode=" & _
        "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))) MetalCode," & _
        "(select top 1 Metal_Code from Metal where metal_code=" & _
        "(select top 1 Metal_Code from StockType where StockTypeCode=" & _
        "(Select top 1 StockTypeCode from stockgroup where StockGroupCode=" & _
        "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode=" & _
        "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))) Metal_Code," & _
        "(select top 1 Purity from StockType where StockTypeCode=" & _
        "(Select top 1 StockTypeCode from stockgroup where StockGroupCode=" & _
        "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode=" & _
        "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))Purity,(Select top 1 Category from Product where ProCode=D.ProCode) Category,(Select top 1 Tax from Category where CategoryCode=(Select top 1 Category from Product where ProCode=D.ProCode)) Tax,ProCode "
        SqlStr = SqlStr & " from SubProduct D where subcode =@SubCode"
        cmd = SKReader(SqlStr, MainCon, "@SubCode", Val(Mid(CmbSubProduct.Text, InStr(Trim(CmbSubProduct.Text), "`") + 1)))
        Dim StonBulrate As Double = 0
        If cmd.Read Then
            ' Columns are read only when not NULL, so the zero or blank defaults from the top of
            ' the method stand for missing ones.
            If Not cmd("metalcode") Is DBNull.Value Then Metal = cmd("metalcode")
            If Not cmd("metal_code") Is DBNull.Value Then Metal_Code = Val(cmd("metal_code") & "")
            If Not cmd("StockTypeCode") Is DBNull.Value Then StockType = Val(cmd("StockTypeCode") & "")
            If Not cmd("ProCode") Is DBNull.Value Then proCode = Val(cmd("ProCode") & "")
            If Not cmd("purity") Is DBNull.Value Then Purity = cmd("Purity")
            If Not cmd("Tax") Is DBNull.Value Then Tax = cmd("Tax")
            If Not cmd("Category") Is DBNull.Value Then CategoryName = cmd("Category")

            ' Which rate applies depends on the company code, and the date is passed as text in
            ' dd/MMM/yyyy form.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                TxtRate.Text = Format(Val(bullionJewel(Format(DtpRecDate.Value, "dd/MMM/yyyy"), StockType, "SRate")), "0.00")
            ElseIf UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRE0" Then
                ' For the second group of company codes, products 1 and 25 take the rate of stock
                ' type 26 instead of their own.
                If Val(proCode) = 1 Or Val(proCode) = 25 Then
                    TxtRate.Text = Format(Val(bullionJewel(Format(DtpRecDate.Value, "dd/MMM/yyyy"), 26, "SRate")), "0.00")
                Else
                    TxtRate.Text = Format(Val(bullionJewel(Format(DtpRecDate.Value, "dd/MMM/yyyy"), StockType, "SRate")), "0.00")
                End If
            Else
                TxtRate.Text = Format(Val(bullionJewel(Format(DtpRecDate.Value, "dd/MMM/yyyy"), StockType, "SRate")), "0.00")
            End If

            ' A zero rate is refused unless the metal code is "O"; for "O" the zero rate stays and
            ' the user can go on.
            If Val(TxtRate.Text) = 0 And Metal <> "O" Then MsgBox("Invalid Rate Master") : Exit Sub
            If Not Val(StonBulrate) = 0 Then
                TxtRate.Text = Format(Val(TxtRate.Text) + Val(StonBulrate), "0.00")
            ElseIf Not Val(DaimondPercent) = 0 Then
                TxtRate.Text = Format(Val(TxtRate.Text) + Val(Val(TxtRate.Text) * Val(Val(DaimondPercent) / 100)), "0.00")
            End If
        End If
    End Sub

    ''' <summary>
    ''' On Enter, works out the amount and, for the listed company codes, adds the gift at once by
    ''' passing the same key on to TxtAmount_KeyDown. Any other key is marked handled.
    ''' </summary>
    Private Sub TxtRate_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtRate.KeyDown
        If e.KeyCode = 13 Then
            ' Amount is pieces times rate unless a weight is typed, and then it is weight times
            ' rate: 2 pieces at 150 give 300.00, but a weight of 4.5 at 100 gives 450.00.
            TxtAmount.Text = Format(Val(TxtPieces.Text) * Val(TxtRate.Text), "0.00")
            If Not Val(TxtWt.Text) = 0 Then TxtAmount.Text = Format(Val(TxtWt.Text) * Val(TxtRate.Text), "0.00")
            TxtAmount.Focus()
            ' For these codes the amount is not waited on; the row is added without a second Enter
            ' in the amount box.
            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Then TxtAmount_KeyDown(TxtAmount, e)
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' On Enter, checks the new gift against the savings total, checks product, category, metal and
    ''' tag, and then adds one row to LstGift and recalculates the gift totals.
    ''' </summary>
    Private Sub TxtAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAmount.KeyDown
        If e.KeyCode = Keys.Enter Then

            ' The empty branch means these company codes skip the value limit.
            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Then
            Else
                If UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
                    ' For these three codes a scheme code of 2 after the backtick jumps past the
                    ' value limit.
                    If Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 2 Then
                        GoTo Result
                    End If
                End If

                ' The gifts' value may not exceed the savings value: savings of 1000, gifts of 800
                ' and a new amount of 300 give 1100, which is refused.
                If Val(Val(TxtAmount.Text) + Val(TxtTotGiftValue.Text)) > Val(TxtSavGiftValue.Text) Then
                    MsgBox("Gift Value of " & Val(Val(TxtAmount.Text) + Val(TxtTotGiftValue.Text)) & " Greater than " & TxtSavGiftValue.Text)
                    Exit Sub
                End If
            End If
Result:
            ' For these five codes the total weight, the listed weights plus the typed one, is
            ' also bounded by the savings value box.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
                If Val(Val(TxtTotWt.Text) + Val(TxtWt.Text)) > Val(TxtSavGiftValue.Text) Then
                    MsgBox("Gift Value of " & Val(Val(TxtTotWt.Text) + Val(TxtWt.Text)) & " Greater than " & TxtSavGiftValue.Text)
                    Exit Sub
                End If

            End If
            If Val(Mid(CmbProduct.Text, InStr(CmbProduct.Text, "`") + 1)) = 0 Then MsgBox("Invalid ProductName") : Exit Sub
            If Val(Mid(CmbSubProduct.Text, InStr(CmbSubProduct.Text, "`") + 1)) = 0 Then MsgBox("Invalid GiftNAme") : Exit Sub

            Dim CategoryName As String = ""
            Dim Tax As Double = 0
            Dim Metal_Code As Integer
            Dim Metal As String
            Dim StockType As Integer
            Dim proCode As Integer
            Dim Purity As Double
            Dim SqlStr As String
            ' The same climb from sub product to metal as in RateGet, reading the category and
            ' purity that go into the gift row.
            SqlStr = "Select D.BulkRate," & _
            "(Select top 1 StockTypeCode from stockgroup where StockGroupCode=" & _
            "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode=" & _
            "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode)))StockTypeCode," & _
            "(select top 1 MetalCode from Metal where metal_code=" & _
            "(select top 1 Metal_Code from StockType where StockTypeCode=" & _
            "(Select top 1 StockTypeCode from stockgroup where StockGroupCode=" & _
            "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode=" & _
            "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))) MetalCode," & _
            "(select top 1 Metal_Code from Metal where metal_code=" & _
            "(select top 1 Metal_Code from StockType where StockTypeCode=" & _
            "(Select top 1 StockTypeCode from stockgroup where StockGroupCode=" & _
            "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode=" & _
            "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))) Metal_Code," & _
            "(select top 1 Purity from StockType where StockTypeCode=" & _
            "(Select top 1 StockTypeCode from stockgroup where StockGroupCode=" & _
            "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode=" & _
            "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))Purity,(Select top 1 Category from Product where ProCode=D.ProCode) Category,(Select top 1 Tax from Category where CategoryCode=(Select top 1 Category from Product where ProCode=D.ProCode)) Tax,ProCode "
            SqlStr = SqlStr & " from SubProduct D where subcode =@SubCode"
            Dim cmd As SqlDataReader = SKReader(SqlStr, MainCon, "@SubCode", Val(Mid(CmbSubProduct.Text, InStr(CmbSubProduct.Text, "`") + 1)))
            Metal_Code = 0
            Metal = ""
            StockType = 0
            proCode = 0
            Purity = 0
            CategoryName = ""
            If cmd.Read Then
                If Not cmd("metalcode") Is DBNull.Value Then Metal = cmd("metalcode")
                If Not cmd("metal_code") Is DBNull.Value Then Metal_Code = Val(cmd("metal_code") & "")
                If Not cmd("StockTypeCode") Is DBNull.Value Then StockType = Val(cmd("StockTypeCode") & "")
                If Not cmd("ProCode") Is DBNull.Value Then proCode = Val(cmd("ProCode") & "")
                If Not cmd("purity") Is DBNull.Value Then Purity = cmd("Purity")
                If Not cmd("Category") Is DBNull.Value Then CategoryName = cmd("Category")
            End If
            ' A product with no category or metal cannot be issued, and neither can a gift with no
            ' tag number.
            If Trim(CategoryName) = "" Then MsgBox("Invalid Category") : Exit Sub
            If Trim(Metal) = "" Then MsgBox("Invalid Metal") : Exit Sub
            If Trim(TxtTagNo.Text) = "" Then MsgBox("Invalid TagNo", MsgBoxStyle.Critical, "P.Ramesh") : Exit Sub

            Dim i As Integer
            With LstGift
                i = 0
                ' A tag already in the list, compared without case or spaces, is refused, so one
                ' tag cannot be issued twice in a receipt.
                For i = 0 To .Items.Count - 1
                    If UCase(Trim(TxtTagNo.Text)) = UCase(Trim(.Items(i).SubItems(8).Text)) Then MsgBox("This TagNo Already Selected") : Exit Sub
                Next
                ' Each Add(n) puts a new sub item at the end and overwrites its text at once, so
                ' the columns are: 1 product code, 2 sub code, 3 and 4 names, 5 pieces, 6 rate, 7
                ' amount, 8 tag, 9 non-tag flag, 10 weight, 11 category, 12 metal, 13 purity, 14
                ' pure weight. GiftCalc and SaveTran depend on this order.
                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(Mid(CmbProduct.Text, InStr(CmbProduct.Text, "`") + 1))
                .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(Mid(CmbSubProduct.Text, InStr(CmbSubProduct.Text, "`") + 1))
                ' The names are the part before the backtick.
                .Items(.Items.Count - 1).SubItems.Add(2).Text = Trim(Mid(CmbProduct.Text, 1, InStr(Trim(CmbProduct.Text), "`") - 1))
                .Items(.Items.Count - 1).SubItems.Add(3).Text = Trim(Mid(CmbSubProduct.Text, 1, InStr(Trim(CmbSubProduct.Text), "`") - 1))
                .Items(.Items.Count - 1).SubItems.Add(4).Text = Val(TxtPieces.Text)
                .Items(.Items.Count - 1).SubItems.Add(5).Text = Val(TxtRate.Text)
                .Items(.Items.Count - 1).SubItems.Add(6).Text = Val(TxtAmount.Text)
                .Items(.Items.Count - 1).SubItems.Add(7).Text = Trim(TxtTagNo.Text)
                .Items(.Items.Count - 1).SubItems.Add(8).Text = StrNonTag
                .Items(.Items.Count - 1).SubItems.Add(9).Text = Val(TxtWt.Text)
                .Items(.Items.Count - 1).SubItems.Add(10).Text = Trim(CategoryName)
                .Items(.Items.Count - 1).SubItems.Add(11).Text = Trim(Metal)

                ' The purity is stored as read, and only then is 0 treated as 100 for the pure
                ' weight.
                .Items(.Items.Count - 1).SubItems.Add(12).Text = Val(Purity)
                If Val(Purity) = 0 Then Purity = 100
                ' Pure weight is weight times purity over 100 to three places: 10 g at 91.6 gives
                ' 9.160, and 10 g at purity 0 gives 10.000.
                .Items(.Items.Count - 1).SubItems.Add(13).Text = Format(Val(TxtWt.Text) * Val(Val(Purity) / 100), "0.000")
                GiftCalc()
                ' Tag, rate and amount are cleared for the next gift; product, pieces and weight
                ' are kept.
                TxtTagNo.Text = ""
                TxtRate.Text = ""
                TxtAmount.Text = ""
                TxtTagNo.Focus()
            End With
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Pieces must be above 0 to go on. If a weight is already there, the same Enter goes on to the
    ''' weight box's handler.
    ''' </summary>
    Private Sub TxtPieces_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPieces.KeyDown
        If e.KeyCode = 13 Then
            If Val(TxtPieces.Text) > 0 Then
                TxtWt.Focus()
                If Val(TxtWt.Text) > 0 Then
                    TxtWt_KeyDown(TxtWt, e)
                End If
            Else
                MsgBox("Invalid Pieces")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Issues the gifts listed (LstGift) against the savings listed (LstSavings), in what the
    ''' screen's view and delete read back: one GiftTrans row per gift (RecIss 'I') under the
    ''' next gift issue number and RefNo, the tag taken out of stock (Taged.IDate) or the non-tag
    ''' pieces issued (NonTaged), and each savings account's gift fields in TRAN and BACK.
    ''' </summary>
    Private Sub SaveTran()
        ' Each check stops the save with a message before anything is written; a counter value is
        ' only checked for being non-blank.
        If LstSavings.Items.Count < 1 Then MsgBox("Invlid Savings No") : Exit Sub
        If LstGift.Items.Count < 1 Then MsgBox("Invalid Gift") : Exit Sub
        If Val(Trim(Mid(cboProject.Text, InStr(Trim(cboProject.Text), "`") + 1))) = 0 Then MsgBox("Invlid Project") : Exit Sub
        If Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) = "" Then MsgBox("Invlid CashCounter") : Exit Sub
        If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) = 0 Then MsgBox("Invlid Branch") : Exit Sub
        If MsgBox("Do You Want Save", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "T.RAVI") <> MsgBoxResult.Yes Then Exit Sub
        Dim Con As New SqlConnection(TranStr)
        Dim Tr As SqlTransaction = Nothing
        Dim CurID As Long
        Try
            Con.Open()
            Tr = Con.BeginTransaction
            ' Setting Lok inside the transaction takes the BControl row lock until commit or
            ' rollback, so another save waits here and cannot read the same numbers.
            Dim Cmd As New SqlCommand("update BControl set Lok='Y'", Con, Tr)
            Cmd.ExecuteNonQuery()
            Cmd.CommandText = "select GiftIssueNo,RefNo,YearControl from BControl"
            Dim RefNo As Double = 0, YearControl As String = ""
            Dim Rd As SqlDataReader = Cmd.ExecuteReader()
            ' The issue and reference numbers are the stored ones plus one, e.g. 41 and 7 give 42
            ' and 8; they are written back only at the end of the same transaction.
            If Rd.Read Then CurID = CLng(Val(Rd("GiftIssueNo") & "")) + 1 : RefNo = Val(Rd("RefNo") & "") + 1 : YearControl = Trim(Rd("YearControl") & "")
            Rd.Close()
            Dim SavNos As String = ""
            For Each S As ListViewItem In LstSavings.Items
                ' Remarks holds all the savings numbers joined by commas, e.g. "S10,S12", because
                ' each gift row carries only the first one.
                SavNos &= IIf(SavNos = "", "", ",") & Trim(S.SubItems(1).Text)
            Next
            ' The first savings row gives the savings number, scheme and customer stored on every
            ' gift row.
            Dim First As ListViewItem = LstSavings.Items(0)
            Dim Now1 As Date = Now
            With Cmd.Parameters
                .AddWithValue("@SavNo", Trim(First.SubItems(1).Text))
                .AddWithValue("@SchemeCode", CInt(Val(First.SubItems(3).Text)))
                .AddWithValue("@CusCode", Val(First.SubItems(4).Text))
                .AddWithValue("@No_Ins", CInt(Val(TxtNo_Ins.Text)))
                .AddWithValue("@TranDate", DtpRecDate.Value.Date)
                .AddWithValue("@Projectcode", CInt(Val(Trim(Mid(cboProject.Text, InStr(Trim(cboProject.Text), "`") + 1)))))
                .AddWithValue("@CashCounterCode", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)))
                .AddWithValue("@Branch", CInt(Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))))
                .AddWithValue("@Remarks", SavNos)
                .AddWithValue("@RecIssNo", CurID)
                .AddWithValue("@RefNo", RefNo)
                .AddWithValue("@YearControl", YearControl)
                .AddWithValue("@Node_Id", Trim(Node_ID))
                .AddWithValue("@UpStaff", CInt(Val(frmSKSUNMAIN.lblusercode.Text)))
                .AddWithValue("@Today", Now1.Date)
                ' The time is built without padding, so 9:05:03 is stored as "9:5:3".
                .AddWithValue("@Time", Now1.Hour & ":" & Now1.Minute & ":" & Now1.Second)
            End With
            ' Each gift fills the same named parameters, so the old ones are removed before they
            ' are added again, since a name may appear only once in a command.
            For Each G As ListViewItem In LstGift.Items
                Dim V() As Object = {CInt(Val(G.SubItems(1).Text)), CInt(Val(G.SubItems(2).Text)), Trim(G.SubItems(8).Text), Val(G.SubItems(5).Text), Val(G.SubItems(6).Text), Val(G.SubItems(7).Text),
                                     Val(G.SubItems(10).Text), Trim(G.SubItems(11).Text), Trim(G.SubItems(12).Text), Val(G.SubItems(13).Text), Val(G.SubItems(14).Text)}
                Dim Names() As String = {"@ProCode", "@SubCode", "@TagId", "@Pieces", "@Rate", "@Amount", "@Weight", "@CategoryCode", "@Metal", "@Purity", "@PureWeight"}
                For k As Integer = 0 To V.Length - 1
                    If Cmd.Parameters.Contains(Names(k)) Then Cmd.Parameters.RemoveAt(Names(k))
                    Cmd.Parameters.AddWithValue(Names(k), V(k))
                Next
                ' The one weight goes into Weight, GrsWeight and NetWeight; the row is marked
                ' issue 'I' with the screen's fixed entry point text.
                Cmd.CommandText = "insert into GiftTrans(SavNo,No_Ins,TranDate,ProCode,SubCode,TagId,Pieces,Weight,GrsWeight,NetWeight,PureWeight,Rate,Amount,CategoryCode,Metal,Purity,StockCategoryRep,Schemecode,Projectcode,CashCounterCode,Branch,CusCode,Remarks,RecIss,RecIssNo,RefNo,YearControl,Node_Id,EntryPoint,upstaff,updated,uptime,edi,de)" &
                    " values (@SavNo,@No_Ins,@TranDate,@ProCode,@SubCode,@TagId,@Pieces,@Weight,@Weight,@Weight,@PureWeight,@Rate,@Amount,@CategoryCode,@Metal,@Purity,'N',@SchemeCode,@Projectcode,@CashCounterCode,@Branch,@CusCode,@Remarks,'I',@RecIssNo,@RefNo,@YearControl,@Node_Id,'CHIT GIFT ISSUE',@UpStaff,@Today,@Time,'N','N')"
                Cmd.ExecuteNonQuery()
                ' A non-tag gift ("Y" in column 9) is written as an issue row in NonTaged; a
                ' tagged one marks its tag issued.
                If UCase(Trim(G.SubItems(9).Text)) = "Y" Then
                    Cmd.CommandText = "insert into NonTaged(tagid,Procode,SubCode,RDate,Pieces,GrsWeight,NetWeight,RecIss,Branch,refno,RecIssNo,YearControl,De) values (@TagId,@ProCode,@SubCode,@TranDate,@Pieces,@Weight,@Weight,'I',@Branch,@RefNo,@RecIssNo,@YearControl,'N')"
                Else
                    ' Only a tag with no issue date is updated. An already issued tag matches no
                    ' rows, and the save goes on without an error.
                    Cmd.CommandText = "update Taged set Transfered='',IDate=@TranDate,IRefNo=@RefNo,RecIssNo=@RecIssNo,IYearControl=@YearControl where TagId=@TagId and isnull(IDate,'')=''"
                End If
                Cmd.ExecuteNonQuery()
            Next
            ' The savings accounts record the product and sub product of the first gift only, set
            ' back after the loop left the last gift's codes.
            Cmd.Parameters("@ProCode").Value = CInt(Val(LstGift.Items(0).SubItems(1).Text))
            Cmd.Parameters("@SubCode").Value = CInt(Val(LstGift.Items(0).SubItems(2).Text))
            Cmd.Parameters.AddWithValue("@GiftIssueEmp", Trim(frmSKSUNMAIN.LBLUSERNAME.Text))
            Cmd.Parameters.Add("@GiftValue", SqlDbType.Decimal)
            For Each S As ListViewItem In LstSavings.Items
                Cmd.Parameters("@SavNo").Value = Trim(S.SubItems(1).Text)
                Cmd.Parameters("@GiftValue").Value = Val(S.SubItems(2).Text)
                ' Each savings account is updated twice: in the transaction database ("" prefix)
                ' and in the BACKDB copy, inside the same transaction.
                For Each Db As String In New String() {"", BACKDB & ".Dbo."}
                    ' Deleted savings rows are not changed; each account gets its own amount as
                    ' GiftValue.
                    Cmd.CommandText = "update " & Db & "SavMaster set Transfered='',GiftIssueDate=@TranDate,GRefNo=@RefNo,GRecIssNo=@RecIssNo,GiftIssueEmp=@GiftIssueEmp,GYearControl=@YearControl,GiftProcode=@ProCode,GiftSubCode=@SubCode,GiftValue=@GiftValue where SavNo=@SavNo and isnull(de,'')<>'Y'"
                    Cmd.ExecuteNonQuery()
                Next
            Next
            ' Unlocking and storing the new numbers is the last write, so a failure before it
            ' rolls back the gift rows and the numbers together.
            Cmd.CommandText = "update BControl set Lok='N',GiftIssueNo=@RecIssNo,RefNo=@RefNo"
            Cmd.ExecuteNonQuery()
            Tr.Commit()
        Catch ex As Exception
            ' Any error rolls back every write of this save, including the lock, and the screen
            ' keeps its lists so the user can try again.
            If Tr IsNot Nothing Then Tr.Rollback()
            MsgBox(ex.Message & " Kindly ReTry")
            Exit Sub
        Finally
            Con.Close()
        End Try
        MsgBox("Issue No : " & CurID)
        ' A successful save shows the issue number and starts a new entry.
        CmdAdd_Click(CmdAdd, SKClick)
    End Sub

    ' ---- The handlers the screen's controls had lost (the gift issue screen's where it has them) ----

    Private Sub FrmGiftIssued_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1020
        Me.Height = 650
        Me.KeyPreview = True
        Me.WindowState = FormWindowState.Normal
        For Each frm As Form In Application.OpenForms
            If Trim(frm.Tag) <> "mainform" And Trim(frm.Name) <> Me.Name Then frm.WindowState = FormWindowState.Minimized
        Next
    End Sub

    Private Sub FrmGiftIssued_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Clears the shared flag for this screen when it closes.
        VFrmGiftIssue = False
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' When the main form's from date is past its to date, the timer stops and End shuts down
        ' the whole application.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then SkTimer.Enabled = False : MsgBox("License Expired") : End
    End Sub

    ''' <summary>
    ''' On Enter, loads the scheme's year control, weight/cash and metal into shared fields, then
    ''' fills the savings number list with the branch's open, undeleted accounts, limited to the
    ''' scheme only when SchemeSelect is on.
    ''' </summary>
    Private Sub CboScheme_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboScheme.KeyDown
        Dim RsSch As SqlDataReader
        If e.KeyCode = Keys.Enter Then
            If Trim(CboScheme.Text) <> "" Then
                '========================================================================================
                RsSch = SKReader("select * from Scheme where schemecode=@SchemeCode", MainCon, "@SchemeCode", Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)))
                TxtAmount.Text = ""
                SchemeYear = "" : SchemeWC = "" : SchemeMetal = ""
                If RsSch.Read Then
                    If Not RsSch.Item("YearControl") Is DBNull.Value Then SchemeYear = RsSch.Item("YearControl")
                    If Not RsSch.Item("WeightCash") Is DBNull.Value Then SchemeWC = RsSch.Item("WeightCash")
                    If Not RsSch.Item("Metal") Is DBNull.Value Then SchemeMetal = RsSch.Item("Metal")
                End If
                '========================================================================================
                '========================================================================================
                If SchemeSelect Then
                    RsSch = SKReader("select * from SavMaster where schemecode=@SchemeCode and Branch=@Branch" & _
                                         " and isnull(closed,'')<>'Y' and isnull(de,'')<>'Y' order by SavNo", TranCon, "@SchemeCode", Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)), "@Branch", Val(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                Else
                    RsSch = SKReader("select * from SavMaster where isnull(closed,'')<>'Y' and isnull(de,'')<>'Y'  and Branch=@Branch order by SavNo", TranCon, "@Branch", Val(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                End If
                ' R counts the savings numbers added, skipping NULL ones, so an empty result sends
                ' the focus back to the scheme.
                R = 0
                CboSavNo.Items.Clear()
                While RsSch.Read
                    If Not RsSch.Item("SavNo") Is DBNull.Value Then
                        CboSavNo.Items.Add(RsSch.Item("SavNo")) : R = R + 1
                    End If
                End While
                If R = 0 Then MsgBox("No Savings Found") : CboScheme.Focus() : Exit Sub Else CboSavNo.Focus()
            Else
                MsgBox("Please Fill CashCounter") : CboCashCounter.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The screen is only minimized, not closed, so it keeps its state; the main form's picture and
    ''' view are set again.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()

    End Sub

    ''' <summary>
    ''' Escape goes back to the product; Delete removes the selected gift, renumbers the rows from 1
    ''' and recalculates the totals, e.g. deleting row 2 of 3 leaves rows 1 and 2.
    ''' </summary>
    Private Sub LstGift_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstGift.KeyDown
        Dim Row As Integer
        With LstGift
            If e.KeyCode = Keys.Escape Then
                CmbProduct.Focus()

            ElseIf e.KeyCode = Keys.Delete And .Items.Count > 0 And .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()
                For Row = 1 To .Items.Count
                    .Items.Item(Row - 1).Text = Row
                Next
                GiftCalc()
            End If
        End With
    End Sub

    ''' <summary>
    ''' The same for the savings list: Delete removes, renumbers and recalculates the savings total
    ''' that bounds the gifts.
    ''' </summary>
    Private Sub LstSavings_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstSavings.KeyDown
        Dim Row As Integer
        With LstSavings
            If e.KeyCode = Keys.Escape Then
                CboSavNo.Focus()

            ElseIf e.KeyCode = Keys.Delete And .Items.Count > 0 And .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()
                For Row = 1 To .Items.Count
                    .Items.Item(Row - 1).Text = Row
                Next
                SavCalc()
            End If
        End With
    End Sub

    Private Sub Field_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter, CboCashCounter.Enter, CboScheme.Enter, TxtAmount.Enter
        ' White while the field has the focus; Field_Leave sets it back to light blue.
        BackColorSk(sender, 1)
    End Sub

    Private Sub Field_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave, CboCashCounter.Leave, CboScheme.Leave, CboSavNo.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>A list drops open as soon as it has the focus.</summary>
    Private Sub Field_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.GotFocus, CboCashCounter.GotFocus, CboScheme.GotFocus
        ' F4 opens the combo's drop-down list.
        SendKeys.Send("{f4}")
    End Sub

    ''' <summary>Enter goes from the branch to the counter, the project and the scheme.</summary>
    Private Sub Field_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown, CboCashCounter.KeyDown, cboProject.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        ' The message names the field from its fourth character on, e.g. "CboBranch" gives
        ' "Branch" and "cboProject" gives "Project".
        If Trim(CType(sender, ComboBox).Text) = "" Then MsgBox("Please Fill " & Mid(CType(sender, ComboBox).Name, 4)) : Exit Sub
        ' From the project, and any other sender, the focus goes to the scheme.
        If sender Is CboBranch Then CboCashCounter.Focus() Else If sender Is CboCashCounter Then cboProject.Focus() Else CboScheme.Focus()
    End Sub

    ' Nothing to do on these: the screen reads the values when it needs them.
    Private Sub Field_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSavNo.SelectedIndexChanged, CmbSubProduct.SelectedIndexChanged, cboProject.SelectedIndexChanged, TxtAmount.TextChanged, TxtPieces.TextChanged, CmdAdd.LostFocus, CmdAdd.MouseHover, CmdAdd.MouseLeave, CmdDelete.MouseHover, CmdDelete.MouseLeave, CmdExit.MouseHover, CmdExit.MouseLeave, CmdSave.MouseHover, CmdSave.MouseLeave, CmdView.MouseHover, CmdView.MouseLeave
    End Sub

    ''' <summary>The rate comes from the gift product; pieces are typed as numbers.</summary>
    Private Sub Field_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtRate.KeyPress, TxtPieces.KeyPress
        ' The rate box takes no typed characters at all; pieces takes digits and control keys such
        ' as Backspace.
        If sender Is TxtRate Then e.Handled = True Else If Not (Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar)) Then e.Handled = True
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        ' SaveTran does its own checks and confirmation.
        SaveTran()
    End Sub

    ''' <summary>Issues are deleted from the view's list (Delete on the row).</summary>
    Private Sub CmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        ' Opens the view grid of issues for the selected dates and branch.
        CmdView.PerformClick()
    End Sub

End Class
