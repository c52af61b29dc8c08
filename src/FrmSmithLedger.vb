' Builds the smith ledger in the grid Msf from SQL Server data. On load, the metal list is filled
' and the period is set to run from the financial year start to the server date. Picking a metal
' reloads the party list, and pressing Enter moves metal, party, from date and to date in turn and
' then runs View. View takes the party code from the combo text, totals everything before the
' period into the opening, and adds each in-period row to a running amount and pure weight. It
' then writes the final balance as the closing row.
Imports System.Data.SqlClient
' The smith ledger (MnuSmithLedger): one smith's
' opening balance for a period, each issue, receipt, conversion and journal line of it in date
' order with the running amount and pure weight, and the closing balance. The figures follow the
' rule the smith screens balance by: the opening (OpeningBal) and the smith's DPurchase and
' Collection rows, an amount counting by its ConvertString ('' and 'WC' receipts add, 'WR' issues
' add) and a pure weight counting only on converted rows ('WC', 'WR', 'CW'; receipts add).
Public Class FrmSmithLedger

    ''' <summary>
    ''' A null ConvertString counts as '', and a null Amount counts as 0. Any other ConvertString,
    ''' such as 'CW', gives no amount. For example, a '' receipt of 500 gives +500, while a 'WR'
    ''' receipt of 500 gives -500.
    ''' </summary>
    Private Const AmountOf As String = "case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 end"
    ''' <summary>
    ''' Rows with a '' or null ConvertString move no weight. For example, a 'CW' issue of 2.500
    ''' gives -2.500.
    ''' </summary>
    Private Const WeightOf As String = "case when isnull(ConvertString,'') in('WC','WR','CW') then (case when RecIss='R' then isnull(PureWeight,0) else -isnull(PureWeight,0) end) else 0 end"

    Public Sub New()
        InitializeComponent()
        ' Making the form an MDI child here, before Load runs, opens it inside the main window.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub FrmSmithLedger_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650
        CboMetal = FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal where isnull(Active,'')<>'N' Order by Name", MainCon, "")
        DtpFrDate.Value = MainForm.DtpFinancialYearFrDate.Value.Date
        DtpToDate.Value = Format(ServerDate, "dd/MMM/yyyy")
    End Sub

    Private Sub FrmSmithLedger_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub

    Private Sub CboMetal_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.SelectedIndexChanged
        ' The party list is filtered by the first character of the selected metal's name, so a
        ' metal named Gold passes "G".
        CmbParty = SKFillCombo1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'')=@Metal Order By B.CusName", TranCon, "", 1, "@Metal", Mid(Trim(CboMetal.Text), 1, 1))
    End Sub

    Private Sub CboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMetal.KeyDown
        ' Enter moves focus along metal, party, from date and to date, and Enter on the to date
        ' runs View.
        If e.KeyCode = Keys.Enter Then CmbParty.Focus()
    End Sub

    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then DtpFrDate.Focus()
    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then CmdView.PerformClick()
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' The party code is the number after the first backtick in the combo text. Text without a
        ' backtick, or a code of 0 or less, is rejected before any connection opens.
        Dim Smith As Double = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
        If InStr(CmbParty.Text, "`") <= 0 Or Smith <= 0 Then MsgBox("Invalid Party") : CmbParty.Focus() : Exit Sub
        Dim Con As New SqlConnection(TranStr)
        Con.Open()
        Dim Cmd As New SqlCommand("", Con)
        Cmd.Parameters.AddWithValue("@CusCode", Smith)
        ' Both dates go to the query as day-month-year text, so any time of day on the pickers is
        ' dropped.
        Cmd.Parameters.AddWithValue("@FrDate", Format(DtpFrDate.Value, "dd/MMM/yyyy"))
        Cmd.Parameters.AddWithValue("@ToDate", Format(DtpToDate.Value, "dd/MMM/yyyy"))
        ' The opening: the smith's opening balance and everything before the period.
        Cmd.CommandText = "select sum(Amount) Amount,sum(Weight) Weight from (select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight from OpeningBal where cuscode=@CusCode and projectcode=4 and isnull(de,'')<>'Y'" & _
            " union all select sum(" & AmountOf & "),sum(" & WeightOf & ") from DPurchase where cuscode=@CusCode and isnull(de,'')<>'Y' and RDate<@FrDate" & _
            " union all select sum(" & AmountOf & "),sum(" & WeightOf & ") from Collection where cuscode=@CusCode and isnull(de,'')<>'Y' and RDate<@FrDate) D"
        Dim BalAmount As Double = 0, BalWeight As Double = 0
        Dim Rd As SqlDataReader = Cmd.ExecuteReader
        ' SUM over no rows returns NULL, and joining it with "" makes Val read 0. A smith with no
        ' opening and no earlier rows therefore starts at 0.00 and 0.000.
        If Rd.Read Then BalAmount = Val(Rd("Amount") & "") : BalWeight = Val(Rd("Weight") & "")
        Rd.Close()
        With Msf
            .DataSource = Nothing
            .Clear()
            .Cols.Count = 8
            ' Setting the row count to 1 keeps only the header, so each View rebuilds the grid
            ' from scratch.
            .Rows.Count = 1
            .Item(0, 0) = "Date" : .Item(0, 1) = "Bill No" : .Item(0, 2) = "Particulars" : .Item(0, 3) = "Type"
            .Item(0, 4) = "Amount" : .Item(0, 5) = "Pure Weight" : .Item(0, 6) = "Bal Amount" : .Item(0, 7) = "Bal Weight"
            .Cols(2).Width = 250
            .Rows.Count += 1
            .Item(.Rows.Count - 1, 2) = "OPENING"
            .Item(.Rows.Count - 1, 6) = Format(BalAmount, "0.00") : .Item(.Rows.Count - 1, 7) = Format(BalWeight, "0.000")
            ' The period's lines in date order, each moving the balance.
            Cmd.CommandText = "select RDate,BillNo,EntryPoint,Remarks,RecIss,(" & AmountOf & ") Amount,(" & WeightOf & ") Weight,Rno from DPurchase where cuscode=@CusCode and isnull(de,'')<>'Y' and RDate between @FrDate and @ToDate" & _
                " union all select RDate,BillNo,EntryPoint,Remarks,RecIss,(" & AmountOf & "),(" & WeightOf & "),0 from Collection where cuscode=@CusCode and isnull(de,'')<>'Y' and RDate between @FrDate and @ToDate order by RDate,Rno"
            ' Collection rows carry Rno 0, so on a shared date they sort ahead of any DPurchase
            ' row with a positive Rno.
            Rd = Cmd.ExecuteReader
            Do While Rd.Read
                ' Rows whose amount and weight both work out to 0, such as a ConvertString outside
                ' the four handled codes, are skipped. They neither show nor move the balance.
                If Val(Rd("Amount") & "") <> 0 Or Val(Rd("Weight") & "") <> 0 Then
                    ' For example, an opening of 1000.00 followed by a '' receipt of 250 shows a
                    ' balance of 1250.00 on that line.
                    BalAmount += Val(Rd("Amount") & "") : BalWeight += Val(Rd("Weight") & "")
                    .Rows.Count += 1
                    Dim R As Integer = .Rows.Count - 1
                    .Item(R, 0) = Format(Rd("RDate"), "dd/MM/yyyy") : .Item(R, 1) = Trim(Rd("BillNo") & "")
                    ' The dash before the remarks is added only when the remarks are not blank.
                    .Item(R, 2) = Trim(Rd("EntryPoint") & "") & IIf(Trim(Rd("Remarks") & "") = "", "", " - " & Trim(Rd("Remarks") & "")) : .Item(R, 3) = Trim(Rd("RecIss") & "")
                    .Item(R, 4) = Format(Val(Rd("Amount") & ""), "0.00") : .Item(R, 5) = Format(Val(Rd("Weight") & ""), "0.000")
                    .Item(R, 6) = Format(BalAmount, "0.00") : .Item(R, 7) = Format(BalWeight, "0.000")
                End If
            Loop
            Rd.Close()
            ' The closing row repeats the last running balance, which is the opening itself when
            ' the period has no rows.
            .Rows.Count += 1
            .Item(.Rows.Count - 1, 2) = "CLOSING"
            .Item(.Rows.Count - 1, 6) = Format(BalAmount, "0.00") : .Item(.Rows.Count - 1, 7) = Format(BalWeight, "0.000")
        End With
        Con.Close()
    End Sub
End Class
