' Resolves the party typed or picked in CmbParty to a customer code, then shows that party's
' running balance and contact details before handing off to FillDetails. On Enter, text without a
' backtick is treated as a DealerSeal search that may refill the list and re-run the handler once
' a single match is chosen. Text with a backtick yields the code after it, which drives three
' reads: OpeningBal, DPurchase plus Collection up to the bill date, and the customer master. The
' SQL runs on MainForm's shared StrSql command and RSS reader. On F1, CmbParty is refilled with
' every active account for the chosen category and metal.
Imports System.Data.SqlClient
Partial Public Class FrmSmithIssue
    Inherits System.Windows.Forms.Form
    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim Amt As Double, SQLSTR As String, SQLSTR1 As String, tempstr As String
            SQLSTR = ""
            SQLSTR = ""
            ' A backtick marks text that already carries a customer code; any other text is
            ' treated as a DealerSeal value to search for.
            If Val(InStr(Trim(CmbParty.Text), "`")) <= 0 Then
                tempstr = Trim(CmbParty.Text)
                If Trim(CmbParty.Text) <> "" Then
                    ' The first search is an exact DealerSeal match. Quotes are doubled so names
                    ' such as O'Neil stay valid inside the SQL literal.
                    CmbParty = FillComboBox1(CmbParty, "select (select CusName from " & MAINDB & ".dbo.customer  with (nolock) where cuscode =a.cuscode) Name,CusCode code from AcHeadMaster A  with (nolock) where isnull(de,'')<>'Y' and isnull(A.DealerSeal,'')='" & Replace(Trim(CmbParty.Text), "'", "''") & "' Order By Name", TranCon, "", 1)
                    ' With exactly one match, that item becomes the text and the handler runs
                    ' again, this time with a backtick present, so the balance path runs.
                    If CmbParty.Items.Count = 1 Then CmbParty.Text = CmbParty.Items(0) : CmbParty_KeyDown(CmbParty, E1) : Exit Sub
                    ' With several matches, F4 drops the list open so the user can pick one.
                    If CmbParty.Items.Count > 1 Then CmbParty.Focus() : SendKeys.Send("{F4}") : Exit Sub
                    ' For the listed company codes, the prefix search also requires the customer
                    ' to be active and in the ACCOUNTS category. Other codes get the plain prefix
                    ' search.
                    If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Then
                        CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode code from AcHeadMaster  A  with (nolock) INNER JOIN " & MAINDB & ".dbo.customer B  with (nolock) ON B.cuscode =a.cuscode " & " AND ISNULL(B.CATEGORY,'')='ACCOUNTS' where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.DealerSeal,'') like '" & Replace(tempstr, "'", "''") & "%' Order By B.CusName", TranCon, "", 1)
                    Else
                        CmbParty = FillComboBox1(CmbParty, "select (select CusName from " & MAINDB & ".dbo.customer  with (nolock) where cuscode =a.cuscode) Name,CusCode code from AcHeadMaster A  with (nolock) where isnull(de,'')<>'Y' and isnull(A.DealerSeal,'') like '" & Replace(tempstr, "'", "''") & "%' Order By Name", TranCon, "", 1)
                    End If
                    ' Same handling for the prefix search: one hit re-runs the handler and several
                    ' hits open the list.
                    If CmbParty.Items.Count = 1 Then CmbParty.Text = CmbParty.Items(0) : CmbParty_KeyDown(CmbParty, E1) : Exit Sub
                    If CmbParty.Items.Count > 1 Then CmbParty.Focus() : SendKeys.Send("{F4}") : Exit Sub
                End If
                ' This is reached for blank text or when neither search finds a match.
                MsgBox("Party Name Invalid")
                CmbParty.Focus() : Exit Sub
            End If
            ' Both boxes are blanked first so a party with no opening rows does not keep the
            ' previous party's figures.
            TxtOpAmt.Text = ""
            TxtOpWeight.Text = ""
            ' The code is read as the number after the backtick. For "RAVI`125", InStr gives 5,
            ' Mid from 6 gives "125", and Val gives 125. Receipts count as positive and issues as
            ' negative, for project 4 only.
            My.Forms.MainForm.StrSql = New SqlCommand("select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight " & " from OpeningBal where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and projectcode=4 and isnull(de,'')<>'Y' ", TranCon)
            ' SqlConnection.Open throws on a connection that is already open, so the shared
            ' connection is closed first. This also drops any reader left open by an earlier call.
            If My.Forms.MainForm.StrSql.Connection.State <> ConnectionState.Closed Then My.Forms.MainForm.StrSql.Connection.Close()
            My.Forms.MainForm.StrSql.Connection.Open()
            My.Forms.MainForm.StrSql.ExecuteNonQuery()
            My.Forms.MainForm.RSS = My.Forms.MainForm.StrSql.ExecuteReader
            If My.Forms.MainForm.RSS.Read Then
                ' A NULL sum means no rows, so the box stays blank and Val treats it as 0 below.
                If My.Forms.MainForm.RSS.Item("Weight") IsNot DBNull.Value Then TxtOpWeight.Text = Format(My.Forms.MainForm.RSS.Item("Weight"), "0.000")
                If My.Forms.MainForm.RSS.Item("Amount") IsNot DBNull.Value Then TxtOpAmt.Text = Format(My.Forms.MainForm.RSS.Item("Amount"), "0.00")
            End If
            ' Amt divides issued weights in the next queries. A zero value becomes 1 so the SQL
            ' never divides by zero, and issued weights then pass through only rounded. For
            ' example, 12.3456 becomes -12.346.
            If Val(Amt) = 0 Then Amt = 1
            ' ConvertString selects the sign rules. Blank and WC add receipt amounts, WR adds
            ' issue amounts instead, and any other value contributes 0 amount. Weight moves only
            ' for WC, WR and CW rows. The date is sent as a dd/MMM/yyyy literal, so rows up to the
            ' bill date are included.
            SQLSTR = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(Amt) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Amt) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Amt) & ",3) END)    else 0 End) Weight  from DPurchase where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "   and isnull(de,'')<>'Y'  and RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' "
            ' UNION ALL keeps both rows even when they are equal, so the loop below receives one
            ' total from DPurchase and one from Collection.
            SQLSTR1 = " union all select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(Amt) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Amt) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Amt) & ",3) END)    else 0 End) Weight  from Collection where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "   and isnull(de,'')<>'Y'  and RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "'"
            My.Forms.MainForm.StrSql = New SqlCommand(SQLSTR & SQLSTR1, TranCon)
            If My.Forms.MainForm.StrSql.Connection.State <> ConnectionState.Closed Then My.Forms.MainForm.StrSql.Connection.Close()
            My.Forms.MainForm.StrSql.Connection.Open()
            My.Forms.MainForm.StrSql.ExecuteNonQuery()
            My.Forms.MainForm.RSS = My.Forms.MainForm.StrSql.ExecuteReader
            'Displaying Opening Balance of Amt n Weight
            While My.Forms.MainForm.RSS.Read
                If My.Forms.MainForm.RSS.Item("Weight") IsNot DBNull.Value Then TxtOpWeight.Text = Format((Val(TxtOpWeight.Text) + Val(Format(My.Forms.MainForm.RSS.Item("Weight"), "0.000"))), "0.000")
                If My.Forms.MainForm.RSS.Item("Amount") IsNot DBNull.Value Then TxtOpAmt.Text = Format((Val(TxtOpAmt.Text) + Val(Format(My.Forms.MainForm.RSS.Item("Amount"), "0.00"))), "0.00")
            End While
            ' The customer master is read through MainCon rather than TranCon.
            My.Forms.MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)
            If My.Forms.MainForm.StrSql.Connection.State <> ConnectionState.Closed Then My.Forms.MainForm.StrSql.Connection.Close()
            My.Forms.MainForm.StrSql.Connection.Open()
            My.Forms.MainForm.RSS = My.Forms.MainForm.StrSql.ExecuteReader
            With LstAddress
                .Items.Clear()
                ' Clear removes the columns as well as the items, so the header can be rebuilt
                ' from the customer name.
                .Clear()
                r = 0
                While My.Forms.MainForm.RSS.Read
                    ' Clearing again on each row means only the last matching customer's header
                    ' and lines remain.
                    .Clear()
                    ' The customer name becomes the single 500-pixel column header, and each
                    ' detail field below becomes one list line.
                    .Columns.Add(IIf(My.Forms.MainForm.RSS.Item("cusname") & "" = "", "", My.Forms.MainForm.RSS.Item("cusname")), 500, HorizontalAlignment.Left)
                    SQLSTR = ""
                    SQLSTR = IIf(My.Forms.MainForm.RSS.Item("sof") & "" = "", "", My.Forms.MainForm.RSS.Item("sof"))
                    ' Blank or whitespace-only fields are skipped, so the list holds only the
                    ' lines that have content.
                    If Not Trim(SQLSTR) = "" Then .Items.Add(Trim(SQLSTR))
                    SQLSTR = ""
                    SQLSTR = IIf(My.Forms.MainForm.RSS.Item("cof") & "" = "", "", My.Forms.MainForm.RSS.Item("cof"))
                    If Not Trim(SQLSTR) = "" Then .Items.Add(Trim(SQLSTR))
                    SQLSTR = ""
                    SQLSTR = IIf(My.Forms.MainForm.RSS.Item("doorno") & "" = "", "", My.Forms.MainForm.RSS.Item("doorno"))
                    If Not Trim(SQLSTR) = "" Then .Items.Add(Trim(SQLSTR))
                    SQLSTR = ""
                    SQLSTR = IIf(My.Forms.MainForm.RSS.Item("add1") & "" = "", "", My.Forms.MainForm.RSS.Item("add1"))
                    If Not Trim(SQLSTR) = "" Then .Items.Add(Trim(SQLSTR))
                    SQLSTR = ""
                    SQLSTR = IIf(My.Forms.MainForm.RSS.Item("add2") & "" = "", "", My.Forms.MainForm.RSS.Item("add2"))
                    If Not Trim(SQLSTR) = "" Then .Items.Add(Trim(SQLSTR))
                    SQLSTR = ""
                    SQLSTR = IIf(My.Forms.MainForm.RSS.Item("add3") & "" = "", "", My.Forms.MainForm.RSS.Item("add3"))
                    If Not Trim(SQLSTR) = "" Then .Items.Add(Trim(SQLSTR))
                    SQLSTR = ""
                    SQLSTR = IIf(My.Forms.MainForm.RSS.Item("area") & "" = "", "", My.Forms.MainForm.RSS.Item("area"))
                    If Not Trim(SQLSTR) = "" Then .Items.Add(Trim(SQLSTR))
                    SQLSTR = ""
                    ' City and pincode share one line. When only one is present, Trim removes the
                    ' spacer.
                    SQLSTR = IIf(My.Forms.MainForm.RSS.Item("city") & "" = "", "", My.Forms.MainForm.RSS.Item("city")) & "   " & IIf(My.Forms.MainForm.RSS.Item("pincode") & "" = "", "", My.Forms.MainForm.RSS.Item("pincode"))
                    If Not Trim(SQLSTR) = "" Then .Items.Add(Trim(SQLSTR))
                    SQLSTR = ""
                    SQLSTR = IIf(My.Forms.MainForm.RSS.Item("phone") & "" = "", "", My.Forms.MainForm.RSS.Item("phone"))
                    If Not Trim(SQLSTR) = "" Then .Items.Add(Trim(SQLSTR))
                    SQLSTR = ""
                    SQLSTR = IIf(My.Forms.MainForm.RSS.Item("cell") & "" = "", "", My.Forms.MainForm.RSS.Item("cell"))
                    If Not Trim(SQLSTR) = "" Then .Items.Add(Trim(SQLSTR))
                    SQLSTR = ""
                    SQLSTR = IIf(My.Forms.MainForm.RSS.Item("PanNo") & "" = "", "", My.Forms.MainForm.RSS.Item("PanNo"))
                    If Not Trim(SQLSTR) = "" Then .Items.Add("Pan No : " & Trim(SQLSTR))
                    SQLSTR = ""
                    SQLSTR = IIf(My.Forms.MainForm.RSS.Item("TinNo") & "" = "", "", My.Forms.MainForm.RSS.Item("TinNo"))
                    If Not Trim(SQLSTR) = "" Then .Items.Add("Tin No : " & Trim(SQLSTR))
                    SQLSTR = ""
                    ' The bank name and account number share one line. The account label is added
                    ' only when a number exists.
                    SQLSTR = IIf(My.Forms.MainForm.RSS.Item("BankName") & "" = "", "", My.Forms.MainForm.RSS.Item("BankName")) & IIf(My.Forms.MainForm.RSS.Item("BankAcNo") & "" = "", "", "  A/c No " & My.Forms.MainForm.RSS.Item("BankAcNo"))
                    If Not Trim(SQLSTR) = "" Then .Items.Add(Trim(SQLSTR))
                    SQLSTR = ""
                    SQLSTR = IIf(My.Forms.MainForm.RSS.Item("IFSCCODE") & "" = "", "", "IFSC : " & My.Forms.MainForm.RSS.Item("IFSCCODE"))
                    If Not Trim(SQLSTR) = "" Then .Items.Add(Trim(SQLSTR))
                    SQLSTR = ""
                    SQLSTR = IIf(My.Forms.MainForm.RSS.Item("contactperson") & "" = "", "", "Contact   : " & My.Forms.MainForm.RSS.Item("contactperson"))
                    If Not Trim(SQLSTR) = "" Then .Items.Add(Trim(SQLSTR))
                    SQLSTR = ""
                    SQLSTR = IIf(My.Forms.MainForm.RSS.Item("contactpersoncell") & "" = "", "", "ContactNo : " & My.Forms.MainForm.RSS.Item("contactpersoncell"))
                    If Not Trim(SQLSTR) = "" Then .Items.Add(Trim(SQLSTR))
                    ' r counts the customer rows read, so the check below can tell whether the
                    ' code matched anyone.
                    r = r + 1
                End While
                ' Exiting here skips FillDetails and the focus move when the code has no customer
                ' record.
                If r = 0 Then MsgBox("Party Name Invalid") : Exit Sub
            End With
            ' FillDetails runs only after the balances and address are in place.
            FillDetails(True)
            TxtRemarks.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' The category filter is added only when CboCategory has text. The metal filter
            ' compares against the first MetalCode whose name matches CboMetal. When no metal
            ' matches, the subquery yields NULL and the equality filter matches no account.
            CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode " & " where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' " & IIf(Trim(CboCategory.Text) = "", "", " and isnull(B.Category,'')='" & Replace(Trim(CboCategory.Text), "'", "''") & "'") & " and isnull(A.Metals,'')=(Select Top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') Order By B.CusName", TranCon, "", 1)
            ' F4 opens the refreshed list at once so the user can choose from it.
            SendKeys.Send("{F4}")
        End If
    End Sub
End Class
