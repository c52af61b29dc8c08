Imports System.Data.SqlClient
Partial Public Class FrmFinalAc
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Run: the final account in MsfReport, as its drill-down, transfer and print code reads it.
    ''' Column 0 holds the left side's account code, 1 its particulars and 2 its amount; 3 and 4
    ''' hold the right side's particulars and amount and 5 its code. Each account's balance is
    ''' its Collection rows (and OpeningBal, unless BETWEEN DATES ONLY) up to the To date, issues
    ''' (I) debit and receipts (R) credit, for the checked branches and projects. The trading
    ''' account (stock, purchase, sales, direct expenses and incomes, stock transfers) and the
    ''' profit and loss account (indirect expenses and incomes) put debits left and credits
    ''' right; the balance sheet puts the other groups' credits left (liabilities) and debits
    ''' right (assets). Stock is the tags' stock valued at the screen's rates when STOCK is
    ''' checked, or else the manual opening and closing stock.
    ''' </summary>
    Private Sub CmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOk.Click, Button2.Click
        Dim Branches As List(Of Double) = CheckedTexts(CboBranch, False).ConvertAll(Function(C) Val(C)), Projects As List(Of Integer) = CheckedCodes(CboProject)
        If Branches.Count = 0 Then MsgBox("Invalid Branch") : Exit Sub
        If Projects.Count = 0 Then MsgBox("Invalid Project") : Exit Sub
        If DtpFrDate.Value.Date > DtpToDate.Value.Date Then MsgBox("Invalid Date") : Exit Sub
        LblProcess.Text = "Processing" : LblProcess.Refresh()

        Dim Trading As New List(Of Object()), PL As New List(Of Object()), Sheet As New List(Of Object())
        Dim Values As New List(Of Object)
        Dim Filter As String = " and D.Branch in(" & SKInList(Values, "Branch", Branches) & ") and isnull(D.ProjectCode,0) in(" & SKInList(Values, "Project", Projects) & ")"
        Dim Sql As String = "select A.CusCode,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=A.CusCode) CusName,isnull(A.AcSubGroup,'') AcSubGroup,sum(D.Amt) Bal from (" &
            "select CusCode,case when RecIss='I' then Amount else -Amount end Amt,Branch,ProjectCode from Collection D where isnull(D.de,'')<>'Y' and D.RDate<=@ToDate" & IIf(chkbetweendateonly.Checked, " and D.RDate>=@FrDate", "") & Filter
        If Not chkbetweendateonly.Checked Then Sql = Sql & " union all select CusCode,case when RecIss='I' then Amount else -Amount end Amt,Branch,ProjectCode from OpeningBal D where isnull(D.de,'')<>'Y'" & Filter
        Sql = Sql & ") D inner join AcHeadMaster A on A.CusCode=D.CusCode and isnull(A.de,'')<>'Y' group by A.CusCode,A.AcSubGroup having sum(D.Amt)<>0 order by AcSubGroup,CusName"
        Using Con As New SqlConnection(TranStr)
            Con.Open()
            Dim Cmd As SqlCommand = SKParams(New SqlCommand(Sql, Con), Values.ToArray())
            Cmd.Parameters.AddWithValue("@FrDate", DtpFrDate.Value.Date)
            Cmd.Parameters.AddWithValue("@ToDate", DtpToDate.Value.Date)
            Dim Rd As SqlDataReader = Cmd.ExecuteReader()
            While Rd.Read
                Dim Group As String = UCase(Trim(Rd("AcSubGroup") & ""))
                Dim Bal As Double = Val(Rd("Bal") & "")
                Dim Line As Object() = {Val(Rd("CusCode") & ""), Trim(Rd("CusName") & ""), Math.Abs(Bal), Bal > 0}
                Select Case Group
                    Case "PURCHASE ACCOUNTS", "SALES ACCOUNTS", "EXPENSES-DIRECT", "INCOMES-DIRECT", "STOCK TRANSFER INWARD", "STOCK TRANSFER OUTWARD"
                        Trading.Add(Line)
                    Case "EXPENSES-INDIRECT", "INCOMES-INDIRECT"
                        PL.Add(Line)
                    Case Else
                        Line(3) = Not CBool(Line(3))
                        Sheet.Add(Line)
                End Select
            End While
            Rd.Close()
        End Using

        ' Stock: {particulars, amount} for the opening (left) and closing (right) sides.
        Dim Opening As New List(Of Object()), Closing As New List(Of Object())
        If ChkStock.Checked Then
            ' Stocks takes its filter as SQL text alone: the branch codes go in as numbers.
            Stocks(" and T.Branch in(" & String.Join(",", Branches) & ")")
            StockValue("Ope", Opening)
            StockValue("Clo", Closing)
        Else
            Opening.Add({0.0, "OPENING STOCK [M]", Val(TxtOpeStock.Text), True})
            Closing.Add({0.0, "CLOSING STOCK [M]", Val(TxtCloStock.Text), False})
        End If

        With MsfReport
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 6
            .Item(0, 1) = "PARTICULARS" : .Item(0, 2) = "AMOUNT" : .Item(0, 3) = "PARTICULARS" : .Item(0, 4) = "AMOUNT"
            .Cols(0).Width = 0 : .Cols(5).Width = 0
            .Cols(1).Width = 300 : .Cols(3).Width = 300 : .Cols(2).Width = 150 : .Cols(4).Width = 150
        End With
        Dim Left As New List(Of Object()), Right As New List(Of Object())
        Left.AddRange(Opening)
        Right.AddRange(Closing)
        For Each L As Object() In Trading
            If CBool(L(3)) Then Left.Add(L) Else Right.Add(L)
        Next
        Dim Gross As Double = Sum(Right) - Sum(Left)
        If Gross >= 0 Then Left.Add({0.0, "GROSS PROFIT C/D", Gross, True}) Else Right.Add({0.0, "GROSS LOSS C/D", -Gross, False})
        Section("TRADING ACCOUNT", Left, Right)
        If ChkTrading.Checked Then LblProcess.Text = "" : Exit Sub

        Left = New List(Of Object()) : Right = New List(Of Object())
        If Gross >= 0 Then Right.Add({0.0, "GROSS PROFIT B/D", Gross, False}) Else Left.Add({0.0, "GROSS LOSS B/D", -Gross, True})
        For Each L As Object() In PL
            If CBool(L(3)) Then Left.Add(L) Else Right.Add(L)
        Next
        Dim Net As Double = Sum(Right) - Sum(Left)
        If Net >= 0 Then Left.Add({0.0, "NET PROFIT", Net, True}) Else Right.Add({0.0, "NET LOSS", -Net, False})
        If ChkPL.Checked Then Section("PROFIT AND LOSS ACCOUNT", Left, Right)

        If ChkBalanceSheet.Checked Then
            Left = New List(Of Object()) : Right = New List(Of Object())
            For Each L As Object() In Sheet
                If CBool(L(3)) Then Left.Add(L) Else Right.Add(L)
            Next
            Right.AddRange(Closing)
            If Net >= 0 Then Left.Add({0.0, "NET PROFIT", Net, True}) Else Right.Add({0.0, "NET LOSS", -Net, False})
            Dim Diff As Double = Math.Round(Sum(Left) - Sum(Right), 2)
            If Diff > 0 Then Right.Add({0.0, "DIFFERENCE IN OPENING", Diff, False})
            If Diff < 0 Then Left.Add({0.0, "DIFFERENCE IN OPENING", -Diff, True})
            Section("BALANCE SHEET", Left, Right)
        End If
        LblProcess.Text = ""
        MsfReport.Focus()
    End Sub

    Private Shared Function Sum(ByVal Lines As List(Of Object())) As Double
        Dim Total As Double = 0
        For Each L As Object() In Lines
            Total += CDbl(L(2))
        Next
        Return Math.Round(Total, 2)
    End Function

    ''' <summary>A heading row, the two sides line by line, and a total row for each side.</summary>
    Private Sub Section(ByVal Head As String, ByVal Left As List(Of Object()), ByVal Right As List(Of Object()))
        With MsfReport
            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = Head
            For I As Integer = 0 To Math.Max(Left.Count, Right.Count) - 1
                .Rows.Count = .Rows.Count + 1
                Dim R As Integer = .Rows.Count - 1
                If I < Left.Count Then
                    If CDbl(Left(I)(0)) <> 0 Then .Item(R, 0) = Left(I)(0)
                    .Item(R, 1) = Left(I)(1) : .Item(R, 2) = Format(CDbl(Left(I)(2)), "0.00")
                End If
                If I < Right.Count Then
                    If CDbl(Right(I)(0)) <> 0 Then .Item(R, 5) = Right(I)(0)
                    .Item(R, 3) = Right(I)(1) : .Item(R, 4) = Format(CDbl(Right(I)(2)), "0.00")
                End If
            Next
            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = "TOTAL" : .Item(.Rows.Count - 1, 2) = Format(Sum(Left), "0.00")
            .Item(.Rows.Count - 1, 3) = "TOTAL" : .Item(.Rows.Count - 1, 4) = Format(Sum(Right), "0.00")
        End With
    End Sub

    ''' <summary>
    ''' Gives the stock table that Stocks made for Ope(ning) or Clo(sing) the Metal of each item's
    ''' product and the Rate of its metal (the screen's gold and silver rates), as the stock
    ''' drill-downs read them, and adds one line per metal for the weighed items (net weight at
    ''' the rate) and one for the rate items (pieces at their rate).
    ''' </summary>
    Private Sub StockValue(ByVal Part As String, ByVal Lines As List(Of Object()))
        Dim Table As String = RepTranDB & ".Dbo.SKTAGCHPLUSS1" & Part & Trim(Node_ID)
        Using Con As New SqlConnection(TranStr)
            Con.Open()
            Dim Cmd As New SqlCommand("alter table " & Table & " add Metal varchar(10), Rate decimal(15,2)", Con)
            Cmd.ExecuteNonQuery()
            Cmd.CommandText = "update " & Table & " set Metal=(select top 1 Metal from " & MAINDB & ".Dbo.Product P where P.ProCode=" & Table & ".ProCode)"
            Cmd.ExecuteNonQuery()
            Cmd.CommandText = "update " & Table & " set Rate=case Metal when 'G' then @Gold when 'S' then @Silver else 0 end"
            Cmd.Parameters.AddWithValue("@Gold", Val(TxtGoldRate.Text))
            Cmd.Parameters.AddWithValue("@Silver", Val(TxtSilverRate.Text))
            Cmd.ExecuteNonQuery()
            Cmd.CommandText = "select isnull(Metal,'') Metal,sum(case when isnull(GrsWeight,0)<>0 then isnull(NetWeight,0)*isnull(Rate,0) else 0 end) WtAmount," &
                "sum(case when isnull(GrsWeight,0)=0 then isnull(Pieces,0)*isnull(RateID,0) else 0 end) RateAmount from " & Table & " group by isnull(Metal,'') order by Metal"
            Dim Rd As SqlDataReader = Cmd.ExecuteReader()
            While Rd.Read
                Dim Name As String = Trim(Rd("Metal") & "")
                Name = IIf(Name = "G", "GOLD", IIf(Name = "S", "SILVER", IIf(Name = "D", "DIAMONDS", "OTHERS")))
                If Val(Rd("WtAmount") & "") <> 0 Then Lines.Add({0.0, Name & " Weight", Val(Rd("WtAmount") & ""), Part = "Ope"})
                If Val(Rd("RateAmount") & "") <> 0 Then Lines.Add({0.0, Name & " Rate Item", Val(Rd("RateAmount") & ""), Part = "Ope"})
            End While
            Rd.Close()
        End Using
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        CmdExit_Click(CmdExit, e)
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave, CboProject.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>Enter goes on from the branches to the sub group.</summary>
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then CboSubGroup.Focus()
    End Sub

    ''' <summary>Escape goes back to the To date.</summary>
    Private Sub CmdOk_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmdOk.KeyDown
        If e.KeyCode = Keys.Escape Then DtpToDate.Focus()
    End Sub

    ''' <summary>Escape hides the grid, as it hides the drill-down grids.</summary>
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.Escape Then Msf.Visible = False
    End Sub

    ''' <summary>A click on the report closes the drill-down grids laid over it.</summary>
    Private Sub MsfReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfReport.Click
        MsfStock.Visible = False : MsfPur.Visible = False : MsfClosingStock.Visible = False
    End Sub

    ''' <summary>A double click drills down as Enter does.</summary>
    Private Sub MsfReport_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfReport.DoubleClick
        MsfReport_KeyDown(MsfReport, New KeyEventArgs(Keys.Enter))
    End Sub

    Private Sub MsfReport_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfReport.Enter
        LblHelp.Text = "[Enter] Ledger / Stock  [T] Opening Transfer  [Ctrl+P] Print  [F4] Excel"
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub
End Class
