' When a savings number is picked, this handler loads that account for closing and works out its
' bonus. It checks that the account is open and its branch resolves, then fetches gold and silver
' rates and settles the scheme. It copies the account's instalment rows from savtran and savtranl
' into a per-node work table in the report database; every later grid, total and bonus query reads
' that table, so it must be rebuilt first. It then shows the customer's address and photos and
' computes the bonus on paid amounts or on weights, depending on scheme flags and company code.
' Results go to text boxes and form-level fields (BonusAmt, BonusWt, MaturityDate, JDate,
' FixedAmount, CalcDay, RestrictInterest) for other code on the form to read.
Imports System.Data.SqlClient
Partial Public Class FrmSavClosing
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every exit after a failed check uses Exit Sub. Fields set before that exit keep their reset
    ''' or partly loaded values, so other code must not take them as a finished calculation.
    ''' </summary>
    Private Sub CboSavNo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSavNo.SelectedIndexChanged
        Dim RDR As SqlDataReader = Nothing
        Dim I As Boolean = False
        ' Resets the form-level state this handler owns to its defaults before anything is read. A
        ' previous selection's maturity date, fixed-amount flag, collection day (default 5),
        ' instalment amount or branch cannot leak into this one.
        PrintRem = ""
        MaturityDate = ""
        JDate = ""
        FixedAmount = "N"
        CalcDay = 5
        Ins_Amount = 0
        BranchID = 0

        ' A blank or all-space savings number skips all loading and drops to the prompt at the
        ' end.
        If Not Trim(CboSavNo.Text) = "" Then
            TxtWeight.Text = ""
            TxtBonusWt.Text = ""
            TxtTotalWt.Text = ""
            TxtTotalWtSAllow.Text = ""
            ' Only a row that is neither closed nor deleted counts here. The savings number has
            ' its single quotes doubled so it stays a valid literal inside the SQL string.
            RDR = SKDATA("select * from Savmaster where isnull(closed,'')<>'Y' and isnull(de,'')<>'Y' and savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "'", TranCon)
            If RDR.Read Then
                ' Concatenating with an empty string turns a DBNull branch into "", which Val
                ' reads as 0.
                BranchID = Val(RDR.Item("Branch") & "")
                ' BranchCon is cleared before BranchConChk runs, so the check below only passes if
                ' that call sets it. Otherwise loading stops before any rate or scheme work.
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
            ' Both rates are fetched for the receipt date in dd/MMM/yyyy form, each with its
            ' purity from the parameter table and a metal letter, "G" or "S". The weight path may
            ' fetch them again for the maturity date.
            TxtGRate.Text = bullion(Format(DtpRecDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGGOLDRATEPURITY", "PARAMDOUBLE")), "G")
            TxtSRate.Text = bullion(Format(DtpRecDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGSILVERRATEPURITY", "PARAMDOUBLE")), "S")
            Dim STRDR As String = ""
            ' R is cleared so the master-row loop below can count matches, and tcuscode is cleared
            ' so a missing customer code shows up as 0.
            R = 0
            tcuscode = 0
            ' Unless a scheme was already chosen, the scheme combo is filled with the one scheme
            ' named on this savings record and its first entry is selected. Throughout, the scheme
            ' code is the number after the backtick in the combo text. For example, "GOLD PLAN`12"
            ' gives InStr 10, Mid from 11 is "12", and the code is 12. With no backtick, InStr is
            ' 0, Mid takes the whole text, and Val reads only a leading number, or 0.
            If Not SchemeSelect Then
                CboScheme = FillComboBox(CboScheme, "SELECT SCHEMENAME NAME,SCHEMECODE CODE FROM " & MAINDB & ".DBO.SCHEME WHERE SCHEMECODE=(select SCHEMECODE from SavMaster where Savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' AND ISNULL(DE,'')<>'Y') ", TranCon, "")
                If CboScheme.Items.Count > 0 Then CboScheme.Text = CboScheme.Items(0)
                RDR = SKDATA("select * from Scheme where schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)), MainCon)
                Txtmonths.Text = "" : TxtAmount.Text = "" : txtinterest.Text = ""
                SchemeYear = "" : SchemeWC = ""
                If RDR.Read Then
                    ' Each scheme default is copied only when its column is not null. Otherwise
                    ' the box or field stays as just blanked.
                    If Not RDR!No_Ins Is DBNull.Value Then Txtmonths.Text = RDR!No_Ins
                    If Not RDR!Ins_Amount Is DBNull.Value Then TxtAmount.Text = RDR!Ins_Amount
                    If Not RDR!interest Is DBNull.Value Then txtinterest.Text = RDR!Interest
                    If Not RDR!YearControl Is DBNull.Value Then SchemeYear = RDR!YearControl
                    If Not RDR!WeightCash Is DBNull.Value Then SchemeWC = RDR!WeightCash
                End If
                RDR.Close()
            End If
            TxtDiff.Text = ""
            LstCloseDetails.Visible = True
            ' If the branch transaction database already shows this number as closed for the
            ' scheme, the number is removed from the combo and loading stops. A closed account
            ' cannot be closed again.
            RDR = SKDATA("select * from SavMaster where Savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and SchemeCode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and isnull(closed,'')='Y' ", BranchTranCon)
            If RDR.Read Then
                CboSavNo.Items.RemoveAt(CboSavNo.SelectedIndex)
                CboSavNo.Focus() : Exit Sub
            End If
            ' The scheme is read again for the values the bonus logic needs: weight-or-cash flag,
            ' metal, instalment count (SavMonth1, the fallback month count) and the draw flag,
            ' which is upper-cased and trimmed for the comparisons below.
            RDR = SKDATA("select * from Scheme where schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)), MainCon)
            cSchemeWC = "" : cSchemeMetal = "" : SavMonth1 = 0 : DrawScheme = ""
            If RDR.Read Then
                If Not RDR!WeightCash Is DBNull.Value Then cSchemeWC = RDR!WeightCash
                If Not RDR!Metal Is DBNull.Value Then cSchemeMetal = RDR!Metal
                If Not RDR!No_Ins Is DBNull.Value Then SavMonth1 = RDR!No_Ins
                If Not RDR!DrawScheme Is DBNull.Value Then DrawScheme = UCase(Trim(RDR!DrawScheme))
            End If
            LblDubReason1.Text = ""
            ' SELECT INTO fails if its target table already exists, so the per-node table name
            ' goes to SKCLEAR before the copy. The Node_ID suffix gives each node value its own
            ' work table.
            Call SKCLEAR("SKSavTranC" & Node_ID, RepTranCon)
            ' UNION ALL keeps every non-deleted row from both transaction tables, including exact
            ' duplicates, and restricts them to this savings number and scheme.
            STRDR = "select * INTO  " & RepTranDB & ".Dbo.SKSavTranC" & Node_ID & " from savtran where  isnull(de,'')<>'Y' and savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " union all select * from savtranl where  isnull(de,'')<>'Y' and savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & ""
            Call SKCREATE(STRDR, TranCon)
            ' Qty is the number of work-table rows for the customer code in savCode. A well-formed
            ' account returns one master row. R counts rows so that zero or several can be
            ' rejected after the loop.
            RDR = SKDATA("select (select count(*) from  " & RepTranDB & ".Dbo.SKSavTranC" & Node_ID & " where Cuscode=" & savCode & " and Savno=S.Savno and SchemeCode=S.SchemeCode) Qty,* from savmaster S where savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and isnull(closed,'')<>'Y'   and isnull(s.de,'')<>'Y' ", TranCon)
            Do While RDR.Read = True
                tcuscode = RDR.Item("cuscode")
                TxtNo_Ins.Text = ""
                If Not Trim(RDR.Item("DublicateReason") & "") = "" Then
                    LblDubReason1.Text = "Duplicate Card Issue"
                    ' Issue date and time are appended only when present, giving text such as
                    ' "Duplicate Card Issue Date : <date>  <time>   Reason : <reason>".
                    If Not Trim(RDR.Item("DupCardIssDate") & "") = "" Then LblDubReason1.Text = LblDubReason1.Text & " Date : " & Format(RDR!DupCardIssDate, "dd/MMM/yyyy")
                    If Not Trim(RDR.Item("DupCardIssTime") & "") = "" Then LblDubReason1.Text = LblDubReason1.Text & "  " & Format(RDR!DupCardIssTime, "hh:mm:ss tt") & "  "
                    LblDubReason1.Text = LblDubReason1.Text & " Reason : " & Trim(RDR.Item("DublicateReason") & "")
                End If
                ' The fixed-scheme flag and collection day keep their reset defaults ("N" and 5)
                ' when the master columns are null. The master Amount becomes the instalment
                ' amount used by the fixed-amount table check.
                If Not RDR.Item("FixedScheme") Is DBNull.Value Then FixedAmount = UCase(Trim(RDR!FixedScheme & ""))
                If Not RDR.Item("ToColDate") Is DBNull.Value Then CalcDay = Val(RDR!ToColDate & "")
                If Not RDR.Item("Qty") Is DBNull.Value Then TxtNo_Ins.Text = RDR!Qty
                If Not RDR.Item("Amount") Is DBNull.Value Then TxtAmount.Text = RDR!Amount
                Ins_Amount = Val(TxtAmount.Text)
                R = R + 1
            Loop
            ' For fixed-amount accounts under the listed company codes, the FixedAmount table must
            ' hold rows for this scheme and instalment amount. If none exist, twelve are inserted
            ' and the lookup at lb1 runs again to confirm they are there.
            If FixedAmount = "Y" Then
                If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" _
                    Or UCase(Trim(compcode)) = "SRRAS" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" _
                    Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" _
                    Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" _
                    Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" _
                    Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Then
                    Dim RDR1 As SqlDataReader
lb1:
                    RDR1 = SKDATA("select * from FixedAmount where schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and Ins_Amount=" & Val(TxtAmount.Text) & " and isnull(de,'')<>'Y'", MainCon)
                    If RDR1.Read Then
                    Else
                        Dim InsNo As Integer = 0
                        ' Instalment 1 gets no bonus and instalments 2 to 12 each get 10% of the
                        ' amount, rounded to a whole number. For 1000, that is 0 for the first and
                        ' 100 for each of the rest.
                        For InsNo = 1 To 12
                            StrColumn = "Active," : StrInsert = "'Y',"
                            StrColumn = StrColumn & "Schemecode," : StrInsert = StrInsert & Val(Trim((Mid(Trim(CboScheme.Text), (InStr(Trim(CboScheme.Text), "`") + 1))))) & ","
                            StrColumn = StrColumn & "Ins_Amount," : StrInsert = StrInsert & Val(TxtAmount.Text) & ","
                            StrColumn = StrColumn & "Bonus_Amount,"
                            If Val(InsNo) > 1 Then
                                StrInsert = StrInsert & Format(Val(Val(TxtAmount.Text) * 10) / 100, "0") & ","
                            Else
                                StrInsert = StrInsert & "0,"
                            End If
                            StrColumn = StrColumn & "No_Ins," : StrInsert = StrInsert & Val(InsNo) & ","
                            StrColumn = StrColumn & "upstaff," : StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                            ' Update date is dd/MMM/yyyy. The time is built from unpadded parts,
                            ' so five past nine and seven seconds is stored as 9:5:7.
                            StrColumn = StrColumn & "updated," : StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                            StrColumn = StrColumn & "uptime," : StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                            StrColumn = StrColumn & "edi," : StrInsert = StrInsert & "'N',"
                            StrColumn = StrColumn & "de" : StrInsert = StrInsert & "'N'"
                            ' A failed insert stops the whole load and returns focus to the amount
                            ' box. The jump back to lb1 is never reached in that case.
                            If SKCREATE("insert into FixedAmount(" & StrColumn & ") values (" & StrInsert & ")", MainCon) = False Then
                                MsgBox("Error Amout Scheme Update") : TxtAmount.Focus() : Exit Sub
                            End If
                        Next
                        GoTo lb1
                    End If
                End If
            End If
            ' These checks use the master-row loop above. Zero rows means the number is not open,
            ' more than one is ambiguous, and a zero customer code cannot be used for the customer
            ' lookups below.
            If R = 0 Then MsgBox("Invalid SavNo") : Exit Sub
            If R > 1 Then MsgBox("Multy SavNo Please Check") : Exit Sub
            If Val(tcuscode) = 0 Then MsgBox("CusCode Invalid in Savings Master Please Check") : Exit Sub
            STRDR = ""
            ' The SAVINGSCODE parameter becomes savCode, the Cuscode value every work-table query
            ' below filters on. A zero or missing value stops the load.
            STRDR = SKPARAMCONTROL("SAVINGSCODE", "ParamLong")
            If Val(STRDR) = 0 Then MsgBox("Please Set SAVINGSCODE in ParamControl") : Exit Sub
            savCode = Val(STRDR)
            Dim cmd9 As SqlDataAdapter
            Dim ds9 As DataSet
            Dim cn9 As SqlConnection
            cn9 = New SqlConnection
            cn9.ConnectionString = TranStr
            cn9.Open()
            ' The detail grid lists instalments in receipt-date and instalment order, with the
            ' branch name looked up by code. TotWt is a running weight: it sums every row of the
            ' same account whose instalment number and receipt date are both no later than the
            ' current row's. Rows of 2 g then 1.5 g show TotWt 2 and 3.5.
            cmd9 = New SqlDataAdapter("Select floor(No_Ins) No,convert(varchar, Recdate, 103) RDate,Amount,Weight,Rate,Flag,RecIssNo,Remarks,convert(varchar, Chqdate, 103) ChqDate,ChQNo,Node_Id,(Select top 1 Branch from " & MAINDB & ".dbo.Branch where BranchCode=S.Branch)Branch,RefNo,Rno,isnull((select sum(isnull(Weight,0)) from  " & RepTranDB & ".Dbo.SKSavTranC" & Node_ID & " where Cuscode=" & savCode & " and Savno=S.Savno and SchemeCode=S.SchemeCode and no_ins<=s.no_ins and recdate<=s.recdate),0) TotWt from  " & RepTranDB & ".Dbo.SKSavTranC" & Node_ID & " S where Cuscode=" & savCode & " and SavNo='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " order by RecDate,No_Ins", cn9)
            ds9 = New DataSet
            cmd9.Fill(ds9, "SKSavTranl" & Node_ID)
            With DataProduct
                .DataSource = Nothing
                .DataSource = ds9.Tables("SKSavTranl" & Node_ID)
                ' Only the first six columns (No, RDate, Amount, Weight, Rate, Flag) get fixed
                ' widths. The rest keep the grid's defaults.
                .Columns(0).Width = 25
                .Columns(1).Width = 75
                .Columns(2).Width = 60
                .Columns(3).Width = 50
                .Columns(4).Width = 50
                .Columns(5).Width = 20
                .RowsDefaultCellStyle.BackColor = Color.PowderBlue
                .Refresh()
            End With
            cn9.Close()
            cn9.Open()
            ' The second grid gives one row per branch with summed amount and weight for this
            ' account, ordered by branch name.
            cmd9 = New SqlDataAdapter("Select Branch,(Select top 1 Branch from " & MAINDB & ".dbo.Branch where BranchCode=S.Branch)BranchName,sum(Amount) Amount,sum(Weight) Weight from  " & RepTranDB & ".Dbo.SKSavTranC" & Node_ID & " S where Cuscode=" & savCode & " and SavNo='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " group by branch order by BranchName", cn9)
            ds9 = New DataSet
            cmd9.Fill(ds9, "SKSavTranBl" & Node_ID)
            With DataBranch
                .DataSource = Nothing
                .DataSource = ds9.Tables("SKSavTranBl" & Node_ID)
                .RowsDefaultCellStyle.BackColor = Color.PowderBlue
                .Refresh()
            End With
            cn9.Close()
            ' Bonus amount, bonus weight and instalment count are cleared, along with their
            ' form-level copies, so a path that computes no bonus leaves zero rather than an old
            ' figure.
            TxtBonusAmt.Text = "" : BonusAmt = Val(TxtBonusAmt.Text) : TxtNo_Ins.Text = ""
            TxtBonusWt.Text = "" : LblBonusWtApp.Text = "" : BonusWt = Val(TxtBonusWt.Text)
            ' count(*) always returns one row, and isnull turns empty sums into 0. Only positive
            ' totals overwrite the boxes, so with no instalments TxtNo_Ins stays blank, TxtWeight
            ' stays as blanked on entry, and TxtAmount keeps the master amount.
            RDR = SKDATA("select isnull(sum(isnull(Amount,0)),0) Amount,isnull(sum(isnull(Weight,0)),0) Weight,isnull(count(*),0) NoIns from  " & RepTranDB & ".Dbo.SKSavTranC" & Node_ID & " where Cuscode=" & savCode & " and savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)), TranCon)
            Do While RDR.Read
                STRDR = "" : If Not RDR.Item("NoIns") Is DBNull.Value Then STRDR = RDR.Item("NoIns")
                If Val(STRDR) > 0 Then TxtNo_Ins.Text = Format(Val(STRDR), "0")
                STRDR = "" : If Not RDR.Item("Amount") Is DBNull.Value Then STRDR = RDR.Item("Amount")
                If Val(STRDR) > 0 Then TxtAmount.Text = Format(Val(STRDR), "0.00")

                STRDR = "" : If Not RDR.Item("Weight") Is DBNull.Value Then STRDR = RDR.Item("Weight")
                If Val(STRDR) > 0 Then TxtWeight.Text = Format(Val(STRDR), "0.000")
                R = R + 1
            Loop
            With LstAdd
                .Items.Clear()
                ' Clear removes the columns as well as the items. The customer name becomes the
                ' single column header, and each non-blank address, area, city-and-pincode, phone
                ' and cell value becomes its own row. Because Clear runs inside the loop, only the
                ' last customer row read stays visible.
                .Clear() : RDR = SKDATA("select * from Customer where cuscode=" & Val(tcuscode), MainCon) : R = 0
                Do While RDR.Read = True
                    .Clear()
                    .Columns.Add(IIf((RDR.Item("cusname") & "") = "", "", RDR!cusname), 500, HorizontalAlignment.Left)
                    STRDR = ""
                    STRDR = IIf((RDR!sof & "") = "", "", RDR!sof)
                    If Not Trim(STRDR) = "" Then .Items.Add(Trim(STRDR))
                    STRDR = "" : STRDR = IIf((RDR!cof & "") = "", "", RDR!cof)
                    If Not Trim(STRDR) = "" Then .Items.Add(Trim(STRDR))
                    STRDR = "" : STRDR = IIf((RDR!doorno & "") = "", "", RDR!doorno)
                    If Not Trim(STRDR) = "" Then .Items.Add(Trim(STRDR))
                    STRDR = "" : STRDR = IIf((RDR!add1 & "") = "", "", RDR!add1)
                    If Not Trim(STRDR) = "" Then .Items.Add(Trim(STRDR))
                    STRDR = "" : STRDR = IIf((RDR!add2 & "") = "", "", RDR!add2)
                    If Not Trim(STRDR) = "" Then .Items.Add(Trim(STRDR))
                    STRDR = "" : STRDR = IIf((RDR!add3 & "") = "", "", RDR!add3)
                    If Not Trim(STRDR) = "" Then .Items.Add(Trim(STRDR))
                    STRDR = "" : STRDR = IIf((RDR!area & "") = "", "", RDR!area)
                    If Not Trim(STRDR) = "" Then .Items.Add(Trim(STRDR))
                    STRDR = "" : STRDR = IIf((RDR!city & "") = "", "", RDR!city) & "   " & IIf((RDR!pincode & "") = "", "", RDR!pincode)
                    If Not Trim(STRDR) = "" Then .Items.Add(Trim(STRDR))
                    STRDR = "" : STRDR = IIf((RDR!phone & "") = "", "", RDR!phone)
                    If Not Trim(STRDR) = "" Then .Items.Add(Trim(STRDR))
                    STRDR = "" : STRDR = IIf((RDR!cell & "") = "", "", RDR!cell)
                    If Not Trim(STRDR) = "" Then .Items.Add(Trim(STRDR))
                    R = R + 1
                Loop
                If R = 0 Then MsgBox("Party Name Invalid")
            End With
            ' Photos are looked up under the folder named by the PICTUREPATH parameter.
            PICTPATH = SKPARAMCONTROL("PICTUREPATH", "PARAMTEXT")
            PictSavname = ""
            ' The signature file is the photo file name with Sign in front of it. A missing file
            ' falls back to lantalor.jpg. A non-null but blank picture name loads neither image and
            ' keeps the previous ones.
            RDR = SKDATA("select * from customer where Cuscode=" & tcuscode & " and isnull(de,'')<>'Y' ", MainCon)
            ' When no live customer row is found, or its picture column is null, both the photo
            ' and the signature show the default image.
            If RDR.Read Then
                If Not RDR.Item("pictpath") Is DBNull.Value Then
                    PictSavname = RDR!pictpath
                    If Not Trim(PictSavname) = "" Then
                        If Not Dir(PICTPATH & "\" & PictSavname) = "" Then
                            PhotoPicture.Load(PICTPATH & "/" & PictSavname)
                        Else
                            PhotoPicture.Load(SKCurDir & "\" & "lantalor.jpg")
                        End If
                        If Not Dir(PICTPATH & "\" & "Sign" & PictSavname) = "" Then
                            PhotoSignature.Load(PICTPATH & "/" & "Sign" & PictSavname)
                        Else
                            PhotoSignature.Load(SKCurDir & "\" & "lantalor.jpg")
                        End If
                    End If
                Else
                    PhotoPicture.Load(SKCurDir & "\" & "lantalor.jpg")
                    PhotoSignature.Load(SKCurDir & "\" & "lantalor.jpg")
                End If
            Else
                PhotoPicture.Load(SKCurDir & "\" & "lantalor.jpg")
                PhotoSignature.Load(SKCurDir & "\" & "lantalor.jpg")
            End If
            RDR.Close()
            ' The close-details list is rebuilt with four headed columns. Each instalment later
            ' adds one row holding its receipt date, amount or weight, day count and bonus.
            LstCloseDetails.Items.Clear()
            LstCloseDetails.Visible = True
            LstCloseDetails.Clear()
            LstCloseDetails.Columns.Add("RecDate", 100, HorizontalAlignment.Left)
            LstCloseDetails.Columns.Add("Amt/Wt", 100, HorizontalAlignment.Right)
            LstCloseDetails.Columns.Add("Days", 100, HorizontalAlignment.Right)
            LstCloseDetails.Columns.Add("Bonus", 100, HorizontalAlignment.Right)
            RDR = SKDATA("select * from SavMaster where savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)), TranCon)
            ' BonusPercent is the scheme's interest rate from the box filled above. A blank box
            ' gives 0, so no bonus accrues. The starting 15 is overwritten before any use.
            SchemeWC = "" : Dim BonusPercent As Double = 15 : BonusPercent = Val(txtinterest.Text) : RestrictInterest = False
            If RDR.Read Then
                If Not RDR!WeightCash Is DBNull.Value Then SchemeWC = RDR!WeightCash
                ' Maturity and join dates are stored as dd/MMM/yyyy text. If the record has a join
                ' date but no maturity date, maturity is set to eleven months after joining, for
                ' example from the 10th of one month to the 10th eleven months later.
                If Not RDR!MaturityDate Is DBNull.Value Then MaturityDate = Format(RDR!MaturityDate, "dd/MMM/yyyy")
                If Not RDR!JDate Is DBNull.Value Then JDate = Format(RDR!JDate, "dd/MMM/yyyy")
                If Not RDR!Months Is DBNull.Value Then SavMonth = RDR!Months
                Dim JoinDate As Date : If Not RDR!JDate Is DBNull.Value Then JoinDate = Format(RDR!JDate, "dd/MMM/yyyy")
                If Trim(MaturityDate) = "" And Not Trim(JDate) = "" Then MaturityDate = Format(DateAdd(DateInterval.Month, 11, JoinDate), "dd/MMM/yyyy")
                If Not RDR!RestrictInterest Is DBNull.Value Then
                    If UCase(Trim(RDR!RestrictInterest)) = "Y" Then
                        RestrictInterest = True
                        ' Restricted interest with no month count on the savings record falls back
                        ' to the scheme's number of instalments. With neither, or no join date, the
                        ' interest is not restricted.
                        If Val(SavMonth) = 0 Then SavMonth = SavMonth1
                        If Val(SavMonth) = 0 Or Trim(JDate) = "" Then RestrictInterest = False
                    End If
                End If
            End If
            TxtDiff.Text = ""
            ' For this company code, scheme 2 is always handled as a fixed-amount scheme, whatever
            ' the master row's flag says.
            If (UCase(Trim(compcode)) = "SRRB8" And Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 2) Then
                FixedAmount = "Y"
            End If
            ' Draw schemes get their bonus only from BonusDetailDraw, and fixed-amount schemes
            ' only from BonusDetail, which then jumps past both built-in calculations to the
            ' wastage note at lb13. One company's scheme 2 falls straight through to the amount
            ' calculation.
            If UCase(Trim(DrawScheme)) = "Y" Then
                BonusDetailDraw()
            Else
                If (UCase(Trim(compcode)) = "SRR52" And Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 2) Then
                ElseIf UCase(Trim(FixedAmount)) = "Y" Then
                    BonusDetail() 'FixedAmount
                    GoTo lb13
                Else
                    If UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Then
                        If Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 1 Then
                            If MsgBox("Amount Wise Calculation", vbQuestion + vbYesNo + vbDefaultButton2, "M.Arun") = vbYes Then
                                I = True : GoTo Skip1
                            End If
                        End If
                    ElseIf UCase(Trim(compcode)) = "SRRB8" Then
                        ' This company is asked only while the receipt date is before maturity. A
                        ' weight scheme can then be treated by amount.
                        If Not Trim(MaturityDate) = "" Then
                            MAturityDate1 = CDate(MaturityDate)
                            If DtpRecDate.Value < MAturityDate1 Then
                                If MsgBox("Amount Wise Calculation", vbQuestion + vbYesNo + vbDefaultButton2, "M.Arun") = vbYes Then
                                    I = True : GoTo Skip1
                                End If
                            End If
                        End If
                    End If
                    If UCase(Trim(SchemeWC)) = "W" Then GoTo lb9
                End If
skip1:
                Dim Nod As Double
                Dim Bonus As Double = 0
                Dim TotAmt As Double = 0
                Dim BonusAmt1 As Double
                Dim MDCmd As SqlCommand
                Dim RDR1 As SqlDataReader
                ' The amount path walks the account's work-table rows in receipt-date order. The
                ' bonus on each instalment runs from its receipt date to a cut-off date.
                RDR = SKDATA("select * from  " & RepTranDB & ".Dbo.SKSavTranC" & Node_ID & " where Cuscode=" & savCode & " and Savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and isnull(de,'')<>'Y' order by recdate", TranCon)
                Do While (RDR.Read)
                    Nod = 0
                    If UCase(Trim(compcode)) = "SRR52" And Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 2 Then
                        ' For this company's scheme 2, days are always counted to the closing
                        ' date, with no maturity or period cap.
                        MDCmd = New SqlCommand("select floor(datediff(day,'" & Format(RDR!recdate, "dd/MMM/yyyy") & "','" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "')) as re from code", MainCon)
                    ElseIf RestrictInterest Then
                        Dim Qty As Integer = SavMonth : Dim v_mon As Date : v_mon = JDate
                        Do
                            MAturityDate1 = DateAdd(DateInterval.Month, Val(Qty), v_mon)
                            If Not (RDR!RecDate > MAturityDate1) Then Exit Do
                            Qty = Qty + SavMonth
                        Loop
                        ' Days run to the period end when the closing date is past it, otherwise
                        ' to the closing date.
                        If DtpRecDate.Value > MAturityDate1 Then
                            MDCmd = New SqlCommand("select floor(datediff(day,'" & Format(RDR!recdate, "dd/MMM/yyyy") & "','" & Format(MAturityDate1, "dd/MMM/yyyy") & "')) as re from code", MainCon)
                        Else
                            MDCmd = New SqlCommand("select floor(datediff(day,'" & Format(RDR!recdate, "dd/MMM/yyyy") & "','" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "')) as re from code", MainCon)
                        End If
                    Else
                        ' Without restriction, days run to the maturity date once closing is after
                        ' maturity, otherwise to the closing date. With no maturity date, the
                        ' closing date is always used.
                        If Trim(MaturityDate) = "" Then
                            MDCmd = New SqlCommand("select floor(datediff(day,'" & Format(RDR!recdate, "dd/MMM/yyyy") & "','" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "')) as re from code", MainCon)
                        Else
                            MAturityDate1 = CDate(MaturityDate)
                            If DtpRecDate.Value > MAturityDate1 Then
                                MDCmd = New SqlCommand("select floor(datediff(day,'" & Format(RDR!recdate, "dd/MMM/yyyy") & "','" & Trim(MaturityDate) & "')) as re from code", MainCon)
                            Else
                                MDCmd = New SqlCommand("select floor(datediff(day,'" & Format(RDR!recdate, "dd/MMM/yyyy") & "','" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "')) as re from code", MainCon)
                            End If
                        End If
                    End If
                    ' An open shared connection is closed first so Open does not fail. The day
                    ' count is read from column re of the reader. An instalment is counted,
                    ' totalled and listed only when that query returns a row.
                    If MDCmd.Connection.State Then MDCmd.Connection.Close()
                    MDCmd.Connection.Open() : MDCmd.ExecuteNonQuery() : RDR1 = MDCmd.ExecuteReader
                    If RDR1.Read Then
                        Nod = RDR1!re
                        ' One company's day bands set the rate. For scheme 2, 91 to 334 days gives
                        ' 6% and 90 or fewer gives 0%, while 335 or more only sets the "NO
                        ' WASTAGE" remark and leaves the rate as it was. For scheme 3, 335 or more
                        ' gives 11%, 91 to 334 gives 6%, and 90 or fewer gives 0%.
                        If UCase(Trim(compcode)) = "SRR52" And Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 2 Then
                            If Val(Nod) >= 335 Then
                                PrintRem = "NO WASTAGE"
                            ElseIf Val(Nod) > 90 And Val(Nod) < 335 Then
                                BonusPercent = 6
                            Else
                                BonusPercent = 0
                            End If
                        ElseIf UCase(Trim(compcode)) = "SRR52" And Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 3 Then
                            If Val(Nod) >= 335 Then
                                BonusPercent = 11
                            ElseIf Val(Nod) > 90 And Val(Nod) < 335 Then
                                BonusPercent = 6
                            Else
                                BonusPercent = 0
                            End If
                        End If
                        ' An instalment received after the cut-off date would give negative days,
                        ' so it is clamped to zero bonus.
                        If Nod < 0 Then Nod = 0
                        'Identify the Days
                        BonusAmt1 = Format(RDR!AMOUNT, "0.00") * (Nod / 365) * (BonusPercent / 100)
                        Bonus = Format(Val(Format(Val(Bonus), "0.00")) + Val(Format(Val(BonusAmt1), "0.00")), "0.00")
                        TotAmt = Val(TotAmt) + Val(RDR!AMOUNT)
                        Dim m As Integer = 0
                        LstCloseDetails.Items.Add("")
                        For m = 0 To 4
                            LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems.Add(m).Text = " "
                        Next
                        LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems.Item(0).Text = Format(RDR!recdate, "dd/MMM/yyyy")
                        LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems.Item(1).Text = Format(RDR!Amount, "0.00")
                        LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems.Item(2).Text = Val(Nod)
                        LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems.Item(3).Text = Format(Val(BonusAmt1), "0.00")
                    End If
                Loop
                ' The total bonus is rounded to a whole number and then shown with two decimals,
                ' so 123.46 becomes 123.00. Weight boxes are blanked because this path computes no
                ' bonus weight. The jump to lb12 skips the weight calculation.
                TxtAmount.Text = Format(Val(TotAmt), "0.00")
                TxtBonusAmt.Text = Format(Val(Bonus), "0")
                TxtBonusAmt.Text = Format(Val(TxtBonusAmt.Text), "0.00")
                BonusAmt = Val(TxtBonusAmt.Text)
                TxtTotalAmt.Text = Format(Val(TxtAmount.Text) + Val(TxtBonusAmt.Text), "0.00")
                TxtWeight.Text = ""
                TxtBonusWt.Text = "" : LblBonusWtApp.Text = "" : BonusWt = Val(TxtBonusWt.Text)
                TxtTotalWt.Text = ""
                TxtTotalWtSAllow.Text = ""
                GoTo lb12
lb9:
                ' Once the closing date is past maturity, the weight path values bonus at the
                ' rates on the maturity date instead of the receipt date. Either zero rate stops
                ' the calculation.
                If Not Trim(MaturityDate) = "" Then
                    MAturityDate1 = CDate(MaturityDate)
                    If DtpRecDate.Value > MAturityDate1 Then
                        TxtGRate.Text = bullion(Trim(MaturityDate), Val(SKPARAMCONTROL("SAVINGGOLDRATEPURITY", "PARAMDOUBLE")), "G")
                        TxtSRate.Text = bullion(Trim(MaturityDate), Val(SKPARAMCONTROL("SAVINGSILVERRATEPURITY", "PARAMDOUBLE")), "S")
                    End If
                End If
                If Val(TxtGRate.Text) = 0 Then MsgBox("Gold Rate Required") : Exit Sub
                If Val(TxtSRate.Text) = 0 Then MsgBox("Silver Rate Required") : Exit Sub
                Bonus = 0
                TotAmt = 0
                Dim TotWt As Double = 0
                Bonus = 0 : TotAmt = 0
                ' The close-details list is rebuilt so this path shows weights and four-decimal
                ' bonus weights instead of amounts.
                LstCloseDetails.Items.Clear()
                LstCloseDetails.Clear()
                LstCloseDetails.Columns.Add("RecDate", 100, HorizontalAlignment.Left)
                LstCloseDetails.Columns.Add("Amt/Wt", 100, HorizontalAlignment.Right)
                LstCloseDetails.Columns.Add("Days", 100, HorizontalAlignment.Right)
                LstCloseDetails.Columns.Add("Bonus", 100, HorizontalAlignment.Right)
                RDR = SKDATA("select * from  " & RepTranDB & ".Dbo.SKSavTranC" & Node_ID & " where Cuscode=" & savCode & " and Savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and isnull(de,'')<>'Y' order by recdate", TranCon)
                Do While (RDR.Read)
                    Nod = 0
                    ' Days are worked out as in the amount path, period cap included, but without
                    ' the per-company day bands. BonusPercent stays the scheme rate for every row.
                    If RestrictInterest Then
                        'If Weight Wise over Interest calculated
                        Dim Qty As Integer = SavMonth : Dim v_mon As Date : v_mon = JDate
                        Do
                            MAturityDate1 = DateAdd(DateInterval.Month, Val(Qty), v_mon)
                            If Not (RDR!RecDate > MAturityDate1) Then Exit Do
                            Qty = Qty + SavMonth
                        Loop
                        If DtpRecDate.Value > MAturityDate1 Then
                            MDCmd = New SqlCommand("select floor(datediff(day,'" & Format(RDR!recdate, "dd/MMM/yyyy") & "','" & Format(MAturityDate1, "dd/MMM/yyyy") & "')) as re from code", MainCon)
                        Else
                            MDCmd = New SqlCommand("select floor(datediff(day,'" & Format(RDR!recdate, "dd/MMM/yyyy") & "','" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "')) as re from code", MainCon)
                        End If
                    Else
                        If Trim(MaturityDate) = "" Then
                            MDCmd = New SqlCommand("select floor(datediff(day,'" & Format(RDR!recdate, "dd/MMM/yyyy") & "','" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "')) as re from code", MainCon)
                        Else
                            MAturityDate1 = CDate(MaturityDate)
                            If DtpRecDate.Value > MAturityDate1 Then
                                MDCmd = New SqlCommand("select floor(datediff(day,'" & Format(RDR!recdate, "dd/MMM/yyyy") & "','" & Trim(MaturityDate) & "')) as re from code", MainCon)
                            Else
                                MDCmd = New SqlCommand("select floor(datediff(day,'" & Format(RDR!recdate, "dd/MMM/yyyy") & "','" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "')) as re from code", MainCon)
                            End If
                        End If
                    End If
                    If MDCmd.Connection.State Then MDCmd.Connection.Close()
                    MDCmd.Connection.Open() : MDCmd.ExecuteNonQuery() : RDR1 = MDCmd.ExecuteReader
                    If RDR1.Read Then
                        Nod = RDR1!re
                        If Nod < 0 Then Nod = 0
                        'Identify the Days
                        BonusAmt1 = Format(RDR!weight, "0.000") * (Nod / 365) * (BonusPercent / 100)
                        Bonus = Format(Val(Format(Val(Bonus), "0.0000")) + Val(Format(Val(BonusAmt1), "0.0000")), "0.0000")
                        TotAmt = Val(TotAmt) + Val(RDR!AMOUNT)
                        TotWt = Val(TotWt) + Val(RDR!weight)
                        Dim n As Integer = 0
                        LstCloseDetails.Items.Add("")
                        For n = 0 To 4
                            LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems.Add(n).Text = " "
                        Next
                        LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems.Item(0).Text = Format(RDR!recdate, "dd/MMM/yyyy")
                        LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems.Item(1).Text = Format(RDR!weight, "0.000")
                        LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems.Item(2).Text = Val(Nod)
                        LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems.Item(3).Text = Format(Val(BonusAmt1), "0.0000")
                    End If
                Loop
                ' Paid weight and bonus weight are shown to three decimals, and the paid amount is
                ' the sum of instalment amounts.
                TxtWeight.Text = Format(Val(TotWt), "0.000")
                TxtBonusWt.Text = Format(Val(Bonus), "0.000")
                BonusWt = Val(TxtBonusWt.Text)
                LblBonusWtApp.Text = ""
                TxtAmount.Text = Format(Val(TotAmt), "0.00")
                ' The bonus weight is turned into money at the rate for the scheme's metal and
                ' rounded to a whole number. "G" uses the gold rate and anything else uses silver.
                ' When DiffAmtSave is on, TxtDiff shows the paid weight's value at that rate minus
                ' the amount paid.
                If UCase(Trim(cSchemeMetal)) = "G" Then
                    TxtBonusAmt.Text = Format(Val(Bonus) * Val(TxtGRate.Text), "0")
                    BonusAmt = Val(TxtBonusAmt.Text)
                    If DiffAmtSave Then TxtDiff.Text = Format(Val(Val(Val(TxtWeight.Text) * Val(TxtGRate.Text)) - Val(TxtAmount.Text)), "0") 'write down amount calculation
                Else
                    TxtBonusAmt.Text = Format(Val(Bonus) * Val(TxtSRate.Text), "0")
                    BonusAmt = Val(TxtBonusAmt.Text)
                    If DiffAmtSave Then TxtDiff.Text = Format(Val(Val(Val(TxtWeight.Text) * Val(TxtSRate.Text)) - Val(TxtAmount.Text)), "0")
                End If
                TxtBonusAmt.Text = Format(Val(TxtBonusAmt.Text), "0.00")
                BonusAmt = Val(TxtBonusAmt.Text)
                ' Total amount is paid amount plus bonus amount. Both total-weight boxes get paid
                ' weight plus bonus weight.
                TxtTotalAmt.Text = Format(Val(TxtAmount.Text) + Val(TxtBonusAmt.Text), "0.00")
                TxtTotalWt.Text = Format(Val(TxtWeight.Text) + Val(TxtBonusWt.Text), "0.000")
                TxtTotalWtSAllow.Text = Format(Val(TxtWeight.Text) + Val(TxtBonusWt.Text), "0.000")
lb12:
            End If
lb13:
            ' For the listed company codes, weight schemes 8, 9 and 10 with a join date get an
            ' approximate wastage note. Per is a percentage of the paid weight, worked from the
            ' days between joining and the receipt date, and nothing here stores it.
            LblBonusWtApp.Text = "" : Dim Per As Double = 0
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
                If UCase(Trim(cSchemeWC)) = "W" Then
                    If (Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 8 Or Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 9 Or Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 10) And Trim(JDate) <> "" Then
                        Dim MonDt As Date : MonDt = JDate
                        Dim RecDt As Date : RecDt = Format(DtpRecDate.Value, "dd/MMM/yyyy")
                        Dim DtDiff As Long, Mon As Integer
                        DtDiff = DateDiff(DateInterval.Day, MonDt, RecDt)
                        ' Mon is days divided by 30, stored in an Integer, so it is rounded to the
                        ' nearest whole month: 45 days gives 1.5, which rounds to 2.
                        Mon = Val(DtDiff) / 30
                        If Per = 0 Then
                            ' A one-instalment scheme gives 100% from 330 days on. Otherwise it
                            ' gives 1.6% per full 30 days, so 95 days gives 3 × 1.6 = 4.8.
                            If Val(Txtmonths.Text) = 1 Then
                                If DtDiff >= 330 Then
                                    Per = 100
                                ElseIf DtDiff >= 30 Then
                                    Per = Format((Math.Floor(Val(DtDiff) / 30)) * 1.6, "0.00")
                                End If
                            Else
                                ' If fewer instalments are paid than the scheme needs, the rate is
                                ' 1.6% per paid instalment once 30 days have passed. If all are
                                ' paid, 330 days or more gives 100%, and from 30 days the rate is
                                ' 1.6% times the smaller of Mon and the instalments paid.
                                If Val(TxtNo_Ins.Text) < Val(Txtmonths.Text) Then
                                    If DtDiff >= 30 And Val(TxtNo_Ins.Text) >= 1 Then Per = Format((Val(TxtNo_Ins.Text) * 1.6), "0.00")
                                ElseIf DtDiff >= 330 Then
                                    Per = 100
                                ElseIf DtDiff >= 30 And Val(TxtNo_Ins.Text) >= 1 Then
                                    If Val(Mon) < Val(TxtNo_Ins.Text) Then
                                        Per = Format((Val(Mon) * 1.6), "0.00")
                                    Else
                                        Per = Format((Val(TxtNo_Ins.Text) * 1.6), "0.00")
                                    End If
                                End If
                            End If
                        End If
                        ' Both 0% and 100% are shown as no wastage. Any other rate is shown worked
                        ' out, for example 20.000 g × 4.8% = 0.960 g.
                        If Per = 0 Or Per = 100 Then
                            LblBonusWtApp.Text = "App.BonusWt :  No Wastage "
                        Else
                            LblBonusWtApp.Text = "App.BonusWt : Days " & DtDiff & " Wt " & Format(Val(TxtWeight.Text), "0.000") & " * " & Val(Per) & " % = " & Format(Val(TxtWeight.Text) * Val(Val(Per) * 0.01), "0.000")
                        End If
                    End If
                End If
            End If
            ' The listed company codes never recompute the difference here. For others with
            ' DiffAmtSave on, this company is asked again about the amount calculation before
            ' maturity.
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRAX" Or UCase(Trim(compcode)) = "SRRAY" Then
            ElseIf DiffAmtSave Then
                If UCase(Trim(compcode)) = "SRRB8" Then
                    If Not Trim(MaturityDate) = "" Then
                        MAturityDate1 = CDate(MaturityDate)
                        If DtpRecDate.Value < MAturityDate1 Then
                            If MsgBox("Amount Wise Calculation", vbQuestion + vbYesNo + vbDefaultButton2, "M.Arun") = vbYes Then
                                I = True
                            End If
                        End If
                    End If
                End If
                ' Unless the amount calculation was chosen, a weight scheme, judged by the scheme
                ' table's flag, gets the difference recomputed. It is the paid weight valued at
                ' the metal's rate minus the amount paid, rounded to a whole number.
                If Not I Then
                    If UCase(Trim(cSchemeWC)) = "W" Then
                        If Not I Then
                            If UCase(Trim(cSchemeMetal)) = "G" Then
                                TxtDiff.Text = Format(Val(Val(Val(TxtWeight.Text) * Val(TxtGRate.Text)) - Val(TxtAmount.Text)), "0")
                            Else
                                TxtDiff.Text = Format(Val(Val(Val(TxtWeight.Text) * Val(TxtSRate.Text)) - Val(TxtAmount.Text)), "0")
                            End If
                        End If
                    End If
                End If
            End If
        Else
            ' A blank savings number loads nothing and returns focus to the combo.
            MsgBox("Please Fill Saving No")
            CboSavNo.Focus()
        End If
    End Sub

End Class
