' Sets up the order-estimate sales form when it loads and keeps its clock and metal-rate fields
' current while it is open. The load handler picks the stock branch, reads control parameters into
' form-level flags, builds the prefix used to reach the estimate database, fills the combo boxes
' and checks the current date session. It starts the timer, whose tick handler re-reads the gold,
' silver and platinum rates for the bill date. The tick handler also closes the form whenever the
' date check in the load handler has left DateValid false.
Imports System.Data.SqlClient
Partial Public Class FrmOrderEstimate
    Inherits System.Windows.Forms.Form

    Private Sub FrmOrderEstimate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250 : Me.Height = 600

        ' Listed company codes use a fixed stock branch, and every other code takes the number
        ' after the backtick in the branch combo text. The branch combo is only filled further
        ' down this handler, so this pass reads whatever text it holds before filling, and the
        ' same choice is repeated at the end.
        If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRR86" Then
            StockBranch = 1
        ElseIf UCase(Trim(compcode)) = "SRRL0" Then
            StockBranch = 4
        Else
            StockBranch = Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
        End If

        ' Each flag is reset first and set to True only when its parameter text is "Y" in any
        ' case, so a missing or blank parameter leaves it False.
        SubProductWiseWastage = False
        If UCase(Trim(SKPARAMCONTROL("SUBPRODUCTWISEWASTAGE", "PARAMTEXT"))) = "Y" Then
            SubProductWiseWastage = True
        End If

        SRStockAutoPlusStock = False
        If UCase(Trim(SKPARAMCONTROL("SALESRETURNSTOCKPLUS", "PARAMTEXT"))) = "Y" Then
            SRStockAutoPlusStock = True
        End If

        PartlySalesAutoPlusStock = False
        If UCase(Trim(SKPARAMCONTROL("PARTLYSALESSTOCKPLUS", "PARAMTEXT"))) = "Y" Then
            PartlySalesAutoPlusStock = True
        End If

        CashReceivedLimit = 0
        CashReceivedLimit = Val(Trim(SKPARAMCONTROL("CASHRECEIVEDLIMIT", "PARAMLONG")))

        StrEstimate = ""
        StrEstimate = SKPARAMCONTROL("ESTIMATECODE", "ParamText")

        ' With an estimate code, the last four characters of TRANDB are appended, so TRANDB
        ' "TRAN1234" gives code & "1234.Dbo.". Without one, the whole TRANDB name is used.
        If Not (Trim(StrEstimate) = "") Then
            StrEstimate = StrEstimate & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) + ".Dbo."
        Else
            StrEstimate = TRANDB + ".Dbo."
        End If
        ' A non-blank ESTIMATESERVER parameter puts a bracketed server name in front, giving
        ' "[server].prefix.Dbo.".
        If Not (Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) = "") Then
            StrEstimate = "[" & SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "]." & StrEstimate
        End If
        With CboTaxType
            .Items.Clear()
            .Items.Add("LOCAL GST")
            .Items.Add("OTHERSTATE")
            .Items.Add("EXEMPTED")
            .Text = .Items(0)
        End With
        With CboTransactionType
            .Items.Clear()
            .Items.Add("ORDER DELIVERY")
            .Text = .Items(0)
        End With
        With CboCashExchange
            .Items.Clear()
            .Items.Add("CASH")
            .Items.Add("EXCHANGE")
        End With

        GSTNO = ""
        ' Two groups of company codes get fixed GST numbers, and any other code leaves GSTNO
        ' empty.
        Select Case UCase(Trim(compcode))
            Case "SRRV0", "SRR11", "SRRAQ", "SRRAR", "SRRA0"
                GSTNO = "33ABCDE1234F1Z5"

            Case "SRR69", "SRR70", "SRR87", "SRR88"
                GSTNO = "33PQRST5678K1Z2"

        End Select

        With CboOnlineType
            .Items.Clear()
            .Items.Add("ORDER DELIVERY")
            .Text = .Items(0)
        End With

        With CboViewType
            .Items.Clear()
            .Items.Add("ORDER DELIVERY")
            .Text = .Items(0)
        End With

        ' Node_ID is trimmed and has its single quotes doubled before going into the SQL text.
        ' This means the branch list holds only the active branch tied to this node's active cash
        ' counter.
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_ID), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_ID), "'", "''") & "'", MainCon, "")
        With CboTransactionType
            .Items.Clear()
            .Items.Add("ORDER DELIVERY")
            .Text = .Items(0)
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
        End With
        ' The timer is switched on before the date check below, so a failed check that leaves
        ' DateValid False makes the next tick close the form.
        SkTimer.Enabled = True
        Dim RsData As SqlDataReader
        ' The latest session date for project code 4 becomes the bill date. A row with no date
        ' sets DateValid False, and no row at all closes the form at once.
        RsData = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        If RsData.Read Then
            If Not Trim(RsData.Item("Dates") & "") = "" Then
                DtpBillDate.Value = Format(RsData.Item("Dates"), "dd/MMM/yyyy")
                DateValid = True
                MsgBox("Current Date is " & Format(RsData.Item("Dates"), "dd/MMM/yyyy"))
            Else
                MsgBox("Date Session Failed")
                DateValid = False
            End If
        Else : MsgBox("Date Session Failed") : Me.Close()
        End If

        ' Simulates a click on RadioNew so the form starts in the same state as choosing "new" by
        ' hand.
        Me.InvokeOnClick(RadioNew, EventArgs.Empty)
        If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRR86" Then
            StockBranch = 1
        ElseIf UCase(Trim(compcode)) = "SRRL0" Then
            StockBranch = 4
        Else
            StockBranch = Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
        End If


    End Sub
    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        TxtEstTime.Text = DateTime.Now.ToLongTimeString()
        ' Each rate comes from bullionJewel for the bill date and a rate code read from
        ' parameters, then is shown with two decimals.
        TxtGoldRate.Text = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGGOLDRATECODE", "ParamDouble")), "SRate")), "0.00")
        TxtSilverRate.Text = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGSILVERRATECODE", "ParamDouble")), "SRate")), "0.00")
        ' The server rates are copied from the formatted text boxes, so a gold rate of 5432.1 is
        ' stored as "5432.10".
        ServerGRate = Format(Val(TxtGoldRate.Text), "0.00")
        ServerSRate = Format(Val(TxtSilverRate.Text), "0.00")
        ServerPRate = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGPLATINUMRATECODE", "ParamDouble")), "SRate")), "0.00")
        If DateValid = False Then
            Me.Close()
        End If
    End Sub

    Private Sub MsfSalEstimate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfSA.Click

    End Sub

    Private Sub MsfSA_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfSA.DoubleClick

    End Sub
End Class
