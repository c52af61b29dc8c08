' Handles the keyboard on the gold-rate box of the savings-closing form: F1 fills the gold rate,
' and Enter loads a savings account and works out its closing figures. On Enter the handler checks
' the account in SavMaster, copies its live and ledger transactions into a per-node work table,
' and fills the grid, totals, address list, photo and signature from that table and the Customer
' table. It then walks the copied instalments in date order and adds up simple interest per
' instalment, as cash or as metal weight depending on the account's WeightCash flag. Weight
' bonuses are valued at the gold or silver rate chosen by the scheme's Metal. Results go into text
' boxes and the shared BonusAmt and BonusWt fields.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Partial Public Class FrmSavClosing

    Private Sub TxtGRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtGRate.KeyDown
        Dim MyBonus As Double
        Dim TotAmt As Double
        Dim MyDays As Double
        Dim MyInt As Double
        Dim cmd As SqlCommand
        Dim MyInsAmt As Double
        Dim MyReader As SqlDataReader
        Dim DaysReader As SqlDataReader
        If e.KeyCode = Keys.F1 Then
            ' F1 only refreshes the gold rate, from bullion for the closing date in DtpRecDate and
            ' the purity stored under SAVINGGOLDRATEPURITY; the silver box is left as it is.
            TxtGRate.Text = bullion(Format(DtpRecDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGGOLDRATEPURITY", "PARAMDOUBLE")), "G")
        ElseIf e.KeyCode = Keys.Enter Then
            MyReader = Nothing
            ' Without rate access, any rate typed into the gold or silver box is replaced on Enter
            ' by the bullion values, so the calculations below always use those rates.
            If RateAccess = False Then
                TxtGRate.Text = bullion(Format(DtpRecDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGGOLDRATEPURITY", "PARAMDOUBLE")), "G")
                TxtSRate.Text = bullion(Format(DtpRecDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGSILVERRATEPURITY", "PARAMDOUBLE")), "S")
            End If
            TxtDiff.Text = ""
            ' Every step below depends on a non-blank savings number; a blank one only shows a
            ' message and returns focus to CboSavNo.
            If Trim(CboSavNo.Text) <> "" Then
                Dim constr As String = ""
                Dim Recno As Integer
                Recno = 0
                tcuscode = 0
                ' The scheme code is the number after the backtick in CboScheme. For "Monthly`12",
                ' InStr finds the backtick at position 8, Mid takes the text from 9 on, and Val
                ' gives 12. If an account with this number and scheme is already closed, it is
                ' removed from the combo list and the handler stops without a message.
                MyReader = SKDATA("select * from SavMaster where Savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and SchemeCode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and isnull(closed,'')='Y' ", TranCon)
                If MyReader.Read() Then
                    If CboSavNo.SelectedIndex >= 0 Then
                        CboSavNo.Items.RemoveAt(CboSavNo.SelectedIndex)
                    End If
                    CboSavNo.Focus()
                    Exit Sub
                End If
                ' cSchemeWC and cSchemeMetal are reset before the read, so a missing Scheme row
                ' leaves them empty. An empty Metal later sends weight bonuses to the silver rate.
                MyReader = SKDATA("select * from Scheme where schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)), MainCon)
                cSchemeWC = ""
                cSchemeMetal = ""
                If MyReader.Read Then
                    If MyReader.Item("WeightCash") IsNot DBNull.Value Then
                        cSchemeWC = MyReader.Item("WeightCash")
                    End If
                    If MyReader.Item("Metal") IsNot DBNull.Value Then
                        cSchemeMetal = MyReader.Item("Metal")
                    End If
                End If
                ' The work table name ends in Node_ID, so each node gets its own copy. SKCLEAR
                ' runs on that name first because SELECT ... INTO creates the table and cannot run
                ' while one by that name exists.
                SKCLEAR("SKSavTranC" & Node_ID, RepTranCon)
                ' UNION ALL merges the savtran and savtranl rows for this account and scheme,
                ' leaving out rows flagged de='Y'. Later queries on this account read only this
                ' copy.
                constr = "select * INTO  " & RepTranDB & ".Dbo.SKSavTranC" & Node_ID & " from savtran where  isnull(de,'')<>'Y' and savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " union all select * from savtranl where  isnull(de,'')<>'Y' and savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & ""
                SKCREATE(constr, TranCon)
                ' Qty counts the copied rows for the account. The loop below shows it as the
                ' instalment count and keeps the last row's customer code. Recno counts the
                ' matching open master rows.
                MyReader = SKDATA("select (select count(*) from  " & RepTranDB & ".Dbo.SKSavTranC" & Node_ID & " where Cuscode=" & savCode & " and Savno=S.Savno and SchemeCode=S.SchemeCode) Qty,* from savmaster S where savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and isnull(closed,'')<>'Y'   and isnull(s.de,'')<>'Y' ", TranCon)
                Do While MyReader.Read
                    tcuscode = MyReader.Item("cuscode")
                    TxtNo_Ins.Text = ""
                    If MyReader.Item("Qty") IsNot DBNull.Value Then
                        TxtNo_Ins.Text = (MyReader.Item("Qty"))
                    End If
                    If MyReader.Item("Amount") IsNot DBNull.Value Then
                        TxtAmount.Text = (MyReader.Item("Amount"))
                    End If
                    Recno = Recno + 1
                Loop
                ' Exactly one open, undeleted master row with a non-zero customer code is needed.
                ' No rows, duplicates or a zero code each stop with a message.
                If Recno = 0 Then
                    MsgBox("Invalid SavNo")
                    Exit Sub
                ElseIf Recno > 1 Then
                    MsgBox("Multy SavNo Please Check")
                    Exit Sub
                ElseIf Val(tcuscode) = 0 Then
                    MsgBox("CusCode Invalid in Savings Master Please Check")
                    Exit Sub
                End If

                constr = ""
                ' SAVINGSCODE is the customer code the transaction rows are filed under. Every
                ' following query on the work table filters Cuscode on it, so a zero or missing
                ' parameter would find no rows, and the handler stops here instead.
                constr = SKPARAMCONTROL("SAVINGSCODE", "ParamLong")
                If Val(constr) = 0 Then
                    MsgBox("Please Set SAVINGSCODE in ParamControl")
                    Exit Sub
                End If
                savCode = Val(constr)
                Dim MyCon As New SqlConnection
                MyCon.ConnectionString = TranStr
                MyCon.Open()
                ' TotWt is a running weight total: for each row it adds the weights of rows with
                ' the same or lower instalment number and the same or earlier date. Rows of 1, 2
                ' and 1.5 g in order show 1, 3 and 4.5. The savings number goes in as @SavNo here,
                ' while the other queries build it into the SQL text with quotes doubled.
                Dim DA As New SqlDataAdapter("Select floor(No_Ins) No,convert(varchar, Recdate, 103) RDate,Amount,Weight,Rate,Flag,RecIssNo,Remarks,convert(varchar, Chqdate, 103) ChqDate,ChQNo,Node_Id,(Select top 1 Branch from " & MAINDB & ".dbo.Branch where BranchCode=S.Branch)Branch,RefNo,Rno,isnull((select sum(isnull(Weight,0)) from  " & RepTranDB & ".Dbo.SKSavTranC" & Node_ID & " where Cuscode=" & savCode & " and Savno=S.Savno and SchemeCode=S.SchemeCode and no_ins<=s.no_ins and recdate<=s.recdate),0) TotWt from  " & RepTranDB & ".Dbo.SKSavTranC" & Node_ID & " S where Cuscode=" & savCode & " and SavNo=@SavNo and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " order by RecDate,No_Ins", MyCon)
                DA.SelectCommand.Parameters.AddWithValue("@SavNo", Trim(CboSavNo.Text))
                Dim Das As New DataSet
                DA.Fill(Das, "SKSavTranl" & Node_ID)
                MyCon.Dispose()
                ' DataSource is set to Nothing first so the grid rebuilds its columns for the new
                ' table. The widths then apply to the first six columns, from No through Flag.
                With DataProduct
                    .DataSource = Nothing
                    .DataSource = Das.Tables("SKSavTranl" & Node_ID)
                    .Columns(0).Width = 25
                    .Columns(1).Width = 75
                    .Columns(2).Width = 60
                    .Columns(3).Width = 50
                    .Columns(4).Width = 50
                    .Columns(5).Width = 20
                    .RowsDefaultCellStyle.BackColor = Color.PowderBlue
                    .Refresh()
                End With
                ' The bonus fields are reset before the totals, so any exit further down leaves no
                ' bonus from a previous account.
                TxtBonusAmt.Text = ""
                BonusAmt = 0
                Txtmonths.Text = ""
                TxtBonusWt.Text = ""
                BonusWt = Val(TxtBonusWt.Text)
                ' An aggregate query without GROUP BY always returns one row. A count or sum of
                ' zero leaves the months, amount or weight box as it was, because each value is
                ' written only when it is above zero.
                MyReader = SKDATA("select isnull(sum(isnull(Amount,0)),0) Amount,isnull(sum(isnull(Weight,0)),0) Weight,isnull(count(*),0) NoIns from  " & RepTranDB & ".Dbo.SKSavTranC" & Node_ID & " where Cuscode=" & savCode & " and savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)), TranCon)
                Do While MyReader.Read
                    constr = ""
                    If MyReader.Item("NoIns") IsNot DBNull.Value Then
                        constr = (MyReader.Item("NoIns"))
                    End If
                    If Val(constr) > 0 Then
                        Txtmonths.Text = Format(Val(constr), "0")
                    End If

                    constr = ""
                    If MyReader.Item("Amount") IsNot DBNull.Value Then
                        constr = (MyReader.Item("Amount"))
                    End If
                    If Val(constr) > 0 Then
                        TxtAmount.Text = Format(Val(constr), "0.00")
                    End If

                    constr = ""
                    If MyReader.Item("Weight") IsNot DBNull.Value Then
                        constr = (MyReader.Item("Weight"))
                    End If
                    If Val(constr) > 0 Then
                        TxtWeight.Text = Format(Val(constr), "0.000")
                    End If
                    Recno = Recno + 1
                Loop
                ' The ListView header shows the customer name, and each address, phone and cell
                ' field becomes its own item. Blank fields are skipped, and city and pincode share
                ' one line. Appending "" turns a DBNull field into an empty string before the
                ' check.
                With LstAdd
                    .Items.Clear()
                    .Clear()
                    MyReader = SKDATA("select * from Customer where cuscode=" & Val(tcuscode), MainCon)
                    Recno = 0
                    Do While MyReader.Read
                        .Clear()
                        .Columns.Add(IIf((MyReader.Item("cusname") & "") = "", "", MyReader.Item("cusname")), 500, HorizontalAlignment.Left)
                        constr = ""
                        constr = IIf((MyReader.Item("sof") & "") = "", "", MyReader.Item("sof"))
                        If Trim(constr) <> "" Then .Items.Add(Trim(constr))
                        constr = ""
                        constr = IIf((MyReader.Item("cof") & "") = "", "", MyReader.Item("cof"))
                        If Trim(constr) <> "" Then .Items.Add(Trim(constr))
                        constr = ""
                        constr = IIf((MyReader.Item("doorno") & "") = "", "", MyReader.Item("doorno"))
                        If Trim(constr) <> "" Then .Items.Add(Trim(constr))
                        constr = ""
                        constr = IIf((MyReader.Item("add1") & "") = "", "", MyReader.Item("add1"))
                        If Trim(constr) <> "" Then .Items.Add(Trim(constr))
                        constr = ""
                        constr = IIf((MyReader.Item("add2") & "") = "", "", MyReader.Item("add2"))
                        If Trim(constr) <> "" Then .Items.Add(Trim(constr))
                        constr = ""
                        constr = IIf((MyReader.Item("add3") & "") = "", "", MyReader.Item("add3"))
                        If Trim(constr) <> "" Then .Items.Add(Trim(constr))
                        constr = ""
                        constr = IIf((MyReader.Item("area") & "") = "", "", MyReader.Item("area"))
                        If Trim(constr) <> "" Then .Items.Add(Trim(constr))
                        constr = ""
                        constr = IIf((MyReader.Item("city") & "") = "", "", MyReader.Item("city")) & "   " & IIf((MyReader.Item("pincode") & "") = "", "", MyReader.Item("pincode"))
                        If Trim(constr) <> "" Then .Items.Add(Trim(constr))
                        constr = ""
                        constr = IIf((MyReader.Item("phone") & "") = "", "", MyReader.Item("phone"))
                        If Trim(constr) <> "" Then .Items.Add(Trim(constr))
                        constr = ""
                        constr = IIf((MyReader.Item("cell") & "") = "", "", MyReader.Item("cell"))
                        If Trim(constr) <> "" Then .Items.Add(Trim(constr))
                        Recno = Recno + 1
                    Loop
                    If Recno = 0 Then
                        MsgBox("Party Name Invalid")
                    End If
                End With
                ' The photo file is PictPath from the customer row, taken from the PICTUREPATH
                ' folder; the signature is the same name with "Sign" in front. When a file is
                ' missing, or the customer has no path, the default image from SKCurDir is loaded
                ' instead.
                PICTPATH = SKPARAMCONTROL("PICTUREPATH", "PARAMTEXT")
                PictSavname = ""

                MyReader = SKDATA("select * from customer where Cuscode=" & tcuscode & " and isnull(de,'')<>'Y' and isnull(PictPath,'')<>'' ", MainCon)
                If MyReader.Read = True Then
                    If MyReader.Item("pictpath") IsNot DBNull.Value Then
                        PictSavname = MyReader.Item("pictpath")
                        If Dir(PICTPATH & "\" & PictSavname) <> "" Then
                            PhotoPicture.Load(PICTPATH & "/" & PictSavname)
                        Else
                            PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                        End If
                        If Dir(PICTPATH & "\Sign" & PictSavname) <> "" Then
                            PhotoSignature.Load(PICTPATH & "/Sign" & PictSavname)
                        Else
                            PhotoSignature.Load(SKCurDir & "\sksun.jpg")
                        End If
                    Else
                        PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                        PhotoSignature.Load(SKCurDir & "\sksun.jpg")
                    End If
                Else
                    PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                    PhotoSignature.Load(SKCurDir & "\sksun.jpg")
                End If
                MyReader.Close()

                ' Each row of the breakdown list is one instalment: receipt date, amount or
                ' weight, days held up to the closing date, and the interest earned on it.
                LstCloseDetails.Items.Clear()
                LstCloseDetails.Clear()
                LstCloseDetails.Columns.Add("RecDate", 100, HorizontalAlignment.Left)
                LstCloseDetails.Columns.Add("Amt/Wt", 100, HorizontalAlignment.Right)
                LstCloseDetails.Columns.Add("Days", 100, HorizontalAlignment.Right)
                LstCloseDetails.Columns.Add("Bonus", 100, HorizontalAlignment.Right)
                ' The cash-or-weight choice comes from the account's own WeightCash in SavMaster.
                ' The Scheme row's Metal, read above, only chooses between the gold and silver
                ' rate.
                MyReader = SKDATA("select * from SavMaster where savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)), TranCon)
                SchemeWC = ""
                MyInt = 15
                ' The interest rate is whatever txtinterest holds as a yearly percentage; a blank
                ' or non-numeric box gives 0 and so a zero bonus.
                MyInt = Val(txtinterest.Text)
                If MyReader.Read Then
                    If MyReader.Item("WeightCash") IsNot DBNull.Value Then
                        SchemeWC = MyReader.Item("WeightCash")
                    End If
                End If
                TxtDiff.Text = ""
                ' Cash branch, used for any WeightCash other than W, blank included. Interest is
                ' amount × days / 365 × rate / 100. For example 1000.00 held 73 days at 15 gives
                ' 1000 × 0.2 × 0.15 = 30.00. Each instalment's interest is rounded to two places
                ' before it is added.
                If UCase(Trim(SchemeWC)) <> "W" Then
                    MyBonus = 0
                    TotAmt = 0
                    MyReader = SKDATA("select * from  " & RepTranDB & ".Dbo.SKSavTranC" & Node_ID & " where Cuscode=" & savCode & " and Savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and isnull(de,'')<>'Y' order by recdate", TranCon)
                    Do While MyReader.Read
                        MyDays = 0
                        ' Days are counted in SQL Server with DATEDIFF from the receipt date to
                        ' the closing date. The query runs against the code table, and only its
                        ' first row is read. A receipt dated after the closing date gives negative
                        ' days and so negative interest.
                        cmd = New SqlCommand("select floor(datediff(day,'" & Format(MyReader.Item("recdate"), "dd/MMM/yyyy") & "','" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "')) as re from code", MainCon)
                        ' MainCon is closed first if it is open, because opening a connection that
                        ' is already open throws.
                        If cmd.Connection.State <> ConnectionState.Closed Then cmd.Connection.Close()
                        cmd.Connection.Open()
                        cmd.ExecuteNonQuery()
                        DaysReader = cmd.ExecuteReader()
                        If DaysReader.Read Then
                            MyDays = DaysReader.Item("re")
                            MyInsAmt = Format(MyReader.Item("AMOUNT"), "0.00") * (MyDays / 365) * (MyInt / 100)
                            MyBonus = Format(Val(Format(Val(MyBonus), "0.00")) + Val(Format(Val(MyInsAmt), "0.00")), "0.00")
                            TotAmt = Val(TotAmt) + Val(MyReader.Item("AMOUNT"))
                            LstCloseDetails.Items.Add("")
                            ' Five blank sub-items are added so that index 3 exists before the
                            ' text is set. Sub-item 0 is the item's own text, which shows in the
                            ' RecDate column.
                            For i As Integer = 0 To 4
                                LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems.Add(i).Text = " "
                            Next i

                            LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems(0).Text = Format(MyReader.Item("recdate"), "dd/MMM/yyyy")
                            LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems(1).Text = Format(MyReader.Item("Amount"), "0.00")
                            LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems(2).Text = Val(MyDays)
                            LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems(3).Text = Format(Val(MyInsAmt), "0.00")
                        End If
                    Loop
                    TxtAmount.Text = Format(Val(TotAmt), "0.00")
                    ' The bonus is rounded to whole units, then shown again with two decimals:
                    ' 30.46 becomes "30" and then "30.00". The total adds that rounded bonus to
                    ' the paid amount. The weight boxes are cleared because they do not apply to a
                    ' cash account.
                    TxtBonusAmt.Text = Format(Val(MyBonus), "0")
                    TxtBonusAmt.Text = Format(Val(TxtBonusAmt.Text), "0.00")
                    BonusAmt = Format(Val(TxtBonusAmt.Text), "0.00")
                    TxtTotalAmt.Text = Format(Val(TxtAmount.Text) + Val(TxtBonusAmt.Text), "0.00")
                    TxtWeight.Text = ""
                    TxtBonusWt.Text = ""
                    BonusWt = Val(TxtBonusWt.Text)
                    TxtTotalWt.Text = ""
                    TxtTotalWtSAllow.Text = ""
                Else
                    ' Both rates must be non-zero, even though only the rate for the scheme's
                    ' metal is used below.
                    If Val(TxtGRate.Text) = 0 Then
                        MsgBox("Gold Rate Required")
                        Exit Sub
                    ElseIf Val(TxtSRate.Text) = 0 Then
                        MsgBox("Silver Rate Required")
                        Exit Sub
                    End If

                    MyBonus = 0
                    TotAmt = 0
                    Dim TotWeight As Double = 0
                    MyBonus = 0
                    TotAmt = 0
                    MyReader = SKDATA("select * from  " & RepTranDB & ".Dbo.SKSavTranC" & Node_ID & " where Cuscode=" & savCode & " and Savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and isnull(de,'')<>'Y' order by recdate", TranCon)
                    Do While MyReader.Read
                        MyDays = 0
                        cmd = New SqlCommand("select floor(datediff(day,'" & Format(MyReader.Item("recdate"), "dd/MMM/yyyy") & "','" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "')) as re from code", MainCon)
                        If cmd.Connection.State <> ConnectionState.Closed Then cmd.Connection.Close()
                        cmd.Connection.Open()
                        cmd.ExecuteNonQuery()
                        DaysReader = cmd.ExecuteReader()
                        If DaysReader.Read Then
                            MyDays = DaysReader.Item("re")
                            ' Weight branch: interest is charged on grams rather than money. For
                            ' example 10.000 g held 146 days at 12 gives 10 × 0.4 × 0.12 = 0.480
                            ' g. Each value is rounded to three places as it is added to MyBonus.
                            MyInsAmt = Format(MyReader.Item("weight"), "0.000") * (MyDays / 365) * (MyInt / 100)
                            MyBonus = Format(Val(Format(Val(MyBonus), "0.000")) + Val(Format(Val(MyInsAmt), "0.000")), "0.000")
                            TotAmt = Val(TotAmt) + Val(MyReader.Item("AMOUNT"))
                            TotWeight = Val(TotWeight) + Val(MyReader.Item("weight"))
                            LstCloseDetails.Items.Add("")
                            For i As Integer = 0 To 4
                                LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems.Add(i).Text = " "
                            Next i

                            LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems(0).Text = Format(MyReader.Item("recdate"), "dd/MMM/yyyy")
                            LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems(1).Text = Format(MyReader.Item("weight"), "0.000")
                            LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems(2).Text = Val(MyDays)
                            LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems(3).Text = Format(Val(MyInsAmt), "0.0000")
                        End If
                    Loop
                    TxtWeight.Text = Format(Val(TotWeight), "0.000")
                    TxtBonusWt.Text = Format(Val(MyBonus), "0.000")
                    BonusWt = Val(TxtBonusWt.Text)
                    TxtAmount.Text = Format(Val(TotAmt), "0.00")
                    ' A Metal of "G" values the bonus weight at the gold rate; anything else uses
                    ' the silver rate. At 6000 per gram, 0.480 g gives a bonus of 2880.
                    If UCase(Trim(cSchemeMetal)) = "G" Then
                        TxtBonusAmt.Text = Format(Val(MyBonus) * Val(TxtGRate.Text), "0")
                        BonusAmt = Val(TxtBonusAmt.Text)
                        ' When DiffAmtSave is on, TxtDiff shows the worth of the saved weight at
                        ' today's rate minus the cash paid. For example 10 g × 6000 − 55000 =
                        ' 5000, which turns negative if the rate has fallen.
                        If DiffAmtSave = True Then
                            TxtDiff.Text = Format(Val((Val(TxtWeight.Text) * Val(TxtGRate.Text)) - Val(TxtAmount.Text)), "0")
                        End If
                    Else
                        TxtBonusAmt.Text = Format(Val(MyBonus) * Val(TxtSRate.Text), "0")
                        BonusAmt = Val(TxtBonusAmt.Text)
                        If DiffAmtSave = True Then
                            TxtDiff.Text = Format(Val((Val(TxtWeight.Text) * Val(TxtSRate.Text)) - Val(TxtAmount.Text)), "0")
                        End If
                    End If
                    TxtBonusAmt.Text = Format(Val(TxtBonusAmt.Text), "0.00")
                    BonusAmt = Val(TxtBonusAmt.Text)
                    TxtTotalAmt.Text = Format(Val(TxtAmount.Text) + Val(TxtBonusAmt.Text), "0.00")
                    ' The total weight and the allowed total weight both start as the paid weight
                    ' plus the bonus weight.
                    TxtTotalWt.Text = Format((Val(TxtWeight.Text) + Val(TxtBonusWt.Text)), "0.000")
                    TxtTotalWtSAllow.Text = Format((Val(TxtWeight.Text) + Val(TxtBonusWt.Text)), "0.000")
                End If
                ' For the listed company codes, focus moves to the staff box; for the others it
                ' moves to Remarks.
                If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRAX" Or UCase(Trim(compcode)) = "SRRAY" Then
                    CboStaff.Focus()
                Else
                    TxtRemarks.Focus()
                End If
            Else
                MsgBox("Please Fill Saving No")
                CboSavNo.Focus()
            End If
        Else
            ' Without rate access, any other key is marked handled, so the rate box keeps the
            ' value bullion put there.
            If RateAccess = False Then
                e.Handled = True
            End If
        End If
    End Sub

End Class
