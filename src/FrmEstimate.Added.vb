' Helpers of the estimate screen, sharing the form's fields and grids. FillDisc and FillWastate
' look up the discount slab and the wastage, making and HM slab for the item in the entry boxes.
' FillSR copies a chosen sale line into the return grid MsfSR and its stones into LstPurStone.
' ShowSave reloads the current MsfSA row, takes the rates from MsfWastage and works the row's
' amounts out again. ViewShow reads a saved estimate back into DataSalView and DataColl, and
' RecPrintSRRD0 prints a slip from DataSalView, so ViewShow must have filled that grid first.
' FrmEstimate_Load sets SubProductWiseWastage and StrEstimate before any lookup runs.
Imports System.Data.SqlClient
' Members that FrmEstimate calls, as its sibling screens have them (the sales
' bill, the order estimate, the other issue and the order delivery), which share its grids and
' fields.
Partial Public Class FrmEstimate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Minimizes every open form except the one tagged "mainform" and this screen (matched by
    ''' Name). That leaves only the main window and the estimate in view. Trim turns a form with no
    ''' Tag into an empty string, so such forms are minimized too.
    ''' </summary>
    Private Sub VisibleSep()
        For Each frm As Form In Application.OpenForms
            If Trim(frm.Tag) <> "mainform" And Trim(frm.Name) <> Me.Name Then
                frm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub

    ''' <summary>
    ''' The discount rule for the branch, sub-product and net weight: DiscFlag and DiscVal, empty
    ''' and 0 when no rule matches.
    ''' </summary>
    Private Sub FillDisc()
        ' Both values are reset before the lookup. If no slab matches, the item carries no
        ' discount instead of the previous item's flag and value.
        DiscFlag = ""
        DiscVal = 0
        Dim dr As SqlDataReader
        ' The branch and sub-product codes are the text after the backtick in their "name`code"
        ' combo text, so "RING 22K`45" gives 45. The net weight is rounded to three places before
        ' the BETWEEN test against FromWeight and ToWeight. Only the first row read is used, so
        ' where slabs overlap, the row the server returns first decides.
        dr = SKReader("select * from DiscMaster where isnull(de,'')<>'Y' and isnull(Branch,0)=@Branch and @NetWt between fromweight and ToWeight and Subcode=@SubCode ", MainCon, "@Branch", Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))), "@NetWt", CDec(Format(Val(TxtNetWt.Text), "0.000")), "@SubCode", Val(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
        If dr.Read Then
            ' The flag is kept trimmed and in upper case, so later tests on it do not depend on
            ' how the master row was typed.
            DiscFlag = UCase(Trim(dr("DiscFlag") & ""))
            DiscVal = Format(Val(dr("Discount")), "0.000")
        End If
        dr.Close()
    End Sub

    ''' <summary>
    ''' The wastage, making and hallmark rates of the FIXWASTAGE head for the item's net weight
    ''' (by sub-product or by product), shown in the wastage boxes.
    ''' </summary>
    Private Sub FillWastate()
        Dim SqlStr As String
        Dim rsWast As SqlDataReader
        ' StrRateMode and PlusRate are cleared before the slab is read. An item whose slab carries
        ' no rate then does not keep the previous item's rate mode or rate addition.
        StrRateMode = False
        Dim FixCusCode As Double = 0
        PlusRate = 0
        ' The slab rows in HmMcWastage belong to the customer named FIXWASTAGE. If that customer
        ' row is missing, none of the code below runs and the wastage boxes keep whatever they
        ' held.
        rsWast = SKDATA("select * from customer with (nolock) where cusname='FIXWASTAGE'", MainCon)
        If rsWast.Read = True Then
            If rsWast.Item("CusCode") IsNot DBNull.Value Then FixCusCode = Val(rsWast.Item("cuscode"))
            ' A FIXWASTAGE row with a null or zero code stops the lookup with a message, before
            ' any box is cleared.
            If Val(FixCusCode) = 0 Then MsgBox("Create First this Head " & "FIXWASTAGE" & " in AcHeadMaster ") : Exit Sub
            ' The sub-product is read only to decide the tag check below. A sub-product marked
            ' Taged='N' finds no row here, and the check is skipped.
            rsWast = SKReader("Select * from SubProduct with (nolock) where SubCode=@SubCode and isnull(Taged,'')<>'N'", MainCon, "@SubCode", Val(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
            If rsWast.Read = True Then
                ' For the company codes listed, an item with a tag number returns here, before the
                ' boxes are cleared. It keeps the rates already in the boxes, and no slab is
                ' applied.
                If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Then
                    If Trim(TxtTagNo.Text) <> "" Then Exit Sub
                End If
            End If
            ' SubProductWiseWastage comes from the SUBPRODUCTWISEWASTAGE parameter at load. When
            ' set, slabs match on the sub-product code from the combo; otherwise they match on the
            ' form's ProCode, which must already hold the item's product.
            If SubProductWiseWastage = True Then
                SqlStr = "select * from HmMcWastage where isnull(de,'')<>'Y' and cuscode=@CusCode and @NetWt between fromweight and ToWeight and subcode=@SubCode "
                rsWast = SKReader(SqlStr, MainCon, "@CusCode", Val(FixCusCode), "@NetWt", CDec(Format(Val(TxtNetWt.Text), "0.000")), "@SubCode", Val(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
            Else
                SqlStr = "select * from HmMcWastage where isnull(de,'')<>'Y' and cuscode=@CusCode and @NetWt between fromweight and ToWeight and Procode=@ProCode "
                rsWast = SKReader(SqlStr, MainCon, "@CusCode", Val(FixCusCode), "@NetWt", CDec(Format(Val(TxtNetWt.Text), "0.000")), "@ProCode", Val(ProCode))
            End If

            ' All twelve rate boxes are emptied and hidden before the slab is read. After this,
            ' exactly one box per charge is made visible, the one for the method chosen below. No
            ' value from an earlier item stays behind.
            TxtWasFix.Text = ""
            TxtWasPcs.Text = ""
            TxtWasPer.Text = ""
            TxtWasgm.Text = ""
            TxtMCfix.Text = ""
            TxtMCpcs.Text = ""
            TxtMCper.Text = ""
            TxtMCgm.Text = ""
            TxtHMfix.Text = ""
            TxtHMpcs.Text = ""
            TxtHMper.Text = ""
            TxtHMgm.Text = ""
            TxtMCfix.Visible = False
            TxtMCgm.Visible = False
            TxtMCpcs.Visible = False
            TxtMCper.Visible = False
            TxtHMfix.Visible = False
            TxtHMgm.Visible = False
            TxtHMpcs.Visible = False
            TxtHMper.Visible = False
            TxtWasFix.Visible = False
            TxtWasgm.Visible = False
            TxtWasPcs.Visible = False
            TxtWasPer.Visible = False
            If rsWast.Read = True Then
                ' A positive Rate on the slab puts it in TxtRateId and sets StrRateMode. In
                ' ShowSave, StrRateMode makes the sale amount leave out the metal value (weight
                ' plus wastage at the gold rate), keeping the charges and pieces × TxtRateId.
                If rsWast.Item("Rate") IsNot DBNull.Value Then TxtRateId.Text = Format(Val(rsWast.Item("Rate")), "0.00")
                If Val(rsWast.Item("Rate") & "") > 0 Then StrRateMode = True
                ' Wastage values are rounded to two places and then shown with three, so a stored
                ' 1.2345 becomes "1.23" and then "1.230".
                If rsWast.Item("WasGm") IsNot DBNull.Value Then TxtWasgm.Text = Format(Val(Format(Val(rsWast.Item("wasgm")), "0.00")), "0.000")
                If rsWast.Item("Waspcs") IsNot DBNull.Value Then TxtWasPcs.Text = Format(Val(Format(Val(rsWast.Item("waspcs")), "0.00")), "0.000")
                If rsWast.Item("Wasper") IsNot DBNull.Value Then TxtWasPer.Text = Format(Val(rsWast.Item("wasper")), "0.00")
                If rsWast.Item("Wasfix") IsNot DBNull.Value Then TxtWasFix.Text = Format(Val(Format(Val(rsWast.Item("wasfix")), "0.00")), "0.000")
                If rsWast.Item("MCGm") IsNot DBNull.Value Then TxtMCgm.Text = Format(Val(rsWast.Item("MCgm")), "0.00")
                If rsWast.Item("MCpcs") IsNot DBNull.Value Then TxtMCpcs.Text = Format(Val(rsWast.Item("MCpcs")), "0.00")
                If rsWast.Item("MCper") IsNot DBNull.Value Then TxtMCper.Text = Format(Val(rsWast.Item("MCper")), "0.00")
                If rsWast.Item("MCfix") IsNot DBNull.Value Then TxtMCfix.Text = Format(Val(rsWast.Item("MCfix")), "0.00")
                If rsWast.Item("HMGm") IsNot DBNull.Value Then TxtHMgm.Text = Format(Val(rsWast.Item("HMgm")), "0.00")
                If rsWast.Item("HMpcs") IsNot DBNull.Value Then TxtHMpcs.Text = Format(Val(rsWast.Item("HMpcs")), "0.00")
                If rsWast.Item("HMper") IsNot DBNull.Value Then TxtHMper.Text = Format(Val(rsWast.Item("HMper")), "0.00")
                If rsWast.Item("HMfix") IsNot DBNull.Value Then TxtHMfix.Text = Format(Val(rsWast.Item("HMfix")), "0.00")
                If rsWast.Item("RatePlus") IsNot DBNull.Value Then PlusRate = Format(Val(rsWast.Item("RatePlus")), "0.00")

                ' Zero rates are blanked so the screen shows only the methods the slab sets. A
                ' blank and a zero both count as not set in the tests below.
                TxtWasgm.Text = IIf(Val(TxtWasgm.Text) = 0, "", Format(Val(TxtWasgm.Text), "0.000"))
                TxtWasPcs.Text = IIf(Val(TxtWasPcs.Text) = 0, "", Format(Val(TxtWasPcs.Text), "0.000"))
                TxtWasPer.Text = IIf(Val(TxtWasPer.Text) = 0, "", Format(Val(TxtWasPer.Text), "0.00"))
                TxtWasFix.Text = IIf(Val(TxtWasFix.Text) = 0, "", Format(Val(TxtWasFix.Text), "0.000"))
                TxtMCgm.Text = IIf(Val(TxtMCgm.Text) = 0, "", Format(Val(TxtMCgm.Text), "0.00"))
                TxtMCpcs.Text = IIf(Val(TxtMCpcs.Text) = 0, "", Format(Val(TxtMCpcs.Text), "0.00"))
                TxtMCper.Text = IIf(Val(TxtMCper.Text) = 0, "", Format(Val(TxtMCper.Text), "0.00"))
                TxtMCfix.Text = IIf(Val(TxtMCfix.Text) = 0, "", Format(Val(TxtMCfix.Text), "0.00"))
                TxtHMgm.Text = IIf(Val(TxtHMgm.Text) = 0, "", Format(Val(TxtHMgm.Text), "0.00"))
                TxtHMpcs.Text = IIf(Val(TxtHMpcs.Text) = 0, "", Format(Val(TxtHMpcs.Text), "0.00"))
                TxtHMper.Text = IIf(Val(TxtHMper.Text) = 0, "", Format(Val(TxtHMper.Text), "0.00"))
                TxtHMfix.Text = IIf(Val(TxtHMfix.Text) = 0, "", Format(Val(TxtHMfix.Text), "0.00"))

                ' The method is picked in the order FIX, PCS, %, GM; the first positive value sets
                ' the combo and shows its box. With HMfix blank and HMpcs 50, the combo reads
                ' "PCS" and only TxtHMpcs shows. With none set, the combo reads "NO" and the fix
                ' box is shown.
                If Val(TxtHMfix.Text) > 0 Then
                    CboHm.Text = "FIX" : TxtHMfix.Visible = True
                ElseIf Val(TxtHMpcs.Text) > 0 Then
                    CboHm.Text = "PCS" : TxtHMpcs.Visible = True
                ElseIf Val(TxtHMper.Text) > 0 Then
                    CboHm.Text = "%" : TxtHMper.Visible = True
                ElseIf Val(TxtHMgm.Text) > 0 Then
                    CboHm.Text = "GM" : TxtHMgm.Visible = True
                Else
                    CboHm.Text = "NO" : TxtHMfix.Visible = True
                End If

                If Val(TxtMCfix.Text) > 0 Then
                    CboMC.Text = "FIX" : TxtMCfix.Visible = True
                ElseIf Val(TxtMCpcs.Text) > 0 Then
                    CboMC.Text = "PCS" : TxtMCpcs.Visible = True
                ElseIf Val(TxtMCper.Text) > 0 Then
                    CboMC.Text = "%" : TxtMCper.Visible = True
                ElseIf Val(TxtMCgm.Text) > 0 Then
                    CboMC.Text = "GM" : TxtMCgm.Visible = True
                Else
                    CboMC.Text = "NO" : TxtMCfix.Visible = True
                End If

                If Val(TxtWasFix.Text) > 0 Then
                    CboWas.Text = "FIX" : TxtWasFix.Visible = True
                ElseIf Val(TxtWasPcs.Text) > 0 Then
                    CboWas.Text = "PCS" : TxtWasPcs.Visible = True
                ElseIf Val(TxtWasPer.Text) > 0 Then
                    CboWas.Text = "%" : TxtWasPer.Visible = True
                ElseIf Val(TxtWasgm.Text) > 0 Then
                    CboWas.Text = "GM" : TxtWasgm.Visible = True
                Else
                    CboWas.Text = "NO" : TxtWasFix.Visible = True
                End If
            Else
                ' No slab for this weight: the fix boxes are shown empty for manual entry, and
                ' focus goes to the wastage method.
                TxtWasFix.Visible = True : TxtMCfix.Visible = True : TxtHMfix.Visible = True
                CboWas.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads the ticked sale line (MsfSRDetails, by Rno) into the return grid, with its stones.
    ''' </summary>
    Private Sub FillSR()
        ' IntLineSet goes up once per call and is written into columns 13 and 76 of the new return
        ' row. It is the number that ties a grid row to its line set. It is advanced even when a
        ' check below stops the load.
        IntLineSet = IntLineSet + 1
        Dim str As String = ""
        Dim str1 As String = ""
        Dim strBillNo As String = ""
        Dim strBillDate As String = ""
        Dim dblSRefNo As Double = 0
        Dim iStoneLine As Integer = 0
        Dim MRd As SqlDataReader
        Dim I As Integer
        Dim ros As SqlDataReader

        ' The sale row is the one whose Rno is in the current row of MsfSRDetails. The salesman's
        ' short name is joined in from Operator in the main database, for column 97.
        str = "Select (Select top 1 Oper_ShName from " & MAINDB & ".dbo.Operator with (nolock) where Oper_Code=isnull(D.SalesMan,0)) OperShName,* from Sales D where Rno=@Rno"
        MRd = SKReader(str, TranCon, "@Rno", Val(MsfSRDetails.Item(MsfSRDetails.Row, "Rno") & ""))
        If MRd.Read Then
            ' The bill number, date, RefNo and StoneLine are kept here. They are the keys the
            ' stone query at the end matches on.
            strBillNo = MRd("BillNo") & ""
            strBillDate = Format(MRd("RDate"), "dd/MMM/yyyy")
            dblSRefNo = MRd("RefNo") & ""
            iStoneLine = MRd("StoneLine") & ""

            ' Both combos are refilled with just this item, so their text carries "name`code".
            ' Later lines read the product and sub-product codes back from that text. An item
            ' whose product or sub-product is missing stops the load before any row is added.
            CboProName = SKFillCombo1(CboProName, "Select ProName Name,ProCode Code from Product with (nolock) where ProCode=(select top 1 ProCode from SubProduct with (nolock) where SubCode=@SubCode)", MainCon, "", 1, "@SubCode", Val(MRd("SubCode") & ""))
            If CboProName.Items.Count > 0 Then
                CboProName.Text = CboProName.Items(0)
            Else
                MsgBox("Invalid Product Name")
                Exit Sub
            End If

            CboSubProName = SKFillCombo1(CboSubProName, "Select SubProName Name,SubCode Code from SubProduct with (nolock) where SubCode=@SubCode", MainCon, "", 1, "@SubCode", Val(MRd("SubCode") & ""))
            If CboSubProName.Items.Count > 0 Then
                CboSubProName.Text = CboSubProName.Items(0)
            Else
                MsgBox("Invalid Product Names")
                Exit Sub
            End If

            ' SalesCode and STaxCode are cleared so that a category without the needed account
            ' codes is caught by the zero checks below, not passed with the previous item's codes.
            StoneLine = StoneLine + 1
            SalesCode = 0
            STaxCode = 0
            str = "Select * from Category with (nolock) where Categorycode=(Select Category from Product with (nolock) where Procode=@ProCode)"
            ros = SKReader(str, MainCon, "@ProCode", Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)))
            If ros.Read Then
                ' The transaction type is set to SALES RETURN before the branch chain runs, so
                ' only the SalReturnCode and SalRetTaxCode branch is taken in this method. The
                ' combo on screen also changes to SALES RETURN.
                CboTransactionType.Text = "SALES RETURN"
                If Trim(CboTransactionType.Text) = "SALES" Then
                    If Not ros("SalesCode") Is DBNull.Value Then
                        SalesCode = Val(ros("SalesCode") & "")
                    End If
                    If Not ros("SalTaxCode") Is DBNull.Value Then
                        STaxCode = Val(ros("SalTaxCode") & "")
                    End If
                ElseIf Trim(CboTransactionType.Text) = "PURCHASE" Then
                    If Not ros("PurchaseCode") Is DBNull.Value Then
                        SalesCode = Val(ros("PurchaseCode") & "")
                    End If
                    If Not ros("PurTaxCode") Is DBNull.Value Then
                        STaxCode = Val(ros("PurTaxCode") & "")
                    End If
                ElseIf Trim(CboTransactionType.Text) = "SALES RETURN" Then
                    If Not ros("SalReturnCode") Is DBNull.Value Then
                        SalesCode = Val(ros("SalReturnCode") & "")
                    End If
                    If Not ros("SalRetTaxCode") Is DBNull.Value Then
                        STaxCode = Val(ros("SalRetTaxCode") & "")
                    End If
                ElseIf Trim(CboTransactionType.Text) = "DEALER RETURN" Then
                    If Not ros("PurReturnCode") Is DBNull.Value Then
                        SalesCode = Val(ros("PurReturnCode") & "")
                    End If
                    If Not ros("PurRetTaxCode") Is DBNull.Value Then
                        STaxCode = Val(ros("PurRetTaxCode") & "")
                    End If
                ElseIf Trim(CboTransactionType.Text) = "BRANCH ISSUE" Then
                    If Not ros("OutWardCode") Is DBNull.Value Then
                        SalesCode = Val(ros("OutWardCode") & "")
                    End If
                    If Not ros("OutWardTaxCode") Is DBNull.Value Then
                        STaxCode = Val(ros("OutWardTaxCode") & "")
                    End If
                ElseIf Trim(CboTransactionType.Text) = "MELTING" Then
                    If Not ros("PurReturnCode") Is DBNull.Value Then
                        SalesCode = Val(ros("PurReturnCode") & "")
                    End If
                    If Not ros("PurRetTaxCode") Is DBNull.Value Then
                        STaxCode = Val(ros("PurRetTaxCode") & "")
                    End If
                ElseIf Trim(CboTransactionType.Text) = "EXCHANGE" Then
                    If Not ros("PurchaseCode") Is DBNull.Value Then
                        SalesCode = Val(ros("PurchaseCode") & "")
                    End If
                    If Not ros("PurTaxCode") Is DBNull.Value Then
                        STaxCode = Val(ros("PurTaxCode") & "")
                    End If
                Else
                    If Not ros("SalesCode") Is DBNull.Value Then
                        SalesCode = Val(ros("SalesCode") & "")
                    End If
                    If Not ros("SalTaxCode") Is DBNull.Value Then
                        STaxCode = Val(ros("SalTaxCode") & "")
                    End If
                End If
                CategoryCode = Trim(ros("CategoryCode") & "")
            End If
            ' These three checks stop the load before any grid row is added when the category code
            ' or one of its two account codes is empty or zero. IntLineSet and StoneLine have
            ' already been advanced by then.
            If Trim(CategoryCode) = "" Then
                MsgBox("Invalid Category")
                Exit Sub
            End If
            If Val(SalesCode) = 0 Then
                MsgBox("Invalid Sales Ac in Category")
                Exit Sub
            End If
            If Val(STaxCode) = 0 Then
                MsgBox("Invalid SalesTax Ac in Category")
                Exit Sub
            End If
            ' A new row is appended and made current. The return grid uses the sale grid's column
            ' layout: columns 1 to 9 are shown, and 81 to 94 keep the raw values that ShowSave
            ' reads back on the sale grid.
            With MsfSR
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 1) = Trim(MRd("TagID") & "")
                .Item(.Row, 2) = Trim(MRd("Home") & "")
                ' Zero weights and charges are stored as the number 0 instead of "0.000", so these
                ' display columns show 0 for an empty value.
                .Item(.Row, 3) = IIf(Val(MRd("Weight") & "") = 0, 0, Format(Val(MRd("Weight") & ""), "0.000"))
                .Item(.Row, 4) = IIf(Val(MRd("LessWeight") & "") = 0, 0, Format(Val(MRd("LessWeight") & ""), "0.000"))
                .Item(.Row, 5) = IIf(Val(MRd("NetWeight") & "") = 0, 0, Format(Val(MRd("NetWeight") & ""), "0.000"))
                .Item(.Row, 6) = IIf(Val(MRd("Pieces") & "") = 0, 0, Val(MRd("Pieces") & ""))
                .Item(.Row, 7) = IIf(Val(MRd("Wastage") & "") = 0, 0, Format(Val(MRd("Wastage") & ""), "0.000"))
                .Item(.Row, 8) = IIf(Val(MRd("makcharge") & "") = 0, 0, Format(Val(MRd("makcharge") & ""), "0.00"))
                .Item(.Row, 9) = IIf(Val(MRd("HM") & "") = 0, 0, Format(Val(MRd("HM") & ""), "0.00"))
                .Item(.Row, 10) = Trim(CboProName.Text)

                ' Raw, unformatted copies of the pieces, weights and amounts. ShowSave takes the
                ' weights from columns 81 to 84 and the amounts from 92 to 94 in place of the
                ' display columns.
                .Item(.Row, 81) = Val(MRd("Pieces") & "")
                .Item(.Row, 82) = Val(MRd("Weight") & "")
                .Item(.Row, 83) = Val(MRd("LessWeight") & "")
                .Item(.Row, 84) = Val(MRd("NetWeight") & "")
                .Item(.Row, 86) = Val(MRd("StoneAmt") & "")
                .Item(.Row, 87) = Val(MRd("HM") & "")
                .Item(.Row, 88) = ""
                .Item(.Row, 89) = Val(MRd("Rate") & "")
                .Item(.Row, 90) = Val(MRd("Amount") & "")
                .Item(.Row, 91) = ""
                .Item(.Row, 92) = Val(MRd("Amount") & "")
                .Item(.Row, 93) = Val(MRd("Tax") & "")
                .Item(.Row, 94) = Val(MRd("Total") & "")

                .Item(.Row, 11) = Trim(CboSubProName.Text)
                .Item(.Row, 12) = Val(MRd("Counter") & "")
                .Item(.Row, 13) = IntLineSet
                .Item(.Row, 14) = Format(Val(MRd("RateID") & ""), "0.00")
                .Item(.Row, 15) = Val(MRd("TagType") & "")
                .Item(.Row, 16) = Val(MRd("SalesMan") & "")
                .Item(.Row, 17) = Val(MRd("SizeCode") & "")


                .Item(.Row, 18) = Val(MRd("MCfix") & "")
                .Item(.Row, 19) = Val(MRd("MCgm") & "")
                .Item(.Row, 20) = Val(MRd("MCpcs") & "")
                .Item(.Row, 21) = Val(MRd("MCper") & "")
                .Item(.Row, 22) = Val(MRd("HMfix") & "")
                .Item(.Row, 23) = Val(MRd("HMgm") & "")
                .Item(.Row, 24) = Val(MRd("HMpcs") & "")
                .Item(.Row, 25) = Val(MRd("HMper") & "")
                .Item(.Row, 26) = Val(MRd("WasFix") & "")
                .Item(.Row, 27) = Val(MRd("Wasgm") & "")
                .Item(.Row, 28) = Val(MRd("WasPcs") & "")
                .Item(.Row, 29) = Val(MRd("WasPer") & "")

                .Item(.Row, 30) = Val(MRd("StoneWt") & "") 'STUDDED
                .Item(.Row, 31) = Val(MRd("DiamondWt") & "")
                .Item(.Row, 32) = Val(MRd("StoneAmt") & "")
                .Item(.Row, 33) = Val(MRd("DiamondAmt") & "")
                .Item(.Row, 34) = Val(MRd("Rate") & "")
                .Item(.Row, 35) = Trim(CategoryCode)
                .Item(.Row, 36) = Val(MRd("Amount") & "")
                .Item(.Row, 37) = Val(MRd("TaxPer") & "")
                .Item(.Row, 38) = Val(MRd("Tax") & "")
                .Item(.Row, 39) = Val(MRd("Total") & "")
                .Item(.Row, 40) = Format(Val(MRd("GRate") & ""), "0.00")
                .Item(.Row, 41) = Format(Val(MRd("SRate") & ""), "0.00")

                ' Column 42 gets the product's Metal in upper case, or "T" when the metal is null.
                ' FillChitScheme counts a sale row's net weight as gold only when this column is
                ' "G".
                str = "Select * from Product with (nolock) where Procode=@ProCode"
                ros = SKReader(str, MainCon, "@ProCode", Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)))
                If ros.Read Then
                    If Not ros("Metal") Is DBNull.Value Then .Item(.Row, 42) = UCase(Trim(ros("Metal"))) Else .Item(.Row, 42) = "T"
                End If

                .Item(.Row, 43) = Format(Val(MRd("StoneTax") & ""), "0.00")
                .Item(.Row, 44) = Format(Val(MRd("DiamondTax") & ""), "0.00")
                ' Columns 45 and 46 mark the row as an SR line received ("R"), which is how the
                ' return lines are told apart from issued sale lines.
                .Item(.Row, 45) = "SR"
                .Item(.Row, 46) = "R"
                .Item(.Row, 47) = Val(MRd("Purity") & "")
                .Item(.Row, 48) = Val(MRd("PureWeight") & "")
                .Item(.Row, 49) = Val(MRd("DiaWt") & "")
                .Item(.Row, 50) = Val(MRd("DiaWtCt") & "")
                .Item(.Row, 51) = Val(MRd("DiaWtGm") & "")
                .Item(.Row, 52) = Val(MRd("StnWt") & "")
                .Item(.Row, 53) = Val(MRd("StnWtCt") & "")
                .Item(.Row, 54) = Val(MRd("StnWtGm") & "")

                .Item(.Row, 55) = UCase(Trim(MRd("OpenCloseSet") & ""))
                .Item(.Row, 56) = SalesCode
                .Item(.Row, 57) = STaxCode
                .Item(.Row, 58) = Trim(MRd("DealerTagID") & "")
                ' Column 59 holds the text "BillNo : n, Date : dd/MMM/yyyy", using SerNo when it
                ' is non-zero and RecIssNo otherwise. MsfSR_KeyDown compares it with the same text
                ' on the stone list to find this line's stones.
                .Item(.Row, 59) = "BillNo : " & IIf(Val(MRd("SerNo") & "") = 0, Trim(MRd("RecIssNo") & ""), Trim(MRd("SerNo") & "")) & ", Date : " & Format(MRd("RDate"), "dd/MMM/yyyy")

                .Item(.Row, 70) = Val(MRd("DiamondPcs") & "")
                .Item(.Row, 71) = Val(MRd("StonePcs") & "")
                .Item(.Row, 72) = Val(MRd("Maker") & "")
                .Item(.Row, 73) = Val(MRd("TagNo") & "")
                .Item(.Row, 74) = UCase(Trim(MRd("Certificate") & ""))
                .Item(.Row, 75) = Val(MRd("PC") & "")
                .Item(.Row, 76) = IntLineSet
                .Item(.Row, 79) = ""

                .Item(.Row, 95) = Val(MRd("SalesMan") & "")
                .Item(.Row, 97) = Trim(MRd("OperShName") & "")

                .Item(.Row, 100) = Val(MRd("TCusCode") & "")
                .Item(.Row, 105) = UCase(Trim(MRd("PPrg") & ""))
                .Item(.Row, 106) = Val(MRd("PurRate") & "")
                .Item(.Row, 107) = Val(MRd("PPurity") & "")
                .Item(.Row, 108) = Val(MRd("PRate") & "")
                .Item(.Row, 109) = Val(MRd("PWasPer") & "")
                .Item(.Row, 110) = Val(MRd("PWasGm") & "")
                .Item(.Row, 111) = Val(MRd("PWasFix") & "")
                .Item(.Row, 112) = Val(MRd("PWasPcs") & "")
                .Item(.Row, 113) = Val(MRd("PMCPer") & "")
                .Item(.Row, 114) = Val(MRd("PMCGm") & "")
                .Item(.Row, 115) = Val(MRd("PMCFix") & "")
                .Item(.Row, 116) = Val(MRd("PMCPcs") & "")
                .Item(.Row, 117) = Val(MRd("PHMPer") & "")
                .Item(.Row, 118) = Val(MRd("PHMGm") & "")
                .Item(.Row, 119) = Val(MRd("PHMFix") & "")
                .Item(.Row, 120) = Val(MRd("PHMPcs") & "")
            End With

            ' Column 80 takes the sub-product's short name, read again by the code now in the
            ' sub-product combo.
            str = "select * from SubProduct with (nolock) where SubCode=@SubCode"
            MRd = SKReader(str, MainCon, "@SubCode", Val(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
            If MRd.Read Then
                MsfSR.Item(MsfSR.Row, 80) = Trim(MRd("SubShName") & "")
            End If
            clea()
            calc1()
        End If

        ' When the Sales row was not found, the bill keys are taken from the first SalesStone row
        ' with the same Rno. A ticked line that exists only as stones can then still bring its
        ' stones in.
        If Trim(strBillNo) = "" Then
            str = "Select * from SalesStone where Rno=@Rno"
            MRd = SKReader(str, TranCon, "@Rno", Val(MsfSRDetails.Item(MsfSRDetails.Row, "Rno") & ""))
            If MRd.Read Then
                strBillNo = MRd("BillNo") & ""
                strBillDate = Format(MRd("RDate"), "dd/MMM/yyyy")
                dblSRefNo = MRd("RefNo") & ""
                iStoneLine = MRd("StoneLine") & ""
            End If
        End If

        If Trim(strBillNo) <> "" Then
            ' Stones must match the bill number, RefNo, date and StoneLine, must be issued ('I'),
            ' and must not have de set to 'Y'. Null RefNo and StoneLine are compared as 0. The
            ' date goes in as its dd/MMM/yyyy string.
            str = "select P.ProName,P.Metal,(Select SubProName from " & MAINDB & ".dbo.SubProduct with (nolock) where Procode=E.StoneProcode and SubCode=E.StoneSubCode)SubProName,(Select ProName from " & MAINDB & ".dbo.Product with (nolock) where Procode=E.StoneProcode) ProName," & _
                    "E.* from SalesStone E inner join " & MAINDB & ".dbo.Product P on P.Procode=E.StoneProCode " & _
                    "where BillNo=@BillNo  and isnull(RefNo,0)=@RefNo and " & _
                    "RDate=@RDate  and RecIss='I' and isnull(StoneLine,0)=@StoneLine  and isnull(de,'')<>'Y' "
            ros = SKReader(str, TranCon, "@BillNo", strBillNo, "@RefNo", Val(dblSRefNo), "@RDate", strBillDate, "@StoneLine", Val(iStoneLine))
            r = 0
            While ros.Read
                ' Customer, due date and order number are taken from the first stone that carries
                ' them. Any of the three already set on the form is kept. A due date is
                ' reformatted to dd/MMM/yyyy only when it is not blank.
                If Val(cuscode) = 0 Then cuscode = Val(ros("Tcuscode") & "")
                If Trim(StrDueDate) = "" Then
                    StrDueDate = Trim(ros("DueDate") & "")
                    If Trim(StrDueDate) <> "" Then
                        StrDueDate = Format(ros("duedate"), "dd/MMM/yyyy")
                    End If
                End If
                If Trim(OrderNo) = "" Then OrderNo = Trim(ros("OrderNo") & "")
                With LstPurStone
                    ' The item text is a running number. The list's SubItems index is one more
                    ' than the number passed to Add, because index 0 is the item's own text:
                    ' Add(21) lands in SubItems(22) and Add(35) in SubItems(36).
                    .Items.Add(.Items.Count + 1)
                    str1 = ""
                    If Not ros("TagNo") Is System.DBNull.Value Then str1 = ros("TagNo")
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(str1)
                    str1 = ""
                    If Not ros("Home") Is System.DBNull.Value Then str1 = ros("Home")
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Trim(str1)
                    str1 = ""
                    If Not ros("ProName") Is System.DBNull.Value Then str1 = ros("ProName")
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = Trim(str1)

                    str1 = ""
                    If Not ros("SubProName") Is System.DBNull.Value Then str1 = ros("SubProName")
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = Trim(str1)
                    str1 = ""
                    If Not ros("Pieces") Is System.DBNull.Value Then str1 = ros("Pieces")
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Format((Val(str1)), "0")
                    str1 = ""
                    If Not ros("GrsWeight") Is System.DBNull.Value Then str1 = ros("GrsWeight")
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = Format(Val(str1), "0.000")
                    str1 = ""

                    If Not ros("Rate") Is System.DBNull.Value Then str1 = ros("Rate")
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = Format((Val(str1)), "0.00")
                    str1 = ""
                    If Not ros("Amount") Is System.DBNull.Value Then str1 = ros("Amount")
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = Format(Val(str1), "0.00")
                    str1 = ""
                    ' The stone's product and sub-product are kept as name, 100 spaces, a backtick
                    ' and the code. The name shows in the column, and the code can still be read
                    ' after the backtick.
                    If Not ros("StoneProcode") Is System.DBNull.Value Then str1 = ros("ProName") & Space(100) & "`" & ros("stoneProcode")
                    .Items(.Items.Count - 1).SubItems.Add(8).Text = Trim(str1)

                    str1 = ""
                    If Not ros("StoneSubcode") Is System.DBNull.Value Then str1 = ros("SubProName") & Space(100) & "`" & ros("stoneSubcode")
                    .Items(.Items.Count - 1).SubItems.Add(9).Text = Trim(str1)
                    str1 = ""
                    If Not ros("SalesMan") Is System.DBNull.Value Then str1 = ros("SalesMan")
                    .Items(.Items.Count - 1).SubItems.Add(10).Text = Val(str1)
                    str1 = ""
                    If Not ros("StoneCalc") Is System.DBNull.Value Then str1 = ros("StoneCalc")
                    .Items(.Items.Count - 1).SubItems.Add(11).Text = Trim(str1)
                    str1 = ""
                    If Not ros("Stoneline") Is System.DBNull.Value Then str1 = ros("Stoneline")
                    .Items(.Items.Count - 1).SubItems.Add(12).Text = Val(str1)
                    str1 = ""
                    If Not ros("Metal") Is System.DBNull.Value Then str1 = ros("Metal")
                    .Items(.Items.Count - 1).SubItems.Add(13).Text = Trim(str1)
                    str1 = ""
                    If Not ros("CategoryCode") Is System.DBNull.Value Then str1 = ros("CategoryCode")
                    .Items(.Items.Count - 1).SubItems.Add(14).Text = Trim(str1)
                    str1 = ""
                    If Not ros("TaxPer") Is System.DBNull.Value Then str1 = ros("TaxPer")
                    .Items(.Items.Count - 1).SubItems.Add(15).Text = Format(Val(str1), "0.00")
                    str1 = ""
                    If Not ros("Tax") Is System.DBNull.Value Then str1 = ros("Tax")
                    .Items(.Items.Count - 1).SubItems.Add(16).Text = Format(Val(str1), "0.00")
                    str1 = ""
                    If Not ros("Total") Is System.DBNull.Value Then str1 = ros("Total")
                    .Items(.Items.Count - 1).SubItems.Add(17).Text = Format(Val(str1), "0.00")
                    str1 = ""
                    If Not ros("Procode") Is System.DBNull.Value Then str1 = ros("Procode")
                    .Items(.Items.Count - 1).SubItems.Add(18).Text = Val(str1)
                    str1 = ""
                    If Not ros("Subcode") Is System.DBNull.Value Then str1 = ros("Subcode")
                    .Items(.Items.Count - 1).SubItems.Add(19).Text = Val(str1)
                    str1 = ""
                    If Not ros("EstNo") Is System.DBNull.Value Then str1 = ros("EstNo")
                    .Items(.Items.Count - 1).SubItems.Add(20).Text = Val(str1)
                    str1 = ""
                    If Not ros("TagID") Is System.DBNull.Value Then str1 = ros("TagId")
                    .Items(.Items.Count - 1).SubItems.Add(21).Text = Trim(str1)
                    ' Each stone is marked "SR", the same mark as its return line in column 45.
                    str1 = "SR"
                    .Items(.Items.Count - 1).SubItems.Add(22).Text = Trim(str1)
                    str1 = ""
                    If Not ros("OpenCloseSet") Is System.DBNull.Value Then str1 = ros("OpenCloseSet")
                    .Items(.Items.Count - 1).SubItems.Add(23).Text = Trim(str1)
                    str1 = ""
                    If Not ros("DiaStnWt") Is System.DBNull.Value Then str1 = ros("DiaStnWt")
                    .Items(.Items.Count - 1).SubItems.Add(24).Text = Val(str1)
                    str1 = ""
                    If Not ros("DiaStnWtCt") Is System.DBNull.Value Then str1 = ros("DiaStnWtCt")
                    .Items(.Items.Count - 1).SubItems.Add(25).Text = Val(str1)
                    str1 = ""
                    If Not ros("DiaStnWtGm") Is System.DBNull.Value Then str1 = ros("DiaStnWtGm")
                    .Items(.Items.Count - 1).SubItems.Add(26).Text = Val(str1)
                    str1 = ""
                    If Not ros("SalesCode") Is System.DBNull.Value Then str1 = ros("SalesCode")
                    .Items(.Items.Count - 1).SubItems.Add(27).Text = Val(str1)
                    str1 = ""
                    If Not ros("STaxCode") Is System.DBNull.Value Then str1 = ros("STaxCode")
                    .Items(.Items.Count - 1).SubItems.Add(28).Text = Val(str1)
                    str1 = ""
                    If Not ros("Counter") Is System.DBNull.Value Then str1 = ros("Counter")
                    .Items(.Items.Count - 1).SubItems.Add(29).Text = Val(str1)
                    str1 = ""
                    If Not ros("SizeCode") Is System.DBNull.Value Then str1 = ros("SizeCode")
                    .Items(.Items.Count - 1).SubItems.Add(30).Text = Val(str1)
                    str1 = ""
                    If Not ros("StSizeCode") Is System.DBNull.Value Then str1 = ros("StSizeCode")
                    .Items(.Items.Count - 1).SubItems.Add(31).Text = Val(str1)
                    str1 = ""
                    If Not ros("TagType") Is System.DBNull.Value Then str1 = ros("TagType")
                    .Items(.Items.Count - 1).SubItems.Add(32).Text = Val(str1)
                    str1 = ""
                    If Not ros("StTagType") Is System.DBNull.Value Then str1 = ros("StTagType")
                    .Items(.Items.Count - 1).SubItems.Add(33).Text = Val(str1)
                    str1 = ""
                    If Not ros("DealerTagID") Is System.DBNull.Value Then str1 = ros("DealerTagID")
                    .Items(.Items.Count - 1).SubItems.Add(34).Text = Trim(str1)
                    str1 = ""
                    ' The same "BillNo : n, Date : d" text as column 59 of the return row, built
                    ' the same way from SerNo or RecIssNo. Deleting the return row matches stones
                    ' on this text and on the tag id in SubItems(22).
                    .Items(.Items.Count - 1).SubItems.Add(35).Text = "BillNo : " & IIf(Val(ros("SerNo") & "") = 0, Trim(ros("RecIssNo") & ""), Trim(ros("SerNo") & "")) & ", Date : " & Format((ros("RDate")), "dd/MMM/yyyy")
                    str1 = ""
                    If Not ros("Maker") Is System.DBNull.Value Then str1 = ros("Maker")
                    .Items(.Items.Count - 1).SubItems.Add(36).Text = Trim(str1)
                    str1 = ""
                    If Not ros("TagNo") Is System.DBNull.Value Then str1 = ros("TagNo")
                    .Items(.Items.Count - 1).SubItems.Add(37).Text = Trim(str1)
                    str1 = ""
                    If Not ros("Certificate") Is System.DBNull.Value Then str1 = ros("Certificate")
                    .Items(.Items.Count - 1).SubItems.Add(38).Text = Trim(str1)
                    str1 = ""
                    If Not ros("PC") Is System.DBNull.Value Then str1 = ros("PC")
                    .Items(.Items.Count - 1).SubItems.Add(39).Text = Format(Val(str1), "0.00")

                    .Items(.Items.Count - 1).SubItems.Add(40).Text = ""
                    ' The last three copies repeat SubItems(8), (17) and (18), which by the offset
                    ' above hold the amount, tax and total put by Add(7), Add(16) and Add(17).
                    .Items(.Items.Count - 1).SubItems.Add(41).Text = .Items(.Items.Count - 1).SubItems(8).Text
                    .Items(.Items.Count - 1).SubItems.Add(42).Text = .Items(.Items.Count - 1).SubItems(17).Text
                    .Items(.Items.Count - 1).SubItems.Add(43).Text = .Items(.Items.Count - 1).SubItems(18).Text
                    str1 = ""

                    If Not ros("SEstNo") Is System.DBNull.Value Then str1 = ros("SEstNo")
                    .Items(.Items.Count - 1).SubItems.Add(44).Text = Val(str1)
                    str1 = ""
                End With
                r = r + 1
            End While
        Else
            ' Neither table gave a bill number. No stones are listed, but a return row added above
            ' stays in the grid.
            MsgBox("Invalid Data in Stone")
        End If

    End Sub

    ''' <summary>
    ''' Takes the wastage grid's rates into the current sale row, works the row's amounts out again
    ''' and fills it back (FillSA).
    ''' </summary>
    Private Sub ShowSave()
        Dim i As Integer = 0
        Dim SqlStr As String
        With MsfSA
            ' The current sale row is loaded back into the entry boxes and form fields. The rates
            ' are then replaced from MsfWastage, and the amounts are worked out again from those
            ' boxes.
            TxtTagNo.Text = Trim(.Item(.Row, 1) & "")
            TxtGrsWt.Text = Trim(.Item(.Row, 3) & "")
            TxtLessWt.Text = Trim(.Item(.Row, 4) & "")
            TxtNetWt.Text = Trim(.Item(.Row, 5) & "")
            TxtPcs.Text = Trim(.Item(.Row, 6) & "")
            Wastage = Val(.Item(.Row, 7) & "")
            Mc = Val(.Item(.Row, 8) & "")
            HM = Val(.Item(.Row, 9) & "")
            CboProName.Text = Trim(.Item(.Row, 10) & "")
            CboSubProName.Text = Trim(.Item(.Row, 11) & "")
            CounterCode = Val(.Item(.Row, 12) & "")
            StoneLine = Val(.Item(.Row, 13) & "")
            TxtRateId.Text = Val(.Item(.Row, 14))

            ' The stone and diamond totals shown include their tax (amount column plus tax
            ' column). Column 86 is later rewritten as the stone total less the stone tax.
            TxtTotStAmt.Text = Val(.Item(.Row, 32) & "") + Val(.Item(.Row, 43) & "")
            TxtTotDiaAmt.Text = Val(.Item(.Row, 33) & "") + Val(.Item(.Row, 44) & "")
            TxtStnTax.Text = Val(.Item(.Row, 43) & "") : TxtDiaTax.Text = Val(.Item(.Row, 44) & "")
            TxtSalManCodeS.Text = Trim(.Item(.Row, 16) & "")

            CboSize = conset.SKFillCombo1(CboSize, "Select SizeName Name,SizeCode Code from SizeMaster with (nolock) where SizeCode=@SizeCode", conset.MainCon, "", 1, "@SizeCode", Val(.Item(.Row, 17) & ""))
            If CboSize.Items.Count > 0 Then CboSize.Text = CboSize.Items.Item(0)

            ' Column 2 of MsfWastage maps by row: 1 to 4 are wastage %, gm, fix and pcs; 5 to 8
            ' are making %, gm, fix and pcs; 9 to 12 are HM %, gm, fix and pcs; 17 is the rate id.
            ' Each goes into the row's matching column (29, 27, 26, 28 and so on) before the boxes
            ' are read from the row.
            .Item(.Row, 29) = MsfWastage.Item(1, 2) & ""
            .Item(.Row, 27) = MsfWastage.Item(2, 2) & ""
            .Item(.Row, 26) = MsfWastage.Item(3, 2) & ""
            .Item(.Row, 28) = MsfWastage.Item(4, 2) & ""
            .Item(.Row, 21) = MsfWastage.Item(5, 2) & ""
            .Item(.Row, 19) = MsfWastage.Item(6, 2) & ""
            .Item(.Row, 18) = MsfWastage.Item(7, 2) & ""
            .Item(.Row, 20) = MsfWastage.Item(8, 2) & ""
            .Item(.Row, 25) = MsfWastage.Item(9, 2) & ""
            .Item(.Row, 23) = MsfWastage.Item(10, 2) & ""
            .Item(.Row, 22) = MsfWastage.Item(11, 2) & ""
            .Item(.Row, 24) = MsfWastage.Item(12, 2) & ""
            .Item(.Row, 14) = MsfWastage.Item(17, 2) & ""
            TxtRateId.Text = Val(.Item(.Row, 14))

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
            TxtTotStWt.Text = Val(.Item(.Row, 30) & "")
            TxtTotDiaWt.Text = Val(.Item(.Row, 31) & "")
            ' The rate is row 16 plus row 15 of the wastage grid's column 2, for example 6000 + 50
            ' = 6050.
            TxtRate.Text = Val(MsfWastage.Item(16, 2) & "") + Val(MsfWastage.Item(15, 2) & "")

            CategoryCode = Trim(.Item(.Row, 35) & "")
            TxtSalAmt.Text = Val(.Item(.Row, 36) & "")
            Tax = Val(.Item(.Row, 37) & "")
            TxtTax.Text = Val(.Item(.Row, 38) & "")
            TxtTotal.Text = Val(.Item(.Row, 39) & "")
            TxtGoldRate.Text = Val(.Item(.Row, 40))
            TxtSilverRate.Text = Val(.Item(.Row, 41) & "")
            TxtStnTax.Text = Val(.Item(.Row, 43) & "")
            TxtDiaTax.Text = Val(.Item(.Row, 44) & "")
            TxtPurity.Text = Val(.Item(.Row, 47) & "")
            TxtTotDiaWtTot.Text = Val(.Item(.Row, 49) & "")
            TxtTotDiaWtCt.Text = Val(.Item(.Row, 50) & "")
            TxtTotDiaWtGm.Text = Val(.Item(.Row, 51) & "")
            TxtTotStWtTot.Text = Val(.Item(.Row, 52) & "")
            TxtTotStWtCt.Text = Val(.Item(.Row, 53) & "")
            TxtTotStWtGm.Text = Val(.Item(.Row, 54) & "")
            SalesCode = Val(.Item(.Row, 56) & "")
            STaxCode = Val(.Item(.Row, 57) & "")
            TxtDealerTagID.Text = Trim(.Item(.Row, 58) & "")
            TxtTagPcs.Text = Val(.Item(.Row, 60) & "")
            TxtTagGrsWt.Text = Val(.Item(.Row, 61) & "")
            TxtTagNetWt.Text = Val(.Item(.Row, 62) & "")
            TxtTagRateId.Text = Val(.Item(.Row, 63) & "")
            TxtTagDiaWt.Text = Val(.Item(.Row, 64) & "")
            TxtTagDiaAmt.Text = Val(.Item(.Row, 65) & "")
            TxtTagStWt.Text = Val(.Item(.Row, 66) & "")
            TxtTagStAmt.Text = Val(.Item(.Row, 67) & "")
            TxtTagDiaPcs.Text = Val(.Item(.Row, 68) & "")
            TxtTagStPcs.Text = Val(.Item(.Row, 69) & "")
            TxtDiamondPcs.Text = Val(.Item(.Row, 70) & "")
            TxtStonePcs.Text = Val(.Item(.Row, 71) & "")
            TxtMaker.Text = Val(.Item(.Row, 72) & "")
            Tag_No = Val(.Item(.Row, 73) & "")
            Certificate = Trim(.Item(.Row, 74) & "")
            PC = Val(.Item(.Row, 75) & "")
            WholeSale3 = Val(.Item(.Row, 124) & "")
            PurCostPRG = UCase(Trim(.Item(.Row, 105) & ""))
            PC = Val(.Item(.Row, 106) & "")
            PPurity = Val(.Item(.Row, 107) & "")
            PRate = Val(.Item(.Row, 108) & "")
            PWasPer = Val(.Item(.Row, 109) & "")
            PWasGm = Val(.Item(.Row, 110) & "")
            PWasFix = Val(.Item(.Row, 111) & "")
            PWasPcs = Val(.Item(.Row, 112) & "")
            PMCPer = Val(.Item(.Row, 113) & "")
            PMCGm = Val(.Item(.Row, 114) & "")
            PMCFix = Val(.Item(.Row, 115) & "")
            PMCPcs = Val(.Item(.Row, 116) & "")
            PHMPer = Val(.Item(.Row, 117) & "")
            PHMGm = Val(.Item(.Row, 118) & "")
            PHMFix = Val(.Item(.Row, 119) & "")
            PHMPcs = Val(.Item(.Row, 120) & "")
            IntLineSet = Val(.Item(.Row, 76) & "")

            ' The weights are read again from the raw columns 81 to 84. These replace the values
            ' taken from the display columns 3 to 6 at the top.
            TxtPcs.Text = Val(.Item(.Row, 81) & "")
            TxtGrsWt.Text = Val(.Item(.Row, 82) & "")
            TxtLessWt.Text = Val(.Item(.Row, 83) & "")
            TxtNetWt.Text = Val(.Item(.Row, 84) & "")

            .Item(.Row, 86) = Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text)
            TxtSalAmt.Text = Val(.Item(.Row, 90) & "")
            TxtSalAmt.Text = Val(.Item(.Row, 92) & "")
            TxtTax.Text = Val(.Item(.Row, 93) & "")
            TxtTotal.Text = Val(.Item(.Row, 94) & "")


            SqlStr = ""
            ' The query walks SubProduct, Product, ProductGroup, StockGroup and StockType (and
            ' Metal) for the sub-product. It returns the stock type, both metal codes, purity,
            ' category and category tax, taking the top row at every step.
            SqlStr = "Select " & _
                "(Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode=(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode=(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode)))StockTypeCode," & _
                "(select top 1 MetalCode from Metal with (nolock) where metal_code=(select top 1 Metal_Code from StockType with (nolock) where StockTypeCode="
            SqlStr = SqlStr & "(Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode="
            SqlStr = SqlStr & "(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode="
            SqlStr = SqlStr & "(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode))))) MetalCode,"
            SqlStr = SqlStr & "(select top 1 Metal_Code from Metal with (nolock) where metal_code=(select top 1 Metal_Code from StockType with (nolock) where StockTypeCode="
            SqlStr = SqlStr & "(Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode="
            SqlStr = SqlStr & "(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode="
            SqlStr = SqlStr & "(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode))))) Metal_Code,"
            SqlStr = SqlStr & "(select top 1 Purity from StockType with (nolock) where StockTypeCode="
            SqlStr = SqlStr & "(Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode="
            SqlStr = SqlStr & "(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode="
            SqlStr = SqlStr & "(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode))))Purity,(Select top 1 Category from Product with (nolock) where ProCode=D.ProCode) Category,(Select top 1 Tax from Category with (nolock) where CategoryCode=(Select top 1 Category from Product with (nolock) where ProCode=D.ProCode)) Tax,ProCode "
            SqlStr = SqlStr & " from SubProduct D with (nolock) where subcode =@SubCode"
            RsCategory = conset.SKReader(SqlStr, conset.MainCon, "@SubCode", Val(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
            ' These are reset before the read so that an unknown sub-product leaves zero codes and
            ' an empty category, not the previous row's.
            Metal_code = 0 : MetalCode = "" : StockTypeCode = 0 : ProCode = 0 : Purity = 0 : CategoryCode = ""
            If RsCategory.Read Then
                If Not (RsCategory.Item("metalcode") Is DBNull.Value) Then MetalCode = RsCategory.Item("metalcode")
                If Not (RsCategory.Item("metal_code") Is DBNull.Value) Then Metal_code = Val(RsCategory.Item("metal_code") & "")
                If Not (RsCategory.Item("StockTypeCode") Is DBNull.Value) Then StockTypeCode = Val(RsCategory.Item("StockTypeCode") & "")
                If Not (RsCategory.Item("ProCode") Is DBNull.Value) Then ProCode = Val(RsCategory.Item("ProCode") & "")
                If Not (RsCategory.Item("purity") Is DBNull.Value) Then Purity = RsCategory.Item("Purity")
                If Not (RsCategory.Item("Tax") Is DBNull.Value) Then Tax = RsCategory.Item("Tax")
                If Not (RsCategory.Item("Category") Is DBNull.Value) Then CategoryCode = RsCategory.Item("Category")

                PlusRate = Val(MsfWastage.Item(15, 2) & "")
                ' The selling rate comes from conset.bullionJewel for the bill date and a stock
                ' type. The company codes in the second group use stock type 26 for products 1 and
                ' 25; all others use the item's own stock type.
                If UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" Then
                    TxtRate.Text = Format(Val(conset.bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "SRate")), "0.00")
                ElseIf UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRE0" Then
                    If Val(ProCode) = 1 Or Val(ProCode) = 25 Then
                        TxtRate.Text = Format(Val(conset.bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), 26, "SRate")), "0.00")
                    Else
                        TxtRate.Text = Format(Val(conset.bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "SRate")), "0.00")
                    End If
                Else
                    TxtRate.Text = Format(Val(conset.bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "SRate")), "0.00")
                End If
                ' A zero rate stops the recalculation with a message unless the metal code is "O".
                ' The method then returns before FillSA, and the columns already copied from the
                ' wastage grid stay in the row.
                If Val(TxtRate.Text) = 0 And MetalCode <> "O" Then
                    MsgBox("Invalid Rate Master") : Exit Sub
                End If
                ' A fixed PlusRate takes precedence over PlusRatePer. With no PlusRate, a 2%
                ' PlusRatePer on 5000.00 gives 5100.00.
                If Val(PlusRate & "") <> 0 Then
                    TxtRate.Text = Format(Val(TxtRate.Text) + Val(PlusRate & ""), "0.00")
                ElseIf Val(PlusRatePer & "") <> 0 Then
                    TxtRate.Text = Format(Val(TxtRate.Text) + Val(Val(TxtRate.Text) * (Val(PlusRatePer & "") / 100)), "0.00")
                End If
                TxtPurity.Text = Purity
            Else
                TxtRate.Text = ""
            End If
            ' The rate used from here on is again rows 16 and 15 of the wastage grid added,
            ' replacing the looked-up rate. The lookup above still decides the zero-rate exit and
            ' TxtPurity.
            TxtRate.Text = Val(MsfWastage.Item(16, 2) & "") + Val(MsfWastage.Item(15, 2) & "")

            ' Wastage is worked out in the order %, fix, gm, pcs. % and gm apply to the gross
            ' weight when ChkSalWasGrsWt is ticked, and to the net weight otherwise. For example,
            ' net 10.000 at 8% gives 0.800, and 4 pieces at 0.250 each gives 1.000.
            If Val(TxtWasPer.Text) <> 0 Then
                If ChkSalWasGrsWt.Checked Then
                    Wastage = Format(Val(Format(Val(Val(Val(TxtGrsWt.Text) * Val(TxtWasPer.Text)) / 100), "0.000")), "0.000")
                Else
                    Wastage = Format(Val(Format(Val(Val(Val(TxtNetWt.Text) * Val(TxtWasPer.Text)) / 100), "0.000")), "0.000")
                End If
            ElseIf Val(TxtWasFix.Text) <> 0 Then
                Wastage = Format(Val(Format(Val(TxtWasFix.Text), "0.000")), "0.000")
            ElseIf Val(TxtWasgm.Text) <> 0 Then
                If ChkSalWasGrsWt.Checked Then
                    Wastage = Format(Val(Format(Val(Val(TxtGrsWt.Text) * Val(TxtWasgm.Text)), "0.000")), "0.000")
                Else
                    Wastage = Format(Val(Format(Val(Val(TxtNetWt.Text) * Val(TxtWasgm.Text)), "0.000")), "0.000")
                End If
            Else
                Wastage = Format(Val(Format(Val(Val(TxtPcs.Text) * Val(TxtWasPcs.Text)), "0.000")), "0.000")
            End If
            TxtWasVal.Text = Wastage
            TxtWasValCheck.Text = Wastage
            ' The wastage amount is the wastage weight at the rate: 0.800 × 6050 = 4840.
            TxtWasAmt.Text = Val(TxtWasVal.Text) * Val(TxtRate.Text)

            ' The display order differs from the calculation order: FIX, PCS, %, GM. With no
            ' wastage rate set, the combo shows "%" with the percent box visible.
            If Val(TxtWasFix.Text) > 0 Then
                CboWas.Text = "FIX" : TxtWasFix.Visible = True
                TxtWasPcs.Visible = False : TxtWasgm.Visible = False : TxtWasPer.Visible = False
            ElseIf Val(TxtWasPcs.Text) > 0 Then
                CboWas.Text = "PCS" : TxtWasFix.Visible = False
                TxtWasPcs.Visible = True : TxtWasgm.Visible = False : TxtWasPer.Visible = False
            ElseIf Val(TxtWasPer.Text) > 0 Then
                CboWas.Text = "%" : TxtWasFix.Visible = False
                TxtWasPcs.Visible = False : TxtWasgm.Visible = False : TxtWasPer.Visible = True
            ElseIf Val(TxtWasgm.Text) > 0 Then
                CboWas.Text = "GM" : TxtWasFix.Visible = False
                TxtWasPcs.Visible = False : TxtWasgm.Visible = True : TxtWasPer.Visible = False
            Else : CboWas.Text = "%" : TxtWasFix.Visible = False
                TxtWasPcs.Visible = False : TxtWasgm.Visible = False : TxtWasPer.Visible = True
            End If

            ' The making value is worked out in the order %, fix, gm, pcs and rounded to a whole
            ' number. % is net × percent / 100 × rate, so 10 g at 12% and 6000 gives 7200. gm is
            ' net × per-gram, and pcs is pieces × per-piece.
            If Val(TxtMCper.Text) <> 0 Then
                Mc = Format(Val(Val(Val(Val(TxtNetWt.Text) * Val(TxtMCper.Text)) / 100)) * Val(TxtRate.Text), "0")
            ElseIf Val(TxtMCfix.Text) <> 0 Then
                Mc = Format(Val(TxtMCfix.Text), "0")
            ElseIf Val(TxtMCgm.Text) <> 0 Then
                Mc = Format(Val(Val(TxtNetWt.Text) * Val(TxtMCgm.Text)), "0")
            Else
                Mc = Format(Val(Val(TxtPcs.Text) * Val(TxtMCpcs.Text)), "0")
            End If
            TxtMCValCheck.Text = Mc
            If Val(TxtMCfix.Text) > 0 Then
                CboMC.Text = "FIX" : TxtMCfix.Visible = True
                TxtMCpcs.Visible = False : TxtMCgm.Visible = False : TxtMCper.Visible = False
            ElseIf Val(TxtMCpcs.Text) > 0 Then
                CboMC.Text = "PCS" : TxtMCfix.Visible = False
                TxtMCpcs.Visible = True : TxtMCgm.Visible = False : TxtMCper.Visible = False
            ElseIf Val(TxtMCper.Text) > 0 Then
                CboMC.Text = "%" : TxtMCfix.Visible = False
                TxtMCpcs.Visible = False : TxtMCgm.Visible = False : TxtMCper.Visible = True
            ElseIf Val(TxtMCgm.Text) > 0 Then
                CboMC.Text = "GM" : TxtMCfix.Visible = False
                TxtMCpcs.Visible = False : TxtMCgm.Visible = True : TxtMCper.Visible = False
            Else : CboMC.Text = "%" : TxtMCfix.Visible = False
                TxtMCpcs.Visible = False : TxtMCgm.Visible = False : TxtMCper.Visible = True
            End If

            ' The HM value follows the same order and rounding as the making value, using the HM
            ' boxes. For example, 10 g with 20 per gram gives 200.
            If Val(TxtHMper.Text) <> 0 Then
                HM = Format(Val(Val(Val(Val(TxtNetWt.Text) * Val(TxtHMper.Text)) / 100)) * Val(TxtRate.Text), "0")
            ElseIf Val(TxtHMfix.Text) <> 0 Then
                HM = Format(Val(TxtHMfix.Text), "0")
            ElseIf Val(TxtHMgm.Text) <> 0 Then
                HM = Format(Val(Val(TxtNetWt.Text) * Val(TxtHMgm.Text)), "0")
            Else
                HM = Format(Val(Val(TxtPcs.Text) * Val(TxtHMpcs.Text)), "0")
            End If
            TxtHMValCheck.Text = HM
            If Val(TxtHMfix.Text) > 0 Then
                CboHm.Text = "FIX" : TxtHMfix.Visible = True
                TxtHMpcs.Visible = False : TxtHMgm.Visible = False : TxtHMper.Visible = False
            ElseIf Val(TxtHMpcs.Text) > 0 Then
                CboHm.Text = "PCS" : TxtHMfix.Visible = False
                TxtHMpcs.Visible = True : TxtHMgm.Visible = False : TxtHMper.Visible = False
            ElseIf Val(TxtHMper.Text) > 0 Then
                CboHm.Text = "%" : TxtHMfix.Visible = False
                TxtHMpcs.Visible = False : TxtHMgm.Visible = False : TxtHMper.Visible = True
            ElseIf Val(TxtHMgm.Text) > 0 Then
                CboHm.Text = "GM" : TxtHMfix.Visible = False
                TxtHMpcs.Visible = False : TxtHMgm.Visible = True : TxtHMper.Visible = False
            Else : CboHm.Text = "%" : TxtHMfix.Visible = False
                TxtHMpcs.Visible = False : TxtHMgm.Visible = False : TxtHMper.Visible = True
            End If

            Calc()

            ' For purchase and exchange, the wastage is subtracted from the net weight. Tax is
            ' taken on the first amount, the amount is then worked out again to include the stone
            ' and diamond amounts with their tax, and the total is the amount less the tax. Net
            ' 10, wastage 0.5 and rate 6000 give 57000 before charges.
            If Trim(CboTransactionType.Text) = "PURCHASE" Or Trim(CboTransactionType.Text) = "EXCHANGE" Then
                TxtSalAmt.Text = Format(Val((Val(Val(TxtNetWt.Text) - Val(Wastage)) * Val(TxtRate.Text))) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                TxtTax.Text = Format((Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0"))) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                TxtSalAmt.Text = Format(Val(Val((Val(Val(TxtNetWt.Text) - Val(Wastage)) * Val(TxtRate.Text))) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) + Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) + Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                TxtTotal.Text = Format(Val(Val(TxtSalAmt.Text) - Val(TxtTax.Text)), "0.00")
            Else
                ' For sales, the wastage is added to the net weight. StrRateMode (a slab rate)
                ' leaves the metal value out. The two company groups use the same formulas here.
                If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                    If StrRateMode Then
                        TxtSalAmt.Text = Format(Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                        TxtTax.Text = Format((Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0"))) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                        TxtSalAmt.Text = Format(Val(Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    Else
                        TxtSalAmt.Text = Format(Val(Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                        TxtTax.Text = Format((Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0"))) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                        TxtSalAmt.Text = Format(Val(Val(Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    End If
                Else
                    If StrRateMode Then
                        TxtSalAmt.Text = Format(Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                        TxtTax.Text = Format((Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0"))) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                        TxtSalAmt.Text = Format(Val(Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    Else
                        ' Tax is the category percent of the first amount, rounded to one place,
                        ' plus the diamond and stone tax. At 3% on 60000, that is 1800.0. The
                        ' amount is then taken again with the stone and diamond amounts net of
                        ' their tax, and the total is the amount plus the tax.
                        TxtSalAmt.Text = Format(Val(Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                        TxtTax.Text = Format((Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0"))) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                        TxtSalAmt.Text = Format(Val(Val(Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    End If
                End If
                TxtTotal.Text = Format(Val(Val(TxtSalAmt.Text) + Val(TxtTax.Text)), "0.00")
            End If

            ' A zero tax is shown blank.
            If Val(TxtTax.Text) = 0 Then TxtTax.Text = ""

            FillSA()
        End With
    End Sub


    ''' <summary>
    ''' The sale grid's keys: F6 a new row, Enter on the tag column loads the tag, on the product
    ''' column the product, then the weights, F1 on the staff column the staff list, Delete removes
    ''' the row with its stones, and Escape goes on to the purchase tab as the tag box does.
    ''' </summary>
    Private Sub MsfSalEstimate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSA.KeyDown
        Dim I As Integer
        With MsfSA
            ' F6 adds an empty row, makes it current and puts the cursor on column 78. Enter or F3
            ' on that column takes the cell text as a tag number.
            If e.KeyCode = Windows.Forms.Keys.F6 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Col = 78
                .Focus() : Exit Sub
            End If

            If e.KeyCode = Windows.Forms.Keys.F1 And .Col = 88 Then
                FillProduct() : Exit Sub
            End If

            ' F11 jumps to column 81, the first raw pieces column of the row.
            If e.KeyCode = Windows.Forms.Keys.F11 Then
                .Col = 81
                .Focus() : Exit Sub
            End If

            ' Enter on a grid holding only its header row adds the first data row and places the
            ' cursor on column 78.
            If e.KeyCode = Windows.Forms.Keys.Enter And .Rows.Count = 1 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Col = 78
                .Focus() : Exit Sub
            End If

            ' Escape is handed to the tag box's key handler with the same key, so it behaves as
            ' Escape on the tag box.
            If e.KeyCode = Windows.Forms.Keys.Escape Then
                TxtTagNo_KeyDown(TxtTagNo, e)
                Exit Sub
            End If

            ' F1 on column 97 opens the find panel with active, non-retired staff: names shown,
            ' short names as codes. SalesManCodeGrid is set to "SALES" before the panel takes
            ' focus.
            If e.KeyCode = Windows.Forms.Keys.F1 And .Col = 97 Then
                SalesManCodeGrid = "SALES"
                With PanelFind
                    .Width = 380
                    .Height = 200
                    .Top = 163
                    .Left = 435
                    .Visible = True
                    .Refresh()
                End With
                CboFind = conset.FillComboBox(CboFind, "Select OperName Name,Oper_ShName code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' order by OperName", conset.MainCon, "")
                CboFind.Focus() : Exit Sub
            End If

            ' Enter on column 97 puts the cell's short name in the staff box. For the listed
            ' company codes, an empty name returns without validation. Otherwise the staff box's
            ' Enter handler checks it.
            If e.KeyCode = Windows.Forms.Keys.Enter And .Col = 97 Then
                TxtSalManCodeS.Text = .Item(.Row, .Col)
                If UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" Or UCase(Trim(conset.compcode)) = "SRRG0" _
                    Or UCase(Trim(conset.compcode)) = "MMMMM" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" _
                    Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "NNNNN" _
                    Or UCase(Trim(conset.compcode)) = "SRRQ0" Or UCase(Trim(conset.compcode)) = "SRRE0" Or UCase(Trim(conset.compcode)) = "DDDDD" _
                    Or UCase(Trim(conset.compcode)) = "KKKKK" Or UCase(Trim(conset.compcode)) = "SRR86" Or UCase(Trim(conset.compcode)) = "SRRV0" _
                    Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" _
                    Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" _
                    Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRA4" _
                    Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" _
                    Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRB8" _
                    Or UCase(Trim(conset.compcode)) = "SRRC7" Or UCase(Trim(conset.compcode)) = "SRRD4" Or UCase(Trim(conset.compcode)) = "SRRC9" _
                    Or UCase(Trim(conset.compcode)) = "SRRB1" Or UCase(Trim(conset.compcode)) = "SRRC4" Or UCase(Trim(conset.compcode)) = "SRRB7" _
                    Or UCase(Trim(conset.compcode)) = "SRRB2" Or UCase(Trim(conset.compcode)) = "SRRD8" Or UCase(Trim(conset.compcode)) = "SRRE5" _
                    Or UCase(Trim(conset.compcode)) = "SRRE1" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" _
                    Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "SRRD9" Or UCase(Trim(conset.compcode)) = "SRRB6" _
                    Or UCase(Trim(conset.compcode)) = "SRRP0" Or UCase(Trim(conset.compcode)) = "SRRA7" Then
                    If Trim(TxtSalManCodeS.Text) = "" Then Exit Sub
                    TxtSalManCodeS_KeyDown(TxtSalManCodeS, e)
                Else
                    TxtSalManCodeS_KeyDown(TxtSalManCodeS, e)
                End If
                Exit Sub
            End If
            ' Enter on column 80 of a row with no tag reads the sub-product code after the
            ' backtick in column 11. It refills both combos with that item, writes their
            ' "name`code" text back to columns 11 and 10, and moves to column 81. A row with a tag
            ' only exits.
            If e.KeyCode = Windows.Forms.Keys.Enter And .Col = 80 Then
                If Trim(.Item(.Row, 78) & "") = "" Then
                    CboSubProName = conset.SKFillCombo1(CboSubProName, "Select SubProName Name ,SubCode Code from Subproduct where SubCode=@SubCode", conset.MainCon, "", 1, "@SubCode", Val(Val(Mid(Trim(.Item(.Row, 11) & ""), InStr(Trim(.Item(.Row, 11) & ""), "`") + 1))))
                    If CboSubProName.Items.Count > 0 Then
                        CboSubProName.Text = CboSubProName.Items(0)
                        .Item(.Row, 11) = CboSubProName.Text
                    Else
                        MsgBox("Invalid Product") : Exit Sub
                    End If
                    CboProName = conset.SKFillCombo1(CboProName, "Select ProName Name ,ProCode Code from Product where Procode=(select top 1 ProCode from Subproduct where SubCode=@SubCode)", conset.MainCon, "", 1, "@SubCode", Val(Val(Mid(Trim(.Item(.Row, 11) & ""), InStr(Trim(.Item(.Row, 11) & ""), "`") + 1))))
                    If CboProName.Items.Count > 0 Then
                        CboProName.Text = CboProName.Items(0)
                        .Item(.Row, 10) = CboProName.Text
                    Else
                        MsgBox("Invalid Product") : Exit Sub
                    End If

                    FillValidate()
                    .Col = 81
                    .Focus()
                End If
                Exit Sub
            End If
            ' Untagged rows step through the raw weight columns with Enter. Net is gross less
            ' less-weight: 12.500 - 0.350 puts 12.150 in column 84. Column 82 does this for tagged
            ' rows too and formats it to three places; column 83 does it only for untagged rows,
            ' unformatted.
            If e.KeyCode = Windows.Forms.Keys.Enter And Trim(.Item(.Row, 78) & "") = "" And .Col = 81 Then
                FillValidate()
                .Col = 82
                .Focus() : Exit Sub
            End If
            If e.KeyCode = Windows.Forms.Keys.Enter And .Col = 82 Then
                .Item(.Row, 84) = Format(Val(.Item(.Row, 82) & "") - Val(.Item(.Row, 83) & ""), "0.000")
                FillValidate()
                .Col = 83
                .Focus() : Exit Sub
            End If
            If e.KeyCode = Windows.Forms.Keys.Enter And Trim(.Item(.Row, 78) & "") = "" And .Col = 83 Then
                .Item(.Row, 84) = Val(.Item(.Row, 82) & "") - Val(.Item(.Row, 83) & "")
                FillValidate()
                .Col = 84
                .Focus() : Exit Sub
            End If
            ' Enter or F3 on the tag column copies the cell to the tag box and lets the tag box's
            ' handler load the tag.
            If e.KeyCode = Windows.Forms.Keys.Enter And .Col = 78 Then
                TxtTagNo.Text = .Item(.Row, .Col) & ""
                TxtTagNo_KeyDown(TxtTagNo, e) : Exit Sub
            End If
            If e.KeyCode = Windows.Forms.Keys.F3 And .Col = 78 Then
                TxtTagNo.Text = .Item(.Row, .Col) & ""
                TxtTagNo_KeyDown(TxtTagNo, e) : Exit Sub
            End If


            ' Any other Enter moves one column right, except on the last column. e.Handled keeps
            ' the grid from also moving by its own rule.
            If e.KeyCode = Windows.Forms.Keys.Enter And .Col <> .Cols.Count - 1 Then
                e.Handled = True
                .Row = .Row
                .Col = .Col + 1
                .Focus() : Exit Sub
            End If

            ' Delete or Alt+D removes the row and every stone in LstStone whose SubItems(13)
            ' equals the row's column 76. The scan restarts after each removal because RemoveAt
            ' shifts the later indices. SnoFill then numbers the rows again.
            If e.KeyCode = Windows.Forms.Keys.Delete Or (e.KeyCode = Windows.Forms.Keys.D AndAlso e.Modifiers = Windows.Forms.Keys.Alt) Then
                I = 0
NextRemoveAt:
                For I = 0 To LstStone.Items.Count - 1
                    If Val(LstStone.Items(I).SubItems(13).Text) = Val(.Item(.Row, 76) & "") Then LstStone.Items.RemoveAt(I) : GoTo NextRemoveAt
                Next I
                .Rows.Remove(.Row)
                SnoFill(MsfSA)
                Exit Sub
            End If

            ' Any key not handled above, when pressed on column 80, moves to the sub-product combo
            ' and runs its click handler.
            If .Col = 80 Then
                CboSASubName.Focus()
                CboSASubName_Click(CboSASubName, conset.SKClick)
            End If

        End With
    End Sub

    ''' <summary>
    ''' Enter pressed while a cell is being edited hands control back to the grid and runs the
    ''' grid's KeyDown handler. The column then moves as it would outside edit mode. F1 on column 88
    ''' opens the product list from the editor as well.
    ''' </summary>
    Private Sub MsfSalEstimate_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles MsfSA.KeyDownEdit
        With MsfSA
            If e.KeyCode = Keys.Return And .Col = .Cols.Count - 1 Then
                MsfSA.Focus()
                MsfSalEstimate_KeyDown(MsfSA, conset.E1) : Exit Sub
            End If

            If e.KeyCode = Keys.F1 And .Col = 88 Then
                FillProduct() : Exit Sub
            End If

            If e.KeyCode = Keys.Return And .Col <> .Cols.Count - 1 Then
                e.Handled = True
                MsfSA.Focus()
                MsfSalEstimate_KeyDown(MsfSA, conset.E1) : Exit Sub
            End If
        End With
    End Sub

    ''' <summary>
    ''' The return grid's keys: Delete removes the row with its stones, Escape goes on to the purchase tab.
    ''' </summary>
    Private Sub MsfSR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSR.KeyDown
        If e.KeyCode = Keys.Delete Then
            ' Stones are removed from the end of the list backwards so that a removal does not
            ' skip the next item. A stone goes when its tag id (SubItems 22) and bill text
            ' (SubItems 36) match columns 1 and 59 of the return row.
            For K As Integer = LstPurStone.Items.Count - 1 To 0 Step -1
                If LstPurStone.Items.Item(K).SubItems(22).Text = Trim(MsfSR.Item(MsfSR.Row, 1) & "") And LstPurStone.Items.Item(K).SubItems(36).Text = Trim(MsfSR.Item(MsfSR.Row, 59) & "") Then
                    LstPurStone.Items.RemoveAt(K)
                End If
            Next
            MsfSR.Rows.Remove(MsfSR.Row)
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape moves to the purchase tab, index 1, and its grid.
            TabEstimate.SelectedIndex = 1
            MsfPU.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter (as the new entry hands it on) takes the chosen counter and moves on to the sale
    ''' grid; an empty counter is refused.
    ''' </summary>
    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        ' An empty counter keeps focus on the combo with a message; otherwise entry moves to the
        ' sale grid.
        If e.KeyCode = Keys.Enter Then
            If Trim(CboCashCounter.Text) <> "" Then
                MsfSA.Focus()
            Else
                MsgBox("Please Fill CashCounter")
                CboCashCounter.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs only when ViewShowTF is True. It reads the estimate's keys from SupSalPrint.txt (as the
    ''' save and the reprint write them), then fills DataColl with its collection (CollectionEst)
    ''' and DataSalView with its lines (Estimate) and their stones (EstimateStone, StoneCalc set),
    ''' in the columns the slip layouts print.
    ''' </summary>
    Private Sub ViewShow()
        If ViewShowTF = False Then Exit Sub
        Dim Str As String = ""
        Dim XNo As Integer = 0
        Dim EstNo As Double = 0
        Dim YearControl As String = ""
        Dim EstDate As Date = DtpBillDate.Value
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        While Not EOF(1)
            XNo = XNo + 1
            ap = LineInput(1)
            If XNo = 2 Then
                EstNo = Val(Mid(ap, InStr(1, ap, ":") + 1))
            ElseIf XNo = 4 Then
                YearControl = Trim(Mid(ap, InStr(1, ap, ":") + 1))
            ElseIf XNo = 5 Then
                EstDate = CDate(Mid(ap, InStr(1, ap, ":") + 1))
            End If
        End While
        FileClose(1)


        ' Collections are summed per RecIss and flag, with the flag's detail from the main
        ' database. The COLLATE lets the flag be compared across the two databases even if their
        ' collations differ.
        Str = "select sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag where flag=c.flag COLLATE Latin1_General_CI_AI) Details from CollectionEst C where RecIssNo=@EstNo and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@EstDate group By RecIss,Flag Order by Details "
        ' One connection serves both adapters. It is opened here and closed only after the second
        ' fill.
        Dim cn As New SqlConnection(TranStr)
        cn.Open()
        Dim adapter As New SqlDataAdapter(Str, cn)
        adapter.SelectCommand.Parameters.AddWithValue("@YearControl", YearControl)
        adapter.SelectCommand.Parameters.AddWithValue("@EstNo", Val(EstNo))
        adapter.SelectCommand.Parameters.AddWithValue("@EstDate", EstDate.Date)
        Dim ds As New DataSet
        ' The table is named with Node_ID so that each workstation gets its own name.
        adapter.Fill(ds, "SKEstColView" & Node_ID)
        With DataColl
            .DataSource = Nothing
            .DataSource = ds.Tables("SKEstColView" & Node_ID)
            ' The third column, the flag code, is hidden, leaving the amounts, direction and flag
            ' details.
            .Columns(2).Visible = False
            .Visible = True
        End With

        ' Subquery templates whose {0} is filled with SubCode for item lines or StoneSubCode for
        ' stones. They walk SubProduct, Product, ProductGroup, StockGroup and StockType to get the
        ' stock type name and the karat.
        Dim StockType As String = "(select top 1 StockType from " & MAINDB & ".dbo.StockType where StockTypeCode=(select top 1 StockTypeCode from " & MAINDB & ".Dbo.Stockgroup where stockgroupcode=(select top 1 StockGroupCode from " & MAINDB & ".dbo.ProductGroup where productgroupcode=(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode=(Select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=C.{0})))))"
        Dim Karat As String = "(Select Top 1 KaratName from " & MAINDB & ".Dbo.Karat where Karat_Code=(select top 1 Karat_Code from " & MAINDB & ".dbo.StockType where StockTypeCode=(select top 1 StockTypeCode from " & MAINDB & ".Dbo.Stockgroup where stockgroupcode=(select top 1 StockGroupCode from " & MAINDB & ".dbo.ProductGroup where productgroupcode=(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode=(Select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=C.{0}))))))"
        Dim Common As String = "EstNo,EstDate,C.UpTime,C.UpStaff,C.Node_ID,GRate,SRate,BillType,RecIss,StoneLine,TagId,DealerTagID,Metal,C.ProCode,Pieces,Rate,Amount,Tax,TaxPer,Total,Remarks,OrderNo,Advance,CusCode,Discount,AmtBeforeDisc,TaxBeforeDisc," & _
            "(select Top 1 Type from " & MAINDB & ".Dbo.TagType where TagTypeCode=C.TagType) TagTypeName,(select Top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=C.Maker) VendorName," & _
            "(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator where Oper_code=C.SalesMan) SalesSHName,(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator where Oper_code=C.SalesMan) OperShName,"
        ' On received lines that are not SR, the query reads C.ProCode as a StockTypeCode, so the
        ' item name and stock type come from StockType. Other lines take the sub-product's name.
        ' PSWt is what the tag weighed more than the gross weight, and StockDays is the days from
        ' stock date to estimate date.
        Str = "select " & Common & "(case when RecIss='R' and isnull(BillType,'') not in ('SR') then (Select top 1 StockType from " & MAINDB & ".dbo.StockType where StockTypeCode=C.ProCode) else (select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=C.SubCode) end) ItemName," & _
            "(case when RecIss='R' and isnull(BillType,'') not in ('SR') then (Select top 1 StockType from " & MAINDB & ".dbo.StockType where StockTypeCode=C.ProCode) else " & String.Format(StockType, "SubCode") & " end) StockType," & String.Format(Karat, "SubCode") & " KaratName," & _
            "GrsWeight,LessWeight,NetWeight,Purity,Wastage,Wasper,Making,HM,MCfix,MCgm,MCpcs,MCper,HMfix,HMgm,HMpcs,HMper,0 Others,DiaWtCt,StnWt,DiamondAmt,StoneAmt,DiscFlag,DiscVal," & _
            "(case when isnull(TagGrsWeight,0)>isnull(GrsWeight,0) then isnull(TagGrsWeight,0)-isnull(GrsWeight,0) else 0 end) PSWt,isnull(datediff(day,StockDate,EstDate),0) StockDays,Null StoneCalc,Null DiaStone,0 Sno" & _
            " from Estimate C where EstNo=@EstNo and yearcontrol=@YearControl and isnull(de,'')<>'Y' and EstDate=@EstDate"
        ' Stones are added with zeros in the columns that belong only to item lines. StoneCalc and
        ' DiaStone are set on them, and Sno 1 against 0 on item lines puts each stone after its
        ' line.
        Str = Str & " union all select " & Common & "(select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=C.StoneSubCode) ItemName," & String.Format(StockType, "StoneSubCode") & " StockType," & String.Format(Karat, "StoneSubCode") & " KaratName," & _
            "GrsWeight,0 LessWeight,GrsWeight NetWeight,0 Purity,0 Wastage,0 Wasper,0 Making,0 HM,0 MCfix,0 MCgm,0 MCpcs,0 MCper,0 HMfix,0 HMgm,0 HMpcs,0 HMper,0 Others,DiaStnWtCt DiaWtCt,GrsWeight StnWt,0 DiamondAmt,Amount StoneAmt,Null DiscFlag,0 DiscVal," & _
            "0 PSWt,0 StockDays,StoneCalc,DiaStone,1 Sno" & _
            " from EstimateStone C where EstNo=@EstNo and yearcontrol=@YearControl and isnull(de,'')<>'Y' and EstDate=@EstDate"
        ' Rows are ordered by direction, then line, then item before its stones, which is the
        ' order the slip walks.
        Str = Str & " Order by RecIss,StoneLine,Sno "
        Dim adapter1 As New SqlDataAdapter(Str, cn)
        adapter1.SelectCommand.Parameters.AddWithValue("@YearControl", YearControl)
        adapter1.SelectCommand.Parameters.AddWithValue("@EstNo", Val(EstNo))
        adapter1.SelectCommand.Parameters.AddWithValue("@EstDate", EstDate.Date)
        Dim ds1 As New DataSet
        adapter1.Fill(ds1, "SKEstSalView" & Node_ID)
        cn.Close()
        With DataSalView
            .DataSource = Nothing
            .DataSource = ds1.Tables("SKEstSalView" & Node_ID)
            .Visible = True
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' The weight savings called in (LstChit) against this estimate's gold lines: each account's
    ''' saved weight (SavMaster.CWeight) is set against the gold net weight still open, and the
    ''' wastage its scheme allows on that weight (CWasPer) is valued at the gold rate. MsfChit gets
    ''' a row an account and a total row (the save writes all rows but the last to SalesChitWast);
    ''' the total value is the chit discount.
    ''' </summary>
    Private Sub FillChitScheme()
        Dim I As Integer
        Dim GoldWt, TotWt, TotWas, TotVal As Double
        ' Gold weight is the sum of column 5 (net weight) over sale rows whose metal column 42 is
        ' "G".
        For I = 1 To MsfSA.Rows.Count - 1
            If UCase(Trim(MsfSA.Item(I, 42) & "")) = "G" Then GoldWt = GoldWt + Val(MsfSA.Item(I, 5) & "")
        Next
        With MsfChit
            ' The chit grid is cut back to its header row before being filled again.
            .Rows.Count = 1
            For I = 0 To LstChit.Items.Count - 1
                Dim SavWt As Double = 0, WasPer As Double = 0
                ' Each chit's saved weight and wastage percent are read by its savings number, the
                ' list's second column. A missing or deleted account reads as zero.
                Dim Rs As SqlDataReader = SKReader("Select * from SavMaster where SavNo=@SavNo and isnull(de,'')<>'Y'", TranCon, "@SavNo", Trim(LstChit.Items(I).SubItems(1).Text))
                If Rs.Read Then
                    SavWt = Val(Rs("CWeight") & "")
                    WasPer = Val(Rs("CWasPer") & "")
                End If
                Rs.Close()
                ' An account with no saved weight gets no row.
                If SavWt = 0 Then Continue For
                ' Each account is set against the gold still open, in list order. With 15 g of
                ' gold and accounts of 10 g and 8 g, the first takes 10 g and the second 5 g. At
                ' 10% the wastage is 1.000 g and 0.500 g, worth 6000.00 and 3000.00 at a gold rate
                ' of 6000.
                Dim AdjtWt As Double = Math.Min(SavWt, GoldWt)
                GoldWt = GoldWt - AdjtWt
                Dim Wast As Double = Val(Format(AdjtWt * WasPer / 100, "0.000"))
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = .Row
                .Item(.Row, 1) = Trim(LstChit.Items(I).SubItems(1).Text)
                .Item(.Row, 2) = Format(SavWt, "0.000")
                .Item(.Row, 3) = Format(WasPer, "0.000")
                .Item(.Row, 5) = Format(Wast, "0.000")
                .Item(.Row, 7) = Format(Wast * Val(TxtGoldRate.Text), "0.00")
                .Item(.Row, 11) = Format(WasPer, "0.000")
                .Item(.Row, 12) = Format(Val(TxtGoldRate.Text), "0.00")
                .Item(.Row, 13) = Format(AdjtWt, "0.000")
                ' The totals add the rounded cell values, so the total value matches the sum of
                ' the printed rows.
                TotWt = TotWt + AdjtWt : TotWas = TotWas + Wast : TotVal = TotVal + Val(.Item(.Row, 7) & "")
            Next
            ' The total row is added even when no account gave a row. A zero total then leaves the
            ' chit discount blank.
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Item(.Row, 1) = "TOTAL"
            .Item(.Row, 5) = Format(TotWas, "0.000")
            .Item(.Row, 7) = Format(TotVal, "0.00")
            .Item(.Row, 13) = Format(TotWt, "0.000")
        End With
        TxtChitDiscount.Text = IIf(TotVal = 0, "", Format(TotVal, "0.00"))
    End Sub

    ''' <summary>
    ''' The estimate slip of the SRRD0 group: EstPrint.txt from the rows of DataSalView (the sales,
    ''' then what is received), each line's stones within its amount, the totals and the balance,
    ''' printed through EstimatePrint.Bat as the other layouts print it.
    ''' </summary>
    Private Sub RecPrintSRRD0()
        Dim GridVw As DataGridView = Me.DataSalView
        Dim Tot(1) As Double
        Dim R, K As Integer
        Dim RecIss() As String = {"I", "R"}
        ' The slip is written to EstPrint.txt on file number 1. The Chr(27) sequences are written
        ' as they are for the printer.
        FileOpen(1, SKCurDir & "\EstPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
        Try
        PrintLine(1, Chr(27) & "! " & Space(2) & "ESTIMATE SLIP" & Chr(27) & "!" & Chr(2))
        PrintLine(1, "")
        ' The date, time and rates come from the first grid row, so the grid must hold at least
        ' one row of the estimate.
        PrintLine(1, "DATE : " & Format(GridVw("EstDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & GridVw("UpTime", 0).Value)
        PrintLine(1, "RATE : GOLD : " & LSet(Format(Val(GridVw("GRATE", 0).Value & ""), "0.00"), 11) & "  SILVER : " & Format(Val(GridVw("SRATE", 0).Value & ""), "0.00"))
        For K = 0 To 1
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, IIf(K = 0, "SALES", "RECEIVED"))
            PrintLine(1, "DESC                 PCS    WEIGHT     AMOUNT")
            PrintLine(1, "----------------------------------------------")
            ' The loop stops one short of RowCount, leaving out the grid's last row. K = 0 prints
            ' the issued lines under SALES, and K = 1 the received ones.
            For R = 0 To GridVw.RowCount - 2
                ' Stone rows (StoneCalc set) are skipped, because each line prints its stone and
                ' diamond amounts under itself as ST/DIA.
                If UCase(Trim(GridVw("RecIss", R).Value & "")) <> RecIss(K) Or Trim(GridVw("StoneCalc", R).Value & "") <> "" Then Continue For
                PrintLine(1, LSet(Trim(GridVw("ItemName", R).Value & "") & " " & Trim(GridVw("TagId", R).Value & ""), 20) & RSet(Val(GridVw("Pieces", R).Value & ""), 5) & RSet(Format(Val(GridVw("NetWeight", R).Value & ""), "0.000"), 10) & RSet(Format(Val(GridVw("Total", R).Value & ""), "0.00"), 11))
                If Val(GridVw("StoneAmt", R).Value & "") + Val(GridVw("DiamondAmt", R).Value & "") <> 0 Then PrintLine(1, "  ST/DIA" & Space(27) & RSet(Format(Val(GridVw("StoneAmt", R).Value & "") + Val(GridVw("DiamondAmt", R).Value & ""), "0.00"), 11))
                If Val(GridVw("Tax", R).Value & "") <> 0 Then PrintLine(1, "  TAX" & Space(30) & RSet(Format(Val(GridVw("Tax", R).Value & ""), "0.00"), 11))
                ' Each section's total is the sum of its lines' Total. The balance is sales less
                ' received: 65000.00 - 20000.00 prints 45000.00.
                Tot(K) = Tot(K) + Val(GridVw("Total", R).Value & "")
            Next
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, LSet("TOTAL", 35) & RSet(Format(Tot(K), "0.00"), 11))
        Next
        PrintLine(1, "----------------------------------------------")
        PrintLine(1, LSet("BALANCE", 35) & RSet(Format(Tot(0) - Tot(1), "0.00"), 11))
        PrintLine(1, "----------------------------------------------")
        PrintLine(1, "[EstNo-" & Trim(GridVw.Item("EstNo", 0).Value & "") & "]" & "    [" & Trim(GridVw.Item("Node_ID", 0).Value & "") & "]")
        PrintLine(1, "")
        PrintLine(1, Chr(27) & "i")
        Finally
            FileClose(1)
        End Try
        ' The batch file is written only when it does not exist. It types EstPrint.txt to Prn, and
        ' Shell runs it without waiting for it to finish.
        If Dir(SKCurDir & "\EstimatePrint.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, SKCurDir & "\EstimatePrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type " & Chr(34) & SKCurDir & "\EstPrint.txt" & Chr(34) & ">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        Shell(Chr(34) & SKCurDir & "\EstimatePrint.Bat" & Chr(34))
        GridVw = Nothing
    End Sub

    ''' <summary>
    ''' Sets the screen's lists and settings as its siblings do (the branch and cash counter of this
    ''' workstation, the transaction types, stone settings and rate methods), then starts a new
    ''' estimate.
    ''' </summary>
    Private Sub FrmEstimate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250 : Me.Height = 600
        SubProductWiseWastage = False
        ' Sub-product-wise wastage is on only when the parameter reads "Y". FillWastate then
        ' matches slabs on the sub-product instead of the product.
        If UCase(Trim(SKPARAMCONTROL("SUBPRODUCTWISEWASTAGE", "PARAMTEXT"))) = "Y" Then SubProductWiseWastage = True
        ' StrEstimate is the estimate database prefix: the ESTIMATECODE text plus the last four
        ' characters of TRANDB, then ".Dbo.". "EST" with "SALES2627" gives "EST2627.Dbo.", and
        ' with no code it is TRANDB itself. A server parameter adds "[server]." in front.
        StrEstimate = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
        If Trim(StrEstimate) <> "" Then
            StrEstimate = StrEstimate & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) + ".Dbo."
        Else
            StrEstimate = TRANDB + ".Dbo."
        End If
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            StrEstimate = "[" & SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "]." & StrEstimate
        End If
        With CboTransactionType
            .Items.Clear()
            .Items.Add("SALES")
            .Items.Add("PURCHASE")
            .Items.Add("SALES RETURN")
            .Text = .Items(0)
        End With
        With CboCashExchange
            .Items.Clear()
            .Items.Add("CASH")
            .Items.Add("EXCHANGE")
        End With
        ' The branch list holds only the branch of this workstation's active cash counter, and the
        ' counter list only this node's active counters.
        CboBranch = SKFillCombo(CboBranch, "select Branch Name,BranchCode Code from Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter with (nolock) where node_id=@Node_ID and isnull(Active,'')<>'N')", MainCon, "", "@Node_ID", Trim(Node_ID))
        CboCashCounter = SKFillCombo(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter with (nolock) where isnull(Active,'')<>'N' and node_id=@Node_ID", MainCon, "", "@Node_ID", Trim(Node_ID))
        With CboSettings
            .Items.Clear()
            .Items.Add("NONE")
            .Items.Add("OPEN")
            .Items.Add("CLOSE")
            .Text = .Items(0)
        End With
        With CboMethod
            .Items.Clear()
            .Items.Add("By %")
            .Items.Add("By Rate")
        End With
        ' RadioNew is checked and its click run, so the screen opens on a new estimate.
        RadioNew.Checked = True
        RadioNew_Click(RadioNew, e)
    End Sub

    Private Sub FrmEstimate_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Closing brings back the main window's picture and view.
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub

    ' Entering a field colours it, as the screen's other fields do; the lists drop open.
    Private Sub FocusColour(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter, TxtStAmtP.Enter, TxtStPcsP.Enter, TxtStRateP.Enter, TxtStTaxs.Enter, TxtStTaxsP.Enter, TxtStWtP.Enter, TxtStaffName.Enter
        ' Entering any of these fields calls BackColorSk with 1; TxtStaffName calls it with 0 on
        ' leaving.
        BackColorSk(sender, 1)
    End Sub

    Private Sub ListColour(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPCWP.Enter, CboStSizeP.Enter
        ' F4 sent on entry drops the list open, so the choices show without a click.
        BackColorSk(sender, 1) : SendKeys.Send("{F4}")
    End Sub

    Private Sub TxtStaffName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStaffName.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBranch_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.GotFocus
        SendKeys.Send("{f4}")
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' An empty branch is refused and keeps focus; otherwise entry moves to the cash
            ' counter.
            If Trim(CboBranch.Text) <> "" Then CboCashCounter.Focus() Else MsgBox("Please Fill BranchName") : CboBranch.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The stone entry of the purchase tab, field by field with Enter: sub-product, size, unit,
    ''' pieces, weight, rate (the amount is the pieces or the weight at the rate), tax (added to the
    ''' amount); Enter on the amount puts the stone on LstPurStone.
    ''' </summary>
    Private Sub CboStSubcodeP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStSubcodeP.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The stone's sub-product must be filled before entry moves to its size.
            If Trim(CboStSubcodeP.Text) = "" Then MsgBox("Fill Ston Sub ProName") Else CboStSizeP.Focus()
        End If
    End Sub

    Private Sub CboStSizeP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStSizeP.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboPCWP.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 lists the active sizes, with "NONE" as an extra entry.
            CboStSizeP = FillComboBox1(CboStSizeP, "select SizeName Name,sizeCode Code from SizeMaster with (nolock) where isnull(Active,'')<>'N' order by SizeName", MainCon, "NONE", 1)
        End If
    End Sub

    Private Sub CboPCWP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPCWP.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Entry does not move on from an empty unit.
            If Trim(CboPCWP.Text) = "" Then Exit Sub
            TxtStPcsP.Focus()
        End If
    End Sub

    Private Sub TxtStPcsP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStPcsP.KeyDown
        If e.KeyCode = Keys.Enter Then TxtStWtP.Focus()
    End Sub

    Private Sub TxtStWtP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStWtP.KeyDown
        If e.KeyCode = Keys.Enter Then TxtStRateP.Focus()
    End Sub

    Private Sub TxtStRateP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStRateP.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A unit starting with "P" prices by pieces, and any other unit by weight. For
            ' example, 12 pieces at 50 give 600.00 and 0.450 at 2000 gives 900.00. The amount with
            ' tax is the amount plus whatever is in the tax box.
            If UCase(Mid(Trim(CboPCWP.Text), 1, 1)) = "P" Then
                TxtStAmtWOTaxP.Text = Format(Val(Val(TxtStPcsP.Text) * Val(TxtStRateP.Text)), "0.00")
            Else
                TxtStAmtWOTaxP.Text = Format(Val(Val(TxtStWtP.Text) * Val(TxtStRateP.Text)), "0.00")
            End If
            TxtStAmtP.Text = Format(Val(TxtStAmtWOTaxP.Text) + Val(TxtStTaxsP.Text), "0.00")
            TxtStTaxsP.Focus()
        End If
    End Sub

    Private Sub TxtStTaxsP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStTaxsP.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The amount is worked out again with the tax as entered, so a changed tax shows in
            ' the amount.
            TxtStAmtP.Text = Format(Val(TxtStAmtWOTaxP.Text) + Val(TxtStTaxsP.Text), "0.00")
            TxtStAmtP.Focus()
        End If
    End Sub

    ''' <summary>The sale stone's tax: Enter adds it to the amount and moves on to the amount.</summary>
    Private Sub TxtStTaxs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStTaxs.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The sale stone's amount is the amount before tax plus the tax box.
            TxtStAmt.Text = Format(Val(TxtStAmtWOTax.Text) + Val(TxtStTaxs.Text), "0.00")
            TxtStAmt.Focus()
        End If
    End Sub

    ''' <summary>The purchase stones' list: Escape goes back to the stone's product, Delete removes the chosen stone.</summary>
    Private Sub LstStP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstStP.KeyDown
        With LstStP
            If e.KeyCode = Keys.Escape Then
                CboStProcodeP.Focus()
            ElseIf e.KeyCode = Keys.Delete And .SelectedItems.Count > 0 Then
                ' Delete removes the selected stone. The remaining items are numbered again from
                ' 1, and calcS runs after the removal.
                .SelectedItems(0).Remove()
                For i As Integer = 1 To .Items.Count
                    .Items(i - 1).Text = i
                Next
                calcS()
            End If
        End With
    End Sub

    Private Sub CboSubProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubProduct.KeyDown
        If e.KeyCode = Keys.Enter Then
            cmdSR.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 fills the list with names only and drops it open.
            CboSubProduct = FillComboBoxNormal(CboSubProduct, "Select SubProName Name from SubProduct with (nolock) where isnull(Active,'')<>'N' Order by Name", MainCon, "")
            SendKeys.Send("{F4}")
        End If
    End Sub

    ''' <summary>A sub-product picked for the sales-return search goes on to the search button.</summary>
    Private Sub CboSubProduct_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProduct.SelectedIndexChanged
        ' The move happens only while the combo has focus, so filling it from code does not move
        ' focus to the search button.
        If CboSubProduct.Focused Then cmdSR.Focus()
    End Sub

    ''' <summary>
    ''' The list of estimates: a row picked (RowColChange) loads that estimate; Escape closes the
    ''' list and starts a new estimate; the list takes no typing.
    ''' </summary>
    Private Sub MsfView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfView.KeyDown
        ' Escape hides the list and clears ViewShowTF, so ViewShow does nothing afterwards, then
        ' starts a new estimate.
        If e.KeyCode = Keys.Escape Then
            MsfView.Visible = False
            ViewShowTF = False
            RadioNew_Click(RadioNew, SKClick)
        End If
    End Sub

    Private Sub MsfView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfView.Click
        MsfView.Focus()
    End Sub

    Private Sub MsfView_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MsfView.KeyPress
        ' Typing is swallowed both in the grid and in its cell editor, so the list cannot be
        ' changed.
        e.Handled = True
    End Sub

    Private Sub MsfView_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles MsfView.KeyPressEdit
        e.Handled = True
    End Sub

    Private Sub MsfView_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles MsfView.KeyDownEdit
        ' In the editor, Escape is handed to the grid's handler; other keys are swallowed.
        If e.KeyCode = Keys.Escape Then MsfView_KeyDown(MsfView, New KeyEventArgs(Keys.Escape)) Else e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter takes the staff's short name (a wrong one is refused) and saves the estimate, as
    ''' Escape on the purchase grid does.
    ''' </summary>
    Private Sub TxtStaffName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStaffName.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(TxtStaffName.Text) <> "" Then
                ' A non-empty short name must match an operator who is neither deleted nor
                ' retired. An empty name skips the check and saves without staff.
                Dim DRStaff As SqlDataReader = SKReader("Select * from Operator with (nolock) where Oper_ShName=@ShName and isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y'", MainCon, "@ShName", Trim(TxtStaffName.Text))
                Dim Found As Boolean = DRStaff.Read
                DRStaff.Close()
                If Not Found Then MsgBox("Invalid Staff Name Kindly Check") : Exit Sub
            End If
            ' The Save button is enabled, and then its handler is called directly.
            cmdSave.Enabled = True
            cmdSave_Click(cmdSave, SKClick)
        End If
    End Sub
End Class
