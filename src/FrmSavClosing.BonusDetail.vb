' Works out the closing bonus for one savings account, fills the amount, bonus, total and weight
' boxes, and lists each receipt in LstCloseDetails. BonusDetail first decides whether a bonus is
' due. That test depends on compcode, the installment count and a maturity date counted from JDate
' and SavMonth1. It then walks the account's receipts in date order, adding a fixed bonus per
' installment from FixedAmount. Later compcode and scheme branches add gift values, deduct issued
' gifts or replace the bonus with a share of the total paid. It reads shared values such as
' compcode, savCode, Node_ID, SavMonth1, CalcDay and Ins_Amount, and writes MAturityDate1,
' PrintRem and BonusWt.
Imports System.Data.SqlClient
Partial Public Class FrmSavClosing
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Must run after TxtWeight, the rate boxes, CboSavNo, CboScheme and DtpRecDate are set,
    ''' because every figure is drawn from them. Each call appends rows to LstCloseDetails without
    ''' clearing it.
    ''' </summary>
    Private Sub BonusDetail()
        TxtBonusWt.Text = ""
        Dim DueMonth, j, DueBonusAmt, FixedBonusAmt As Double
        Dim BonusType, ChkLen As Boolean
        Dim LastRecDate, FixedBonusWt As Double
        Dim MonthDiff, K, ChkNodeDay As Integer
        Dim DePosit, TTotal, OtherBonus As Double
        Dim SQL As String
        Dim rs As SqlDataReader = Nothing
        Dim i, n As Integer
        Dim p, DueBonus As Double
        Dim DepAmt, GAmt As Double
        Dim LastRecDate1, TMaturityDate As Date
        Dim AddDay As Boolean
        Dim Cntq As Integer
        Dim ADate As String
        n = 0
        K = 0
        BonusType = False
        ChkLen = False
        j = 0
        GAmt = 0
        DepAmt = 0
        Dim rs1 As SqlDataReader
        Dim cmd2 As SqlCommand
        Dim BonusAmt As Double = 0
        TTotal = 0
        Dim SavingsMonthCnt As Double
        ' JDate is the start point for every month count below, both the maturity dates and the
        ' DueMonth values from SQL.
        LastRecDate1 = JDate
        If UCase(Trim(compcode)) = "SRR52" Then
            ' The scheme code is the number after the backtick in CboScheme's text, so "Plan`5"
            ' gives 5. Text with no backtick makes InStr return 0, and Val then reads the whole
            ' text.
            If Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 1 Then
                If UCase(Trim(cSchemeMetal)) = "G" Then
                    ' For a gold scheme on this path the bonus is always zero and only the
                    ' difference is computed.
                    Me.TxtBonusAmt.Text = 0
                    j = Val(Me.TxtBonusAmt.Text)
                    If DiffAmtSave = True Then
                        ' The difference is the weight valued at today's rate minus what was paid,
                        ' rounded to whole units. For example, 10 weight at rate 5000 is 50000;
                        ' with 48000 paid, the difference is 2000. Negative results are clipped to
                        ' 0 below.
                        Me.TxtDiff.Text = Format(Val(Val(Me.TxtWeight.Text) * Val(Me.TxtGRate.Text)) - Val(Me.TxtAmount.Text), "0")
                    End If
                    If Val(Me.TxtDiff.Text) < 0 Then
                        Me.TxtDiff.Text = 0
                    End If
                Else
                    ' BonusAmt is still 0 at this point, so this also yields 0.
                    Me.TxtBonusAmt.Text = Format(Val(BonusAmt) * Val(Me.TxtSRate.Text), "0")
                    j = Val(Me.TxtBonusAmt.Text)
                    If DiffAmtSave = True Then
                        Me.TxtDiff.Text = Format(Val(Val(Me.TxtWeight.Text) * Val(Me.TxtSRate.Text)) - Val(Me.TxtAmount.Text), "0")
                    End If
                    If Val(Me.TxtDiff.Text) < 0 Then
                        Me.TxtDiff.Text = 0
                    End If
                End If
                Me.TxtBonusAmt.Text = Format(Val(Me.TxtBonusAmt.Text), "0.00")
                j = Val(Me.TxtBonusAmt.Text)
                Me.TxtTotalAmt.Text = Format(Val(Me.TxtAmount.Text) + Val(Me.TxtBonusAmt.Text), "0.00")
                Me.TxtTotalWt.Text = Format(Val(Me.TxtWeight.Text) + Val(TxtBonusWt.Text), "0.000")
                Me.TxtTotalWtSAllow.Text = Format(Val(Me.TxtWeight.Text) + Val(TxtBonusWt.Text), "0.000")
                ' PrintRem carries the payable figure, which is the total plus the rate
                ' difference. This branch exits before any receipt rows are listed.
                PrintRem = "Final Amount : " + Format(Val(Me.TxtTotalAmt.Text) + Val(Me.TxtDiff.Text), "0.00")
                Exit Sub
            End If
        End If
        BonusType = False
        ' The compcodes in this list always qualify for a bonus, with no count or maturity test.
        ' They also get CalcDay 31 and the unissued gift value further down.
        If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or _
        UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or UCase(Trim(compcode)) = "SRR99" Or _
        UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Then
            BonusType = True
        ElseIf UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
            BonusType = False
        Else
            ' For any other compcode, the number of live receipts decides eligibility. Six listed
            ' codes need at least 10; the rest need at least SavMonth1.
            rs = SKDATA("select count(*) as cnt from  " & RepTranDB & ".Dbo.SKSavTranC" & Node_ID & " where Cuscode=" & savCode & " and Savno='" & Replace(Trim(Me.CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(Me.CboScheme.Text, InStr(Trim(Me.CboScheme.Text), "`") + 1)) & " and isnull(de,'')<>'Y' ", TranCon)
            If rs.Read Then
                If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRAX" Or UCase(Trim(compcode)) = "SRRAY" Then
                    If Val(rs("cnt") & "") >= 10 Then
                        BonusType = True
                    End If
                Else
                    If Val(rs("cnt") & "") >= SavMonth1 Then
                        BonusType = True
                    End If
                End If
            End If
            If BonusType = True Then
                ' Even with enough receipts, the bonus is withdrawn if JDate plus SavMonth1 months
                ' falls after the receipt date. The user is shown that maturity date.
                MAturityDate1 = DateAdd(DateInterval.Month, Val(SavMonth1), LastRecDate1)
                If UCase(Trim(compcode)) <> "SRR69" Then
                    If MAturityDate1 > Me.DtpRecDate.Value Then
                        BonusType = False
                        MsgBox("Maturity Date " + Format(MAturityDate1, "dd/MMM/yyyy"))
                    End If
                End If
            End If
        End If
        If UCase(Trim(compcode)) = "SRR52" Then
            If Val(Mid(Me.CboScheme.Text, InStr(Trim(Me.CboScheme.Text), "`") + 1)) = 5 Then
                ' Each recognised installment amount maps to a deposit-equivalent bonus (DepAmt)
                ' and a gift value (GAmt). Any other Ins_Amount leaves both at 0.
                If Ins_Amount = 500 Then
                    DepAmt = 500
                    GAmt = 1250
                ElseIf Ins_Amount = 1000 Then
                    DepAmt = 1000
                    GAmt = 1500
                End If
                ' When eligible, the bonus becomes DepAmt and BonusType is cleared so the receipt
                ' loop adds no fixed bonus. j becomes non-zero, which later blocks the gift
                ' deduction for this compcode.
                If BonusType = True Then
                    j = DepAmt
                    BonusAmt = DepAmt
                    BonusType = False
                    GoTo 2
                End If
            ElseIf Val(Mid(Me.CboScheme.Text, InStr(Trim(Me.CboScheme.Text), "`") + 1)) = 6 Then
                If Ins_Amount = 100 Then
                    DepAmt = 100
                    GAmt = 100
                ElseIf Ins_Amount = 250 Then
                    DepAmt = 250
                    GAmt = 200
                End If
                If BonusType = True Then
                    j = DepAmt
                    BonusAmt = DepAmt
                    BonusType = False
                    GoTo 2
                End If
            ElseIf Val(Mid(Me.CboScheme.Text, InStr(Trim(Me.CboScheme.Text), "`") + 1)) = 7 Then
                If Ins_Amount = 100 Then
                    DepAmt = 100
                    GAmt = 100
                ElseIf Ins_Amount = 250 Then
                    DepAmt = 250
                    GAmt = 200
                End If
                If BonusType = True Then
                    j = DepAmt
                    BonusAmt = DepAmt
                    BonusType = False
                    GoTo 2
                End If
            ElseIf Val(Mid(Me.CboScheme.Text, InStr(Trim(Me.CboScheme.Text), "`") + 1)) = 8 Then
                If Ins_Amount = 100 Then
                    DepAmt = 100
                    GAmt = 50
                ElseIf Ins_Amount = 250 Then
                    DepAmt = 250
                    GAmt = 125
                ElseIf Ins_Amount = 500 Then
                    DepAmt = 500
                    GAmt = 250
                ElseIf Ins_Amount = 1000 Then
                    DepAmt = 1000
                    GAmt = 500
                ElseIf Ins_Amount = 2500 Then
                    DepAmt = 2500
                    GAmt = 1250
                End If
                If BonusType = True Then
                    j = DepAmt
                    BonusAmt = DepAmt
                    BonusType = False
                    GoTo 2
                End If
            End If
        End If
        n = 0
        ' Cleared so the loop below can rebuild it from receipt weights for this compcode only;
        ' the final step leaves it untouched.
        If UCase(Trim(compcode)) = "SRRB8" Then
            Me.TxtTotalWtSAllow.Text = ""
        End If
        ' Schemes flagged DueBonus='Y' have their maturity pushed back by late months. ChkLen
        ' records this, and it also turns off the per-receipt cutoff in the loop after label 2.
        rs = SKDATA("select * from Scheme where Schemecode=" & Val(Mid(Me.CboScheme.Text, InStr(Trim(Me.CboScheme.Text), "`") + 1)) & " and isnull(DueBonus,'')='Y' ", MainCon)
        If rs.Read Then
            ChkLen = True
            ' A SavMonth1 of 999 or more is treated as an 11-month term.
            If SavMonth1 >= 999 Then
                MAturityDate1 = DateAdd(DateInterval.Month, 11, LastRecDate1)
            Else
                MAturityDate1 = DateAdd(DateInterval.Month, Val(SavMonth1), LastRecDate1)
            End If
            rs = SKDATA("select Datediff([m],'" & Format(LastRecDate1, "dd/MMM/yyyy") & "',RecDate) DueMonth,RecDate,Weight from  " & RepTranDB & ".Dbo.SKSavTranC" & Node_ID & " where Cuscode=" & savCode & " and Savno='" & Replace(Trim(Me.CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(Me.CboScheme.Text, InStr(Trim(Me.CboScheme.Text), "`") + 1)) & " and isnull(de,'')<>'Y' Order by RecDate", TranCon)
            ' DueMonth is the receipt's month offset from JDate, and n is its position in date
            ' order. Each receipt whose offset runs ahead of its position adds the gap to K.
            ' Receipts at months 0,1,3,4 give 0+0+1+1, so K is 2.
            Do While rs.Read
                If Val(rs("duemonth") & "") > n Then
                    K = K + Val(Val(rs("duemonth") & "") - n)
                ElseIf UCase(Trim(compcode)) = "SRRB8" Then
                    Me.TxtTotalWtSAllow.Text = Format(Val(Me.TxtTotalWtSAllow.Text) + Val(rs("Weight") & ""), "0.000")
                End If
                n = n + 1
            Loop
            If Val(K) > 0 Then
                MAturityDate1 = DateAdd(DateInterval.Month, Val(K), MAturityDate1)
            End If
            ' After the K-month extension, a maturity still later than the receipt date cancels
            ' the bonus, and the date is shown.
            If MAturityDate1 > Me.DtpRecDate.Value Then
                BonusType = False
                MsgBox("Maturity Date " + Format(MAturityDate1, "dd/MMM/yyyy"))
            End If
        End If
2:
        ' n now counts receipts from 0 so that each receipt is matched to installment number n+1.
        n = 0
        rs = SKDATA("select * from  " & RepTranDB & ".Dbo.SKSavTranC" & Node_ID & " where Cuscode=" & savCode & " and Savno='" & Replace(Trim(Me.CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(Me.CboScheme.Text, InStr(Trim(Me.CboScheme.Text), "`") + 1)) & " and isnull(de,'')<>'Y' Order by RecDate", TranCon)
        Do While rs.Read
            DePosit = 0
            FixedBonusAmt = 0
            ' Without a bonus, each receipt is only listed, with FixedBonusAmt left at 0.
            If BonusType = False Then
            Else
                ' Receipt n is due n months after JDate. For n above 0, the due date is rebuilt on
                ' day CalcDay of that month.
                MAturityDate1 = DateAdd(DateInterval.Month, Val(n), LastRecDate1)
                If n > 0 Then
                    If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or _
                    UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or UCase(Trim(compcode)) = "SRR99" Or _
                    UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Then
                        CalcDay = 31
                    Else
                        If CalcDay <= 0 Then
                            CalcDay = 31
                        End If
                    End If
                    ADate = Format(Val(CalcDay), "#00") + "/" + Format((MAturityDate1), "MMM") + "/" + Format((MAturityDate1), "yyyy")
                    Cntq = -1
                    ' Cntq starts at -1, so the first pass retries the same day and then steps
                    ' down one day at a time. CalcDay 31 in a 30-day month gives day 30; in
                    ' February of a non-leap year it gives day 28.
                    Do While IsDate(ADate) = False
                        Cntq = Cntq + 1
                        ADate = Format(Val(CalcDay) - Cntq, "#00") + "/" + Format((MAturityDate1), "MMM") + "/" + Format((MAturityDate1), "yyyy")
                    Loop
                Else
                    ADate = Format((MAturityDate1), "dd/MMM/yyyy")
                End If
                MAturityDate1 = CDate(ADate)
                ' Unless ChkLen is set or the compcode is SRR69, a receipt dated after its due
                ' date skips to label 1 and earns no fixed bonus.
                If ChkLen = False Then
                    If UCase(Trim(compcode)) <> "SRR69" Then
                        If rs("RecDate") > MAturityDate1 Then
                            GoTo 1
                        End If
                    End If
                End If
                ' The bonus for an installment is looked up by scheme, installment number and the
                ' amount actually paid on that receipt. A missing row leaves it at 0.
                cmd2 = New SqlClient.SqlCommand("select Bonus_Amount from FixedAmount where isnull(de,'')<>'Y' and schemecode=" & Val(Mid(Me.CboScheme.Text, InStr(Trim(Me.CboScheme.Text), "`") + 1)) & " and no_ins=" & n + 1 & " and Ins_Amount=" & Val(rs("Amount") & ""), MainCon)
                ' The shared MainCon connection is closed first if it is open, then opened just
                ' for this lookup and closed again afterward.
                If cmd2.Connection.State <> ConnectionState.Closed Then cmd2.Connection.Close()
                cmd2.Connection.Open()
                cmd2.ExecuteNonQuery()
                rs1 = cmd2.ExecuteReader
                If rs1.Read Then
                    FixedBonusAmt = Val(rs1("Bonus_Amount") & "")
                End If
                rs1.Close()
                cmd2.Connection.Close()
            End If
1:
            ' Both parts are rounded to two decimals before they are added, so the running bonus
            ' stays at cent precision.
            BonusAmt = Format(Val(Format(Val(BonusAmt), "0.00")) + Val(Format(Val(FixedBonusAmt), "0.00")), "0.00")
            TTotal = Val(TTotal) + Val(rs("AMOUNT"))
            K = 0
            Me.LstCloseDetails.Items.Add("")
            ' Five empty sub-items are added first so that indexes 1 to 3 exist. Index 0 is the
            ' item's own text, which holds the receipt date.
            For K = 0 To 4
                Me.LstCloseDetails.Items(Me.LstCloseDetails.Items.Count - 1).SubItems.Add(K).Text = " "
            Next
            Me.LstCloseDetails.Items(Me.LstCloseDetails.Items.Count - 1).SubItems(0).Text = Format(rs("recdate"), "dd/MMM/yyyy")
            Me.LstCloseDetails.Items(Me.LstCloseDetails.Items.Count - 1).SubItems(1).Text = Format(rs("Amount"), "0.00")
            ' DePosit is reset to 0 for every receipt, so this column shows 0.
            Me.LstCloseDetails.Items(Me.LstCloseDetails.Items.Count - 1).SubItems(2).Text = Val(DePosit)
            Me.LstCloseDetails.Items(Me.LstCloseDetails.Items.Count - 1).SubItems(3).Text = Format(Val(FixedBonusAmt), "0.00")
            n = n + 1
        Loop
        ' TxtAmount becomes the sum of every live receipt's amount, and the later percentage rules
        ' are based on it.
        Me.TxtAmount.Text = Format(Val(TTotal), "0.00")
        If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or _
        UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or UCase(Trim(compcode)) = "SRR99" Or _
        UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Then
            ' For these compcodes the gift value is added to the bonus only while SavMaster has no
            ' gift issue date.
            rs = SKDATA("Select * from SavMaster where isnull(GiftIssueDate,'')='' and   Savno='" & Replace(Trim(Me.CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(Me.CboScheme.Text, InStr(Trim(Me.CboScheme.Text), "`") + 1)) & " and isnull(de,'')<>'Y' ", TranCon)
            If rs.Read Then
                BonusAmt = Val(BonusAmt) + Val(rs("GiftValue") & "")
            End If
        End If
        ' For SRR52 schemes 5 to 8, j is 0 only when the DepAmt bonus was not granted. In that
        ' case an already issued gift is deducted through GAmt.
        If UCase(Trim(compcode)) = "SRR52" And j = 0 Then
            If Val(Mid(Me.CboScheme.Text, InStr(Trim(Me.CboScheme.Text), "`") + 1)) = 5 Or _
            Val(Mid(Me.CboScheme.Text, InStr(Trim(Me.CboScheme.Text), "`") + 1)) = 6 Or _
            Val(Mid(Me.CboScheme.Text, InStr(Trim(Me.CboScheme.Text), "`") + 1)) = 7 Or _
            Val(Mid(Me.CboScheme.Text, InStr(Trim(Me.CboScheme.Text), "`") + 1)) = 8 Then
                rs = SKDATA("Select * from SavMaster where isnull(GiftIssueDate,'')<>'' and   Savno='" & Replace(Trim(Me.CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(Me.CboScheme.Text, InStr(Trim(Me.CboScheme.Text), "`") + 1)) & " and isnull(de,'')<>'Y' ", TranCon)
                If rs.Read Then
                    BonusAmt = Val(BonusAmt) - Val(GAmt)
                End If
            End If
        End If
        If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
            p = 0
            ' p holds the amount from SavMaster and serves as the cap on the scheme 11 bonus.
            rs = SKDATA("select * from SavMaster where Savno='" & Replace(Trim(Me.CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(Me.CboScheme.Text, InStr(Trim(Me.CboScheme.Text), "`") + 1)) & " and isnull(de,'')<>'Y' ", TranCon)
            If rs.Read Then
                p = Val(rs("Amount") & "")
            End If
            rs.Close()
            If Val(Mid(Me.CboScheme.Text, InStr(Trim(Me.CboScheme.Text), "`") + 1)) = 11 Or _
            Val(Mid(Me.CboScheme.Text, InStr(Trim(Me.CboScheme.Text), "`") + 1)) = 12 Then
                Dim JD1, RD As Date
                Dim DD, Y As Long
                Dim M As Integer
                JD1 = JDate
                ' Formatting to a date string drops the time part, so DD counts whole calendar
                ' days from JDate.
                RD = Format(DtpRecDate.Value, "dd/MMM/yyyy")
                DD = DateDiff(DateInterval.Day, JD1, RD)
                M = Val(DD) / 30
                If Val(Mid(Me.CboScheme.Text, InStr(Trim(Me.CboScheme.Text), "`") + 1)) = 12 Then
                    ' Scheme 12 pays its bonus in weight once 30 days have passed and more than
                    ' one installment is recorded. For example, weight 8.000 gives 0.800 bonus
                    ' weight; at gold rate 5000 that is worth 4000.
                    If Val(DD) >= 30 And Val(TxtNo_Ins.Text) > 1 Then
                        BonusAmt = Format(Val(Val(TxtWeight.Text) * Val(0.1)), "0.000")
                        TxtBonusWt.Text = Format(BonusAmt, "0.000")
                        BonusAmt = Format(Val(BonusAmt) * Val(TxtGRate.Text), "0")
                    Else
                        BonusAmt = 0
                    End If
                Else
                    ' Scheme 11 pays 0.1 of the total paid, rounded to whole units and capped at
                    ' p. An amount of 12000 gives 1200, which p of 1000 cuts to 1000.
                    If Val(DD) >= 30 And Val(TxtNo_Ins.Text) > 1 Then
                        BonusAmt = Format(Val(Val(TxtAmount.Text) * Val(0.1)), "0")
                    Else
                        BonusAmt = 0
                    End If
                    If BonusAmt > 0 Then
                        If BonusAmt > p Then
                            BonusAmt = p
                        End If
                    End If
                End If
            Else
                ' For other schemes the receipt count picks a multiplier of the total paid; 10
                ' receipts on 10000 give 820. Counts outside 4 to 11 keep the bonus built by the
                ' receipt loop.
                rs = SKDATA("select count(*) as cnt from  " & RepTranDB & ".Dbo.SKSavTranC" & Node_ID & " where Cuscode=" & savCode & " and Savno='" & Replace(Trim(Me.CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(Me.CboScheme.Text, InStr(Trim(Me.CboScheme.Text), "`") + 1)) & " and isnull(de,'')<>'Y' ", TranCon)
                If rs.Read Then
                    If Val(rs("cnt") & "") = 4 Then
                        BonusType = True
                        BonusAmt = Format(Val(Val(TxtAmount.Text) * Val(0.0328)), "0")
                    ElseIf Val(rs("cnt") & "") = 5 Then
                        BonusType = True
                        BonusAmt = Format(Val(Val(TxtAmount.Text) * Val(0.041)), "0")
                    ElseIf Val(rs("cnt") & "") = 6 Then
                        BonusType = True
                        BonusAmt = Format(Val(Val(TxtAmount.Text) * Val(0.0492)), "0")
                    ElseIf Val(rs("cnt") & "") = 7 Then
                        BonusType = True
                        BonusAmt = Format(Val(Val(TxtAmount.Text) * Val(0.0574)), "0")
                    ElseIf Val(rs("cnt") & "") = 8 Then
                        BonusType = True
                        BonusAmt = Format(Val(Val(TxtAmount.Text) * Val(0.0656)), "0")
                    ElseIf Val(rs("cnt") & "") = 9 Then
                        BonusType = True
                        BonusAmt = Format(Val(Val(TxtAmount.Text) * Val(0.0738)), "0")
                    ElseIf Val(rs("cnt") & "") = 10 Then
                        BonusType = True
                        BonusAmt = Format(Val(Val(TxtAmount.Text) * Val(0.082)), "0")
                    ElseIf Val(rs("cnt") & "") = 11 Then
                        BonusType = True
                        BonusAmt = SKRoundoff(Format(Val(Val(TxtAmount.Text) * Val(0.0909)), "0"), 1)
                    End If

                    ' These scheme codes get no bonus on this path, whatever the count.
                    If Val(Mid(Me.CboScheme.Text, InStr(Trim(Me.CboScheme.Text), "`") + 1)) = 8 Or _
                        Val(Mid(Me.CboScheme.Text, InStr(Trim(Me.CboScheme.Text), "`") + 1)) = 9 Or _
                        Val(Mid(Me.CboScheme.Text, InStr(Trim(Me.CboScheme.Text), "`") + 1)) = 10 Or _
                        Val(Mid(Me.CboScheme.Text, InStr(Trim(Me.CboScheme.Text), "`") + 1)) = 13 Or _
                        Val(Mid(Me.CboScheme.Text, InStr(Trim(Me.CboScheme.Text), "`") + 1)) = 14 Or _
                        Val(Mid(Me.CboScheme.Text, InStr(Trim(Me.CboScheme.Text), "`") + 1)) = 15 Then
                        BonusAmt = 0
                    End If
                    ' The bonus computed on the total replaces the bonus column of the last listed
                    ' receipt, so the list matches the total.
                    If BonusType = True Then
                        Me.LstCloseDetails.Items(Me.LstCloseDetails.Items.Count - 1).SubItems(3).Text = Format(Val(BonusAmt), "0.00")
                    End If
                End If
            End If
        End If
        ' The bonus is rounded to whole units first and then shown with two decimals; j and the
        ' total use that rounded value.
        Me.TxtBonusAmt.Text = Format(Val(BonusAmt), "0")
        Me.TxtBonusAmt.Text = Format(Val(Me.TxtBonusAmt.Text), "0.00")
        j = Val(Me.TxtBonusAmt.Text)
        Me.TxtTotalAmt.Text = Format(Val(Me.TxtAmount.Text) + Val(Me.TxtBonusAmt.Text), "0.00")
        ' Bonus weight survives only for scheme 12 of the listed compcodes; every other path
        ' clears it.
        If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
            If Val(Mid(Me.CboScheme.Text, InStr(Trim(Me.CboScheme.Text), "`") + 1)) = 12 Then
            Else
                Me.TxtBonusWt.Text = ""
            End If
        Else
            Me.TxtBonusWt.Text = ""
        End If
        ' BonusWt is kept in step with the bonus weight box for use outside this method.
        BonusWt = Val(Me.TxtBonusWt.Text)
        Me.TxtTotalWt.Text = Format(Val(Me.TxtWeight.Text) + Val(Me.TxtBonusWt.Text), "0.000")
        ' For SRRB8, TxtTotalWtSAllow keeps the on-schedule weight total built in the due-month
        ' loop rather than being recomputed.
        If UCase(Trim(compcode)) = "SRRB8" Then
        Else
            Me.TxtTotalWtSAllow.Text = Format(Val(Me.TxtWeight.Text) + Val(Me.TxtBonusWt.Text), "0.000")
        End If
    End Sub
End Class
