' Handles keys pressed in the savings-number box of a savings closing form. Enter finds an open
' account and copies its transactions into a per-node work table. It then shows the account with
' the customer's address and pictures, and works out the closing bonus as interest on cash paid or
' as extra grams on weight saved, with branches picked by company code and scheme code. Escape
' prints the figures now in the text boxes through a text file and a batch file, so it depends on
' an earlier Enter or F3. F3 rebuilds the bonus of an already closed account up to its closing
' date, and all three paths share form-level fields and controls that outlive the call.
Imports System.Math
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Drawing
Partial Public Class FrmSavClosing
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The sender is not used; only e.KeyCode picks the path. Enter, Escape and F3 each run their
    ''' own branch. Any other key only resets the form-level values assigned just below, because
    ''' those assignments run before the key is tested.
    ''' </summary>
    Private Sub CboSavNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSavNo.KeyDown
        Dim tr As SqlClient.SqlDataReader = Nothing
        Dim chkdraw As Boolean = False
        Dim ICount As Integer = 0
        ' These form-level values are reset on every key press, typed characters included. So
        ' FixedAmount is "N", CalcDay is 5 and both date strings are empty for any later reader
        ' until Enter has loaded an account again.
        PrintRem = ""
        MaturityDate = ""
        JDate = ""
        FixedAmount = "N"
        CalcDay = 5
        Ins_Amount = 0
        StrCusName = ""
        StrCusCode = 0
        StrCell = ""
        Dim Tcmd As SqlClient.SqlCommand
        Dim LenJDate As Date
        Dim resDay As Double, I As Double
        Dim SCount As Integer, Tint As Integer
        Dim BWt As Double
        Dim AppBwt As Double, Amt As Double
        Dim TRate As Double
        Dim DtpDateTime As DateTime
        Dim LMDate As Date, LDMDate As Date
        Dim Tstr As String
        Dim CTotAmount As Double
        Dim Pname As String
        Dim nodays As Long
        Dim tdetails As String
        Dim rs As SqlClient.SqlDataReader
        Dim tbatchNo As String, tamount As String, tintrate As String
        Dim Prtr As String, ptr As String, ptr3 As String, tot As Double
        Dim Tstr1 As String, Tstr11 As String, Tstr2 As String, Tstr3 As String
        Dim Rsafe As String, Rsafe1 As String, Rsafe2 As String, Rsafe3 As String, Rsafe4 As String, Rsafe5 As String
        Dim Qtn As String
        Dim ClosedDate As String, CloseAppTime As String
        Dim SavNoKey As String
        ' Doubling each single quote keeps an apostrophe typed into the number from ending the
        ' string literal in the SQL text built below. The same key is used by every query in all
        ' three branches. Trim drops surrounding spaces, so " 123 " and "123" find the same row.
        SavNoKey = Replace(Trim(CboSavNo.Text), "'", "''")
        If e.KeyCode = Keys.Enter Then

            ' Only a master row that is neither closed nor marked deleted counts here. isnull
            ' turns a NULL flag into an empty string, so a NULL flag counts as open. The row's
            ' Branch column picks the branch whose connection check runs next.
            tr = conset.SKDATA("select * from Savmaster where isnull(closed,'')<>'Y' and isnull(de,'')<>'Y' and savno='" & SavNoKey & "'", TranCon)
            If tr.Read Then
                ' Appending "" turns a DBNull branch into an empty string, which Val reads as 0.
                BranchID = Val(tr("Branch") & "")
                ' BranchCon is cleared first, so only BranchConChk setting it to True lets the
                ' load go on. A True left over from an earlier account cannot pass the check.
                BranchCon = False
                BranchConChk()
                If BranchCon = False Then
                    MsgBox("This Branch Not Found")
                    Exit Sub
                End If
            Else
                MsgBox("This SavNo Not Exist")
                Exit Sub
            End If


            ' Both metal rates are taken for the date picked in DtpRecDate, at the purities stored
            ' in the parameter table. The weight calculation below may replace them with
            ' maturity-date rates, and it stops if either one is zero.
            TxtGRate.Text = conset.bullion(Format(DtpRecDate.Value, "dd/MMM/yyyy"), Val(conset.SKPARAMCONTROL("SAVINGGOLDRATEPURITY", "PARAMDOUBLE")), "G")
            TxtSRate.Text = conset.bullion(Format(DtpRecDate.Value, "dd/MMM/yyyy"), Val(conset.SKPARAMCONTROL("SAVINGSILVERRATEPURITY", "PARAMDOUBLE")), "S")
            TxtDiff.Text = ""
            ' A blank number gives an empty key, so it is normally stopped by the lookup above.
            ' The message in the else branch below is reached only when a master row matched that
            ' empty key.
            If Trim(CboSavNo.Text) <> "" Then
                TxtWeight.Text = ""
                TxtBonusWt.Text = ""
                TxtTotalWt.Text = ""
                TxtTotalWtSAllow.Text = ""
                Tstr = ""
                SCount = 0
                tcuscode = 0
                ' When SchemeSelect is False, the scheme combo is rebuilt from the scheme code on
                ' this account's master row and its first item is selected. Otherwise the scheme
                ' the user already chose is kept and the scheme fields in this block are not
                ' reloaded.
                If SchemeSelect = False Then
                    CboScheme = FillComboBox(CboScheme, "SELECT SCHEMENAME NAME,SCHEMECODE CODE FROM " & MAINDB & ".DBO.SCHEME WHERE SCHEMECODE=(select SCHEMECODE from SavMaster where Savno='" & SavNoKey & "' AND ISNULL(DE,'')<>'Y') ", TranCon, "")
                    If CboScheme.Items.Count > 0 Then
                        CboScheme.Text = CboScheme.Items(0)
                    End If
                    ' The scheme code is the number after the backtick in the combo text. For
                    ' "GOLD`12", InStr gives 5, Mid starts at 6 and Val returns 12. With no
                    ' backtick, InStr returns 0, Mid returns the whole text, and Val of text
                    ' starting with letters is 0, so no scheme row matches. Every later query
                    ' repeats this parse.
                    tr = conset.SKDATA("select * from Scheme where schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)), MainCon)
                    Txtmonths.Text = ""
                    TxtAmount.Text = ""
                    SchemeYear = ""
                    SchemeWC = ""
                    ' Each scheme field is copied only when it is not NULL. A NULL leaves the
                    ' value cleared just above, except txtinterest, which is not cleared here and
                    ' keeps the rate of the previously loaded scheme.
                    If tr.Read Then
                        If Not tr("No_Ins") Is DBNull.Value Then
                            Txtmonths.Text = tr("No_Ins")
                        End If
                        If Not tr("Ins_Amount") Is DBNull.Value Then
                            TxtAmount.Text = tr("Ins_Amount")
                        End If
                        If Not tr("interest") Is DBNull.Value Then
                            txtinterest.Text = tr("Interest")
                        End If
                        If Not tr("YearControl") Is DBNull.Value Then
                            SchemeYear = tr("YearControl")
                        End If
                        If Not tr("WeightCash") Is DBNull.Value Then
                            SchemeWC = tr("WeightCash")
                        End If
                    End If
                    tr.Close()
                End If
                ' A closed row for this number and scheme on the branch transaction connection
                ' means the account should not be offered again. It is removed from the combo's
                ' list, by selected index or else by exact text match, and the load stops without
                ' a message.
                tr = conset.SKDATA("select * from SavMaster where Savno='" & SavNoKey & "' and SchemeCode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and isnull(closed,'')='Y' ", BranchTranCon)
                If tr.Read Then
                    If CboSavNo.SelectedIndex >= 0 Then
                        CboSavNo.Items.RemoveAt(CboSavNo.SelectedIndex)
                    ElseIf CboSavNo.FindStringExact(Trim(CboSavNo.Text)) >= 0 Then
                        CboSavNo.Items.RemoveAt(CboSavNo.FindStringExact(Trim(CboSavNo.Text)))
                    End If
                    CboSavNo.Focus()
                    Exit Sub
                End If
                ' The scheme is read again, this time in every case, for the weight-or-cash flag,
                ' the metal, the number of instalments and the draw flag. These steer the bonus
                ' calculation further down and are set even when SchemeSelect skipped the earlier
                ' read.
                tr = conset.SKDATA("select * from Scheme where schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)), MainCon)
                cSchemeWC = ""
                cSchemeMetal = ""
                SavMonth1 = 0
                DrawScheme = ""
                If tr.Read Then
                    If Not tr("WeightCash") Is DBNull.Value Then
                        cSchemeWC = tr("WeightCash")
                    End If
                    If Not tr("Metal") Is DBNull.Value Then
                        cSchemeMetal = tr("Metal")
                    End If
                    If Not tr("No_Ins") Is DBNull.Value Then
                        SavMonth1 = tr("No_Ins")
                    End If
                    If Not tr("DrawScheme") Is DBNull.Value Then
                        DrawScheme = UCase(Trim(tr("DrawScheme")))
                    End If
                End If
                LblDubReason1.Text = ""
                ' The per-node work table in the report database is emptied, then refilled by
                ' SELECT INTO from savtran and savtranl combined with UNION ALL, skipping deleted
                ' rows. Node_ID in the table name gives each node its own copy. Every total, grid
                ' and bonus loop below reads only this table, so it must be built before them.
                conset.SKCLEAR("SKSavTranC" & conset.Node_ID, RepTranCon)
                Tstr = "select * INTO  " & RepTranDB & ".Dbo.SKSavTranC" & conset.Node_ID & " from savtran where  isnull(de,'')<>'Y' and savno='" & SavNoKey & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " union all select * from savtranl where  isnull(de,'')<>'Y' and savno='" & SavNoKey & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & ""
                conset.SKCREATE(Tstr, TranCon)
                ' Each matching open master row sets the customer, the duplicate-card note, the
                ' fixed-scheme flag, the collection day, the instalment count and the amount. Qty
                ' counts this account's work-table rows whose Cuscode equals savCode. SCount
                ' counts the master rows so that none, or more than one, can be rejected after the
                ' loop.
                tr = conset.SKDATA("select (select count(*) from  " & RepTranDB & ".Dbo.SKSavTranC" & conset.Node_ID & " where Cuscode=" & savCode & " and Savno=S.Savno and SchemeCode=S.SchemeCode) Qty,* from savmaster S where savno='" & SavNoKey & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and isnull(closed,'')<>'Y'  and isnull(s.de,'')<>'Y' ", TranCon)
                While tr.Read
                    tcuscode = tr("cuscode")
                    TxtNo_Ins.Text = ""
                    ' The duplicate-card label is built only when a reason is recorded. The issue
                    ' date and time are appended only when present, and the reason always comes
                    ' last.
                    If Trim(tr("DublicateReason") & "") <> "" Then
                        LblDubReason1.Text = "Duplicate Card Issue"
                        If Trim(tr("DupCardIssDate") & "") <> "" Then
                            LblDubReason1.Text = LblDubReason1.Text & " Date : " & Format(tr("DupCardIssDate"), "dd/MMM/yyyy")
                        End If
                        If Trim(tr("DupCardIssTime") & "") <> "" Then
                            LblDubReason1.Text = LblDubReason1.Text & "  " & Format(tr("DupCardIssTime"), "hh:mm:ss tt") & "  "
                        End If
                        LblDubReason1.Text = LblDubReason1.Text & " Reason : " & Trim(tr("DublicateReason") & "")
                    End If
                    If Not tr("FixedScheme") Is DBNull.Value Then
                        FixedAmount = UCase(Trim(tr("FixedScheme") & ""))
                    End If
                    If Not tr("ToColDate") Is DBNull.Value Then
                        ' CalcDay keeps its default of 5 unless ToColDate is present. Val of a
                        ' value that does not start with a number gives 0.
                        CalcDay = Val(tr("ToColDate") & "")
                    End If
                    If Not tr("Qty") Is DBNull.Value Then
                        TxtNo_Ins.Text = (tr("Qty"))
                    End If
                    If Not tr("Amount") Is DBNull.Value Then
                        TxtAmount.Text = tr("Amount")
                    End If
                    ' Ins_Amount keeps the master's instalment amount before TxtAmount is
                    ' overwritten by the paid total further down. The fixed-amount check just
                    ' below still reads TxtAmount, which at that point holds the same figure.
                    Ins_Amount = Val(TxtAmount.Text)
                    SCount = SCount + 1
                End While
                ' For fixed-amount accounts under the listed company codes, a FixedAmount row must
                ' exist for this scheme and instalment amount. When none is found, twelve rows are
                ' inserted, one per instalment count, and the check at ChEck runs again. Once a
                ' row is read, the code falls through.
                If FixedAmount = "Y" Then
                    If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Then
ChEck:
                        tr = conset.SKDATA("select * from FixedAmount where schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and Ins_Amount=" & Val(TxtAmount.Text) & " and isnull(de,'')<>'Y'", MainCon)
                        If tr.Read = False Then
                            For ICount = 1 To 12
                                StrColumn = "Active,"
                                StrInsert = "'Y',"
                                StrColumn = StrColumn & "Schemecode,"
                                StrInsert = StrInsert & Val(Trim(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1))) & ","
                                StrColumn = StrColumn & "Ins_Amount,"
                                StrInsert = StrInsert & Val(TxtAmount.Text) & ","
                                StrColumn = StrColumn & "Bonus_Amount,"
                                ' The first instalment gets no bonus. Instalments 2 to 12 get 10
                                ' per cent of the instalment amount rounded to a whole number, so
                                ' an amount of 500 gives 50 and 1250 gives 125.
                                If Val(ICount) > 1 Then
                                    StrInsert = StrInsert & Format(Val(Val(TxtAmount.Text) * 10) / 100, "0") & ","
                                Else
                                    StrInsert = StrInsert & 0 & ","
                                End If
                                StrColumn = StrColumn & "No_Ins,"
                                StrInsert = StrInsert & Val(ICount) & ","
                                StrColumn = StrColumn & "upstaff,"
                                ' Column names and values are appended in the same order, so each
                                ' name in StrColumn lines up with the value at the same place in
                                ' StrInsert. The user code comes from the main form's label. The
                                ' time is written as hour:minute:second without padding, for
                                ' example 9:5:7.
                                StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                                StrColumn = StrColumn & "updated,"
                                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                                StrColumn = StrColumn & "uptime,"
                                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                                StrColumn = StrColumn & "edi,"
                                StrInsert = StrInsert & "'N',"
                                StrColumn = StrColumn & "de"
                                StrInsert = StrInsert & "'N'"
                                ' A failed insert stops the whole load with a message. Rows
                                ' inserted in earlier passes of the loop are not removed here.
                                If conset.SKCREATE("insert into FixedAmount(" & StrColumn & ") values (" & StrInsert & ")", MainCon) = False Then
                                    MsgBox("Error Amout Scheme Update")
                                    TxtAmount.Focus()
                                    Exit Sub
                                End If
                            Next
                            GoTo ChEck
                        End If

                    End If
                End If
                ' After the master loop, no row, more than one row, or a customer code of 0 each
                ' stop the load with a message. The code below therefore always works on exactly
                ' one account that has a customer.
                If SCount = 0 Then
                    MsgBox("Invalid SavNo")
                    Exit Sub
                End If
                If SCount > 1 Then
                    MsgBox("Multy SavNo Please Check")
                    Exit Sub
                End If
                If Val(tcuscode) = 0 Then
                    MsgBox("CusCode Invalid in Savings Master Please Check")
                    Exit Sub
                End If
                Tstr = ""
                ' The SAVINGSCODE parameter must be non-zero. It is kept in savCode, and every
                ' later work-table query filters on Cuscode equal to it.
                Tstr = conset.SKPARAMCONTROL("SAVINGSCODE", "ParamLong")
                If Val(Tstr) = 0 Then
                    MsgBox("Please Set SAVINGSCODE in ParamControl")
                    Exit Sub
                End If
                savCode = Val(Tstr)
                'Transaction Details
                Dim cn As New SqlClient.SqlConnection
                ' A separate connection built from TranStr feeds the two data adapters. It is
                ' opened before each fill and closed after it.
                cn.ConnectionString = TranStr
                cn.Open()
                Dim da As SqlClient.SqlDataAdapter
                ' The grid lists every work-table row in date and instalment order. TotWt is a
                ' running weight: for each row it sums the weights of rows whose instalment number
                ' and date are no later than its own, so rows of 1, 2 and 1.5 grams show 1, 3 and
                ' 4.5. Style 103 makes SQL Server write the dates as dd/mm/yyyy.
                da = New SqlClient.SqlDataAdapter("Select floor(No_Ins) No,convert(varchar, Recdate, 103) RDate,Amount,Weight,Rate,Flag,RecIssNo,Remarks,convert(varchar, Chqdate, 103) ChqDate,ChQNo,Node_Id,(Select top 1 Branch from " & MAINDB & ".dbo.Branch where BranchCode=S.Branch)Branch,RefNo,Rno,isnull((select sum(isnull(Weight,0)) from  " & RepTranDB & ".Dbo.SKSavTranC" & conset.Node_ID & " where Cuscode=" & savCode & " and Savno=S.Savno and SchemeCode=S.SchemeCode and no_ins<=s.no_ins and recdate<=s.recdate),0) TotWt from  " & RepTranDB & ".Dbo.SKSavTranC" & conset.Node_ID & " S where Cuscode=" & savCode & " and SavNo='" & SavNoKey & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " order by RecDate,No_Ins", cn)

                Dim ds As New DataSet
                da.Fill(ds, "SKSavTranl" & conset.Node_ID)
                ' DataSource is cleared before binding so the grid drops the columns of the
                ' previous account. The widths set below assume the column order of the query
                ' above: number, date, amount, weight, rate and flag.
                With DataProduct
                    .DataSource = Nothing
                    .DataSource = ds.Tables("SKSavTranl" & conset.Node_ID)
                    .Columns(0).Width = 25
                    .Columns(1).Width = 75
                    .Columns(2).Width = 60
                    .Columns(3).Width = 50
                    .Columns(4).Width = 50
                    .Columns(5).Width = 20
                    .RowsDefaultCellStyle.BackColor = Color.PowderBlue
                    .Refresh()
                End With
                cn.Close()
                cn.Open()
                ' The second grid totals amount and weight per branch code, naming each branch
                ' from the main database's Branch table, and sorts by that name.
                da = New SqlClient.SqlDataAdapter("Select Branch,(Select top 1 Branch from " & MAINDB & ".dbo.Branch where BranchCode=S.Branch)BranchName,sum(Amount) Amount,sum(Weight) Weight from  " & RepTranDB & ".Dbo.SKSavTranC" & conset.Node_ID & " S where Cuscode=" & savCode & " and SavNo='" & SavNoKey & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " group by branch order by BranchName", cn)
                Dim ds1 As New DataSet
                da.Fill(ds1, "SKSavTranBl" & conset.Node_ID)
                With DataBranch
                    .DataSource = Nothing
                    .DataSource = ds1.Tables("SKSavTranBl" & conset.Node_ID)
                    .RowsDefaultCellStyle.BackColor = Color.PowderBlue
                    .Refresh()
                End With
                cn.Close()
                ' The bonus boxes and the form-level BonusAmt and BonusWt start at zero here,
                ' since Val of an empty box is 0. They get values again only from the calculation
                ' chosen below.
                TxtBonusAmt.Text = ""
                BonusAmt = Val(TxtBonusAmt.Text)
                TxtNo_Ins.Text = ""
                TxtBonusWt.Text = ""
                LblBonusWtApp.Text = ""
                BonusWt = Val(TxtBonusWt.Text)
                ' An aggregate query with no GROUP BY always returns one row. Only positive counts
                ' and sums are written. With no transactions, TxtNo_Ins and TxtWeight stay blank
                ' and TxtAmount keeps the master's instalment amount copied in the loop above.
                tr = conset.SKDATA("select isnull(sum(isnull(Amount,0)),0) Amount,isnull(sum(isnull(Weight,0)),0) Weight,isnull(count(*),0) NoIns from  " & RepTranDB & ".Dbo.SKSavTranC" & conset.Node_ID & " where Cuscode=" & savCode & " and savno='" & SavNoKey & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & "", TranCon)
                While tr.Read
                    Tstr = ""
                    If Not tr("NoIns") Is DBNull.Value Then
                        Tstr = tr("NoIns")
                    End If
                    If Val(Tstr) > 0 Then
                        TxtNo_Ins.Text = Format(Val(Tstr), "0")
                    End If
                    Tstr = ""
                    If Not tr("Amount") Is DBNull.Value Then
                        Tstr = tr("Amount")
                    End If
                    If Val(Tstr) > 0 Then
                        TxtAmount.Text = Format(Val(Tstr), "0.00")
                    End If
                    Tstr = ""
                    If Not tr("Weight") Is DBNull.Value Then
                        Tstr = tr("Weight")
                    End If
                    If Val(Tstr) > 0 Then
                        TxtWeight.Text = Format(Val(Tstr), "0.000")
                    End If
                    SCount = SCount + 1
                End While
                ' The address list is rebuilt from the customer row. The name becomes the single
                ' 500-pixel column header, and each address field is added as an item only when it
                ' is not blank after trimming. City and pincode share one item, joined by three
                ' spaces.
                With LstAdd
                    .Items.Clear()
                    .Clear()
                    tr = conset.SKDATA("select * from Customer where cuscode=" & Val(tcuscode) & "", MainCon)
                    ' SCount is reused here to count customer rows. If there are none, a warning
                    ' is shown but the load still continues.
                    SCount = 0
                    While tr.Read
                        .Clear()
                        .Columns.Add(IIf(tr("cusname") & "" = "", "", tr("cusname")), 500, HorizontalAlignment.Left)
                        ' StrCusName, StrCusCode and StrCell keep the name, the customer code and
                        ' the Cell column on the form after this call ends.
                        StrCusName = Trim(tr("CusName") & "")
                        StrCusCode = Val(tcuscode)
                        StrCell = Trim(tr("Cell") & "")
                        Tstr = ""
                        Tstr = IIf(tr("sof") & "" = "", "", tr("sof"))
                        If Trim(Tstr) <> "" Then .Items.Add(Trim(Tstr))
                        Tstr = ""
                        Tstr = IIf(tr("cof") & "" = "", "", tr("cof"))
                        If Trim(Tstr) <> "" Then .Items.Add(Trim(Tstr))
                        Tstr = ""
                        Tstr = IIf(tr("doorno") & "" = "", "", tr("doorno"))
                        If Trim(Tstr) <> "" Then .Items.Add(Trim(Tstr))
                        Tstr = ""
                        Tstr = IIf(tr("add1") & "" = "", "", tr("add1"))
                        If Trim(Tstr) <> "" Then .Items.Add(Trim(Tstr))
                        Tstr = ""
                        Tstr = IIf(tr("add2") & "" = "", "", tr("add2"))
                        If Trim(Tstr) <> "" Then .Items.Add(Trim(Tstr))
                        Tstr = ""
                        Tstr = IIf(tr("add3") & "" = "", "", tr("add3"))
                        If Trim(Tstr) <> "" Then .Items.Add(Trim(Tstr))
                        Tstr = ""
                        Tstr = IIf(tr("area") & "" = "", "", tr("area"))
                        If Trim(Tstr) <> "" Then .Items.Add(Trim(Tstr))
                        Tstr = ""
                        Tstr = IIf(tr("city") & "" = "", "", tr("city")) & "   " & IIf(tr("pincode") & "" = "", "", tr("pincode"))
                        If Trim(Tstr) <> "" Then .Items.Add(Trim(Tstr))
                        Tstr = ""
                        Tstr = IIf(tr("phone") & "" = "", "", tr("phone"))
                        If Trim(Tstr) <> "" Then .Items.Add(Trim(Tstr))
                        Tstr = ""
                        Tstr = IIf(tr("cell") & "" = "", "", tr("cell"))
                        If Trim(Tstr) <> "" Then .Items.Add(Trim(Tstr))
                        SCount = SCount + 1
                    End While
                    If SCount = 0 Then MsgBox("Party Name Invalid")
                End With
                'PICTURES
                PICTPATH = conset.SKPARAMCONTROL("PICTUREPATH", "PARAMTEXT")
                ' The picture folder comes from the PICTUREPATH parameter and the file name from
                ' the customer's pictpath. The signature file has the same name with "Sign" in
                ' front. A missing file, a NULL path or no customer row loads the default picture
                ' from SKCurDir. A path that is present but blank loads nothing, so both boxes
                ' keep the previous account's images.
                PictSavname = ""
                tr = conset.SKDATA("select * from customer where Cuscode=" & tcuscode & " and isnull(de,'')<>'Y' ", MainCon)
                If tr.Read Then
                    If Not tr("pictpath") Is DBNull.Value Then
                        PictSavname = tr("pictpath")
                        If Trim(PictSavname) <> "" Then
                            If Dir(PICTPATH & "\" & PictSavname) <> "" Then
                                PhotoPicture.Load(PICTPATH & "/" & PictSavname)
                            Else
                                PhotoPicture.Load(SKCurDir & "\lantalor.jpg")
                            End If
                            If Dir(PICTPATH & "\Sign" & PictSavname) <> "" Then
                                PhotoSignature.Load(PICTPATH & "/Sign" & PictSavname)
                            Else
                                PhotoSignature.Load(SKCurDir & "\lantalor.jpg")
                            End If
                        End If
                    Else
                        PhotoPicture.Load(SKCurDir & "\lantalor.jpg")
                        PhotoSignature.Load(SKCurDir & "\lantalor.jpg")
                    End If
                Else
                    PhotoPicture.Load(SKCurDir & "\lantalor.jpg")
                    PhotoSignature.Load(SKCurDir & "\lantalor.jpg")
                End If
                tr.Close()
                ' The close-details list is reset with four column headers. The bonus loops below
                ' add one row per instalment that gets a day count.
                LstCloseDetails.Visible = True
                LstCloseDetails.Items.Clear()
                LstCloseDetails.Clear()
                LstCloseDetails.Columns.Add("RecDate", 100, HorizontalAlignment.Left)
                LstCloseDetails.Columns.Add("Amt/Wt", 100, HorizontalAlignment.Right)
                LstCloseDetails.Columns.Add("Days", 100, HorizontalAlignment.Right)
                LstCloseDetails.Columns.Add("Bonus", 100, HorizontalAlignment.Right)
                ' The master is read once more, with no closed or deleted filter, for the master's
                ' own weight-or-cash flag, the maturity and join dates, the period length and the
                ' interest restriction. SchemeWC here replaces the value taken from the scheme.
                tr = conset.SKDATA("select * from SavMaster where savno='" & SavNoKey & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & "", TranCon)
                SchemeWC = ""
                ' The rate used by the loops comes from txtinterest, which the scheme read fills.
                ' A blank box gives Val 0 and therefore no bonus, unless a company-code rule below
                ' sets TRate.
                TRate = 15
                TRate = Val(txtinterest.Text)
                ' RestrictInterest ends True only when the master says Y, a period length is
                ' known, and a join date exists. The period length is the master's Months or,
                ' failing that, the scheme's instalment count.
                RestrictInterest = False
                If tr.Read Then
                    If Not tr("WeightCash") Is DBNull.Value Then
                        SchemeWC = tr("WeightCash")
                    End If
                    ' A master with no maturity date but a join date is given JDate plus 11
                    ' months, so joining on the 15th of a month gives the 15th of the month
                    ' eleven months later.
                    If Not tr("MaturityDate") Is DBNull.Value Then
                        MaturityDate = Format(tr("MaturityDate"), "dd/MMM/yyyy")
                    End If
                    If Not tr("JDate") Is DBNull.Value Then
                        JDate = Format(tr("JDate"), "dd/MMM/yyyy")
                    End If
                    If Not tr("Months") Is DBNull.Value Then
                        SavMonth = tr("Months")
                    End If
                    ' The join date passes through a dd/MMM/yyyy string and is turned back into a
                    ' DateTime for the DateAdd below, so any time of day is dropped.
                    If Not tr("JDate") Is DBNull.Value Then DtpDateTime = Format(tr("JDate"), "dd/MMM/yyyy")
                    If Trim(MaturityDate) = "" And Trim(JDate) <> "" Then
                        MaturityDate = Format(DateAdd(DateInterval.Month, 11, DtpDateTime), "dd/MMM/yyyy")
                    End If
                    If Not tr("RestrictInterest") Is DBNull.Value Then
                        If UCase(Trim(tr("RestrictInterest"))) = "Y" Then
                            RestrictInterest = True
                            If Val(SavMonth) = 0 Then
                                SavMonth = SavMonth1
                            End If
                            If Val(SavMonth) = 0 Or Trim(JDate) = "" Then RestrictInterest = False
                        End If
                    End If
                End If
                TxtDiff.Text = ""
                ' For one company code with scheme 2, the account is treated as fixed-amount
                ' whatever the master says. That sends it to BonusDetail below, unless the first
                ' company-code test there catches it first.
                If Trim(UCase(compcode)) = "SRRB8" And Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 2 Then
                    FixedAmount = "Y"
                End If
                ' Draw schemes take their bonus from BonusDetailDraw and skip every calculation
                ' below, going straight to the label and focus handling after ankk1. The draw
                ' number is shown first, and DrawIns is reset to 0 when that call left no bonus
                ' amount.
                If Trim(UCase(DrawScheme)) = "Y" Then
                    BonusDetailDraw()
                    MsgBox("Draw No : " & DrawIns)
                    If Val(TxtBonusAmt.Text) = 0 Then
                        DrawIns = 0
                    End If
                Else
                    ' One of three calculations is picked here. One company code with scheme 2
                    ' always uses the cash-interest loop at ankk. Fixed-amount accounts use
                    ' BonusDetail and then jump to ankk1. Other accounts use the cash loop when
                    ' the master's scheme type is not W, or the weight loop when it is. Some codes
                    ' let a Yes answer change this choice.
                    If Trim(UCase(compcode)) = "SRR52" And Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 2 Then
                        GoTo ankk
                    ElseIf Trim(UCase(FixedAmount)) = "Y" Then
                        ' For these codes, a fixed-amount weight scheme can instead be valued at
                        ' current rates. Yes skips BonusDetail and continues at CurRate with the
                        ' ordinary weight or cash calculation; No, the default button, keeps
                        ' BonusDetail.
                        If Trim(UCase(compcode)) = "SRR69" Or Trim(UCase(compcode)) = "SRR87" Or Trim(UCase(compcode)) = "SRR88" Or Trim(UCase(compcode)) = "SRR70" Then
                            If Trim(UCase(SchemeWC)) = "W" Then
                                If MsgBox("Weight * Current Rate Calculation", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "R.Prakash") = MsgBoxResult.Yes Then
                                    GoTo CurRate
                                End If
                            End If
                        End If
                        BonusDetail()
                        GoTo ankk1
                    End If
CurRate:
                    ' For these codes with scheme 1, Yes forces the cash-interest loop and sets
                    ' chkdraw. chkdraw later stops TxtDiff from being recomputed. The default
                    ' button is No.
                    If Trim(UCase(compcode)) = "SRRD8" Or Trim(UCase(compcode)) = "SRRE5" Or Trim(UCase(compcode)) = "SRRE1" Then
                        If Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 1 Then
                            If MsgBox("Amount Wise Calculation", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "R.Prakash") = MsgBoxResult.Yes Then
                                chkdraw = True
                                GoTo ankk
                            End If
                        End If
                    ElseIf Trim(UCase(compcode)) = "SRRB8" Then
                        If Trim(MaturityDate) <> "" Then
                            MAturityDate1 = MaturityDate
                            If DtpRecDate.Value < MAturityDate1 Then
                                If MsgBox("Amount Wise Calculation", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "R.Prakash") = MsgBoxResult.Yes Then
                                    chkdraw = True
                                    GoTo ankk
                                End If
                            End If
                        End If
                    End If
                    If Trim(UCase(SchemeWC)) <> "W" Then
' Cash calculation: each work-table row earns simple interest on its amount for the days from its
' receipt date to an end date, and the row bonuses are summed into BWt while Amt totals the cash
' paid.
ankk:
                        BWt = 0
                        Amt = 0
                        ' Rows are read in receipt-date order, which is also the order the details
                        ' list shows them.
                        tr = conset.SKDATA("select * from  " & RepTranDB & ".Dbo.SKSavTranC" & conset.Node_ID & " where Cuscode=" & savCode & " and Savno='" & SavNoKey & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and isnull(de,'')<>'Y' order by recdate", TranCon)
                        While tr.Read
                            I = 0
                            ' For one code with scheme 2, days always run to the receipt date with
                            ' no maturity or period cap. Its rate is then set from the day count
                            ' below.
                            If UCase(Trim(compcode)) = "SRR52" And Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 2 Then
                                Tcmd = New SqlClient.SqlCommand("select floor(datediff(day,'" & Format(tr("recdate"), "dd/MMM/yyyy") & "','" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "')) as re from code", MainCon)
                            ElseIf RestrictInterest Then
                                ' The period end is the first boundary at JDate plus a multiple of
                                ' SavMonth months that falls on or after the instalment date.
                                ' Interest stops there if closing is later. For example, with
                                ' SavMonth 12 and an instalment two months after joining, the
                                ' boundary is twelve months after joining, and a closing at
                                ' fourteen months counts days only up to month twelve. SavMonth
                                ' is above zero and JDate is set here: without them the interest
                                ' is not restricted.
                                SCount = SavMonth
                                LenJDate = JDate
                                Do
                                    MAturityDate1 = DateAdd(DateInterval.Month, Val(SCount), LenJDate)
                                    If tr("RecDate") <= MAturityDate1 Then Exit Do
                                    SCount = SCount + SavMonth
                                Loop
                                ' Only a receipt date past the period boundary is capped. Within
                                ' the current period, the days run to the receipt date.
                                If DtpRecDate.Value > MAturityDate1 Then
                                    Tcmd = New SqlClient.SqlCommand("select floor(datediff(day,'" & Format(tr("recdate"), "dd/MMM/yyyy") & "','" & Format(MAturityDate1, "dd/MMM/yyyy") & "')) as re from code", MainCon)
                                Else
                                    Tcmd = New SqlClient.SqlCommand("select floor(datediff(day,'" & Format(tr("recdate"), "dd/MMM/yyyy") & "','" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "')) as re from code", MainCon)
                                End If
                            Else
                                ' The maturity date caps the days when the receipt date is past
                                ' it. An empty maturity date occurs only when no master row was
                                ' read or the row has neither a maturity nor a join date.
                                If Trim(MaturityDate) = "" Then
                                    Tcmd = New SqlClient.SqlCommand("select floor(datediff(day,'" & Format(tr("recdate"), "dd/MMM/yyyy") & "','" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "')) as re from code", MainCon)
                                Else
                                    MAturityDate1 = CDate(MaturityDate)
                                    If DtpRecDate.Value > MAturityDate1 Then
                                        Tcmd = New SqlClient.SqlCommand("select floor(datediff(day,'" & Format(tr("recdate"), "dd/MMM/yyyy") & "','" & Trim(MaturityDate) & "')) as re from code", MainCon)
                                    Else
                                        Tcmd = New SqlClient.SqlCommand("select floor(datediff(day,'" & Format(tr("recdate"), "dd/MMM/yyyy") & "','" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "')) as re from code", MainCon)
                                    End If
                                End If
                            End If
                            ' State is nonzero for any state other than Closed, so an open
                            ' connection is closed and reopened before each command. The day-count
                            ' query runs once with ExecuteNonQuery and again as a reader. It
                            ' selects from the table code, and only the first row read is used. An
                            ' empty code table would leave the instalment out of both the totals
                            ' and the list.
                            If Tcmd.Connection.State Then Tcmd.Connection.Close()
                            Tcmd.Connection.Open()
                            Tcmd.ExecuteNonQuery()
                            rs = Tcmd.ExecuteReader
                            If rs.Read Then
                                ' floor(datediff(day, ...)) counts the day boundaries from the
                                ' receipt date to the end date. A receipt date later than the end
                                ' date gives a negative count, which is set to 0 below.
                                I = rs("re")
                                ' For one code, the rate depends on days. Scheme 2 uses 6 per cent
                                ' for 91 to 334 days and 0 for 90 or fewer, while 335 or more sets
                                ' PrintRem to "NO WASTAGE" and leaves TRate as it was. Scheme 3
                                ' uses 11 per cent from 335 days. TRate is not reset between rows,
                                ' so a scheme-2 row of 335 days or more uses the rate left by the
                                ' row before it, or txtinterest's rate if it is the first row.
                                If UCase(Trim(compcode)) = "SRR52" And Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 2 Then
                                    If Val(I) >= 335 Then
                                        PrintRem = "NO WASTAGE"
                                    ElseIf Val(I) > 90 And Val(I) < 335 Then
                                        TRate = 6
                                    Else
                                        TRate = 0
                                    End If
                                ElseIf UCase(Trim(compcode)) = "SRR52" And Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 3 Then
                                    If Val(I) >= 335 Then
                                        TRate = 11
                                    ElseIf Val(I) > 90 And Val(I) < 335 Then
                                        TRate = 6
                                    Else
                                        TRate = 0
                                    End If
                                ElseIf Trim(UCase(compcode)) = "SRRD8" Or Trim(UCase(compcode)) = "SRRE5" Or Trim(UCase(compcode)) = "SRRE1" And Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 1 Then
                                    TRate = 15
                                End If
                                If I < 0 Then I = 0
                                ' Worked example: 1000 paid 200 days before, at 6 per cent, gives
                                ' 1000 × 200/365 × 0.06 = 32.88. Each row's bonus is rounded to
                                ' two decimals before it is added, and the running total is
                                ' rounded to two decimals again.
                                resDay = Format(tr("AMOUNT"), "0.00") * (I / 365) * (TRate / 100)
                                BWt = Format(Val(Format(Val(BWt), "0.00")) + Val(Format(Val(resDay), "0.00")), "0.00")
                                Amt = Val(Amt) + Val(tr("AMOUNT"))
                                Tint = 0
                                ' Each new list row gets five blank subitems so that indexes 1 to
                                ' 3 exist before they are filled. Subitem 0 is the row's own text,
                                ' which is replaced by the receipt date.
                                LstCloseDetails.Items.Add("")
                                For Tint = 0 To 4
                                    LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems.Add(Tint).Text = " "
                                Next
                                LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems(0).Text = (Format(tr("recdate"), "dd/MMM/yyyy"))
                                LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems(1).Text = (Format(tr("Amount"), "0.00"))
                                LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems(2).Text = Val(I)
                                LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems(3).Text = Format(Val(resDay), "0.00")
                            End If
                        End While
                        ' The total bonus is rounded to a whole amount and then shown with two
                        ' decimals, so 32.88 becomes 33.00. BonusAmt takes that rounded value, and
                        ' the total shown is cash paid plus bonus.
                        TxtAmount.Text = Format(Val(Amt), "0.00")
                        TxtBonusAmt.Text = Format(Val(BWt), "0")
                        TxtBonusAmt.Text = Format(Val(TxtBonusAmt.Text), "0.00")
                        BonusAmt = Val(TxtBonusAmt.Text)
                        TxtTotalAmt.Text = Format(Val(TxtAmount.Text) + Val(TxtBonusAmt.Text), "0.00")
                        ' For the cash calculation, the weight boxes are cleared. The codes named
                        ' in this test instead carry the paid weight total into TxtTotalWt.
                        If Trim(UCase(compcode)) = "SRRD8" Or Trim(UCase(compcode)) = "SRRE5" Or Trim(UCase(compcode)) = "SRRE1" And Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 1 Then
                            TxtTotalWt.Text = TxtWeight.Text
                        Else
                            TxtWeight.Text = ""
                            TxtTotalWt.Text = ""
                        End If
                        TxtBonusWt.Text = ""
                        LblBonusWtApp.Text = ""
                        BonusWt = Val(TxtBonusWt.Text)
                        TxtTotalWtSAllow.Text = ""
                    Else
                        ' Weight calculation. After maturity, the user may choose the rates of the
                        ' maturity date instead of the receipt date. The listed codes keep the
                        ' receipt-date rates without being asked.
                        If Trim(MaturityDate) <> "" Then
                            MAturityDate1 = CDate(MaturityDate)
                            If DtpRecDate.Value > MAturityDate1 Then
                                If Trim(UCase(compcode)) = "SRRA4" Or Trim(UCase(compcode)) = "SRRE8" Or Trim(UCase(compcode)) = "SRRH0" Or Trim(UCase(compcode)) = "SRRI0" Or Trim(UCase(compcode)) = "SRRC8" Then
                                Else
                                    If MsgBox("Get Rate on Maturyty Date", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "R.Prakash") = MsgBoxResult.Yes Then
                                        TxtGRate.Text = conset.bullion(Trim(MaturityDate), Val(conset.SKPARAMCONTROL("SAVINGGOLDRATEPURITY", "PARAMDOUBLE")), "G")
                                        TxtSRate.Text = conset.bullion(Trim(MaturityDate), Val(conset.SKPARAMCONTROL("SAVINGSILVERRATEPURITY", "PARAMDOUBLE")), "S")
                                    Else
                                        TxtGRate.Text = conset.bullion(Format(DtpRecDate.Value, "dd/MMM/yyyy"), Val(conset.SKPARAMCONTROL("SAVINGGOLDRATEPURITY", "PARAMDOUBLE")), "G")
                                        TxtSRate.Text = conset.bullion(Format(DtpRecDate.Value, "dd/MMM/yyyy"), Val(conset.SKPARAMCONTROL("SAVINGSILVERRATEPURITY", "PARAMDOUBLE")), "S")
                                    End If
                                End If
                            End If
                        End If
                        ' Both rates must be non-zero, even though only the scheme metal's rate is
                        ' used below.
                        If Val(TxtGRate.Text) = 0 Then
                            MsgBox("Gold Rate Required")
                            Exit Sub
                        End If
                        If Val(TxtSRate.Text) = 0 Then
                            MsgBox("Silver Rate Required")
                            Exit Sub
                        End If
                        BWt = 0
                        Amt = 0
                        AppBwt = 0
                        BWt = 0
                        Amt = 0
                        LstCloseDetails.Items.Clear()
                        LstCloseDetails.Clear()
                        LstCloseDetails.Columns.Add("RecDate", 100, HorizontalAlignment.Left)
                        LstCloseDetails.Columns.Add("Amt/Wt", 100, HorizontalAlignment.Right)
                        LstCloseDetails.Columns.Add("Days", 100, HorizontalAlignment.Right)
                        LstCloseDetails.Columns.Add("Bonus", 100, HorizontalAlignment.Right)
                        tr = conset.SKDATA("select * from  " & RepTranDB & ".Dbo.SKSavTranC" & conset.Node_ID & " where Cuscode=" & savCode & " and Savno='" & SavNoKey & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and isnull(de,'')<>'Y' order by recdate", TranCon)

                        ' This loop uses the same end-date rules as the cash loop, without the
                        ' company-code day rules, but interest is earned in grams. For example, 10
                        ' g held 365 days at 6 per cent gives 10 × 1 × 0.06 = 0.6 g. Each row's
                        ' grams are rounded to four decimals before being added.
                        While tr.Read
                            I = 0
                            ' This is the same period search as the cash loop. With SavMonth 6, an
                            ' instalment eight months after joining lies past the six-month
                            ' boundary, so the twelve-month boundary is taken as the cap.
                            If RestrictInterest = True Then
                                SCount = SavMonth
                                LenJDate = JDate
                                Do
                                    MAturityDate1 = DateAdd(DateInterval.Month, Val(SCount), LenJDate)
                                    If tr("RecDate") <= MAturityDate1 Then Exit Do
                                    SCount = SCount + SavMonth
                                Loop
                                If DtpRecDate.Value > MAturityDate1 Then
                                    Tcmd = New SqlClient.SqlCommand("select floor(datediff(day,'" & Format(tr("recdate"), "dd/MMM/yyyy") & "','" & Format(MAturityDate1, "dd/MMM/yyyy") & "')) as re from code", MainCon)
                                Else
                                    Tcmd = New SqlClient.SqlCommand("select floor(datediff(day,'" & Format(tr("recdate"), "dd/MMM/yyyy") & "','" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "')) as re from code", MainCon)
                                End If
                            Else
                                If Trim(MaturityDate) = "" Then
                                    Tcmd = New SqlClient.SqlCommand("select floor(datediff(day,'" & Format(tr("recdate"), "dd/MMM/yyyy") & "','" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "')) as re from code", MainCon)
                                Else
                                    MAturityDate1 = CDate(MaturityDate)
                                    If DtpRecDate.Value > MAturityDate1 Then
                                        Tcmd = New SqlClient.SqlCommand("select floor(datediff(day,'" & Format(tr("recdate"), "dd/MMM/yyyy") & "','" & Trim(MaturityDate) & "')) as re from code", MainCon)
                                    Else
                                        Tcmd = New SqlClient.SqlCommand("select floor(datediff(day,'" & Format(tr("recdate"), "dd/MMM/yyyy") & "','" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "')) as re from code", MainCon)
                                    End If
                                End If
                            End If
                            If Tcmd.Connection.State Then Tcmd.Connection.Close()
                            Tcmd.Connection.Open()
                            Tcmd.ExecuteNonQuery()
                            rs = Tcmd.ExecuteReader
                            If rs.Read Then
                                I = rs("re")
                                If I < 0 Then I = 0
                                resDay = Format(tr("weight"), "0.000") * (I / 365) * (TRate / 100)
                                BWt = Format(Val(Format(Val(BWt), "0.0000")) + Val(Format(Val(resDay), "0.0000")), "0.0000")
                                ' Cash paid and grams saved are totalled alongside the bonus
                                ' grams, giving TxtAmount and TxtWeight after the loop.
                                Amt = Val(Amt) + Val(tr("AMOUNT"))
                                AppBwt = Val(AppBwt) + Val(tr("weight"))
                                Tint = 0
                                LstCloseDetails.Items.Add("")
                                For Tint = 0 To 4
                                    LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems.Add(Tint).Text = " "
                                Next
                                LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems(0).Text = (Format(tr("recdate"), "dd/MMM/yyyy"))
                                LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems(1).Text = (Format(tr("weight"), "0.000"))
                                LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems(2).Text = Val(I)
                                LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems(3).Text = Format(Val(resDay), "0.0000")
                            End If
                        End While
                        ' The bonus amount is the bonus grams × the rate of the scheme's metal,
                        ' gold for "G" and silver otherwise, rounded to a whole amount: 0.6 g at
                        ' 5000 gives 3000.00. When DiffAmtSave is set, TxtDiff shows weight × rate
                        ' minus cash paid, so 10 g × 5000 − 48000 gives 2000.
                        TxtWeight.Text = Format(Val(AppBwt), "0.000")
                        TxtBonusWt.Text = Format(Val(BWt), "0.000")
                        LblBonusWtApp.Text = ""
                        BonusWt = Val(TxtBonusWt.Text)
                        TxtAmount.Text = Format(Val(Amt), "0.00")
                        If Trim(UCase(cSchemeMetal)) = "G" Then
                            TxtBonusAmt.Text = Format(Val(BWt) * Val(TxtGRate.Text), "0")
                            BonusAmt = Val(TxtBonusAmt.Text)
                            If DiffAmtSave Then TxtDiff.Text = Format(Val((Val(TxtWeight.Text) * Val(TxtGRate.Text)) - Val(TxtAmount.Text)), "0")
                        Else
                            TxtBonusAmt.Text = Format(Val(BWt) * Val(TxtSRate.Text), "0")
                            BonusAmt = Val(TxtBonusAmt.Text)
                            If DiffAmtSave Then TxtDiff.Text = Format(Val((Val(TxtWeight.Text) * Val(TxtSRate.Text)) - Val(TxtAmount.Text)), "0")
                        End If
                        TxtBonusAmt.Text = Format(Val(TxtBonusAmt.Text), "0.00")
                        BonusAmt = Val(TxtBonusAmt.Text)
                        TxtTotalAmt.Text = Format(Val(TxtAmount.Text) + Val(TxtBonusAmt.Text), "0.00")
                        ' Both total-weight boxes get the paid grams plus the bonus grams, to
                        ' three decimals.
                        TxtTotalWt.Text = Format(Val(TxtWeight.Text) + Val(TxtBonusWt.Text), "0.000")
                        TxtTotalWtSAllow.Text = Format(Val(TxtWeight.Text) + Val(TxtBonusWt.Text), "0.000")
                    End If
                End If
' Every path not stopped by a message reaches here. For the listed codes on a weight scheme with
' scheme code 8, 9 or 10 and a join date, an approximate bonus weight is shown. It is a percentage
' of the paid weight based on days since joining, and it only sets the label; no total changes.
ankk1:
                LblBonusWtApp.Text = ""
                CTotAmount = 0
                If Trim(UCase(compcode)) = "SRRA4" Or Trim(UCase(compcode)) = "SRRE8" Or Trim(UCase(compcode)) = "SRRH0" Or Trim(UCase(compcode)) = "SRRI0" Or Trim(UCase(compcode)) = "SRRC8" Then
                    If Trim(UCase(cSchemeWC)) = "W" Then
                        'weight cash
                        If (Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 8 Or Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 9 Or Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 10) And Trim(JDate) <> "" Then
                            LMDate = JDate
                            LDMDate = Format(DtpRecDate.Value, "dd/MMM/yyyy")
                            nodays = DateDiff(DateInterval.Day, LMDate, LDMDate)
                            ' Assigning the Double to an Integer rounds to the nearest whole
                            ' number, so 200 days gives Tint 7 from 6.67. The one-month branch
                            ' below uses Int instead and gets 6.
                            Tint = Val(nodays) / 30
                            If CTotAmount = 0 Then
                                ' The percentage grows by 1.6 per month. A one-month scheme gives
                                ' 100 from 330 days, otherwise whole months × 1.6 from 30 days, so
                                ' 200 days gives 6 × 1.6 = 9.6. An unfinished scheme gives
                                ' instalments paid × 1.6. A finished one gives 100 from 330 days,
                                ' otherwise the smaller of rounded months and instalments, × 1.6.
                                ' Under 30 days it stays 0.
                                If Val(Txtmonths.Text) = 1 Then
                                    If nodays >= 330 Then
                                        CTotAmount = 100
                                    ElseIf nodays >= 30 Then
                                        CTotAmount = Format((Int(Val(nodays) / 30) * 1.6), "0.00")
                                    End If
                                ElseIf Val(TxtNo_Ins.Text) < Val(Txtmonths.Text) Then
                                    If nodays >= 30 And Val(TxtNo_Ins.Text) >= 1 Then
                                        CTotAmount = Format((Val(TxtNo_Ins.Text) * 1.6), "0.00")
                                    End If
                                Else
                                    If nodays >= 330 Then
                                        CTotAmount = 100
                                    Else
                                        If nodays >= 30 And Val(TxtNo_Ins.Text) >= 1 Then
                                            If Val(Tint) < Val(TxtNo_Ins.Text) Then
                                                CTotAmount = Format((Val(Tint) * 1.6), "0.00")
                                            Else
                                                CTotAmount = Format((Val(TxtNo_Ins.Text) * 1.6), "0.00")
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                            LblBonusWtApp.Text = "App.BonusWt : " & Format((Val(TxtWeight.Text) * Val(Val(CTotAmount) * 0.01)), "0.000")
                            ' Both 0 and 100 are reported as "No Wastage". Otherwise the label
                            ' shows days, weight, percentage and the result; for example, 10 g at
                            ' 9.6 per cent gives 0.960.
                            If CTotAmount = 0 Or CTotAmount = 100 Then
                                LblBonusWtApp.Text = "App.BonusWt : No Wastage "
                            Else
                                LblBonusWtApp.Text = "App.BonusWt : Days " & nodays & " Wt " & Format(Val(TxtWeight.Text), "0.000") & " * " & Val(CTotAmount) & " % = " & Format((Val(TxtWeight.Text) * Val(Val(CTotAmount) * 0.01)), "0.000")
                            End If
                        End If
                    End If
                End If
                ' These codes move the focus to the staff box and skip the TxtDiff step. Every
                ' other code may recompute TxtDiff and then moves the focus to the remarks box.
                If Trim(UCase(compcode)) = "SRR69" Or Trim(UCase(compcode)) = "SRR70" Or Trim(UCase(compcode)) = "SRR87" Or Trim(UCase(compcode)) = "SRR88" Or Trim(UCase(compcode)) = "SRRAX" Or Trim(UCase(compcode)) = "SRRAY" Then
                    CboStaff.Focus()
                Else
                    ' With DiffAmtSave, weight schemes show weight × metal rate minus cash paid,
                    ' unless chkdraw was set by an amount-wise answer. One code asks the
                    ' amount-wise question again before maturity, and Yes there also suppresses
                    ' TxtDiff. This test reads cSchemeWC from the scheme, not SchemeWC from the
                    ' master.
                    If DiffAmtSave Then
                        If Trim(UCase(compcode)) = "SRRB8" Then
                            If Trim(MaturityDate) <> "" Then
                                MAturityDate1 = MaturityDate
                                If DtpRecDate.Value < MAturityDate1 Then
                                    If MsgBox("Amount Wise Calculation", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "R.Prakash") = MsgBoxResult.Yes Then
                                        chkdraw = True
                                    End If
                                End If
                            End If
                        End If
                        If chkdraw = False Then
                            If Trim(UCase(cSchemeWC)) = "W" Then
                                If chkdraw = False Then
                                    If Trim(UCase(cSchemeMetal)) = "G" Then
                                        ' For example, 10.000 g × 5000 − 48000 gives 2000, rounded
                                        ' to a whole amount.
                                        TxtDiff.Text = Format(Val(Val(Val(TxtWeight.Text) * Val(TxtGRate.Text)) - Val(TxtAmount.Text)), "0")
                                    Else
                                        TxtDiff.Text = Format(Val(Val(Val(TxtWeight.Text) * Val(TxtSRate.Text)) - Val(TxtAmount.Text)), "0")
                                    End If
                                End If
                            End If
                        End If
                    End If
                    TxtRemarks.Focus()
                End If
            Else
                ' This message is reached only when the lookup at the top matched a row for a
                ' blank number.
                MsgBox("Please Fill Saving No")
                CboSavNo.Focus()
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape with an empty number does nothing. Otherwise the receipt is built from the
            ' text boxes as they stand, so it shows whatever the last Enter or F3 computed.
            If Trim(CboSavNo.Text) = "" Then
            Else
                If MsgBox("Do You Want Print", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Prtr = ""
                    ptr = ""
                    ptr3 = ""
                    tot = 0
                    ptr = ""
                    ptr3 = ""
                    Rsafe = ""
                    Rsafe1 = ""
                    Rsafe2 = ""
                    Rsafe3 = ""
                    Rsafe4 = ""
                    ' File number 1 is opened for output, replacing any earlier receipt text in
                    ' SKCurDir. It must be closed before number 1 is reused for the batch file
                    ' below.
                    FileOpen(1, SKCurDir & "\sksavClose.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                    ' tbatchNo stays empty, so the receipt number prints as ten spaces through
                    ' LSet. tamount carries the receipt date, and tintrate carries the savings
                    ' number.
                    tbatchNo = ""
                    tamount = Format(DtpRecDate.Value, "dd/MMM/yyyy")
                    tintrate = Trim(CboSavNo.Text)
                    ' RSet right-aligns each figure in 14 characters, so "1234.50" gets seven
                    ' leading spaces and the amount, bonus and total columns line up. Tstr3 puts
                    ' "Rs " in front of the total within the same width.
                    tdetails = RSet(Format(Val(TxtAmount.Text), "0.00"), 14)
                    Tstr2 = RSet(Format(Val(TxtBonusAmt.Text), "0.00"), 14)
                    Tstr1 = "Savings Closed"
                    Tstr11 = Format(Val(TxtTotalAmt.Text), "0.00")
                    Tstr3 = Space(14)
                    Tstr3 = RSet("Rs " & Format(Val(Tstr11), "0.00"), 14)
                    ' PrintFormat 1 picks the first layout, which centres text with spaces. Any
                    ' other value uses the second layout, which wraps headings and figures in
                    ' control sequences and adds more blank lines at the end.
                    If PrintFormat = 1 Then
                        Rsafe = "SAVINGS CLOSED"
                        ' The title is centred in an 18-character width: "SAVINGS CLOSED" has 14
                        ' characters, so (18 − 14)/2 gives 2 leading spaces. The Chr(27) sequences
                        ' around it are sent to the printer with the text.
                        PrintLine(1, Space(Format((18 - Len(Trim(Rsafe))) / 2, "0")) & Chr(27) & "! " & Trim(Rsafe) & Chr(27) & "!" & Chr(2))
                        PrintLine(1, "")
                        ' The heading is chosen by company code. Codes not listed print the
                        ' company name from com followed by " SAVINGS".
                        If UCase(Trim(compcode)) = "SOLRERA" Then
                            Rsafe = "SOLRERA SAVINGS"
                        ElseIf UCase(Trim(compcode)) = "KGL12" Then
                            Rsafe = "CALLARIA SAVINGS"
                        ElseIf Trim(UCase(compcode)) = "SRR69" Or Trim(UCase(compcode)) = "SRR70" Or Trim(UCase(compcode)) = "SRR87" Or Trim(UCase(compcode)) = "SRR88" Or Trim(UCase(compcode)) = "SRRAX" Or Trim(UCase(compcode)) = "SRRAY" Then
                            Rsafe = "ZENMENIA SAVINGS"
                        ElseIf Trim(UCase(compcode)) = "SRRD0" Or Trim(UCase(compcode)) = "SRRB4" Or Trim(UCase(compcode)) = "SRRB5" Or Trim(UCase(compcode)) = "SRRR0" Or Trim(UCase(compcode)) = "SRRA4" Or Trim(UCase(compcode)) = "SRRE8" Or Trim(UCase(compcode)) = "SRRH0" Or Trim(UCase(compcode)) = "SRRI0" Or Trim(UCase(compcode)) = "SRRC8" Or Trim(UCase(compcode)) = "AEJ12" Then
                            Rsafe = "BRISATRA MALIGAI"
                        ElseIf Trim(UCase(compcode)) = "SRRB8" Then
                            Rsafe = "SELDETEC GOLD PALACE"
                        Else
                            Rsafe = Trim(UCase(com)) & " SAVINGS"
                        End If
                        PrintLine(1, Space(Format((18 - Len(Trim(Rsafe))) / 2, "0")) & Chr(27) & "! " & Trim(Rsafe) & Chr(27) & "!" & Chr(2))
                        Rsafe = add1
                        ' The address lines from add1, add2, area and city are centred in 46
                        ' characters, so a 10-character line gets 18 spaces. Blank lines are
                        ' skipped.
                        If Trim(Rsafe) <> "" Then PrintLine(1, Space(Format((46 - Len(Trim(Rsafe))) / 2, "0")) & Trim(Rsafe))
                        Rsafe = add2
                        If Trim(Rsafe) <> "" Then PrintLine(1, Space(Format((46 - Len(Trim(Rsafe))) / 2, "0")) & Trim(Rsafe))
                        Rsafe = area & " " & city
                        If Trim(Rsafe) <> "" Then PrintLine(1, Space(Format((46 - Len(Trim(Rsafe))) / 2, "0")) & Trim(Rsafe))
                        PrintLine(1, "")

                        PrintLine(1, "Recpt.No  : " & LSet(tbatchNo, 10) & " Date: " & tamount)
                        PrintLine(1, "")
                        PrintLine(1, "Savings No : " & tintrate)
                        PrintLine(1, "")
                        ' The customer name is read back from the address list's column header,
                        ' which was set during the last load.
                        Pname = LstAdd.Columns(0).Text
                        PrintLine(1, "Name       : " & Trim(Pname))
                        PrintLine(1, "")
                        PrintLine(1, "Amount     : " & tdetails)
                        PrintLine(1, "Bonus      : " & Tstr2)
                        PrintLine(1, "             ---------------------------")
                        PrintLine(1, "Total      : " & Tstr3)
                        PrintLine(1, "             ---------------------------")
                        PrintLine(1, "")
                        ' The total in words comes from SKPer.NoToWord and is printed in
                        ' parentheses, split after 39 characters. A 50-character text prints "("
                        ' and its first 39 characters, then the other 11 and ")" on the next line.
                        Rsafe = SKPer.NoToWord(Tstr11)
                        Rsafe2 = Len(Rsafe)
                        If Rsafe2 > 39 Then
                            Rsafe1 = Mid(Rsafe, 1, 39)
                            PrintLine(1, "(" & Rsafe1)
                            Rsafe4 = Mid(Rsafe, 40, Rsafe2) & ")"
                            PrintLine(1, Rsafe4)
                        Else
                            Rsafe1 = Rsafe & ")"
                            PrintLine(1, "(" & Rsafe1)
                        End If

                        ' The weight block prints only when TxtWeight holds a non-zero weight. It
                        ' shows paid, bonus and total grams in the same 14-character right-aligned
                        ' columns.
                        If Val(TxtWeight.Text) <> 0 Then
                            tdetails = 0
                            Tstr2 = 0
                            tdetails = RSet(Format(Val(TxtWeight.Text), "0.000"), 14)
                            Tstr2 = RSet(Format(Val(TxtBonusWt.Text), "0.000"), 14)
                            Tstr3 = Space(14)
                            Tstr3 = RSet("Gm " & Format(Val(TxtTotalWt.Text), "0.000"), 14)
                            PrintLine(1, "")
                            PrintLine(1, "Weight Details : ")
                            PrintLine(1, "---------------")
                            PrintLine(1, "Weight     : " & tdetails)
                            PrintLine(1, "BonusWt    : " & Tstr2)
                            PrintLine(1, "             ---------------------------")
                            PrintLine(1, "TotalWt    : " & Tstr3)
                            PrintLine(1, "             ---------------------------")
                            ' The listed codes print no valuation line. Other codes print total
                            ' weight × the scheme metal's rate, rounded to a whole amount. A metal
                            ' other than G or S gets no line.
                            If Trim(UCase(compcode)) = "SRRA4" Or Trim(UCase(compcode)) = "SRRE8" Or Trim(UCase(compcode)) = "SRRH0" Or Trim(UCase(compcode)) = "SRRI0" Or Trim(UCase(compcode)) = "SRRC8" Then
                            ElseIf Trim(UCase(cSchemeMetal)) = "G" Then
                                PrintLine(1, "Valuation  : " & Format(Val(TxtTotalWt.Text), "0.000") & "*" & Format(Val(TxtGRate.Text), "0.00") & "=" & Format(Val((Val(TxtTotalWt.Text) * Val(TxtGRate.Text))), "0"))
                            ElseIf Trim(UCase(cSchemeMetal)) = "S" Then
                                PrintLine(1, "Valuation  : " & Format(Val(TxtTotalWt.Text), "0.000") & "*" & Format(Val(TxtSRate.Text), "0.00") & "=" & Format(Val((Val(TxtTotalWt.Text) * Val(TxtSRate.Text))), "0"))
                            End If
                            PrintLine(1, "")
                            PrintLine(1, "")
                            tdetails = RSet(Format(Val(TxtAmount.Text), "0.00"), 14)
                            PrintLine(1, "CASH       : " & tdetails)
                            If Trim(UCase(cSchemeMetal)) = "G" Then
                                ' WTDIFFAMT is weight × rate minus cash paid. Each factor is first
                                ' rounded to its displayed decimals, the result is rounded to a
                                ' whole number and printed with two decimals, so 10.000 × 5000.00
                                ' − 48000 prints 2000.00.
                                tdetails = RSet(Format(Val(Format(Val((CDbl(Format(Val(TxtWeight.Text), "0.000")) * CDbl(Format(Val(TxtGRate.Text), "0.00"))) - Val(TxtAmount.Text)), "0")), "0.00"), 14)
                                PrintLine(1, "WTDIFFAMT  : " & tdetails)
                            ElseIf Trim(UCase(cSchemeMetal)) = "S" Then
                                tdetails = RSet(Format(Val(Format(Val((Val(Format(Val(TxtWeight.Text), "0.000")) * CDbl(Format(Val(TxtSRate.Text), "0.00"))) - Val(TxtAmount.Text)), "0")), "0.00"), 14)
                                PrintLine(1, "WTDIFFAMT  : " & tdetails)
                            End If
                            tdetails = RSet(Format(Val(TxtBonusAmt.Text), "0.00"), 14)
                            PrintLine(1, "BONUS      : " & tdetails)
                        End If
                        ' The signature line follows the heading choice above, except that
                        ' unlisted codes use compcode instead of com. A code that has its own
                        ' heading above but no entry here falls to that default.
                        PrintLine(1, "")
                        PrintLine(1, "")
                        Qtn = Space(40)
                        If UCase(Trim(compcode)) = "SOLRERA" Then
                            Qtn = "Customer Signature     For SOLRERA SAVINGS"
                        ElseIf UCase(Trim(compcode)) = "KGL12" Then
                            Qtn = "Customer Signature   For CALLARIA SAVINGS"
                        ElseIf Trim(UCase(compcode)) = "SRR69" Or Trim(UCase(compcode)) = "SRR70" Or Trim(UCase(compcode)) = "SRR87" Or Trim(UCase(compcode)) = "SRR88" Or Trim(UCase(compcode)) = "SRRAX" Or Trim(UCase(compcode)) = "SRRAY" Then
                            Qtn = "Customer Signature   For ZENMENIA SAVINGS"
                        ElseIf Trim(UCase(compcode)) = "SRRD0" Or Trim(UCase(compcode)) = "SRRB4" Or Trim(UCase(compcode)) = "SRRB5" Or Trim(UCase(compcode)) = "SRRR0" Or Trim(UCase(compcode)) = "SRRA4" Or Trim(UCase(compcode)) = "SRRE8" Or Trim(UCase(compcode)) = "SRRH0" Or Trim(UCase(compcode)) = "SRRI0" Or Trim(UCase(compcode)) = "SRRC8" Or Trim(UCase(compcode)) = "AEJ12" Then
                            Qtn = "Customer Signature     For BRISATRA MALIGAI"
                        Else
                            Qtn = "Customer Signature     For " & Trim(compcode) & " SAVINGS"
                        End If
                        PrintLine(1, Qtn)
                        ' Eight blank lines feed the paper before the closing control characters.
                        For ICount = 1 To 8
                            PrintLine(1, "")
                        Next
                        PrintLine(1, Chr(15))
                        PrintLine(1, Chr(27) & Chr(105))
                    Else
                        ' The second layout has the same content with Chr(27) sequences around the
                        ' heading and figures. Its heading list lacks two of the first layout's
                        ' groups, so those codes print com followed by SAVINGS.
                        PrintLine(1, Chr(18))
                        PrintLine(1, Space(6) & Chr(27) & "W" & Chr(1) & "SAVINGS CLOSED")
                        PrintLine(1, "")
                        If UCase(Trim(compcode)) = "SOLRERA" Then
                            PrintLine(1, "     SOLRERA SAVINGS" & Chr(27) & "W" & Chr(0))
                        ElseIf UCase(Trim(compcode)) = "KGL12" Then
                            PrintLine(1, "   CALLARIA SAVINGS" & Chr(27) & "W" & Chr(0))
                        ElseIf Trim(UCase(compcode)) = "SRR69" Or Trim(UCase(compcode)) = "SRR70" Or Trim(UCase(compcode)) = "SRR87" Or Trim(UCase(compcode)) = "SRR88" Or Trim(UCase(compcode)) = "SRRAX" Or Trim(UCase(compcode)) = "SRRAY" Then
                            PrintLine(1, "   ZENMENIA SAVINGS" & Chr(27) & "W" & Chr(0))
                        Else
                            PrintLine(1, Trim(UCase(com)) & " SAVINGS" & Chr(27) & "W" & Chr(0))
                        End If
                        PrintLine(1, add1)
                        PrintLine(1, add2)
                        PrintLine(1, area & " " & city)
                        PrintLine(1, Chr(27) & "G" & " Recpt.No  : " & LSet(tbatchNo, 10) & " Date: " & tamount & "" & Chr(27) & "H")
                        PrintLine(1, Chr(27) & "W" & Chr(0))
                        PrintLine(1, "Savings No : " & Chr(27) & "W" & Chr(1) & tintrate & "" & Chr(27) & "W" & Chr(0))
                        PrintLine(1, "")
                        Pname = LstAdd.Columns(0).Text
                        PrintLine(1, "Name       : " & Trim(Pname))
                        PrintLine(1, "")
                        PrintLine(1, "Amount     : " & Chr(27) & "W" & Chr(1) & tdetails & "" & Chr(27) & "W" & Chr(0))
                        PrintLine(1, "Bonus      : " & Chr(27) & "W" & Chr(1) & Tstr2 & "" & Chr(27) & "W" & Chr(0))
                        PrintLine(1, "             ---------------------------")
                        PrintLine(1, "Total      : " & Chr(27) & "W" & Chr(1) & Tstr3 & "" & Chr(27) & "W" & Chr(0))
                        PrintLine(1, "             ---------------------------")
                        PrintLine(1, "")
                        ' The amount in words is split after 39 characters, as in the first
                        ' layout, with a control sequence at the end of each printed line.
                        Rsafe1 = SKPer.NoToWord(Tstr11)
                        Rsafe3 = Len(Rsafe1)
                        If Rsafe3 > 39 Then
                            Rsafe = Mid(Rsafe1, 1, 39)
                            PrintLine(1, "(" & Rsafe & Chr(27) & "W" & Chr(0))
                            Rsafe5 = Mid(Rsafe1, 40, Rsafe3) & ")"
                            PrintLine(1, Rsafe5 & Chr(27) & "W" & Chr(0))
                        Else
                            Rsafe = Rsafe1 & ")"
                            PrintLine(1, "(" & Rsafe & Chr(27) & "W" & Chr(0))
                        End If

                        If Val(TxtWeight.Text) <> 0 Then
                            tdetails = 0
                            Tstr2 = 0
                            tdetails = RSet(Format(Val(TxtWeight.Text), "0.000"), 14)
                            Tstr2 = RSet(Format(Val(TxtBonusWt.Text), "0.000"), 14)
                            Tstr3 = Space(14)
                            Tstr3 = RSet("Gm " & Format(Val(TxtTotalWt.Text), "0.000"), 14)
                            PrintLine(1, "")
                            PrintLine(1, "Weight Details : ")
                            PrintLine(1, "---------------")
                            PrintLine(1, "Weight     : " & Chr(27) & "W" & Chr(1) & tdetails & "" & Chr(27) & "W" & Chr(0))
                            PrintLine(1, "BonusWt    : " & Chr(27) & "W" & Chr(1) & Tstr2 & "" & Chr(27) & "W" & Chr(0))
                            PrintLine(1, "             ---------------------------")
                            PrintLine(1, "TotalWt    : " & Chr(27) & "W" & Chr(1) & Tstr3 & "" & Chr(27) & "W" & Chr(0))
                            PrintLine(1, "             ---------------------------")
                            If Trim(UCase(compcode)) = "SRRA4" Or Trim(UCase(compcode)) = "SRRE8" Or Trim(UCase(compcode)) = "SRRH0" Or Trim(UCase(compcode)) = "SRRI0" Or Trim(UCase(compcode)) = "SRRC8" Then
                            ElseIf Trim(UCase(cSchemeMetal)) = "G" Then
                                PrintLine(1, "Valuation  : " & Format(Val(TxtTotalWt.Text), "0.000") & "*" & Format(Val(TxtGRate.Text), "0.00") & "=" & Chr(27) & "W" & Chr(1) & Format(Val((Val(TxtTotalWt.Text) * Val(TxtGRate.Text))), "0") & Chr(27) & "W" & Chr(0))
                            ElseIf Trim(UCase(cSchemeMetal)) = "S" Then
                                PrintLine(1, "Valuation  : " & Format(Val(TxtTotalWt.Text), "0.000") & "*" & Format(Val(TxtSRate.Text), "0.00") & "=" & Chr(27) & "W" & Chr(1) & Format(Val((Val(TxtTotalWt.Text) * Val(TxtSRate.Text))), "0") & Chr(27) & "W" & Chr(0))
                            End If
                            PrintLine(1, "")
                            PrintLine(1, "")
                            tdetails = RSet(Format(Val(TxtAmount.Text), "0.00"), 14)
                            PrintLine(1, "CASH       : " & Chr(27) & "W" & Chr(1) & tdetails & "" & Chr(27) & "W" & Chr(0))
                            If Trim(UCase(cSchemeMetal)) = "G" Then
                                tdetails = RSet(Format(Val(Format(Val((CDbl(Format(Val(TxtWeight.Text), "0.000")) * CDbl(Format(Val(TxtGRate.Text), "0.00"))) - Val(TxtAmount.Text)), "0")), "0.00"), 14)
                                PrintLine(1, "WTDIFFAMT  : " & Chr(27) & "W" & Chr(1) & tdetails & "" & Chr(27) & "W" & Chr(0))
                            ElseIf Trim(UCase(cSchemeMetal)) = "S" Then
                                tdetails = RSet(Format(Val(Format(Val((Val(Format(Val(TxtWeight.Text), "0.000")) * CDbl(Format(Val(TxtSRate.Text), "0.00"))) - Val(TxtAmount.Text)), "0")), "0.00"), 14)
                                PrintLine(1, "WTDIFFAMT  : " & Chr(27) & "W" & Chr(1) & tdetails & "" & Chr(27) & "W" & Chr(0))
                            End If
                            tdetails = RSet(Format(Val(TxtBonusAmt.Text), "0.00"), 14)
                            PrintLine(1, "BONUS      : " & Chr(27) & "W" & Chr(1) & tdetails & "" & Chr(27) & "W" & Chr(0))
                        End If

                        PrintLine(1, "")
                        PrintLine(1, "")
                        Qtn = Space(40)
                        If UCase(Trim(compcode)) = "SOLRERA" Then
                            Qtn = "Customer Signature     For SOLRERA SAVINGS"
                        ElseIf UCase(Trim(compcode)) = "KGL12" Then
                            Qtn = "Customer Signature   For CALLARIA SAVINGS"
                        ElseIf Trim(UCase(compcode)) = "SRR69" Or Trim(UCase(compcode)) = "SRR70" Or Trim(UCase(compcode)) = "SRR87" Or Trim(UCase(compcode)) = "SRR88" Or Trim(UCase(compcode)) = "SRRAX" Or Trim(UCase(compcode)) = "SRRAY" Then
                            Qtn = "Customer Signature   For ZENMENIA SAVINGS"
                        ElseIf Trim(UCase(compcode)) = "SRRD0" Or Trim(UCase(compcode)) = "SRRB4" Or Trim(UCase(compcode)) = "SRRB5" Or Trim(UCase(compcode)) = "SRRR0" Or Trim(UCase(compcode)) = "SRRA4" Or Trim(UCase(compcode)) = "SRRE8" Or Trim(UCase(compcode)) = "SRRH0" Or Trim(UCase(compcode)) = "SRRI0" Or Trim(UCase(compcode)) = "SRRC8" Or Trim(UCase(compcode)) = "AEJ12" Then
                            Qtn = "Customer Signature     For BRISATRA MALIGAI"
                        Else
                            Qtn = "Customer Signature     For " & Trim(compcode) & " SAVINGS"
                        End If
                        PrintLine(1, Qtn)

                        ' Seventeen blank lines feed the paper in this layout before the final
                        ' control character.
                        For ICount = 1 To 17
                            PrintLine(1, "")
                        Next
                        PrintLine(1, Chr(15))

                    End If
                    ' The batch file is written only when it is missing. It types the receipt text
                    ' file to the Prn device and exits, and from then on it is reused unchanged.
                    FileClose(1)
                    If Dir(SKCurDir & "\SKSavClose.Bat") = "" Then
                        FileOpen(1, SKCurDir & "\SKSavClose.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                        PrintLine(1, "type """ & SKCurDir & "\SKSAVClose.txt"">Prn")
                        PrintLine(1, "Exit")
                        FileClose(1)
                    End If
PrintAgn:
                    ' Shell starts the batch minimized and does not wait for it. Each Yes to
                    ' "another copy" runs the batch again on the same text file, giving an
                    ' identical copy.
                    Shell("""" & SKCurDir & "\SKSavClose.Bat""", AppWinStyle.MinimizedFocus)
                    If MsgBox("Do You Want Another Copy", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then GoTo PrintAgn
                    CboSavNo.Focus()
                End If
            End If
        ElseIf e.KeyCode = Keys.F3 Then
            ' F3 reviews an account that is already closed. It needs a closed master row, rebuilds
            ' the work table from receipts only, and recomputes the bonus up to the stored closing
            ' date at the rates of the closing time. It skips maturity caps, pictures and the
            ' branch grid.
            TxtDiff.Text = ""
            If Trim(CboSavNo.Text) <> "" Then
                Tstr = ""
                SCount = 0
                tcuscode = 0
                ' The closed row supplies ClosedDate, formatted dd/MMM/yyyy for the SQL below, and
                ' the closing time ClUpTime, which is passed to Machinebullion.
                tr = conset.SKDATA("select * from SavMaster where Savno='" & SavNoKey & "' and SchemeCode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and isnull(closed,'')='Y' ", TranCon)
                If tr.Read = True Then
                    ClosedDate = Format(tr("ClosedDate"), "dd/MMM/yyyy")
                    CloseAppTime = tr("ClUpTime")
                Else
                    MsgBox("No Record Found")
                    Exit Sub
                End If
                tr = conset.SKDATA("select * from Scheme where schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)), MainCon)
                cSchemeWC = ""
                cSchemeMetal = ""
                If tr.Read Then
                    If Not tr("WeightCash") Is DBNull.Value Then
                        cSchemeWC = tr("WeightCash")
                    End If
                    If Not tr("Metal") Is DBNull.Value Then
                        cSchemeMetal = tr("Metal")
                    End If
                End If
                conset.SKCLEAR("SKSavTranC" & conset.Node_ID, RepTranCon)
                ' Unlike Enter, only rows with RecIss 'R' are copied into the work table, so the
                ' grid, totals and bonus cover receipts alone.
                Tstr = "select * INTO  " & RepTranDB & ".Dbo.SKSavTranC" & conset.Node_ID & " from savtran where  isnull(de,'')<>'Y' and RecIss='R' and savno='" & SavNoKey & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " union all select * from savtranl where  isnull(de,'')<>'Y' and RecIss='R' and savno='" & SavNoKey & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & ""
                conset.SKCREATE(Tstr, TranCon)
                ' This master query has no closed filter, so it matches the closed row found
                ' above. The same checks as in Enter follow: exactly one row, and a non-zero
                ' customer code.
                tr = conset.SKDATA("select (select count(*) from  " & RepTranDB & ".Dbo.SKSavTranC" & conset.Node_ID & " where Cuscode=" & savCode & "  and Savno=S.Savno and SchemeCode=S.SchemeCode) Qty,* from savmaster S where savno='" & SavNoKey & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & "   and isnull(s.de,'')<>'Y'  ", TranCon)
                While tr.Read
                    tcuscode = tr("cuscode")
                    TxtNo_Ins.Text = ""
                    If Not tr("Qty") Is DBNull.Value Then
                        TxtNo_Ins.Text = (tr("Qty"))
                    End If
                    If Not tr("Amount") Is DBNull.Value Then
                        TxtAmount.Text = tr("Amount")
                    End If
                    SCount = SCount + 1
                End While
                If SCount = 0 Then
                    MsgBox("Invalid SavNo")
                    Exit Sub
                End If
                If SCount > 1 Then
                    MsgBox("Multy SavNo Please Check")
                    Exit Sub
                End If
                If Val(tcuscode) = 0 Then
                    MsgBox("CusCode Invalid in Savings Master Please Check")
                    Exit Sub
                End If
                Tstr = ""
                Tstr = conset.SKPARAMCONTROL("SAVINGSCODE", "ParamLong")
                If Val(Tstr) = 0 Then
                    MsgBox("Please Set SAVINGSCODE in ParamControl")
                    Exit Sub
                End If
                savCode = Val(Tstr)
                'Transaction Details
                Dim cn As New SqlClient.SqlConnection
                cn.ConnectionString = TranStr
                cn.Open()
                Dim da As SqlClient.SqlDataAdapter
                ' The transaction grid is filled exactly as in the Enter path, running weight
                ' column included.
                da = New SqlClient.SqlDataAdapter("Select floor(No_Ins) No,convert(varchar, Recdate, 103) RDate,Amount,Weight,Rate,Flag,RecIssNo,Remarks,convert(varchar, Chqdate, 103) ChqDate,ChQNo,Node_Id,(Select top 1 Branch from " & MAINDB & ".dbo.Branch where BranchCode=S.Branch)Branch,RefNo,Rno,isnull((select sum(isnull(Weight,0)) from  " & RepTranDB & ".Dbo.SKSavTranC" & conset.Node_ID & " where Cuscode=" & savCode & " and Savno=S.Savno and SchemeCode=S.SchemeCode and no_ins<=s.no_ins and recdate<=s.recdate),0) TotWt from  " & RepTranDB & ".Dbo.SKSavTranC" & conset.Node_ID & " S where Cuscode=" & savCode & " and SavNo='" & SavNoKey & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " order by RecDate,No_Ins", cn)
                Dim ds As New DataSet
                da.Fill(ds, "SKSavTranl" & conset.Node_ID)
                With DataProduct
                    .DataSource = Nothing
                    .DataSource = ds.Tables("SKSavTranl" & conset.Node_ID)
                    .Columns(0).Width = 25
                    .Columns(1).Width = 75
                    .Columns(2).Width = 60
                    .Columns(3).Width = 50
                    .Columns(4).Width = 50
                    .Columns(5).Width = 20
                    .RowsDefaultCellStyle.BackColor = Color.PowderBlue
                    .Refresh()
                End With

                cn.Close()
                TxtBonusAmt.Text = ""
                BonusAmt = Val(TxtBonusAmt.Text)
                ' In this path the instalment count goes to Txtmonths, and TxtNo_Ins keeps the Qty
                ' written in the master loop.
                Txtmonths.Text = ""
                TxtBonusWt.Text = ""
                LblBonusWtApp.Text = ""
                BonusWt = Val(TxtBonusWt.Text)
                tr = conset.SKDATA("select isnull(sum(isnull(Amount,0)),0) Amount,isnull(sum(isnull(Weight,0)),0) Weight,isnull(count(*),0) NoIns from  " & RepTranDB & ".Dbo.SKSavTranC" & conset.Node_ID & " where Cuscode=" & savCode & " and savno='" & SavNoKey & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & "", TranCon)
                While tr.Read
                    Tstr = ""
                    If Not tr("NoIns") Is DBNull.Value Then
                        Tstr = tr("NoIns")
                    End If
                    If Val(Tstr) > 0 Then
                        Txtmonths.Text = Format(Val(Tstr), "0")
                    End If
                    Tstr = ""
                    If Not tr("Amount") Is DBNull.Value Then
                        Tstr = tr("Amount")
                    End If
                    If Val(Tstr) > 0 Then
                        TxtAmount.Text = Format(Val(Tstr), "0.00")
                    End If
                    Tstr = ""
                    If Not tr("Weight") Is DBNull.Value Then
                        Tstr = tr("Weight")
                    End If
                    If Val(Tstr) > 0 Then
                        TxtWeight.Text = Format(Val(Tstr), "0.000")
                    End If
                    SCount = SCount + 1
                End While

                ' The address list is rebuilt as in Enter, but the name, code and mobile fields
                ' kept on the form are not updated here.
                With LstAdd
                    .Items.Clear()
                    .Clear()
                    tr = conset.SKDATA("select * from Customer where cuscode=" & Val(tcuscode) & "", MainCon)
                    SCount = 0
                    While tr.Read
                        .Clear()
                        .Columns.Add(IIf(tr("cusname") & "" = "", "", tr("cusname")), 500, HorizontalAlignment.Left)
                        Tstr = ""
                        Tstr = IIf(tr("sof") & "" = "", "", tr("sof"))
                        If Trim(Tstr) <> "" Then .Items.Add(Trim(Tstr))
                        Tstr = ""
                        Tstr = IIf(tr("cof") & "" = "", "", tr("cof"))
                        If Trim(Tstr) <> "" Then .Items.Add(Trim(Tstr))
                        Tstr = ""
                        Tstr = IIf(tr("doorno") & "" = "", "", tr("doorno"))
                        If Trim(Tstr) <> "" Then .Items.Add(Trim(Tstr))
                        Tstr = ""
                        Tstr = IIf(tr("add1") & "" = "", "", tr("add1"))
                        If Trim(Tstr) <> "" Then .Items.Add(Trim(Tstr))
                        Tstr = ""
                        Tstr = IIf(tr("add2") & "" = "", "", tr("add2"))
                        If Trim(Tstr) <> "" Then .Items.Add(Trim(Tstr))
                        Tstr = ""
                        Tstr = IIf(tr("add3") & "" = "", "", tr("add3"))
                        If Trim(Tstr) <> "" Then .Items.Add(Trim(Tstr))
                        Tstr = ""
                        Tstr = IIf(tr("area") & "" = "", "", tr("area"))
                        If Trim(Tstr) <> "" Then .Items.Add(Trim(Tstr))
                        Tstr = ""
                        Tstr = IIf(tr("city") & "" = "", "", tr("city")) & "   " & IIf(tr("pincode") & "" = "", "", tr("pincode"))
                        If Trim(Tstr) <> "" Then .Items.Add(Trim(Tstr))
                        Tstr = ""
                        Tstr = IIf(tr("phone") & "" = "", "", tr("phone"))
                        If Trim(Tstr) <> "" Then .Items.Add(Trim(Tstr))
                        Tstr = ""
                        Tstr = IIf(tr("cell") & "" = "", "", tr("cell"))
                        If Trim(Tstr) <> "" Then .Items.Add(Trim(Tstr))
                        SCount = SCount + 1
                    End While
                    If SCount = 0 Then MsgBox("Party Name Invalid")
                End With
                LstCloseDetails.Items.Clear()
                LstCloseDetails.Clear()
                LstCloseDetails.Columns.Add("RecDate", 100, HorizontalAlignment.Left)
                LstCloseDetails.Columns.Add("Amt/Wt", 100, HorizontalAlignment.Right)
                LstCloseDetails.Columns.Add("Days", 100, HorizontalAlignment.Right)
                LstCloseDetails.Columns.Add("Bonus", 100, HorizontalAlignment.Right)
                tr = conset.SKDATA("select * from SavMaster where savno='" & SavNoKey & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & "", TranCon)
                SchemeWC = ""
                TRate = 15
                ' This path does not reload the scheme's interest, so the rate is whatever
                ' txtinterest already holds, usually from the scheme loaded last.
                TRate = Val(txtinterest.Text)
                If tr.Read Then
                    If Not tr("WeightCash") Is DBNull.Value Then
                        SchemeWC = tr("WeightCash")
                    End If
                End If
                TxtDiff.Text = ""
                If Trim(UCase(SchemeWC)) <> "W" Then
                    BWt = 0
                    Amt = 0
                    tr = conset.SKDATA("select * from  " & RepTranDB & ".Dbo.SKSavTranC" & conset.Node_ID & " where Cuscode=" & savCode & " and Savno='" & SavNoKey & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and isnull(de,'')<>'Y' order by recdate", TranCon)
                    While tr.Read
                        I = 0
                        ' Days run from each receipt date to the closing date with no maturity or
                        ' period cap. Negative counts become 0, as in Enter.
                        Tcmd = New SqlClient.SqlCommand("select floor(datediff(day,'" & Format(tr("recdate"), "dd/MMM/yyyy") & "','" & Trim(ClosedDate) & "')) as re from code", MainCon)
                        If Tcmd.Connection.State Then Tcmd.Connection.Close()
                        Tcmd.Connection.Open()
                        Tcmd.ExecuteNonQuery()
                        rs = Tcmd.ExecuteReader
                        If rs.Read Then
                            I = rs("re")
                            If I < 0 Then I = 0
                            ' The cash formula is the same as in Enter: amount × days/365 ×
                            ' rate/100, rounded to two decimals per row, with the total rounded to
                            ' a whole amount afterwards.
                            resDay = Format(tr("AMOUNT"), "0.00") * (I / 365) * (TRate / 100)
                            BWt = Format(Val(Format(Val(BWt), "0.00")) + Val(Format(Val(resDay), "0.00")), "0.00")
                            Amt = Val(Amt) + Val(tr("AMOUNT"))
                            Tint = 0
                            LstCloseDetails.Items.Add("")
                            For Tint = 0 To 4
                                LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems.Add(Tint).Text = " "
                            Next
                            LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems(0).Text = (Format(tr("recdate"), "dd/MMM/yyyy"))
                            LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems(1).Text = (Format(tr("Amount"), "0.00"))
                            LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems(2).Text = Val(I)
                            LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems(3).Text = Format(Val(resDay), "0.00")
                        End If
                    End While
                    TxtAmount.Text = Format(Val(Amt), "0.00")
                    TxtBonusAmt.Text = Format(Val(BWt), "0")
                    TxtBonusAmt.Text = Format(Val(TxtBonusAmt.Text), "0.00")
                    BonusAmt = Val(TxtBonusAmt.Text)
                    TxtTotalAmt.Text = Format(Val(TxtAmount.Text) + Val(TxtBonusAmt.Text), "0.00")
                    TxtWeight.Text = ""
                    TxtBonusWt.Text = ""
                    LblBonusWtApp.Text = ""
                    BonusWt = Val(TxtBonusWt.Text)
                    TxtTotalWt.Text = ""
                    TxtTotalWtSAllow.Text = ""
                Else
                    BWt = 0
                    Amt = 0
                    AppBwt = 0
                    BWt = 0
                    Amt = 0
                    tr = conset.SKDATA("select * from  " & RepTranDB & ".Dbo.SKSavTranC" & conset.Node_ID & " where Cuscode=" & savCode & " and Savno='" & SavNoKey & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and isnull(de,'')<>'Y' order by recdate", TranCon)
                    While tr.Read
                        I = 0
                        Tcmd = New SqlClient.SqlCommand("select floor(datediff(day,'" & Format(tr("recdate"), "dd/MMM/yyyy") & "','" & Trim(ClosedDate) & "')) as re from code", MainCon)
                        If Tcmd.Connection.State Then Tcmd.Connection.Close()
                        Tcmd.Connection.Open()
                        Tcmd.ExecuteNonQuery()
                        rs = Tcmd.ExecuteReader
                        If rs.Read Then
                            I = rs("re")
                            If I < 0 Then I = 0
                            ' Bonus grams here are rounded to three decimals per row, not four as
                            ' in the Enter path, so the two paths can give slightly different
                            ' totals for the same rows.
                            resDay = Format(tr("weight"), "0.000") * (I / 365) * (TRate / 100)
                            BWt = Format(Val(Format(Val(BWt), "0.000")) + Val(Format(Val(resDay), "0.000")), "0.000")
                            Amt = Val(Amt) + Val(tr("AMOUNT"))
                            AppBwt = Val(AppBwt) + Val(tr("weight"))
                            Tint = 0
                            LstCloseDetails.Items.Add("")
                            For Tint = 0 To 4
                                LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems.Add(Tint).Text = " "
                            Next
                            LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems(0).Text = (Format(tr("recdate"), "dd/MMM/yyyy"))
                            LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems(1).Text = (Format(tr("weight"), "0.000"))
                            LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems(2).Text = Val(I)
                            LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems(3).Text = Format(Val(resDay), "0.0000")
                        End If
                    End While
                    TxtWeight.Text = Format(Val(AppBwt), "0.000")
                    TxtBonusWt.Text = Format(Val(BWt), "0.000")
                    LblBonusWtApp.Text = ""
                    BonusWt = Val(TxtBonusWt.Text)
                    TxtAmount.Text = Format(Val(Amt), "0.00")
                    If Trim(UCase(cSchemeMetal)) = "G" Then
                        ' The metal rate comes from Machinebullion for the closing date and
                        ' closing time. The same call is repeated for TxtDiff when DiffAmtSave is
                        ' set.
                        TxtBonusAmt.Text = Format(Val(BWt) * Val(conset.Machinebullion(Trim(ClosedDate), Val(conset.SKPARAMCONTROL("SAVINGGOLDRATEPURITY", "PARAMDOUBLE")), "G", Trim(CloseAppTime))), "0")
                        BonusAmt = Val(TxtBonusAmt.Text)
                        If DiffAmtSave Then TxtDiff.Text = Format(Val((Val(TxtWeight.Text) * Val(conset.Machinebullion(Trim(ClosedDate), Val(conset.SKPARAMCONTROL("SAVINGGOLDRATEPURITY", "PARAMDOUBLE")), "G", Trim(CloseAppTime)))) - Val(TxtAmount.Text)), "0")
                    Else
                        TxtBonusAmt.Text = Format(Val(BWt) * Val(conset.Machinebullion(Trim(ClosedDate), Val(conset.SKPARAMCONTROL("SAVINGSILVERRATEPURITY", "PARAMDOUBLE")), "S", Trim(CloseAppTime))), "0")
                        BonusAmt = Val(TxtBonusAmt.Text)
                        If DiffAmtSave Then TxtDiff.Text = Format(Val((Val(TxtWeight.Text) * Val(conset.Machinebullion(Trim(ClosedDate), Val(conset.SKPARAMCONTROL("SAVINGSILVERRATEPURITY", "PARAMDOUBLE")), "S", Trim(CloseAppTime)))) - Val(TxtAmount.Text)), "0")
                    End If
                    TxtBonusAmt.Text = Format(Val(TxtBonusAmt.Text), "0.00")
                    BonusAmt = Val(TxtBonusAmt.Text)
                    TxtTotalAmt.Text = Format(Val(TxtAmount.Text) + Val(TxtBonusAmt.Text), "0.00")
                    TxtTotalWt.Text = Format(Val(TxtWeight.Text) + Val(TxtBonusWt.Text), "0.000")
                    TxtTotalWtSAllow.Text = Format(Val(TxtWeight.Text) + Val(TxtBonusWt.Text), "0.000")
                End If

                CboSavNo.Focus()
            Else
                MsgBox("Please Fill Saving No")
                CboSavNo.Focus()
            End If
        End If
    End Sub
End Class
