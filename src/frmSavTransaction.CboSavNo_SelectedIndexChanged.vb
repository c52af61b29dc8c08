' When a savings number is picked, the handler checks the savings customer code parameter, fills
' the day's gold and silver rates, resolves the scheme, and stops with a message if the account is
' closed. Otherwise it reads the SavMaster and Scheme rows and copies the account's current and
' archived transactions into a scratch table named SKSavTran plus Node_ID. The transaction grid,
' the installment count, the recomputed maturity date and the totals are all read from that
' scratch table, so it must be built before any of them. The last steps load the customer photo,
' the outstanding balance and the address list. Results land in form-level fields such as savCode,
' tcuscode, FixedAmount, RestrictAmountTF, HomePassBook, JoinDate and the Scheme* values, which
' other code on the form reads.
Imports OBVITO.conset
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging
Imports AForge.Video.DirectShow
Imports AForge.Video
Partial Public Class frmSavTransaction
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every query takes the scheme code from CboScheme.Text, after the first backtick, through
    ''' Val(Mid(...InStr(...,"`")+1)). For example "GOLD`5" gives InStr 5, so Mid starts at 6 and
    ''' the result is "5", which is 5. Text without a backtick gives InStr 0, so Mid returns the
    ''' whole text, and Val of text that starts with letters gives 0.
    ''' </summary>
    Private Sub CboSavNo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSavNo.SelectedIndexChanged
        ' One reader variable is reassigned for each query in turn; it is closed explicitly only
        ' after the photo and balance lookups.
        Dim rset As SqlDataReader = Nothing
        Dim peName As String = ""
        Dim EntryDate As String = ""
        Dim Sno As Integer = 0
        Dim SRemarks As String = ""
        Dim strval As String = ""


        ' Defaults are set for each selection. RestrictAmountTF becomes False only when the master
        ' row has RestrictAmount 'N', and ChkGift is ticked only when a gift issue date is found.
        RestrictAmountTF = True
        ChkGift.Checked = False
        emp1()
        ' A bound combo box can show the text "System.Data.DataRowView" while its data source is
        ' being set, so that value is treated like an empty selection and nothing loads.
        If Not (Trim(CboSavNo.Text) = "" Or Trim(CboSavNo.Text) = "System.Data.DataRowView") Then
            Dim SavNo As String = ""
            SavNo = ""
            ' SAVINGSCODE becomes savCode, the Cuscode under which savings transactions are
            ' stored; the scratch-table queries below filter on Cuscode = savCode. A missing or
            ' zero parameter ends the handler before anything else loads.
            SavNo = SKPARAMCONTROL("SAVINGSCODE", "ParamLong")
            If Val(SavNo) = 0 Then
                MsgBox("Please Set SAVINGSCODE in ParamControl")
                Exit Sub
            Else
                savCode = Val(SavNo)
                If Val(savCode) <= 0 Then
                    MsgBox("Invalid Savings Account Code")
                    Exit Sub
                End If
            End If
            lblMaturityDates.Text = ""
            PrnMaturityDates = ""
            lblgiftIssueDates.Text = ""
            ' The receipt date is formatted and parsed back to drop its time part. The purity
            ' comes from parameters, and "G" or "S" selects the metal for bullion.
            TxtGRate.Text = bullion(CDate(Format(DtpRecDate.Value, "dd/MMM/yyyy")), Val(conset.SKPARAMCONTROL("SAVINGGOLDRATEPURITY", "PARAMDOUBLE")), "G") ' GoldRate
            TxtSRate.Text = bullion(CDate(Format(DtpRecDate.Value, "dd/MMM/yyyy")), Val(conset.SKPARAMCONTROL("SAVINGSILVERRATEPURITY", "PARAMDOUBLE")), "S") ' Silver Rate
            HomePassBook = False
            Sno = 0
            tcuscode = 0
            ' When SchemeSelect is False, the scheme list is refilled with only the scheme
            ' recorded for this savings number in SavMaster, ignoring deleted rows. The first item
            ' is then selected so every later scheme-code parse uses it; when SchemeSelect is
            ' True, the user's chosen scheme is kept.
            If conset.SchemeSelect = False Then
                CboScheme = conset.FillComboBox(CboScheme, "SELECT SCHEMENAME NAME,SCHEMECODE CODE FROM " & MAINDB & ".DBO.SCHEME WHERE SCHEMECODE=(select SCHEMECODE from SavMaster where Savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' AND ISNULL(DE,'')<>'Y') ", TranCon, "")
                If CboScheme.Items.Count > 0 Then
                    CboScheme.Text = CboScheme.Items.Item(0)
                End If
            End If
            ' A closed account shows its closing date and is removed from the savings list so it
            ' cannot be picked again. None of the rest of the account is loaded.
            rset = SKDATA("select * from SavMaster where Savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and SchemeCode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and isnull(closed,'')='Y' ", TranCon)
            If rset.Read = True Then
                MsgBox("This Savings No " & Trim(CboSavNo.Text) & " Closed On " & Format(rset!ClosedDate, "dd/MMM/yyyy"))
                CboSavNo.Items.RemoveAt(CboSavNo.SelectedIndex)
                CboSavNo.Focus()
            Else
                ' For the company codes listed here, scheme code 5 skips the maturity warning; all
                ' other schemes, and all other company codes, get it. The warning is only a
                ' message, and loading carries on.
                If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "CPRPP" Or UCase(Trim(compcode)) = "CPRVK" Or UCase(Trim(compcode)) = "CPRPK" Or UCase(Trim(compcode)) = "CPRRP" Or UCase(Trim(compcode)) = "CPRSK" Or UCase(Trim(compcode)) = "CPRSY" Or UCase(Trim(compcode)) = "CPRER" Or UCase(Trim(compcode)) = "CPRSV" Or UCase(Trim(compcode)) = "CPRTC" Or UCase(Trim(compcode)) = "CPRSG" Or UCase(Trim(compcode)) = "CPRCO" Then
                    If Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 5 Then
                    Else
                        ' A maturity date on or before the receipt date means the account has
                        ' already matured by the day of this receipt.
                        rset = SKDATA("select * from SavMaster where Savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and SchemeCode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and maturitydate<='" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "' ", TranCon)
                        If rset.Read = True Then
                            MsgBox("This Savings No " & Trim(CboSavNo.Text) & " Maturity On " & Format(rset!MaturityDate, "dd/MMM/yyyy"))
                        End If
                    End If
                Else
                    rset = SKDATA("select * from SavMaster where Savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and SchemeCode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and maturitydate<='" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "' ", TranCon)
                    If rset.Read = True Then
                        MsgBox("This Savings No " & Trim(CboSavNo.Text) & " Maturity On " & Format(rset!MaturityDate, "dd/MMM/yyyy"))
                    End If
                End If
                ' This master row supplies the remarks, which are appended to the address list at
                ' the end, and the receipt type. It also supplies the stored maturity date, which
                ' the computed date further down may replace, and the gift issue date.
                rset = SKDATA("select * from SavMaster where Savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and SchemeCode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " ", TranCon)
                If rset.Read = True Then
                    SRemarks = Trim("" & rset!Remarks & "")
                    CboRecdType.Text = UCase(Trim("" & rset!RecdTypes & ""))
                    If Not (Trim("" & rset!MaturityDate & "") = "") Then
                        lblMaturityDates.Text = "Maturity On" & vbCrLf & Format(rset!MaturityDate, "dd/MMM/yyyy")
                        PrnMaturityDates = Format(rset!MaturityDate, "dd/MMM/yyyy")
                    End If
                    If Not (Trim("" & rset!GiftIssueDate & "") = "") Then
                        ChkGift.Checked = True
                        lblgiftIssueDates.Text = Format(rset!GiftIssueDate, "dd/MM/yyyy")
                    End If
                End If
                ' The scheme fields are cleared first, so a missing Scheme row or null columns
                ' leave them blank and FixedAmount stays "N". No_Ins, the installment count, also
                ' drives the fallback maturity calculation.
                rset = SKDATA("select * from Scheme where schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)), MainCon)
                Txtmonths.Text = ""
                TxtAmount.Text = ""
                SchemeYear = ""
                SchemeWC = ""
                SchemeMetal = ""
                FixedAmount = "N"
                If rset.Read = True Then
                    If rset!No_Ins Is System.DBNull.Value = False Then
                        Txtmonths.Text = rset!No_Ins
                    End If
                    If rset!YearControl Is System.DBNull.Value = False Then
                        SchemeYear = rset!YearControl
                    End If
                    If rset!WeightCash Is System.DBNull.Value = False Then
                        SchemeWC = rset!WeightCash
                    End If
                    If rset!Metal Is System.DBNull.Value = False Then
                        SchemeMetal = rset!Metal
                    End If
                End If
                LblDubReason1.Text = ""
                ' The per-node scratch table in the report database is emptied and then rebuilt
                ' from the live (savtran) and archived (savtranl) rows of this account, leaving
                ' out deleted rows. The Node_ID suffix gives each workstation its own copy.
                SKCLEAR("SKSavTran" & Node_ID, RepTranCon)
                SKCREATE("select * INTO  " & RepTranDB & ".Dbo.SKSavTran" & Node_ID & " from savtran where  isnull(de,'')<>'Y' and savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " union all select * from savtranl where  isnull(de,'')<>'Y' and savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & "", TranCon)
                ' Qty counts receipts with a positive amount, so the next installment number is
                ' Qty + 1; for example, 7 earlier receipts give 8. Sno counts the matching master
                ' rows, and exactly one is expected.
                rset = SKDATA("select (select count(*) from  " & RepTranDB & ".Dbo.SKSavTran" & Node_ID & " where Cuscode=" & savCode & " and Savno=S.Savno and SchemeCode=S.SchemeCode and RecIss='R' and isnull(Amount,0)>0 ) Qty,* from savmaster S where savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & "   and isnull(s.de,'')<>'Y' ", TranCon)
                Do While rset.Read = True
                    ' The duplicate-card label is built only when a reason exists, adding the
                    ' issue date and time when those are present.
                    If Not (Trim("" & rset!DublicateReason & "") = "") Then
                        LblDubReason1.Text = "Duplicate Card Issue"
                        If Not (Trim("" & rset!DupCardIssDate & "") = "") Then
                            LblDubReason1.Text = LblDubReason1.Text & " Date : " & Format(rset!DupCardIssDate, "dd/MMM/yyyy")
                        End If
                        If Not (Trim("" & rset!DupCardIssTime & "") = "") Then
                            LblDubReason1.Text = LblDubReason1.Text & "  " & Format(rset!DupCardIssTime, "hh:mm:ss tt") & "  "
                        End If
                        LblDubReason1.Text = LblDubReason1.Text & " Reason : " & Trim("" & rset!DublicateReason & "")
                    End If
                    tcuscode = rset!cuscode
                    FixedAmount = UCase(Trim("" & rset!FixedScheme & ""))
                    ' Only an explicit 'N' lifts the amount restriction; blank or any other value
                    ' keeps the True default set at the top.
                    If UCase(Trim("" & rset!RestrictAmount & "")) = "N" Then
                        RestrictAmountTF = False
                    End If
                    ' The join date, without its time part, is the base for the maturity
                    ' calculation below.
                    JoinDate = CDate(Format(rset!JDate, "dd/MMM/yyyy"))
                    HomePassBook = IIf(UCase(Trim("" & rset!housecollection & "")) = "Y", True, False)
                    TxtNo_Ins.Text = 1
                    If Not (rset!Qty Is System.DBNull.Value) Then
                        TxtNo_Ins.Text = rset!Qty + 1
                    End If
                    Sno = Sno + 1
                Loop
                ' No row, more than one row, or a zero customer code each stop the load with a
                ' message. Values already placed in fields above are left as they are.
                If Sno = 0 Then
                    MsgBox("Invalid SavNo")
                Else
                    If Sno > 1 Then
                        MsgBox("Multy SavNo Please Check")
                    Else
                        If Val(tcuscode) = 0 Then
                            MsgBox("CusCode Invalid in Savings Master Please Check")
                        Else
                            ' The customer's picture file is loaded only if pictpath is set and
                            ' Dir finds the file under PICTUREPATH, because Dir returns an empty
                            ' string when the file is missing. In every other case the default
                            ' image in SKCurDir is shown.
                            PICTPATH = conset.SKPARAMCONTROL("PICTUREPATH", "PARAMTEXT")
                            strval = ""
                            rset = SKDATA("select * from customer where Cuscode=" & tcuscode & " and isnull(de,'')<>'Y' ", MainCon)
                            If rset.Read = True Then
                                If rset!pictpath Is System.DBNull.Value = False Then
                                    strval = rset!pictpath
                                    If Trim(strval) <> "" AndAlso Dir(PICTPATH & "\" & strval) <> "" Then
                                        PhotoPicture.Load(PICTPATH & "/" & strval & "")
                                    Else
                                        PhotoPicture.Load(SKCurDir & "\lantalor.jpg")
                                    End If
                                Else
                                    PhotoPicture.Load(SKCurDir & "\lantalor.jpg")
                                End If
                            Else
                                PhotoPicture.Load(SKCurDir & "\lantalor.jpg")
                            End If
                            rset.Close()
                            TxtCrOpeBalance.Text = ""
                            ' The net balance is issues minus receipts. For example, issues of
                            ' 1000 and receipts of 400 give 600, shown in red; zero or a negative
                            ' net shows in green. HAVING drops a zero net, so no row comes back
                            ' and the box stays empty.
                            rset = SKDATA("Select sum(case when RecIss='I' then Amount else -Amount end) Amount from Outstanding Where isnull(de,'')<>'Y' and CusCode=" & Val(tcuscode) & " having isnull(sum(case when RecIss='I' then Amount else -Amount end),0)<>0 ", TranCon)
                            If rset.Read = True Then
                                TxtCrOpeBalance.Text = Format(Val(rset!Amount & ""), "0.00")
                                If Val(TxtCrOpeBalance.Text) > 0 Then
                                    TxtCrOpeBalance.ForeColor = Color.Red
                                Else
                                    TxtCrOpeBalance.ForeColor = Color.Green
                                End If
                            End If
                            rset.Close()
                            SavNo = ""
                            ' SAVINGSCODE is read and checked again so savCode is set from the
                            ' parameter right before the grid query filters on it.
                            SavNo = SKPARAMCONTROL("SAVINGSCODE", "ParamLong")
                            If Val(SavNo) = 0 Then
                                MsgBox("Please Set SAVINGSCODE in ParamControl")
                                Exit Sub
                            Else
                                savCode = Val(SavNo)
                                If Val(savCode) <= 0 Then
                                    MsgBox("Invalid Savings Account Code")
                                    Exit Sub
                                End If
                            End If
                            ' The grid is filled through a DataAdapter on a new connection built
                            ' from TranStr; Fill opens and closes the connection itself. TotWt is
                            ' a running weight that sums the scratch-table rows whose installment
                            ' number and receipt date are not after the current row's. RecType is
                            ' 'Advance' for receipts dated after ServerDate.
                            Dim oConn As New SqlConnection
                            oConn.ConnectionString = TranStr
                            Dim DataAdapter As SqlClient.SqlDataAdapter
                            Dim DataSet As DataSet
                            Dim i As Integer
                            DataAdapter = New SqlClient.SqlDataAdapter("Select floor(No_Ins) No,convert(varchar, Recdate, 103) RDate,Amount,Weight,Rate,Flag,RecIssNo,(select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=s.upstaff) Oper_Name,Remarks,convert(varchar, Chqdate, 103) ChqDate,ChQNo,Node_Id,(Select top 1 Branch from " & MAINDB & ".dbo.Branch where BranchCode=S.Branch)Branch,RefNo,Rno,isnull((select sum(isnull(Weight,0)) from  " & RepTranDB & ".Dbo.SKSavTran" & Node_ID & " where Cuscode=" & savCode & " and Savno=S.Savno and SchemeCode=S.SchemeCode and no_ins<=s.no_ins and recdate<=s.recdate),0) TotWt,UpStaff,SchemeCode,(case when RecDate>'" & Format(ServerDate, "dd/MMM/yyyy") & "' then 'Advance' else 'Receipt' end) RecType,Recdate,(select top 1 AgentName from " & MAINDB & ".Dbo.AgentMaster where AgentCode=s.AgentCode) AgentName,convert(varchar, UpDated, 103) + '  ' + LTrim(Right(CONVERT(VARCHAR(20), UpTime, 100),7)) EntryTime,BonusDetails,BonusAmt,(Select Top 1 MaturityDate from " & TRANDB & ".Dbo.SavMaster where SavNo=S.SavNo) MaturityDate from  " & RepTranDB & ".Dbo.SKSavTran" & Node_ID & " S where Cuscode=" & savCode & " and SavNo='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " order by RecDate,No_Ins", oConn)
                            DataSet = New DataSet()
                            DataAdapter.Fill(DataSet, "SKSavTranl" & Node_ID)
                            With DataProduct
                                .DataSource = Nothing
                                .DataSource = DataSet.Tables("SKSavTranl" & Node_ID)
                                ' The column indexes follow the select list: 0 No, 1 RDate, 2
                                ' Amount, 3 Weight, 4 Rate, 5 Flag, 6 RecIssNo. The hidden columns
                                ' 13 to 17 are RefNo, Rno, TotWt, UpStaff and SchemeCode, and 20
                                ' and 21 are AgentName and EntryTime. Reordering the query's
                                ' columns changes what these lines size and hide.
                                .Columns(0).Width = 25
                                .Columns(1).Width = 75
                                .Columns(2).Width = 60
                                .Columns(3).Width = 50
                                .Columns(4).Width = 50
                                .Columns(5).Width = 20
                                .Columns(6).Width = 60
                                .Columns(13).Visible = False
                                .Columns(14).Visible = False
                                .Columns(15).Visible = False
                                .Columns(16).Visible = False
                                .Columns(17).Visible = False
                                .Columns(20).Width = 150
                                .Columns(21).Width = 125
                                .RowsDefaultCellStyle.BackColor = Color.FromArgb(204, 225, 255)
                                ' Rows are light blue by default; advance receipts, found by the
                                ' RecType column, are painted yellow.
                                For i = 0 To .Rows.Count - 1
                                    If UCase(Trim("" & .Item("RecType", i).Value & "")) = "ADVANCE" Then
                                        .Rows(i).DefaultCellStyle.BackColor = Color.Yellow
                                    End If
                                Next
                                .Refresh()
                            End With
                            Dim DueMonth As Integer = 0
                            Dim Maxduemonth As Integer = 0
                            Dim Mdate As DateTime
                            ' For the four company codes listed here, every scheme gets a
                            ' recomputed maturity date. For all other companies, only schemes with
                            ' DueBonus 'Y' get one.
                            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                                rset = SKDATA("select * from Scheme where Schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & "  ", MainCon)
                            Else
                                rset = SKDATA("select * from Scheme where Schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and isnull(DueBonus,'')='Y' ", MainCon)
                            End If
                            If rset.Read = True Then
                                DueMonth = 0
                                Maxduemonth = 0
                                ' The base maturity date is the join date plus MaturityDays when
                                ' that is positive; otherwise it is the join date plus the
                                ' scheme's installment months.
                                If Val(rset!MaturityDays & "") > 0 Then
                                    Mdate = DateAdd(DateInterval.Day, Val(rset!MaturityDays & ""), JoinDate)
                                Else
                                    Mdate = DateAdd(DateInterval.Month, Val(Txtmonths.Text), JoinDate)
                                End If
                                ' Rows are read in receipt order, and each row's month offset from
                                ' joining is compared with the number of rows already seen. The
                                ' largest gap is the delay added to maturity. For example,
                                ' receipts in months 0, 1 and 4: row 1 gives 0 vs 0, row 2 gives 1
                                ' vs 1, row 3 gives 4 vs 2, a gap of 2, so maturity moves 2 months
                                ' later.
                                rset = SKDATA("select Datediff([m],'" & Format(JoinDate, "dd/MMM/yyyy") & "',RecDate) DueMonth,RecDate from  " & RepTranDB & ".Dbo.SKSavTran" & Node_ID & " where Cuscode=" & savCode & " and Savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and isnull(de,'')<>'Y' Order by RecDate", TranCon)
                                Do While rset.Read = True
                                    If Val(rset!duemonth & "") > Maxduemonth Then
                                        If Val(DueMonth) < Val(Val(rset!duemonth & "") - Maxduemonth) Then
                                            DueMonth = Val(Val(rset!duemonth & "") - Maxduemonth)
                                        End If
                                    End If
                                    Maxduemonth = Maxduemonth + 1
                                Loop
                                If Val(DueMonth) > 0 Then
                                    Mdate = DateAdd(DateInterval.Month, Val(DueMonth), Mdate)
                                End If
                                ' This computed date replaces the maturity date read from
                                ' SavMaster, both on screen and in PrnMaturityDates.
                                lblMaturityDates.Text = "Maturity On" & vbCrLf & Format(Mdate, "dd/MMM/yyyy")
                                PrnMaturityDates = Format(Mdate, "dd/MMM/yyyy")
                            End If
                            LblAvgRate.Text = ""
                            TxtTotAmount.Text = ""
                            TxtTotIns.Text = ""
                            TxtTotWeight.Text = ""
                            ' An aggregate without GROUP BY returns a single row, even for an
                            ' account with no transactions. Each total is shown only when it is
                            ' above zero, so zero values leave the box blank.
                            rset = SKDATA("select isnull(sum(isnull(Amount,0)),0) Amount,isnull(sum(isnull(Weight,0)),0) Weight,isnull(count(*),0) NoIns from  " & RepTranDB & ".Dbo.SKSavTran" & Node_ID & " where Cuscode=" & savCode & " and savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)), TranCon)
                            Do While rset.Read = True
                                peName = ""
                                If Not (rset!NoIns Is System.DBNull.Value) Then
                                    peName = rset!NoIns
                                End If
                                If Val(peName) > 0 Then
                                    TxtTotIns.Text = Format(Val(peName), "0")
                                End If
                                peName = ""
                                If Not (rset!Amount Is System.DBNull.Value) Then
                                    peName = rset!Amount
                                End If
                                If Val(peName) > 0 Then
                                    TxtTotAmount.Text = Format(Val(peName), "0.00")
                                End If
                                peName = ""
                                If Not (rset!Weight Is System.DBNull.Value) Then
                                    peName = rset!Weight
                                End If
                                If Val(peName) > 0 Then
                                    TxtTotWeight.Text = Format(Val(peName), "0.000")
                                End If
                                Sno = Sno + 1
                            Loop
                            ' The average rate is total amount divided by total weight. For
                            ' example, 50000.00 over 10.000 gives 5000.00. It is skipped when
                            ' either total is zero, which also prevents a division by zero.
                            If Not (Val(TxtTotWeight.Text) = 0 Or Val(TxtTotAmount.Text) = 0) Then
                                LblAvgRate.Text = "Average Rate : " & Format(Val(Val(TxtTotAmount.Text) / Val(TxtTotWeight.Text)), "0.00")
                            End If
                            ' LstAdd is used as a list view. Its Clear removes columns and items,
                            ' so the customer name becomes the single column header and each
                            ' non-empty customer field becomes one row. Because Clear runs inside
                            ' the loop, only the last customer row read stays on screen.
                            With LstAdd
                                .Items.Clear()
                                .Clear()
                                rset = SKDATA("select * from Customer where cuscode=" & Val(tcuscode), MainCon)
                                Sno = 0
                                Do While rset.Read = True
                                    .Clear()
                                    .Columns.Add(IIf("" & rset!cusname & "" = "", "", rset!cusname & ""), 500, HorizontalAlignment.Left)
                                    EntryDate = ""
                                    EntryDate = IIf("" & rset!Oper_ShName & "" = "", "", rset!Oper_ShName & "")
                                    If Not (Trim(EntryDate) = "") Then '' CusID
                                        .Items.Add("Cus_ID : " & Trim(EntryDate))
                                    End If
                                    EntryDate = ""
                                    EntryDate = IIf("" & rset!sof & "" = "", "", rset!sof & "")
                                    If Not (Trim(EntryDate) = "") Then '' SOF
                                        .Items.Add(Trim(EntryDate))
                                    End If
                                    EntryDate = ""
                                    EntryDate = IIf("" & rset!cof & "" = "", "", rset!cof & "")
                                    If Not (Trim(EntryDate) = "") Then '' COF
                                        .Items.Add(Trim(EntryDate))
                                    End If
                                    EntryDate = ""
                                    EntryDate = IIf("" & rset!doorno & "" = "", "", rset!doorno & "")
                                    If Not (Trim(EntryDate) = "") Then '' Door No
                                        .Items.Add(Trim(EntryDate))
                                    End If
                                    EntryDate = ""
                                    EntryDate = IIf("" & rset!add1 & "" = "", "", rset!add1 & "")
                                    If Not (Trim(EntryDate) = "") Then '' ADD1
                                        .Items.Add(Trim(EntryDate))
                                    End If
                                    EntryDate = ""
                                    EntryDate = IIf("" & rset!add2 & "" = "", "", rset!add2 & "")
                                    If Not (Trim(EntryDate) = "") Then '' ADD2
                                        .Items.Add(Trim(EntryDate))
                                    End If
                                    EntryDate = ""
                                    EntryDate = IIf("" & rset!add3 & "" = "", "", rset!add3 & "")
                                    If Not (Trim(EntryDate) = "") Then '' ADD3
                                        .Items.Add(Trim(EntryDate))
                                    End If
                                    EntryDate = ""
                                    EntryDate = IIf("" & rset!area & "" = "", "", rset!area & "")
                                    If Not (Trim(EntryDate) = "") Then '' area
                                        .Items.Add(Trim(EntryDate))
                                    End If
                                    EntryDate = ""
                                    EntryDate = IIf("" & rset!city & "" = "", "", rset!city & "") & "   " & IIf("" & rset!pincode & "" = "", "", rset!pincode & "")
                                    If Not (Trim(EntryDate) = "") Then '' city
                                        .Items.Add(Trim(EntryDate))
                                    End If
                                    EntryDate = ""
                                    EntryDate = IIf("" & rset!phone & "" = "", "", rset!phone & "")
                                    If Not (Trim(EntryDate) = "") Then '' phone
                                        .Items.Add(Trim(EntryDate))
                                    End If
                                    ' SMS sending stays on unless the customer's SMS flag is 'N'.
                                    SMSSendYN = True
                                    EntryDate = ""
                                    EntryDate = IIf("" & rset!SMS & "" = "", "", rset!SMS & "")
                                    If UCase(Trim(EntryDate)) = "N" Then
                                        SMSSendYN = False
                                    End If
                                    EntryDate = ""
                                    EntryDate = IIf("" & rset!cell & "" = "", "", rset!cell & "")
                                    If Not (Trim(EntryDate) = "") Then '' Mobile
                                        .Items.Add(Trim(EntryDate))
                                    End If
                                    ' The e-mail address is kept in CustEmailID for other code and
                                    ' is not added to the list.
                                    CustEmailID = ""
                                    EntryDate = ""
                                    EntryDate = IIf("" & rset!Email & "" = "", "", rset!Email & "")
                                    If Not (Trim(EntryDate) = "") Then '' EmailID
                                        CustEmailID = Trim(EntryDate)
                                    End If
                                    Sno = Sno + 1
                                Loop
                                ' The savings remarks from SavMaster are placed after a blank
                                ' spacer row, below the address.
                                If Not (Trim(SRemarks) = "") Then
                                    .Items.Add("")
                                    .Items.Add(SRemarks)
                                End If
                                ' Sno was reset just before this loop, so zero means no customer
                                ' row was found; the grid, totals and other panels stay filled.
                                If Sno = 0 Then
                                    MsgBox("Party Name Invalid")
                                End If
                            End With
                        End If
                    End If
                End If
            End If
        End If
    End Sub
End Class
