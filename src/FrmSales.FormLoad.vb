' Prepares the sales form when it loads, before the user enters any bill. It sets the form's size
' and colours, flags and defaults from the company code and from SKPARAMCONTROL parameters, and
' builds the estimate database prefix and connection string. It then fills the combo boxes from
' fixed lists, from the main connection (MainCon) and from the transaction connection (TranCon),
' restricted to the user's access rights and this node's cash counter. Last, it reads the current
' session date, which sets the bill date and the view date range, sets DateValid, and closes the
' form when the date query returns no row.
Imports System.Data.SqlClient

Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    Private Sub FrmSales_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim cmd As SqlClient.SqlDataReader
        Dim dc As New Color
        Dim BranchFromCombo As Boolean = False

        Me.Width = 1250
        Me.Height = 600

        ' For the listed company codes, the background image is removed and a flat pink colour is
        ' used instead.
        If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRR86" Then
            Me.BackgroundImage = Nothing
            Me.BackColor = Color.FromArgb(255, 192, 255)
        End If

        ' StockBranch is fixed at 1 or 4 for these codes; all other codes take it from the branch
        ' combo.
        If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or _
            UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Then
            StockBranch = 1
        ElseIf UCase(Trim(compcode)) = "SRRL0" Then
            StockBranch = 4
        Else
            ' Takes the text after the first backtick and converts it with Val, so "MAIN`3" gives
            ' 3. With no backtick, InStr returns 0, Mid starts at 1 and Val parses the leading
            ' digits of the whole text, or gives 0.
            StockBranch = Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
            ' The value is read again from the counter's branch once the combo is filled.
            BranchFromCombo = True
        End If


        ' The manual bill number option is shown for only two codes, and it always starts
        ' unchecked.
        If UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "RRRRR" Then
            ChkManualBillNo.Checked = False
            ChkManualBillNo.Visible = True
            ChkManualBillNo.Refresh()
        Else
            ChkManualBillNo.Checked = False
            ChkManualBillNo.Visible = False
            ChkManualBillNo.Refresh()
        End If

        BottomPrintText = Trim(SKPARAMCONTROL("SUPSALBOTPRINT", "ParamText"))

        SubProductWiseWastage = False
        ' Each flag below starts False and becomes True only when its parameter, trimmed and
        ' upper-cased, is exactly "Y". Blank or other values leave it off.
        If UCase(Trim(SKPARAMCONTROL("SUBPRODUCTWISEWASTAGE", "PARAMTEXT"))) = "Y" Then SubProductWiseWastage = True

        CashDenominationAllowYN = False
        If UCase(Trim(SKPARAMCONTROL("CASHDENOMINATIONSALES", "PARAMTEXT"))) = "Y" Then CashDenominationAllowYN = True

        PurchaseBillNoSeperate = False
        If UCase(Trim(SKPARAMCONTROL("PURCHASEBILLNOSEPERATE", "PARAMTEXT"))) = "Y" Then PurchaseBillNoSeperate = True
        SRBillNoSeperate = False
        If UCase(Trim(SKPARAMCONTROL("SALESRETURNBILLNOSEPERATE", "PARAMTEXT"))) = "Y" Then SRBillNoSeperate = True

        SRStockAutoPlusStock = False
        If UCase(Trim(SKPARAMCONTROL("SALESRETURNSTOCKPLUS", "PARAMTEXT"))) = "Y" Then SRStockAutoPlusStock = True

        PartlySalesAutoPlusStock = False
        If UCase(Trim(SKPARAMCONTROL("PARTLYSALESSTOCKPLUS", "PARAMTEXT"))) = "Y" Then PartlySalesAutoPlusStock = True

        ProductWiseDisc = False
        If UCase(Trim(SKPARAMCONTROL("PRODUCTDISCINSALES", "PARAMTEXT"))) = "Y" Then ProductWiseDisc = True

        CashReceivedLimit = 0
        ' Val turns a blank or non-numeric parameter into 0.
        CashReceivedLimit = Val(Trim(SKPARAMCONTROL("CASHRECEIVEDLIMIT", "PARAMLONG")))

        TaxBreakUpPrint = True
        ' Unlike the flags above, this one defaults to True, and only an "N" parameter turns it
        ' off.
        If UCase(Trim(SKPARAMCONTROL("TAXBREAKUPINSALESPRINT", "PARAMTEXT"))) = "N" Then TaxBreakUpPrint = False

        ''Concate Estimate Database Name
        StrEstimate = ""
        StrEstServer = ""
        StrEstTranDB = ""
        StrEstimate = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
        ' The estimate database name is the ESTIMATECODE parameter plus the last four characters
        ' of TRANDB. For example, "EST" with "TRX0001" gives StrEstTranDB "EST0001" and the prefix
        ' "EST0001.Dbo.". With no code, the transaction database itself is used.
        If Trim(StrEstimate) <> "" Then
            StrEstTranDB = StrEstimate + Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3)
            StrEstimate = StrEstimate + Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) + ".Dbo."
        Else
            StrEstimate = TRANDB + ".Dbo."
            StrEstTranDB = TRANDB
        End If

        StrEstServer = Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText"))
        If Trim(StrEstServer) <> "" Then
            ' With an estimate server set, the prefix becomes a bracketed server name plus the
            ' database, for example "[S2].EST0001.Dbo.". Without one, the current server name is
            ' kept for the replacement below.
            StrEstimate = "[" + StrEstServer + "]." + StrEstimate
        Else
            StrEstServer = server
        End If
        RTranStr = TmpStrConnectionString
        ' Replaces the first occurrence of "=!=" followed by the trimmed server name with the
        ' estimate server. The marker is dropped in the same step. Binary compare makes the match
        ' case-sensitive.
        RTranStr = Replace(RTranStr, "=!=" + Trim(server), StrEstServer, 1, , CompareMethod.Binary)
        ' Swaps the first, case-sensitive match of the main database name for the estimate
        ' transaction database name.
        RTranStr = Replace(RTranStr, Trim(MAINDB), Trim(StrEstTranDB), 1, , CompareMethod.Binary)

        With CboCategoryCus
            .Items.Clear()
            .Items.Add("CUSTOMER")
            .Text = .Items(0)
        End With
        With CboSalutation
            .Items.Clear()
            .Items.Add("Mr")
            .Items.Add("Mrs")
            .Items.Add("M/s")
            .Items.Add("Miss")
            .Items.Add("Dr")
            .Items.Add("Master")
            .Items.Add("Baby")
            .Items.Add("Mr/Mrs")
            ' The empty entry lets the user leave the salutation blank, and it is also the
            ' starting text.
            .Items.Add("")
            .Text = ""
        End With

        With CboTaxType
            .Items.Clear()
            .Items.Add("LOCAL GST")
            .Items.Add("OTHERSTATE")
            .Items.Add("EXEMPTED")
            .Text = .Items(0)
        End With

        With CboTransactionType
            .Items.Clear()
            .Items.Add("SALES")
            .Items.Add("SALES RETURN")
            .Text = .Items(0)
        End With

        With CboCashExchange
            .Items.Clear()
            .Items.Add("CASH")
            .Items.Add("EXCHANGE")
            ' Index 1 makes EXCHANGE the default choice.
            .Text = .Items(1)
        End With

        ' GSTNO is cleared first, so codes outside both groups end with an empty value.
        GSTNO = ""

        If UCase(Trim(compcode)) = "SRRV0" _
            Or UCase(Trim(compcode)) = "SRR11" _
            Or UCase(Trim(compcode)) = "SRRAQ" _
            Or UCase(Trim(compcode)) = "SRRAR" _
            Or UCase(Trim(compcode)) = "SRRA0" Then

            GSTNO = "33AAAAA0000A1Z5"
        ElseIf UCase(Trim(compcode)) = "SRR69" _
            Or UCase(Trim(compcode)) = "SRR70" _
            Or UCase(Trim(compcode)) = "SRR87" _
            Or UCase(Trim(compcode)) = "SRR88" Then

            GSTNO = "33BBBBB1111B1Z6"
        End If

        With CboOnlineType
            .Items.Clear()
            .Items.Add("SALES")
            .Text = .Items(0)
        End With

        With CboViewType
            .Items.Clear()
            .Items.Add("SALES")
            .Text = .Items(0)
        End With

        ' Lists only the active branch of the active cash counter registered for this machine's
        ' Node_ID. The result holds one entry or none.
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter with (nolock) where node_id='" + Trim(Node_ID) + "' and isnull(active,'')<>'N')", MainCon, "")
        ' When the branch came from the combo, it is read again from the first filled item.
        If BranchFromCombo And CboBranch.Items.Count > 0 Then StockBranch = CodePart(CboBranch.Items(0).ToString())

        CboBranchV = FillComboBox(CboBranchV, "select Branch Name,BranchCode Code from Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter with (nolock) where node_id='" + Trim(Node_ID) + "' and isnull(active,'')<>'N')", MainCon, "")
        If CboBranchV.Items.Count > 0 Then
            CboBranchV.Text = CboBranchV.Items(0)
        End If
        CboOccupation = FillComboBoxNormal(CboOccupation, "Select Occupation as Area from Params with (nolock) where isnull(Occupation,'')<>'' and isnull(Active,'')<>'N'  Order By Occupation", MainCon, "")
        ' The blank entry is appended after the database rows, so it sits at the end of the list.
        CboOccupation.Items.Add("")

        CboBranchV.Visible = True

        ' When CREDITCARDCODES is set, it is appended as a list filter, so "1,5" adds "and
        ' isnull(Code,0) in(1,5)". When it is blank, every active card bank with flag R or CH is
        ' listed.
        CboCreditCard = FillComboBox1(CboCreditCard, "Select BankName Name,BankAcCode code from BankMaster with (nolock) where isnull(Active,'')<>'N' and isnull(BankAcCode,0)<>0 and isnull(flag,'') in('R','CH') " & IIf(Trim(SKPARAMCONTROL("CREDITCARDCODES", "ParamText")) = "", "", " and isnull(Code,0) in(" & Trim(SKPARAMCONTROL("CREDITCARDCODES", "ParamText")) & ")") & " order by BankName", MainCon, "", 1)
        CboBank = FillComboBox1(CboBank, "Select BankName Name,BankAcCode code from BankMaster with (nolock) where isnull(Active,'')<>'N' and isnull(BankAcCode,0)<>0 and isnull(flag,'') in('Q','O','DD','NE','RT','WO') order by BankName", MainCon, "", 1)
        ' Cheque bank names come from distinct Remarks1 values of earlier cheque collections in
        ' the transaction database, not from the bank master.
        CboChequeBank = FillComboBoxNormal(CboChequeBank, "Select Distinct Remarks1 Name from Collection with (nolock) where isnull(de,'')<>'Y' and Flag='Q' Order by Name", TranCon, "")
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from cashcounter with (nolock) where isnull(Active,'')<>'N' and node_id='" + Trim(Node_ID) + "'", MainCon, "")

        With CboTransactionType
            .Items.Clear()
            ' Rebuilds the transaction type list from scratch, adding each type only when SKAccess
            ' allows its code for the current user. Val gives 0 for a non-numeric user code label.
            If SKAccess("SK25", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = True Then .Items.Add("SALES")
            If SKAccess("SK26", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = True Then .Items.Add("PURCHASE")
            If SKAccess("SK27", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = True Then .Items.Add("SALES RETURN")
            If SKAccess("SK28", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = True Then .Items.Add("EXCHANGE")
            If SKAccess("SK29", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = True Then .Items.Add("ORDER BOOKING")
            If SKAccess("SK30", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = True Then .Items.Add("ORDER DELIVERY")
            If SKAccess("SK31", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = True Then .Items.Add("OTHER ISSUE")
            If SKAccess("SK32", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = True Then .Items.Add("MELTING")
            If SKAccess("SK33", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = True Then .Items.Add("DEALER RETURN")
            If SKAccess("SK34", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = True Then .Items.Add("BRANCH ISSUE")
            If SKAccess("SK35", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = True Then .Items.Add("REPAIR BOOKING")
            If SKAccess("SK36", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = True Then .Items.Add("REPAIR DELIVERY")
        End With

        With CboSettings
            .Items.Clear()
            .Text = ""
            .Items.Add("NONE")
            .Items.Add("OPEN")
            .Items.Add("CLOSE")
            .Text = .Items(0)
        End With

        With CboMethod
            .Items.Clear()
            .Items.Add("By %")
            .Items.Add("By Rate")
            ' For these codes, "By Rate" is preselected. Other codes get no text set here.
            If (UCase(Trim(compcode)) = "SRRV0" _
                    Or UCase(Trim(compcode)) = "SRR11" _
                    Or UCase(Trim(compcode)) = "SRRAQ" _
                    Or UCase(Trim(compcode)) = "SRRAR" _
                    Or UCase(Trim(compcode)) = "SRRA0" _
                    Or UCase(Trim(compcode)) = "SRRD0" _
                    Or UCase(Trim(compcode)) = "SRRB4" _
                    Or UCase(Trim(compcode)) = "SRRB5" _
                    Or UCase(Trim(compcode)) = "SRRR0" _
                    Or UCase(Trim(compcode)) = "SRRA4" _
                    Or UCase(Trim(compcode)) = "SRRE8" _
                    Or UCase(Trim(compcode)) = "SRRH0" _
                    Or UCase(Trim(compcode)) = "SRRI0" _
                    Or UCase(Trim(compcode)) = "SRRC8" _
                    Or UCase(Trim(compcode)) = "AEJ12" _
                    Or UCase(Trim(compcode)) = "SRRB8" _
                    Or UCase(Trim(compcode)) = "SRRC7" _
                    Or UCase(Trim(compcode)) = "SRRD4" _
                    Or UCase(Trim(compcode)) = "SRRC9" _
                    Or UCase(Trim(compcode)) = "SRRB1" _
                    Or UCase(Trim(compcode)) = "SRRC4" _
                    Or UCase(Trim(compcode)) = "SRRB7" _
                    Or UCase(Trim(compcode)) = "SRRB2" _
                    Or UCase(Trim(compcode)) = "SRRD8" _
                    Or UCase(Trim(compcode)) = "SRRE5" _
                    Or UCase(Trim(compcode)) = "SRRE1" _
                    Or UCase(Trim(compcode)) = "IIIII" _
                    Or UCase(Trim(compcode)) = "RRRRR" _
                    Or UCase(Trim(compcode)) = "JJJJJ" _
                    Or UCase(Trim(compcode)) = "SRRD9" _
                    Or UCase(Trim(compcode)) = "SRRB6" _
                    Or UCase(Trim(compcode)) = "SRRP0" _
                    Or UCase(Trim(compcode)) = "SRRA7" _
                ) Then
                .Text = .Items(1)
            End If
        End With

        ' Only users for whom SKVisible allows SK40 may change the bill date; for everyone else it
        ' stays fixed to the session date set below.
        If SKVisible("SK40", Val(frmSKSUNMAIN.lblusercode.Text)) = True Then
            DtpBillDate.Enabled = True
        Else
            DtpBillDate.Enabled = False
        End If

        ButtonColors()
        SkTimer.Enabled = True
        ' Simulates a click on the New option, so its handler puts the form into new-entry mode
        ' before the session date is read.
        RadioNew.PerformClick()

        ' Takes the latest session date for project code 4 from the transaction database.
        cmd = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        If cmd.Read Then
            ' Appending "" turns a NULL Max, as from an empty DateSession table, into an empty
            ' string, so that case reports failure without closing the form.
            If Trim(cmd!Dates & "") <> "" Then
                ' The "dd/MMM/yyyy" format drops any time part before the value is converted back
                ' into each date control and into StrDate.
                DtpBillDate.Value = Format(cmd.Item("Dates"), "dd/MMM/yyyy")
                DtpView.Value = Format(DtpBillDate.Value, "dd/MMM/yyyy")
                DtpViewTo.Value = Format(DtpBillDate.Value, "dd/MMM/yyyy")
                StrDate = Format(cmd.Item("Dates"), "dd/MMM/yyyy")
                DateValid = True
                MsgBox("Current Date is " + Format(cmd.Item("Dates"), "dd/MMM/yyyy"))
            Else
                MsgBox("Date Session Failed")
                DateValid = False
            End If
        Else
            ' When the query returns no row at all, the form is closed after the message.
            MsgBox("Date Session Failed")
            Me.Close()
        End If


    End Sub

End Class
