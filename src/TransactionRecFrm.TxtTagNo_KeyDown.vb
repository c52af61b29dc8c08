' Handles three keys in the tag-number box of the transaction form. Enter looks a tag up across
' the tagged, non-tagged and stone stock tables, loads its product, pieces, weights and rate into
' the entry fields, and appends the tag's stones to LstSt. F1 fetches every issued tag of an
' estimate and pushes each one through this handler and the other fields' KeyDown handlers using
' conset.E1. Escape is passed on to the product combo. The queries are built as SQL text from form
' controls and shared values such as StrEstimate, MAINDB, EntMode and StockBranch, which is set
' here before any lookup reads it.
Imports System.Data.SqlClient

Partial Public Class TransactionRecFrm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Only Escape, F1 and Enter are acted on; every other key passes both checks and does nothing.
    ''' </summary>
    Private Sub TxtTagNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTagNo.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' The same event args are forwarded, so CmbProduct_KeyDown receives the Escape key
            ' itself.
            Call CmbProduct_KeyDown(CmbProduct, e)
        Else
            If e.KeyCode = Keys.F1 Then
                Dim Estno As Integer
                ' Val yields 0 for a blank or cancelled box or for non-numeric text, so all of
                ' these reach the "Invalid Estimate" exit; Val also reads a leading number, e.g.
                ' "12abc" gives 12.
                Estno = Val(InputBox("Enter The Estimate No", ""))
                If Val(Estno) <= 0 Then
                    MsgBox("Invalid Estimate")
                    Exit Sub
                End If
                ' The current field values are captured before the loop because every replayed tag
                ' overwrites the fields; Amt, Tax and TotAmt then serve as running remainders to
                ' be spread across the tags.
                Dim Rate, TaxPer, Amt, Tax, TotAmt As Double
                Dim SbprName As String
                Dim PrName As String
                Rate = Val(TxtRate.Text)
                Tax = Val(TxtTax.Text)
                TaxPer = Val(TxtTaxPer.Text)
                Amt = Val(TxtAmount.Text)
                TotAmt = Val(TxtTotal.Text)
                SbprName = Trim(CmbSubProduct.Text)
                PrName = Trim(CmbProduct.Text)
                Dim Cmd As SqlCommandBuilder
                Dim Adp As SqlDataAdapter
                Dim Dt As DataTable
                Dim k As Integer
                Cmd = New SqlCommandBuilder
                Adp = New SqlDataAdapter
                Dt = New DataTable
                Dim cn As SqlConnection
                cn = New SqlConnection
                cn.ConnectionString = conset.TranStr
                Dt = New DataTable
                ' Only issue rows ('I') of the estimate are taken, and they must be dated on
                ' DtpTranDate, not deleted, without a RefNo and carrying a tag; the date is
                ' compared as dd/MMM/yyyy text.
                Adp = New SqlDataAdapter("Select * from Estimate where  isnull(de,'')<>'Y' and EstNo=" & Val(Estno) & " and isnull(RefNo,0)=0 and EstDate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "' and " & _
                                         "RecIss='I' and isnull(TagID,'')<>'' ", cn)
                Cmd = New SqlCommandBuilder(Adp)
                Adp.Fill(Dt)
                ' With no matching rows the loop body never runs, and F1 ends with the fields
                ' unchanged.
                For k = 0 To Dt.Rows.Count - 1
                    TxtTagNo.Text = Trim(Dt.Rows(k).Item("TagID") & "")
                    ' This re-enters the same handler with conset.E1 for the fetched tag, so the
                    ' branch that matches that argument's key code does the tag lookup.
                    Call TxtTagNo_KeyDown(TxtTagNo, conset.E1)
                    ' The captured product and sub-product names are put back because the tag
                    ' lookup replaces the combo contents; each KeyDown call then reprocesses its
                    ' field in chain order.
                    CmbProduct.Text = PrName
                    Call CmbProduct_KeyDown(CmbProduct, conset.E1)
                    CmbSubProduct.Text = SbprName
                    Call CmbSubProduct_KeyDown(CmbSubProduct, conset.E1)
                    Call TxtWeight_KeyDown(TxtWeight, conset.E1)
                    Call TxtNetWt_KeyDown(TxtNetWt, conset.E1)
                    ' Purity is set to 100 for every estimate tag before the rate and tax handlers
                    ' run.
                    TxtPurity.Text = 100
                    Call TxtPurity_KeyDown(TxtPurity, conset.E1)
                    TxtRate.Text = Rate
                    TxtTaxPer.Text = TaxPer
                    Call TxtRate_KeyDown(TxtRate, conset.E1)
                    ' Tax is cleared and TaxPer reset to the captured percentage before
                    ' TxtTaxPer_KeyDown runs, so that handler works from the captured rate.
                    TxtTax.Text = ""
                    TxtTaxPer.Text = TaxPer
                    TxtTaxPer.Focus()
                    Call TxtTaxPer_KeyDown(TxtTaxPer, conset.E1)
                    ' Tax is recomputed only when both the percentage and the amount are non-zero;
                    ' otherwise the tax box keeps whatever the handlers left.
                    If Val(TaxPer) <> 0 And Val(TxtAmount.Text) <> 0 Then
                        TxtTax.Text = Format(Val(TxtAmount.Text) * Val(Val(TaxPer) / 100), "0.00")
                        ' The tax is halved, rounded to two decimals and doubled, so it always
                        ' splits into two equal cent values: 2000 at 3% gives 60.00, and halves of
                        ' 30.00 keep it at 60.00, while a tax with an odd last cent such as 60.03
                        ' halves to 30.015 and moves to an even cent.
                        TxtTax.Text = Format(Val(Format(Val(Val(TxtTax.Text) / 2), "0.00")) * 2, "0.00")
                    End If
                    ' The total is the amount plus the tax, e.g. 2000 + 60.00 gives 2060.
                    TxtTotal.Text = Val(TxtAmount.Text) + Val(TxtTax.Text)
                    TxtTotal.Focus()
                    Call TxtTotal_KeyDown(TxtTotal, conset.E1)
                    ' The last row takes what remains of the captured totals rather than its own
                    ' figures, so all tags together add back to the original Amount, Tax and
                    ' Total. For example, Amt 5000 over three tags computing 1800 and 1500 leaves
                    ' 1700 for the last tag.
                    If Val(Dt.Rows.Count - 1) = k Then

                        TxtAmount.Text = Val(Amt)
                        TxtTax.Text = Format(Val(Tax), "0.00")
                        TxtTotal.Text = Val(TotAmt)
                        Call TxtTotal_KeyDown(TxtTotal, conset.E1)
                    Else
                        ' Each earlier row subtracts its own computed figures from the running
                        ' remainders.
                        Amt = Val(Amt) - Val(TxtAmount.Text)
                        Tax = Val(Tax) - Val(TxtTax.Text)
                        TotAmt = Val(TotAmt) - Val(TxtTotal.Text)
                    End If
                    ' TxtRemarks_KeyDown is the final step for every tag, after the totals are
                    ' settled.
                    Call TxtRemarks_KeyDown(TxtRemarks, conset.E1)
                Next
                ' F1 returns here so it never falls into the Enter branch below.
                Exit Sub
            End If
            If e.KeyCode = Keys.Enter Then
                ' StockBranch is fixed at 1 for these company codes and at 4 for SRRL0; otherwise
                ' it is read from the branch combo. Every later stock query filters on it.
                If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Then
                    StockBranch = 1
                Else
                    If UCase(Trim(compcode)) = "SRRL0" Then
                        StockBranch = 4
                    Else
                        ' CboBranch text holds a name and a code joined by a backtick, and the
                        ' part after the backtick is the branch, e.g. "Town`3" gives 3. With no
                        ' backtick, InStr returns 0 and the whole text goes to Val.
                        StockBranch = Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                    End If
                End If
                ' An empty tag sends focus to the product combo so the line can be keyed in
                ' without a tag.
                If Trim(TxtTagNo.Text) = "" Then
                    CmbProduct.Focus()
                    Exit Sub
                End If
                Dim StrTagCondn As String
                StrTagCondn = ""
                ' The tag is uppercased before the lookups, and the duplicate check below compares
                ' in uppercase too.
                TxtTagNo.Text = UCase(TxtTagNo.Text)
                If Trim(TxtTagNo.Text) <> "" Then
                    Dim DeptTaged As Boolean
                    DeptTaged = False
                    Dim RD5 As SqlDataReader
                    ' Four tables are tried in turn for a live row of this tag in StockBranch:
                    ' Taged, TagStone, NonTagStone and NonTaged. The Taged flag of that row's
                    ' SubProduct is read, and the first table that has a row decides. A flag of
                    ' 'N' jumps past the duplicate check; any other flag, or no row in any table,
                    ' leads to the check.
                    RD5 = SKDATA("select Taged from .dbo.SubProduct with (nolock) where Subcode=(select top 1 Subcode from " & StrEstimate & "Taged where TagId='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(IDate,'')='' and Branch=" & StockBranch & ")", MainCon)
                    If RD5.Read Then
                        If UCase(Trim(RD5!Taged & "")) = "N" Then
                            GoTo ExitTagNo
                        End If
                    Else
                        Dim RD6 As SqlDataReader
                        RD6 = SKDATA("select Taged from .dbo.SubProduct with (nolock) where Subcode=(select top 1 Subcode from " & StrEstimate & "TagStone where TagId='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(IDate,'')='' and Branch=" & StockBranch & ")", MainCon)
                        If RD6.Read Then
                            If UCase(Trim(RD6!Taged & "")) = "N" Then
                                GoTo ExitTagNo
                            End If
                        Else
                            Dim RD7 As SqlDataReader
                            ' Unlike the first two lookups, the two non-tagged tables do not
                            ' require an empty IDate.
                            RD7 = SKDATA("select Taged from .dbo.SubProduct with (nolock) where Subcode=(select top 1 Subcode from " & StrEstimate & "NonTagStone where TagId='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(de,'')<>'Y' and Branch=" & StockBranch & ")", MainCon)
                            If RD7.Read Then
                                If UCase(Trim(RD7!Taged & "")) = "N" Then
                                    GoTo ExitTagNo
                                End If
                            Else
                                Dim RD8 As SqlDataReader
                                RD8 = SKDATA("select Taged from .dbo.SubProduct with (nolock) where Subcode=(select top 1 Subcode from " & StrEstimate & "NonTaged where TagId='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(de,'')<>'Y' and Branch=" & StockBranch & ")", MainCon)
                                If RD8.Read Then
                                    If UCase(Trim(RD8!Taged & "")) = "N" Then
                                        GoTo ExitTagNo
                                    End If
                                Else
                                End If
                            End If
                        End If
                    End If
                    Dim iLst As Integer
                    ' The uppercase tag is compared with sub-item 62 of each LstAdd row; a match
                    ' shows a message and stops, so such a tag is not loaded twice.
                    For iLst = 0 To LstAdd.Items.Count - 1
                        If UCase(Trim(LstAdd.Items(iLst).SubItems(62).Text & "")) = UCase(Trim(TxtTagNo.Text)) Then
                            MsgBox("This TagNo " & UCase(Trim(TxtTagNo.Text)) & " Already Exist")
                            Exit Sub
                        End If
                    Next
                End If
' Both the Taged 'N' jump and the normal flow continue from here.
ExitTagNo:
                Dim StrSql As String
                Dim cn As SqlConnection
                cn = New SqlConnection(conset.TranStr)
                ' Normally only unissued tags are found: IDate and OIdate empty, not deleted, in
                ' StockBranch. When EntMode is 2, union all adds tag rows already issued against
                ' the row selected in MSFView, matched on its RefNo, RecIssNo, YearControl, RDate
                ' and Branch, so those tags are found even though IDate is set.
                If EntMode = 2 Then
                    StrSql = "Select P.ProName,S.SubProName,T.* from " & StrEstimate & "Taged T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(Idate,'')=''  and isnull(OIdate,'')='' and isnull(T.De,'')<>'Y'  and T.Branch=" & StockBranch & ""
                    StrSql = StrSql & " union all Select P.ProName,S.SubProName,T.* from " & StrEstimate & "Taged T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and Irefno=" & Val(Val(MSFView.Item(MSFView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MSFView.Item(MSFView.Row, "RecIssNo") & "") & " and IYearControl='" & Replace(Trim(MSFView.Item(MSFView.Row, "YearControl") & ""), "'", "''") & "' and IDate='" & Format(MSFView.Item(MSFView.Row, "RDate"), "dd/MMM/yyyy") & "' and IBranch=" & Val(MSFView.Item(MSFView.Row, "Branch") & "") & " and isnull(OIdate,'')='' and isnull(T.De,'')<>'Y'  and T.Branch=" & StockBranch & ""
                Else
                    StrSql = "Select P.ProName,S.SubProName,T.* from " & StrEstimate & "Taged T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(Idate,'')=''  and isnull(OIdate,'')='' and isnull(T.De,'')<>'Y'  and T.Branch=" & StockBranch & ""
                End If
                Dim Adp As SqlDataAdapter
                Adp = New SqlDataAdapter
                Dim Dt As DataTable
                Dim i As Integer
                ' i records how far the search has gone (0 Taged, 1 NonTaged, 2 NonTagStone, 3
                ' TagStone). After the search it also decides whether the fields are filled and
                ' which stone table is read.
                i = 0
' Ontagchg is re-entered for each fallback query and by the retry paths in the error handler.
Ontagchg:
                Adp = New SqlDataAdapter(StrSql, cn)
                Dt = New DataTable
                ' From here on any runtime error jumps to ExitPurFram, including errors raised
                ' while filling the fields and the stone list.
                On Error GoTo ExitPurFram
                Adp.Fill(Dt)
                ' An empty result moves on to the next table in the order above. Once TagStone
                ' also returns nothing, the tag is reported invalid and its text is selected for
                ' retyping.
                If Dt.Rows.Count = 0 Then
                    If i = 0 Then
                        i = i + 1
                        ' NonTaged works as a ledger of receipts and issues. The three leading
                        ' sub-selects net Pieces, GrsWeight and NetWeight as receipts minus
                        ' issues, e.g. 10 pieces received and 4 issued gives 6. The tag is
                        ' accepted only if its net pieces are above zero, and its receipt rows in
                        ' StockBranch are returned ordered by RDate.
                        StrSql = "Select (Select sum(Case when RecIss='R' then t.Pieces else -t.Pieces end) from " & StrEstimate & "NonTaged T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(T.De,'')<>'Y' group by TagId) Pieces,(Select sum(Case when RecIss='R' then t.GrsWeight else -t.GrsWeight end) from " & StrEstimate & "NonTaged T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(T.De,'')<>'Y' group by TagId) GrsWeight,(Select sum(Case when RecIss='R' then t.NetWeight else -t.NetWeight end) from " & StrEstimate & "NonTaged T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(T.De,'')<>'Y' group by TagId) NetWeight,P.ProName,S.SubProName,T.* from " & StrEstimate & "NonTaged T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(T.De,'')<>'Y' and TagId=(Select TagId from " & StrEstimate & "NonTaged T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(T.De,'')<>'Y' group by TagId having sum(Case when RecIss='R' then t.Pieces else -t.Pieces end)>0) and T.RecIss='R'  and T.Branch=" & StockBranch & " Order By T.RDate"
                        GoTo Ontagchg
                    ElseIf i = 1 Then
                        i = i + 1
                        ' NonTagStone uses the same rule, accepting the tag only if its received
                        ' pieces exceed its issued pieces.
                        StrSql = "Select P.ProName,S.SubProName,T.* from " & StrEstimate & "NonTagStone T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(T.De,'')<>'Y' and TagId=(Select TagId  from " & StrEstimate & "NonTagStone T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(T.De,'')<>'Y' group by TagId having sum(Case when RecIss='R' then t.Pieces else -t.Pieces end)>0)  and T.RecIss='R'  and T.Branch=" & StockBranch & " Order By T.RDate "
                        GoTo Ontagchg
                    ElseIf i = 2 Then
                        i = i + 1
                        ' TagStone is searched like Taged, for unissued, undeleted rows only.
                        StrSql = "Select P.ProName,S.SubProName,T.* from " & StrEstimate & "TagStone T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(Idate,'')=''   and isnull(OIdate,'')='' and isnull(T.De,'')<>'Y'  and T.Branch=" & StockBranch & " "
                        GoTo Ontagchg
                    Else
                        MsgBox("TagNo is Not Valid One")
                        TxtTagNo.SelectionStart = 0
                        TxtTagNo.SelectionLength = Len(TxtTagNo.Text)
                        TxtTagNo.Focus()
                        Exit Sub
                    End If
                ElseIf Dt.Rows.Count > 1 And i = 0 Then
                    MsgBox("Multy Record Found")
                    Exit Sub
                ElseIf i > 1 Then
                Else
                    ' Ctr stays 0, so the first row supplies the values; for NonTaged that is the
                    ' earliest receipt by RDate.
                    Dim Ctr As Long
                    Ctr = 0
                    Dim RD1 As SqlDataReader
                    Dim Pcode As Integer
                    Pcode = 0
                    ' The row's SubCode is used to find its product. The product combo is reduced
                    ' to that one "Name`Code" entry and the sub-product combo is refilled, then
                    ' CmbSubProduct_KeyDown runs. If no SubProduct row matches, both combos keep
                    ' their previous contents.
                    RD1 = SKDATA("select top 1 Procode,(Select top 1 ProName from Product with (nolock) where Procode=D.ProCode) ProName from SubProduct D with (nolock) where subcode =" & Dt.Rows(Ctr).Item("SubCode") & "" & "", MainCon)
                    If RD1.Read Then
                        Pcode = Val(RD1.Item("Procode") & "")
                        CmbProduct.Items.Clear()
                        CmbProduct.Items.Add(Trim(RD1.Item("ProName") & "") & "`" & IIf(RD1.Item("ProCode") & "" = "", "", RD1.Item("ProCode")))
                        CmbProduct.Text = CmbProduct.Items(0)
                        CmbSubProduct = conset.FillComboBox1(CmbSubProduct, "select SubProName Name,SubCode Code from SubProduct with (nolock) where isnull(Subcode,0)=" & Val(Dt.Rows(Ctr).Item("SubCode")), MainCon, "", 0)
                        If CmbSubProduct.Items.Count > 0 Then
                            CmbSubProduct.Text = CmbSubProduct.Items(0)
                        End If
                        Call CmbSubProduct_KeyDown(CmbSubProduct, conset.E1)
                    End If
                    RD1.Close()
                    ' A null column leaves its box blank; weights are shown with three decimals
                    ' and pieces with none. For NonTaged, the net columns come before T.*, so
                    ' these reads get the net figures, because the adapter gives the later
                    ' same-named columns numbered names.
                    If Not Dt.Rows(Ctr).Item("Pieces") Is DBNull.Value Then
                        TxtPieces.Text = Format(Val(Dt.Rows(Ctr).Item("Pieces")), "0")
                    Else
                        TxtPieces.Text = ""
                    End If
                    If Not Dt.Rows(Ctr).Item("GrsWeight") Is DBNull.Value Then
                        TxtWeight.Text = Format(Val(Dt.Rows(Ctr).Item("GrsWeight")), "0.000")
                    Else
                        TxtWeight.Text = ""
                    End If
                    If Not Dt.Rows(Ctr).Item("LessWeight") Is DBNull.Value Then
                        TxtLessWt.Text = Format(Val(Dt.Rows(Ctr).Item("LessWeight")), "0.000")
                    Else
                        TxtLessWt.Text = ""
                    End If
                    ' A zero less weight or net weight is shown blank, the same as a null.
                    If Val(TxtLessWt.Text) = 0 Then
                        TxtLessWt.Text = ""
                    End If
                    If Not Dt.Rows(Ctr).Item("NetWeight") Is DBNull.Value Then
                        TxtNetWt.Text = Format(Val(Dt.Rows(Ctr).Item("NetWeight")), "0.000")
                    Else
                        TxtNetWt.Text = ""
                    End If
                    If Val(TxtNetWt.Text) = 0 Then
                        TxtNetWt.Text = ""
                    End If
                    ' The rate is overwritten only when the stock row has a positive rate;
                    ' otherwise the rate already in the box stays.
                    If Val(Dt.Rows(Ctr).Item("Rate") & "") > 0 Then
                        TxtRate.Text = Format(Val(Dt.Rows(Ctr).Item("Rate") & ""), "0.00")
                    End If
                    TxtPieces.Focus()
                End If
                ' Stones are appended to whatever LstSt already holds. TagStone is read for i of 0
                ' or 3, NonTagStone for 1 or 2, each joined to its own product and category for
                ' purchase code, tax code, tax percentage and metal. With EntMode 2, TagStone also
                ' returns stones issued against the selected MSFView record.
                LstSt.Visible = True
                If i = 0 Or i = 3 Then
                    StrSql = "Select C.PurchaseCode,C.PurTaxCode,C.Categorycode,C.Tax,P.Metal,P.ProName,S.SubProName,T.* from " & StrEstimate & "TagStone T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.StoneProcode  inner join " & MAINDB & ".DBO.Category C on C.CategoryCode=P.Category COLLATE Latin1_General_CI_AI left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.StoneProcode and S.Subcode=T.StoneSubcode where T.tagID='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "'  and isnull(Idate,'')='' and isnull(T.De,'')<>'Y'  and T.Branch=" & StockBranch & ""
                    If EntMode = 2 Then
                        StrSql = StrSql & " union all Select C.PurchaseCode,C.PurTaxCode,C.Categorycode,C.Tax,P.Metal,P.ProName,S.SubProName,T.* from " & StrEstimate & "TagStone T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.StoneProcode  inner join " & MAINDB & ".DBO.Category C on C.CategoryCode=P.Category COLLATE Latin1_General_CI_AI left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.StoneProcode and S.Subcode=T.StoneSubcode where T.tagID='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and Irefno=" & Val(Val(MSFView.Item(MSFView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MSFView.Item(MSFView.Row, "BillNo") & "") & " and IYearControl='" & Replace(Trim(MSFView.Item(MSFView.Row, "YearControl") & ""), "'", "''") & "' and IDate='" & Format(MSFView.Item(MSFView.Row, "RDate"), "dd/MMM/yyyy") & "' and IBranch=" & Val(MSFView.Item(MSFView.Row, "Branch") & "") & " and isnull(T.De,'')<>'Y'  and T.Branch=" & StockBranch & " "
                    End If
                ElseIf i = 1 Or i = 2 Then
                    StrSql = "Select C.PurchaseCode,C.PurTaxCode,C.Categorycode,C.Tax,P.ProName,S.SubProName,P.Metal,T.* from " & StrEstimate & "NonTagStone T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.StoneProcode  inner join " & MAINDB & ".DBO.Category C on C.CategoryCode=P.Category COLLATE Latin1_General_CI_AI left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.StoneProcode and S.Subcode=T.StoneSubcode where T.tagID='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "'  and isnull(Idate,'')='' and isnull(T.De,'')<>'Y'  and T.Branch=" & StockBranch & ""
                End If
                Dim tblData As SqlDataReader
                tblData = SKDATA(StrSql, TranCon)
                Dim Qty As Integer
                Dim PrCode As String
                Dim SbPrcode As String
                Dim GrsWt As Double
                Dim LessWt As Double
                Dim DiaPrice As Double
                ' R counts the stone rows added by this lookup and starts again from 0 each time.
                R = 0
                PrCode = ""
                SbPrcode = ""
                GrsWt = 0.0
                LessWt = 0
                DiaPrice = 0
                Qty = 0
                Do While tblData.Read
                    ' For i of 2 every row is skipped, so a tag found only in NonTagStone adds no
                    ' stones.
                    If i = 2 Then
                        GoTo OnNew
                    End If
                    ' Each row becomes a new item whose text is its 1-based position, and the
                    ' sub-items that follow are positional. The integer passed to SubItems.Add is
                    ' only initial text and is replaced at once. Because SubItems(0) is the item's
                    ' own text, SubItems(n) reads the value added by Add(n-1).
                    LstSt.Items.Add(LstSt.Items.Count + 1)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(0).Text = Val(tblData.Item("StoneProcode") & "")
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(1).Text = Val(tblData.Item("StoneSubcode") & "")
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(2).Text = Format(Val(tblData.Item("Pieces") & ""), "0")
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(3).Text = Format(Val(tblData.Item("GrsWeight") & ""), "0.000")
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(4).Text = 0
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(5).Text = Format(Val(tblData.Item("GrsWeight") & ""), "0.000")
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(6).Text = 0
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(7).Text = 0
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(8).Text = 0
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(9).Text = 0
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(10).Text = Trim(tblData.Item("Categorycode") & "")
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(11).Text = Trim(tblData.Item("PurchaseCode") & "")
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(12).Text = Trim(tblData.Item("PurTaxCode") & "")
                    ' SubItems(8) is therefore the zero set by Add(7), so this tax column is 0.00,
                    ' and the next line, adding value and tax, also gives 0.00.
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(13).Text = Format(Val(Val(LstSt.Items(LstSt.Items.Count - 1).SubItems(8).Text) * Val(tblData.Item("Tax") & "")) / 100, "0.00")
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(14).Text = Format(Val(LstSt.Items(LstSt.Items.Count - 1).SubItems(8).Text) + Val(LstSt.Items(LstSt.Items.Count - 1).SubItems(14).Text), "0.00")
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(15).Text = 0
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(16).Text = 0
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(17).Text = Format(Val(tblData.Item("GrsWeight") & ""), "0.000")
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(18).Text = 0
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(19).Text = 0
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(20).Text = 0
                    ' Columns 21 and 42 take the code after the backtick in CboTrantype.
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(21).Text = Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1))
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(22).Text = 0
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(23).Text = 0
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(24).Text = 0
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(25).Text = 0
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(26).Text = 0
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(27).Text = 0
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(28).Text = 0
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(29).Text = 0
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(30).Text = 0
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(31).Text = 0
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(32).Text = 0
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(33).Text = 0
                    ' A DiaStone of 'D' fills one set of columns (35, 37, 41, 44-46, 54) and zeros
                    ' the parallel set (34, 36, 40, 47-49, 53); any other value does the reverse,
                    ' so each stone fills exactly one set.
                    If UCase(Trim(tblData.Item("DiaStone") & "")) = "D" Then
                        LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(34).Text = 0
                        LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(35).Text = Format(Val(tblData.Item("GrsWeight") & ""), "0.000")
                        LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(36).Text = 0
                        LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(37).Text = Format(Val(LstSt.Items(LstSt.Items.Count - 1).SubItems(8).Text) + Val(LstSt.Items(LstSt.Items.Count - 1).SubItems(14).Text), "0.00")
                    Else
                        LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(34).Text = Format(Val(tblData.Item("GrsWeight") & ""), "0.000")
                        LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(35).Text = 0
                        LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(36).Text = Format(Val(LstSt.Items(LstSt.Items.Count - 1).SubItems(8).Text) + Val(LstSt.Items(LstSt.Items.Count - 1).SubItems(14).Text), "0.00")
                        LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(37).Text = 0
                    End If
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(38).Text = Val(tblData.Item("Tax") & "")
                    ' A blank DiaStone is stored as "T"; any other code is stored uppercase.
                    If UCase(Trim(tblData.Item("DiaStone") & "")) = "" Then
                        LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(39).Text = "T"
                    Else
                        LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(39).Text = UCase(Trim(tblData.Item("DiaStone") & ""))
                    End If
                    If UCase(Trim(tblData.Item("DiaStone") & "")) = "D" Then
                        LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(40).Text = 0
                        LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(41).Text = Val(LstSt.Items(LstSt.Items.Count - 1).SubItems(14).Text)
                    Else
                        LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(40).Text = Val(LstSt.Items(LstSt.Items.Count - 1).SubItems(14).Text)
                        LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(41).Text = 0
                    End If
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(42).Text = Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1))
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(43).Text = "R"
                    If UCase(Trim(tblData.Item("DiaStone") & "")) = "D" Then
                        If Val(tblData.Item("GrsWeight") & "") <> 0 Then
                            ' With PCG 'C', DiaStnWtCT goes into the first weight column and the
                            ' gross weight into the second. With 'G', the gross weight goes into
                            ' the first and third. Any other PCG, or a zero gross weight, puts the
                            ' unformatted gross weight in the first and zeros in the rest.
                            If UCase(Trim(tblData.Item("PCG") & "")) = "C" Then
                                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(44).Text = Format(Val(tblData.Item("DiaStnWtCT") & ""), "0.000")
                                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(45).Text = Format(Val(tblData.Item("GrsWeight") & ""), "0.000")
                                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(46).Text = 0
                            ElseIf UCase(Trim(tblData.Item("PCG") & "")) = "G" Then
                                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(44).Text = Format(Val(tblData.Item("GrsWeight") & ""), "0.000")
                                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(45).Text = 0
                                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(46).Text = Format(Val(tblData.Item("GrsWeight") & ""), "0.000")
                            Else
                                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(44).Text = Val(tblData.Item("GrsWeight") & "")
                                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(45).Text = 0
                                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(46).Text = 0
                            End If
                        Else
                            LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(44).Text = Val(tblData.Item("GrsWeight") & "")
                            LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(45).Text = 0
                            LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(46).Text = 0
                        End If
                        LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(47).Text = 0
                        LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(48).Text = 0
                        LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(49).Text = 0
                    Else
                        LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(44).Text = 0
                        LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(45).Text = 0
                        LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(46).Text = 0
                        If Val(tblData.Item("GrsWeight") & "") <> 0 Then
                            If UCase(Trim(tblData.Item("PCG") & "")) = "C" Then
                                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(47).Text = Format(Val(tblData.Item("DiaStnWtCT") & ""), "0.000")
                                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(48).Text = Format(Val(tblData.Item("GrsWeight") & ""), "0.000")
                                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(49).Text = 0
                            ElseIf UCase(Trim(tblData.Item("PCG") & "")) = "G" Then
                                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(47).Text = Format(Val(tblData.Item("GrsWeight") & ""), "0.000")
                                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(48).Text = 0
                                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(49).Text = Format(Val(tblData.Item("GrsWeight") & ""), "0.000")
                            Else
                                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(47).Text = Val(tblData.Item("GrsWeight") & "")
                                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(48).Text = 0
                                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(49).Text = 0
                            End If
                        Else
                            LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(47).Text = Val(tblData.Item("GrsWeight") & "")
                            LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(48).Text = 0
                            LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(49).Text = 0
                        End If
                    End If
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(50).Text = ""
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(51).Text = ""
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(52).Text = ""
                    If UCase(Trim(tblData.Item("DiaStone") & "")) = "D" Then
                        LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(53).Text = 0
                        LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(54).Text = Val(tblData.Item("Pieces") & "")
                    Else
                        LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(53).Text = Val(tblData.Item("Pieces") & "")
                        LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(54).Text = 0
                    End If
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(55).Text = UCase(Trim(tblData.Item("PCG") & ""))
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(56).Text = Val(tblData.Item("StSizeCode") & "")
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(57).Text = 0
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(58).Text = Trim(MetalType)
                    ' The party code is the part of CmbParty after the backtick.
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(59).Text = Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(60).Text = Format(Val(TxtAlloy.Text), "0.000")
                    ' The last column holds the tag number, so every stone row carries the tag it
                    ' came from.
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(61).Text = Trim(TxtTagNo.Text)
                    R = R + 1
OnNew:
                Loop
                ' This is the normal end of the Enter path; the lines below run only through the
                ' error jump.
                Exit Sub
ExitPurFram:
                ' Errors are told apart by their exact message text, so any other wording falls
                ' through to the generic message box.
                If Trim(Err.Description) = "There is already an open DataReader associated with this Command which must be closed first." Then
                    Dt.Dispose()
                    Adp.Dispose()
                    ' For the open-reader error the user is asked. Yes pauses by counting to
                    ' 90,000,000 and then reruns Ontagchg with the current StrSql and i; No ends
                    ' the handler silently.
                    If MsgBox("" & Err.Description & "  Are You Retry", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        Dim Abc As Integer
                        For Abc = 0 To 90000000
                        Next
                        GoTo Ontagchg
                    Else
                        GoTo ExitFromGrn
                    End If
                ElseIf Err.Description = "The SelectCommand property has not been initialized before calling 'Fill'." Then
                    ' The uninitialised SelectCommand error is retried after the same pause
                    ' without asking.
                    Dim Abc As Integer
                    For Abc = 0 To 90000000
                    Next
                    GoTo Ontagchg
                End If
                ' Any other error shows its description and ends the handler.
                If Trim(Err.Description) <> "" Then
                    MsgBox(Err.Description)
                End If
ExitFromGrn:
            End If
        End If
    End Sub
End Class
