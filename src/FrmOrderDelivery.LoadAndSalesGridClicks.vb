' Sets up the order-delivery form when it loads and keeps its clock and metal rates current. The
' Load handler reads parameter flags through SKPARAMCONTROL, fills the bank, branch and counter
' lists from MainCon and TranCon, builds the estimate database prefix and connection string, then
' fixes the bill date from the date session. SkTimer is switched on during Load. Each tick
' refreshes the time and the gold, silver and platinum rates, and closes the form once DateValid
' is False. StockBranch is worked out both before and after CboBranch is filled.
Imports System.Data.SqlClient

Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    Private Sub FrmOrderDelivery_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 600
        ' The listed company codes use stock branch 1, and one code uses 4. Any other code takes
        ' the number after the backtick in CboBranch.Text, so "MAIN`3" gives 3. Text without a
        ' backtick makes InStr return 0, so Val reads the whole text and "MAIN" gives 0.
        If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRR86" Then
            StockBranch = 1
        ElseIf UCase(Trim(compcode)) = "SRRL0" Then
            StockBranch = 4
        Else
            StockBranch = Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
        End If

        BottomPrintText = Trim(SKPARAMCONTROL("SUPSALBOTPRINT", "ParamText"))
        SubProductWiseWastage = False
        ' Each flag stays False unless its parameter reads "Y" after trimming and upper-casing, so
        ' a blank or missing value keeps the default.
        If UCase(Trim(SKPARAMCONTROL("SUBPRODUCTWISEWASTAGE", "PARAMTEXT"))) = "Y" Then SubProductWiseWastage = True
        CashDenominationAllowYN = False
        If UCase(Trim(SKPARAMCONTROL("CASHDENOMINATIONSALES", "PARAMTEXT"))) = "Y" Then CashDenominationAllowYN = True
        SRStockAutoPlusStock = False
        If UCase(Trim(SKPARAMCONTROL("SALESRETURNSTOCKPLUS", "PARAMTEXT"))) = "Y" Then
            SRStockAutoPlusStock = True
        End If
        PartlySalesAutoPlusStock = False
        If UCase(Trim(SKPARAMCONTROL("PARTLYSALESSTOCKPLUS", "PARAMTEXT"))) = "Y" Then
            PartlySalesAutoPlusStock = True
        End If
        CashReceivedLimit = 0
        ' Val turns a blank parameter into 0.
        CashReceivedLimit = Val(Trim(SKPARAMCONTROL("CASHRECEIVEDLIMIT", "PARAMLONG")))
        TaxBreakUpPrint = True
        ' Tax break-up printing works the other way: it is on by default and only "N" turns it
        ' off.
        If UCase(Trim(SKPARAMCONTROL("TAXBREAKUPINSALESPRINT", "PARAMTEXT"))) = "N" Then TaxBreakUpPrint = False

        ' When CREDITCARDCODES holds a list such as "1,4", it is pasted in as "and isnull(Code,0)
        ' in(1,4)". A blank list adds no filter, so every active card bank is offered.
        CboCreditCard = FillComboBox1(CboCreditCard, "Select BankName Name,BankAcCode code from BankMaster with (nolock) where isnull(Active,'')<>'N' and isnull(BankAcCode,0)<>0 and isnull(flag,'') in('R','CH') " & IIf(Trim(SKPARAMCONTROL("CREDITCARDCODES", "ParamText")) = "", "", " and isnull(Code,0) in(" & Trim(SKPARAMCONTROL("CREDITCARDCODES", "ParamText")) & ")") & " order by BankName", MainCon, "", 1)
        CboBank = FillComboBox1(CboBank, "Select BankName Name,BankAcCode code from BankMaster with (nolock) where isnull(Active,'')<>'N' and isnull(BankAcCode,0)<>0 and isnull(flag,'') in('Q','O','DD','NE','RT','WO') order by BankName", MainCon, "", 1)
        ' Cheque bank names come from the distinct Remarks1 text of earlier Flag 'Q' collections
        ' in TranCon, not from BankMaster.
        CboChequeBank = FillComboBoxNormal(CboChequeBank, "Select Distinct Remarks1 Name from Collection with (nolock) where isnull(de,'')<>'Y' and Flag='Q' Order by Name", TranCon, "")

        StrEstimate = ""
        StrEstServer = ""
        StrEstTranDB = ""
        StrEstimate = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
        If Trim(StrEstimate) <> "" Then
            ' Mid from Len-3 takes the last four characters of TRANDB. So ESTIMATECODE "EST" with
            ' TRANDB "TRANABCD" gives "ESTABCD" and the prefix "ESTABCD.Dbo.". Without a code, the
            ' transaction database itself is used.
            StrEstTranDB = StrEstimate & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3)
            StrEstimate = StrEstimate & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
        Else
            StrEstimate = TRANDB & ".Dbo."
            StrEstTranDB = TRANDB
        End If
        StrEstServer = Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText"))
        ' A configured server wraps the prefix in brackets to make a cross-server name, for
        ' example "[SRV2].ESTABCD.Dbo.". Otherwise StrEstServer falls back to the current server,
        ' so the replacement below still has a value.
        If Trim(StrEstServer) <> "" Then StrEstimate = "[" & StrEstServer & "]." & StrEstimate Else StrEstServer = server
        RTranStr = TmpStrConnectionString
        ' RTranStr is the base connection string with the "=!=" server token and the MAINDB name
        ' swapped for the estimate server and database.
        RTranStr = Replace(RTranStr, "=!=" & Trim(server), StrEstServer)
        RTranStr = Replace(RTranStr, Trim(MAINDB), Trim(StrEstTranDB))

        With CboTaxType
            .Items.Clear()
            .Items.Add("LOCAL GST")
            .Items.Add("OTHERSTATE")
            .Items.Add("EXEMPTED")
            .Text = .Items.Item(0)
        End With

        With CboTransactionType
            .Items.Clear()
            .Items.Add("ORDER DELIVERY")
            .Text = .Items.Item(0)
        End With

        With CboCashExchange
            .Items.Clear()
            .Items.Add("CASH")
            .Items.Add("EXCHANGE")
        End With
        GSTNO = ""
        If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
            GSTNO = "33AAAAA0000A1Z5"
        ElseIf UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
            GSTNO = "33BBBBB1111B1Z6"
        End If

        With CboOnlineType
            .Items.Clear()
            .Items.Add("ORDER DELIVERY")
            .Text = .Items.Item(0)
        End With
        With CboViewType
            .Items.Clear()
            .Items.Add("ORDER DELIVERY")
            .Text = .Items.Item(0)
        End With
        ' Quotes in Node_ID are doubled so the SQL literal stays intact. The branch offered is the
        ' one tied to this node's active cash counter.
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter with (nolock) where node_id='" & Replace(Trim(Node_ID), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from cashcounter with (nolock) where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_ID), "'", "''") & "'", MainCon, "")

        With CboTransactionType
            .Items.Clear()
            .Items.Add("ORDER DELIVERY")
            .Text = .Items.Item(0)
        End With

        With CboSettings
            .Items.Clear()
            .Text = ""
            .Items.Add("NONE")
            .Items.Add("OPEN")
            .Items.Add("CLOSE")
            .Text = .Items.Item(0)
        End With

        With CboMethod
            .Items.Clear()
            .Items.Add("By %")
            .Items.Add("By Rate")
        End With
        ' The timer starts before the date session is read, so its tick can close the form when
        ' DateValid ends up False.
        SkTimer.Enabled = True

        Dim rsDate As SqlDataReader
        ' Takes the latest CurDate of the date session. A null date leaves DateValid False, while
        ' no row at all closes the form at once.
        rsDate = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        If rsDate.Read Then
            If Trim(rsDate!Dates & "") <> "" Then
                DtpBillDate.Value = Format(rsDate!Dates, "dd/MMM/yyyy")
                DateValid = True
                MsgBox("Current Date is " & Format(rsDate!Dates, "dd/MMM/yyyy"))
            Else
                MsgBox("Date Session Failed")
                DateValid = False
            End If
        Else
            MsgBox("Date Session Failed")
            Me.Close()
        End If
        rsDate.Close()
        RadioNew.PerformClick()
        ' StockBranch is derived again here because CboBranch was filled only after the first
        ' pass, and RadioNew's click handler has run in between.
        If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRR86" Then
            StockBranch = 1
        ElseIf UCase(Trim(compcode)) = "SRRL0" Then
            StockBranch = 4
        Else
            StockBranch = Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
        End If
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        TxtEstTime.Text = Date.Now.ToLongTimeString
        ' Rates are looked up for the bill date, not today's date, using rate codes from
        ' parameters and "SRate". Val and Format turn a missing rate into "0.00".
        TxtGoldRate.Text = Format(Val(bullionJewel(CDate(Format(DtpBillDate.Value, "dd/MMM/yyyy")), Val(SKPARAMCONTROL("SAVINGGOLDRATECODE", "ParamDouble")), "SRate")), "0.00")
        TxtSilverRate.Text = Format(Val(bullionJewel(CDate(Format(DtpBillDate.Value, "dd/MMM/yyyy")), Val(SKPARAMCONTROL("SAVINGSILVERRATECODE", "ParamDouble")), "SRate")), "0.00")
        ' The server rates hold the same two-decimal values shown in the text boxes. Platinum has
        ' no text box, so it is looked up directly.
        ServerGRate = Format(Val(TxtGoldRate.Text), "0.00")
        ServerSRate = Format(Val(TxtSilverRate.Text), "0.00")
        ServerPRate = Format(Val(bullionJewel(CDate(Format(DtpBillDate.Value, "dd/MMM/yyyy")), Val(SKPARAMCONTROL("SAVINGPLATINUMRATECODE", "ParamDouble")), "SRate")), "0.00")
        If DateValid = False Then Me.Close()
    End Sub

    Private Sub MsfSalEstimate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfSA.Click

    End Sub

    Private Sub MsfSA_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfSA.DoubleClick
    End Sub

End Class
